''' <summary>
''' Clicks each of ShowPDF's four save buttons and expects each click to open a modal form, which
''' WhenShown closes. The watch timer is disposed after every click so that an unanswered one does
''' not carry over to the next button.
''' </summary>
Public Class ShowPDFTests
    <Fact>
    Public Sub EachSaveButtonOpensItsSaveDialog()
        Dim report As New ShowPDF
        report.Show()
        For Each button As ToolStripButton In {report.cmdHTML, report.cmdXLS, report.cmdPDF, report.cmdDoc}
            Dim opened As Boolean = False
            Dim watch As Timer = WhenShown(Of Form)(Sub(f)
                                                        opened = True
                                                        f.Close()
                                                    End Sub)
            button.PerformClick()
            watch.Dispose()
            Assert.True(opened, button.Name)
        Next
        report.Close()
    End Sub
End Class
