''' <summary>
''' Checks that an upload which cannot succeed still leaves its local source file unlocked.
''' </summary>
Public Class WebModuleTests
    <Fact>
    Public Sub AFailedUploadReleasesTheLocalFile()
        Dim path As String = IO.Path.GetTempFileName()
        Assert.NotEqual("", UploadFile(path, "ftp://127.0.0.1:1/report.txt", "user", "pass"))
        ' Opening with FileShare.None throws while any handle remains, proving the upload released
        ' it.
        IO.File.Open(path, IO.FileMode.Open, IO.FileAccess.ReadWrite, IO.FileShare.None).Close()
        IO.File.Delete(path)
    End Sub
End Class
