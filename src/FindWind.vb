Public Class FindWind
    ''' <summary>
    ''' The lookup that HelpShow opens: it lists the rows of sHelpRSet, narrows them by the column
    ''' sHelpColName as the user types, and hands the picked row back through sHelpSele and
    ''' sHelpText. Closing it without a pick leaves sHelpSele False.
    ''' </summary>
    Dim dtFindHelpData As DataTable

    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        Dim key As Keys = CType(msg.WParam.ToInt32(), Keys)
        Select Case key
            Case Keys.Enter
                Select Case Me.ActiveControl.GetType().Name.Trim.ToUpper
                    Case "TextBox".ToUpper
                        SendKeys.Send("{tab}")
                        Return True
                    Case "DataGridView".ToUpper
                        If FindGrid.CurrentCell IsNot Nothing Then Pick_Row(FindGrid.CurrentCell.RowIndex)
                        Return True
                End Select
        End Select
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    Private Sub FindWind_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = sHelpCapt
        Style_Grid(FindGrid)
        FindGrid.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        dtFindHelpData = getdata(dsnCompType, dsnCompStr, sHelpRSet)
        FindGrid.DataSource = dtFindHelpData.DefaultView
        ' "20,60," gives each column its share of the grid's width, in percent.
        Dim widths() As String = Split(sHelpColWidth & "", ",")
        For n As Integer = 0 To Math.Min(widths.Length, FindGrid.Columns.Count) - 1
            If Val(widths(n)) > 0 Then FindGrid.Columns(n).Width = FindGrid.ClientSize.Width * Val(widths(n)) / 100
        Next
    End Sub

    Private Sub findtext_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles findtext.TextChanged
        dtFindHelpData.DefaultView.RowFilter = "[" & sHelpColName & "] like '%" & Replace(Trim(findtext.Text), "'", "''") & "%'"
    End Sub

    Private Sub FindGrid_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles FindGrid.CellDoubleClick
        If e.RowIndex >= 0 Then Pick_Row(e.RowIndex)
    End Sub

    Private Sub Pick_Row(ByVal rowindex As Integer)
        With FindGrid.Rows(rowindex)
            If Len(Trim(sHelpRetuCol)) > 0 Then
                sHelpText = Trim(.Cells(sHelpRetuCol).Value & "")
            Else
                sHelpText = Trim(.Cells(sHelpCol).Value & "")
            End If
        End With
        sHelpSele = True
        Me.Close()
    End Sub
End Class
