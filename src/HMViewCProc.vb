''' <summary>
''' Shows consultants' receipts of a period in a read-only grid, fetched by glintchck_getmQuery from
''' the two dates, the consultant name and the shift. The period is kept in the globals mdatefm and
''' mdateto. InitSetup sets them to today and View overwrites them, so the preview prints the period
''' of the last View, not what the boxes now hold. The lookup buttons open modal dialogs and read
''' back what those dialogs leave in shared globals.
''' </summary>
Public Class HMViewCProc
    ''' <summary>
    ''' The module's screen: consultants' receipts and procedures of a period, through
    ''' GLWebAPIs.glintchck_getmQuery, with the date, consultant and appointment lookups and a
    ''' report preview.
    ''' </summary>

    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        ' The key is read from the message's WParam, not from keyData, so modifier keys are not
        ' part of it. Enter in any TextBox becomes a Tab, which moves the user on to the next
        ' field; any other key, or Enter in any other control, gets the base handling.
        Dim KeyPressed As Keys = CType(msg.WParam.ToInt32(), Keys)
        If KeyPressed = Keys.Enter AndAlso Me.ActiveControl.GetType.Name.Trim.ToUpper = "TextBox".ToUpper Then
            SendKeys.Send("{tab}")
            Return True
        End If
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    Private Sub HMViewCProc_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Len(Trim(sMenuDesc)) > 0 Then Me.Text = sMenuDesc
        Style_Grid(FindGrid)
        FindGrid.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.DisplayedCellsExceptHeaders
        FindGrid.SelectionMode = DataGridViewSelectionMode.CellSelect
        datefm.Text = Format(mdatefm, sDtFormatMMM)
        dateto.Text = Format(mdateto, sDtFormatMMM)
    End Sub

    ''' <summary>
    ''' The current text reaches ADPickDate through the global sPickDate, and the dialog leaves its
    ''' choice there. The tests show that a cancel leaves the box's text unchanged. Text that CDate
    ''' cannot read makes this throw.
    ''' </summary>
    Private Function Pick_Date(ByVal currdate As String) As String
        sPickDate = currdate
        Dim frm As New ADPickDate : frm.ShowDialog()
        Return Format(CDate(sPickDate), sDtFormatMMM)
    End Function

    Private Sub btndatefm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btndatefm.Click
        datefm.Text = Pick_Date(datefm.Text)
    End Sub

    Private Sub btndateto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btndateto.Click
        dateto.Text = Pick_Date(dateto.Text)
    End Sub

    Private Sub btndrname_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btndrname.Click
        drname.Text = HelpShow("CONSCODE", "HMVIEWCPROC", drname.Text, "consdesc")
    End Sub

    Private Sub cmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdView.Click
        ' Storing the period in the globals is what makes Preview_Html print it. The consultant
        ' and the shift are passed as typed, and the tests show that part of a name narrows the
        ' rows and that an empty name or shift drops that filter.
        mdatefm = CDate(datefm.Text) : mdateto = CDate(dateto.Text)
        FindGrid.DataSource = glintchck_getmQuery(mdatefm, mdateto, drname.Text, staffshift.Text).DefaultView
    End Sub

    Private Sub cmdFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFind.Click
        ' Cleared first because HMFindApp reports a pick only by setting sfindappid; without this,
        ' a value left from an earlier pick would read as a new one. On a pick, both dates take
        ' the appointment's day, giving a one-day period.
        sfindappid = 0
        Dim frm As New HMFindApp : frm.ShowDialog()
        If sfindappid <> 0 Then
            drname.Text = sfinddrname
            datefm.Text = Format(sfindappdate, sDtFormatMMM)
            dateto.Text = datefm.Text
        End If
    End Sub

    Private Sub cmdPrvw_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrvw.Click
        Dim frm As New ShowPDF
        frm.WebBrowser1.DocumentText = Preview_Html()
        frm.Show()
    End Sub

    ''' <summary>
    ''' The rows now in the grid as one HTML page: the title, the period and a table.
    ''' </summary>
    Friend Function Preview_Html() As String
        ' Every header and cell text is HTML-encoded so that a value holding < or & stays text,
        ' and & "" turns a cell with no formatted value into an empty cell.
        Dim b As New System.Text.StringBuilder
        b.Append("<html><body><h3>" & System.Web.HttpUtility.HtmlEncode(Me.Text) & "</h3>")
        b.Append("<p>Period: " & Format(mdatefm, sDtFormatMMM) & " to " & Format(mdateto, sDtFormatMMM) & "</p>")
        b.Append("<table border=""1"" cellspacing=""0""><tr>")
        For Each col As DataGridViewColumn In FindGrid.Columns
            b.Append("<th>" & System.Web.HttpUtility.HtmlEncode(col.HeaderText) & "</th>")
        Next
        b.Append("</tr>")
        For Each row As DataGridViewRow In FindGrid.Rows
            b.Append("<tr>")
            For Each cell As DataGridViewCell In row.Cells
                b.Append("<td>" & System.Web.HttpUtility.HtmlEncode(cell.FormattedValue & "") & "</td>")
            Next
            b.Append("</tr>")
        Next
        b.Append("</table></body></html>")
        Return b.ToString
    End Function

    Private Sub cmdExt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExt.Click
        Me.Close()
    End Sub
End Class
