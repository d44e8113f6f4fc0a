' A form that shows report markup in a WebBrowser control and lets the user preview it, print it,
' or save it as an HTML, Excel, Word or PDF file. Every export reads WebBrowser1.DocumentText. The
' HTML, Excel and Word exports write that markup unchanged, while the PDF export renders it
' through iTextSharp's HTML parser. Each export shows a wait cursor while writing, then reports
' success or the exception in a message box.
Imports System.IO
Imports System.Drawing.Printing

Public Class ShowPDF
#Region "Member Variables"
    Dim misErrors As VariantType
    Dim mQuery As String
    Dim sErrMessage As String
#End Region 'Member Variables

    ''' <summary>
    ''' The key comes from the message's WParam, which holds the bare key code. So Enter is matched
    ''' whatever modifier keys are held, unlike keyData, which would carry modifier bits.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        Dim KeyPressed As Keys = CType(msg.WParam.ToInt32(), Keys)
        Select Case KeyPressed
            Case Keys.Enter
                ' The match is on the exact runtime type name, upper-cased on both sides. A
                ' control derived from TextBox or ComboBox under another class name falls through
                ' to default handling.
                Dim ctlText As String = Me.ActiveControl.GetType.Name.Trim.ToUpper
                If ctlText = "TextBox".ToUpper Then
                    ' Sending Tab moves focus to the next control in tab order. Returning True
                    ' marks the Enter key as handled, so the control itself never receives it.
                    SendKeys.Send("{tab}")
                    Return True
                ElseIf ctlText = "ComboBox".ToUpper Then
                    SendKeys.Send("{tab}")
                    Return True
                Else
                    ' Buttons and any other control keep normal Enter behaviour, such as clicking
                    ' the focused button.
                    Return MyBase.ProcessCmdKey(msg, keyData)
                End If
            Case Else
                Return MyBase.ProcessCmdKey(msg, keyData)
        End Select
    End Function
    Private Sub ShowPDF_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated

    End Sub

    Private Sub ShowPDF_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        ' Restores the normal pointer in case the form is disposed while an export's wait cursor
        ' is still set.
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub cmdPrvw_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrvw.Click

        ' The browser control's own dialog previews whatever document is currently loaded, so
        ' there is no separate print layout.
        WebBrowser1.ShowPrintPreviewDialog()

    End Sub

    Private Sub cmdPrnt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrnt.Click

        WebBrowser1.ShowPrintDialog()

    End Sub

    Private Sub cmdExt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExt.Click

        Me.Close()

    End Sub

    Private Sub WebBrowser1_DocumentCompleted(ByVal sender As System.Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles WebBrowser1.DocumentCompleted

    End Sub

    Private Sub PanelAcct_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PanelAcct.Paint

    End Sub

    Private Sub ToolStrip_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ToolStrip.ItemClicked

    End Sub

    Private Sub cmdHTML_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdHTML.Click
        ' A new dialog is built on each click, so the suggested name and folder are not remembered
        ' between exports.
        Dim SaveFileDialog = New System.Windows.Forms.SaveFileDialog()
        SaveFileDialog.Filter = "HTML Documents (*.html)|*.html"
        SaveFileDialog.FileName = "htmlfile1.html"

        ' Only a confirmed dialog writes anything; Cancel leaves the disk untouched.
        If (SaveFileDialog.ShowDialog() = DialogResult.OK) Then
            Try
                Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
                ' Passing False replaces the old contents of an existing file with the report.
                My.Computer.FileSystem.WriteAllText(SaveFileDialog.FileName, WebBrowser1.DocumentText, False)
                Me.Cursor = Cursors.Default
                ' The existence check after writing serves as the confirmation shown to the user.
                If File.Exists(SaveFileDialog.FileName) Then
                    MsgBox(SaveFileDialog.FileName & " created successfully!")
                Else
                    MsgBox("File Creation Error!")
                End If
            Catch Ex As Exception
                ' Ex.ToString includes the exception type and stack trace, not just the message.
                MsgBox(Ex.ToString)
            End Try
        End If
        ' This reset also covers the exception path, where the reset right after the write is
        ' skipped.
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub cmdXLS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdXLS.Click
        Dim SaveFileDialog = New System.Windows.Forms.SaveFileDialog()
        SaveFileDialog.Filter = "Excel Documents (*.xls)|*.xls"
        SaveFileDialog.FileName = "Excel1.xls"

        If (SaveFileDialog.ShowDialog() = DialogResult.OK) Then
            Try
                Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
                ' The .xls file receives the same HTML markup as the HTML export, not a native
                ' workbook format. Passing False replaces any existing file.
                My.Computer.FileSystem.WriteAllText(SaveFileDialog.FileName, WebBrowser1.DocumentText, False)
                Me.Cursor = Cursors.Default
                If File.Exists(SaveFileDialog.FileName) Then
                    MsgBox(SaveFileDialog.FileName & " created successfully!")
                Else
                    MsgBox("File Creation Error!")
                End If
            Catch Ex As Exception
                MsgBox(Ex.ToString)
            End Try
        End If
        Me.Cursor = Cursors.Default
    End Sub
    Private Sub cmdPDF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPDF.Click
        Dim SaveFileDialog = New System.Windows.Forms.SaveFileDialog()
        SaveFileDialog.Filter = "PDF Documents (*.pdf)|*.pdf"
        SaveFileDialog.FileName = "PDFDocument.PDF"
        If (SaveFileDialog.ShowDialog() = DialogResult.OK) Then
            Try
                Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
                Dim b As New System.Text.StringBuilder
                Dim stringReader As New System.IO.StringReader(WebBrowser1.DocumentText)
                Dim filepath As String = SaveFileDialog.FileName
                Dim stringWriter As New System.IO.StringWriter()
                ' FileMode.Create truncates an existing file. Using closes the stream even if
                ' parsing throws, which can leave a partial PDF on disk.
                Using ostream As New FileStream(filepath, FileMode.Create)
                    ' The page is A4 with margins, in points, of 10 left, 10 right, 100 top and 0
                    ' bottom.
                    Dim doc As New iTextSharp.text.Document(iTextSharp.text.PageSize.A4, 10, 10, 100, 0)
                    Dim worker As New iTextSharp.text.html.simpleparser.HTMLWorker(doc)

                    ' The writer must be attached before Open so that the parsed content flows
                    ' into ostream. The order GetInstance, Open, Parse, Close is required, and
                    ' Close finalises the PDF.
                    iTextSharp.text.pdf.PdfWriter.GetInstance(doc, ostream)
                    doc.Open()
                    ' HTMLWorker turns the markup into iTextSharp elements added to doc. Markup it
                    ' cannot handle raises an exception that lands in the Catch.
                    worker.Parse(stringReader)
                    doc.Close()
                End Using

                Me.Cursor = Cursors.Default
                If File.Exists(SaveFileDialog.FileName) Then
                    MsgBox(SaveFileDialog.FileName & " created successfully!")
                Else
                    MsgBox("File Creation Error!")
                End If
            Catch Ex As Exception
                ' The cursor is reset here as well as after End If, so the error box appears with
                ' the normal pointer.
                Me.Cursor = Cursors.Default
                MsgBox(Ex.ToString)
            End Try
        End If
        Me.Cursor = Cursors.Default
    End Sub
    Private Sub cmdDoc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDoc.Click
        Dim SaveFileDialog = New System.Windows.Forms.SaveFileDialog()
        SaveFileDialog.Filter = "Word Documents (*.doc)|*.doc"
        SaveFileDialog.FileName = "worddoc1.doc"

        If (SaveFileDialog.ShowDialog() = DialogResult.OK) Then
            Try
                Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
                ' As with Excel, the Word file holds HTML markup and replaces an existing file.
                My.Computer.FileSystem.WriteAllText(SaveFileDialog.FileName, WebBrowser1.DocumentText, False)
                Me.Cursor = Cursors.Default
                If File.Exists(SaveFileDialog.FileName) Then
                    MsgBox(SaveFileDialog.FileName & " created successfully!")
                Else
                    MsgBox("File Creation Error!")
                End If
            Catch Ex As Exception
                MsgBox(Ex.ToString)
            End Try
        End If
        Me.Cursor = Cursors.Default
    End Sub

End Class
