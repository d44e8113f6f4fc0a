' Searches the appointment records in HMApp, joined to hmpatients, and returns the row the user
' picks to the caller through the shared variables sfindappid, sfinddrname and sfindappdate.
' Find_Now is the one place that turns the filled-in search boxes into a WHERE clause, runs the
' query through getdata and binds the result to FindGrid. The Find button, the date check box and
' typing in the contact box all call Find_Now. Double-clicking a row stores that row's values and
' closes the form. ProcessCmdKey lets the user move through the fields with Enter.
Imports System.Drawing.Printing
Imports System.Data.OleDb
Imports System.Drawing.Drawing2D
Imports MySql.Data.MySqlClient

Public Class HMFindApp

    Dim ActiInit, CurRec, AddMode, misErrors As VariantType
    Dim mQuery As String
    Dim MaxCode As VariantType
    Dim CurrCode As VariantType
    Dim mtranno As Integer
    Dim dtFindHelpData As DataTable
    Dim mFindQuery As String
    Dim mFindCond As String
    Dim sErrMessage As String
    Dim mCurrDate As Date
    Dim mCorrCode As String
    Dim AlowAdd, AlowEdt, AlowDel, AlowPrnt As Boolean
    Dim dtTable1, dtTable2 As DataTable
    Dim mtranno2 As Integer = 0
    Dim mtranno1 As Integer = 0
    Dim dtTable As DataTable

    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        ' The key is read from the message's WParam, which carries only the key code, so Enter
        ' pressed with Shift or Ctrl still matches Keys.Enter.
        Dim key As Keys = CType(msg.WParam.ToInt32(), Keys)

        ''''''change the enter key to tab for all controls except buttons

        Select Case key
            Case Keys.Enter
                ' Only these exact control class names match, compared in upper case; any other
                ' class, including one derived from TextBox, falls through to normal handling.
                Select Case Me.ActiveControl.GetType().Name.Trim.ToUpper
                    Case "NumericUpDown".ToUpper
                        SendKeys.Send("{tab}")
                        Return True
                    Case "TextBox".ToUpper
                        SendKeys.Send("{tab}")
                        Return True
                    Case "RadioButton".ToUpper
                        SendKeys.Send("{tab}")
                        Return True
                    Case "DateTimePicker".ToUpper
                        SendKeys.Send("{tab}")
                        Return True
                    Case "ComboBox".ToUpper
                        SendKeys.Send("{tab}")
                        Return True
                    Case "Checkbox".ToUpper
                        SendKeys.Send("{tab}")
                        Return True
                    Case "TabControl".ToUpper
                        SendKeys.Send("{tab}")
                        Return True
                    Case "Splitcontainer".ToUpper
                        Exit Select
                    Case Else
                        Return MyBase.ProcessCmdKey(msg, keyData)
                End Select

            Case Else
                Return MyBase.ProcessCmdKey(msg, keyData)
        End Select

    End Function

    Private Sub HMFindApp_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AlowAdd = True : AlowEdt = True : AlowDel = True : AlowPrnt = True
        ActiInit = VariantType.Empty : CurRec = VariantType.Empty : AddMode = VariantType.Empty
        mCurrDate = Now()
        Me.KeyPreview = True
        mCorrCode = ""
        findappdate.Format = DateTimePickerFormat.Custom
        findappdate.CustomFormat = DLLModule.sDtFormatMMM

        findappdate.Value = mdatefm
        findappdate.Value = Now()
        ' Starts with the date filter off, so the first search ignores findappdate.
        seleappdate.Checked = False

    End Sub

    Private Function SqlText(ByVal value As String) As String
        ' Doubles each backslash and each single quote, then wraps the value in quotes; for
        ' example O'Neil becomes 'O''Neil'.
        Return "'" & Replace(Replace(value, "\", "\\"), "'", "''") & "'"
    End Function

#Region "SearchNow"
    Private Sub FindNow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FindNow.Click
        Find_Now()
    End Sub
    Private Sub Find_Now()
        ' The header style object is changed in place, and the grid styling is applied again on
        ' every search.
        Dim newstyle As DataGridViewCellStyle = FindGrid.ColumnHeadersDefaultCellStyle

        'style
        newstyle.BackColor = Color.Navy
        newstyle.ForeColor = Color.White
        newstyle.Font = New Font(FindGrid.Font, FontStyle.Bold)
        newstyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        'grid
        With FindGrid
            .ReadOnly = True
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.DisplayedCellsExceptHeaders
            .ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.Single

            .CellBorderStyle = DataGridViewCellBorderStyle.Single
            .GridColor = Color.Black
            .RowHeadersVisible = False

            .SelectionMode = DataGridViewSelectionMode.CellSelect
            .MultiSelect = False

        End With

        ' The filter is rebuilt from scratch on each search. Each condition adds " and " only when
        ' an earlier condition is already present.
        mFindQuery = ""

        ' Val reads the leading number, so blank, non-numeric or zero text skips this filter;
        ' "12abc" gives a.appid=12. Str puts a leading space before positive numbers, which Trim
        ' removes.
        If Val(findvoch.Text) <> 0 Then
            If Len(Trim(mFindQuery)) <> 0 Then
                mFindQuery = mFindQuery & " and "

            End If
            mFindQuery = mFindQuery & "a.appid=" & Trim(Str(Val(findvoch.Text))) & ""
        End If
        If Val(findpatcode.Text) <> 0 Then
            If Len(Trim(mFindQuery)) <> 0 Then
                mFindQuery = mFindQuery & " and "

            End If
            mFindQuery = mFindQuery & "a.mrno=" & Trim(Str(Val(findpatcode.Text))) & ""
        End If
        If Len(Trim(findpatient.Text)) <> 0 Then
            If Len(Trim(mFindQuery)) <> 0 Then
                mFindQuery = mFindQuery & " and "

            End If
            ' An exact match on the whole trimmed name, not a partial or prefix match.
            mFindQuery = mFindQuery & "a.patientname=" & SqlText(Trim(findpatient.Text)) & ""
        End If
        If Len(Trim(findclinic.Text)) <> 0 Then
            If Len(Trim(mFindQuery)) <> 0 Then
                mFindQuery = mFindQuery & " and "

            End If
            mFindQuery = mFindQuery & "a.drname=" & SqlText(Trim(findclinic.Text)) & ""
        End If
        If Len(Trim(findcell.Text)) <> 0 Then
            If Len(Trim(mFindQuery)) <> 0 Then
                mFindQuery = mFindQuery & " and "

            End If
            mFindQuery = mFindQuery & "a.contact=" & SqlText(Trim(findcell.Text)) & ""
        End If
        If seleappdate.Checked = True Then
            If Len(Trim(mFindQuery)) <> 0 Then
                mFindQuery = mFindQuery & " and "

            End If
            ' The date is formatted with sDtQuery and compared as a quoted literal.
            mFindQuery = mFindQuery & "a.appdate='" & Format(findappdate.Value, sDtQuery) & "'"
        End If
        mQuery = "select  a.appid,a.consid,a.drname,a.appdate,a.napptimeampm as ampm,a.napptimehr as ampml,"
        mQuery = mQuery & "a.napptimehr,a.napptimemn,a.napptimehr24,a.apptime,a.bdate,a.mrno,a.patientname,a.cell,a.phone,a.userid as drby,"
        ' Leaves out cancelled appointments, where iscancel is positive. The inner join also drops
        ' appointments whose mrno has no patient row.
        mQuery = mQuery & "a.fuori,a.reminder,a.remarks from HMApp a inner join hmpatients b on b.mrno=a.mrno where (a.iscancel is null or a.iscancel<=0) "
        If Len(Trim(mFindQuery)) <> 0 Then
            ' User filters are added after the cancel test, so both must hold.
            mQuery = mQuery & "and " & mFindQuery & " "
        End If
        ' Sorts by column position: 3 is drname, 5 is ampm, 9 is napptimehr24, 7 is napptimehr and
        ' 8 is napptimemn. Changing the select list changes this order.
        mQuery = mQuery & "order by 3,5,9,7,8 "
        dtFindHelpData = getdata(DBFunctions.dsnCompType, DBFunctions.dsnCompStr, mQuery)

        FindGrid.DataSource = dtFindHelpData.DefaultView

        With FindGrid
            ' These columns are hidden but stay in the grid, which is why the double-click handler
            ' can still read appdate.
            .Columns("appdate").Visible = False
            .Columns("ampm").Visible = False
            .Columns("ampml").Visible = False
            .Columns("napptimehr").Visible = False
            .Columns("napptimehr24").Visible = False
        End With

        On Error GoTo 0
    End Sub

    Private Sub seleappdate_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles seleappdate.CheckedChanged
        If seleappdate.Checked = True Then
            findappdate.Enabled = True

            ' Searches again as soon as the box is toggled, so the grid shows the date filter
            ' being added or removed.
            Find_Now()
        Else
            findappdate.Enabled = False

            Find_Now()
        End If
        If findappdate.Enabled = True Then
            findappdate.Focus()
        End If


    End Sub
    Private Sub FindGrid_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles FindGrid.CellDoubleClick
        sfindappid = 0
        ' e.RowIndex is -1 when the header is double-clicked, so that case leaves sfindappid at 0.
        If FindGrid.Rows.Count > 0 And e.RowIndex >= 0 Then
            With FindGrid
                ' The caller reads these values after the form closes. A zero sfindappid after a
                ' double-click means no data row was chosen.
                sfindappid = CInt(Val(FindGrid.Rows(e.RowIndex).Cells("appid").Value))
                sfinddrname = Trim(FindGrid.Rows(e.RowIndex).Cells("drname").Value)

                sfindappdate = CDate(FindGrid.Rows(e.RowIndex).Cells("appdate").Value)
                Me.Close()
            End With
        End If

    End Sub

    Private Sub findcell_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles findcell.TextChanged
        ' Every keystroke in the contact box runs the whole query again.
        Find_Now()
    End Sub

    Private Sub cmdext_Click(sender As Object, e As EventArgs) Handles cmdExt.Click
        Me.Close()
    End Sub

    Private Sub FindGrid_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles FindGrid.CellContentClick

    End Sub
#End Region

End Class
