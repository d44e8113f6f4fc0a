''' <summary>
''' Checks the host-facing MAINCLASS and the database helpers. CallObject must open the screen
''' titled with the menu description and return sErrMsg, and CallForm must return the screen
''' unshown. InitSetup must load the user type and the setup row, and a database error must leave
''' its text in sErrMsg.
''' </summary>
Public Class ModuleTests
    <Fact>
    Public Sub CallObjectOpensTheScreenAndReturnsNoError()
        OpenModule()
        Dim host As New MAINCLASS
        Assert.Equal(5.0, host.AddMyValues(2, 3))
        Assert.Equal("", host.CallObject("HMVIEWCPROC"))
        Dim frm As Form = Application.OpenForms("HMViewCProc")
        Assert.Equal("Consultants' Receipts", frm.Text)
        frm.Close()
        Dim unshown As Form = host.CallForm("HMVIEWCPROC")
        Assert.IsType(Of HMViewCProc)(unshown)
        Assert.False(unshown.Visible)
    End Sub

    <Fact>
    Public Sub CallObjectReturnsTheErrorWhenNoServerListens()
        ' A port where no server listens makes every query fail; the screen still opens and is
        ' closed here, and the result must be the message left in sErrMsg.
        MAINCLASS.Set_constring = "server=127.0.0.1;port=1;database=hmdb;uid=hmuser;pwd=hmpass"
        Dim result As String = New MAINCLASS().CallObject("HMVIEWCPROC")
        Application.OpenForms("HMViewCProc").Close()
        Assert.NotEqual("", result)
        Assert.Equal(sErrMsg, result)
    End Sub

    <Fact>
    Public Sub InitSetupReadsTheUserTypeAndTheSetupRow()
        OpenModule("U", 30, 1)
        Assert.Equal("U", sUserType)
        Assert.Equal(30, sReportLimitDays)
        Assert.True(sFindAutoRefr)
        Assert.Equal(Today, mdatefm)
        Assert.Equal(Today, mdateto)
    End Sub

    <Fact>
    Public Sub ADatabaseErrorLeavesItsMessageAndAnEmptyTable()
        OpenModule()
        Dim dt As DataTable = getdata(dsnCompType, dsnCompStr, "select nosuchcolumn from adusers")
        Assert.Equal(0, dt.Rows.Count)
        Assert.Contains("nosuchcolumn", sErrMsg)
        ' Cleared so that the next comparison shows that Exec_SQL itself set sErrMsg.
        sErrMsg = ""
        Dim err As String = Exec_SQL(dsnCompType, dsnCompStr, "update nosuchtable set a=1")
        Assert.Contains("nosuchtable", err)
        Assert.Equal(err, sErrMsg)
    End Sub
End Class
