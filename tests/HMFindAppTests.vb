''' <summary>
''' Searches appointments in HMFindApp by reference, patient, date and phone over three rows, the
''' third of them cancelled, and checks the grid's appid column. One dialog is shown in the
''' constructor and closed in Dispose.
''' </summary>
Public Class HMFindAppTests
    Implements IDisposable

    Private ReadOnly finder As New HMFindApp

    Public Sub New()
        ' 7003 shares its patient with 7001 and its day with 7002, but it is cancelled, so neither
        ' the patient search nor the date search should list it.
        Exec("delete from HMApp", "delete from hmpatients", "insert into hmpatients(mrno) values (501),(502)",
             "insert into HMApp(appid,drname,appdate,mrno,patientname,contact,iscancel) values " &
             "(7001,'Dr Bilal','2026-11-20',501,'Sara Ali','0300111',null)," &
             "(7002,'Dr Ahmed Khan','2026-11-21',502,'Omar Farooq','0300222',0)," &
             "(7003,'Dr Bilal','2026-11-21',501,'Sara Ali','0300111',1)")
        OpenModule()
        finder.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        finder.Close()
    End Sub

    <Fact>
    Public Sub SearchByRefPatientOrDateFindsJustTheMatchingAppointments()
        finder.findvoch.Text = "7002"
        finder.FindNow.PerformClick()
        Assert.Equal({"7002"}, Column(finder.FindGrid, "appid"))
        finder.findvoch.Text = "" : finder.findpatient.Text = "Sara Ali"
        finder.FindNow.PerformClick()
        Assert.Equal({"7001"}, Column(finder.FindGrid, "appid"))
        finder.findpatient.Text = ""
        finder.findappdate.Value = New Date(2026, 11, 21)
        ' No FindNow follows: checking seleappdate is expected to search on its own, just as
        ' typing into findcell does.
        finder.seleappdate.Checked = True
        Assert.Equal({"7002"}, Column(finder.FindGrid, "appid"))
    End Sub

    <Fact>
    Public Sub TypingAPhoneNumberSearchesAtOnce()
        finder.findcell.Text = "0300222"
        Assert.Equal({"7002"}, Column(finder.FindGrid, "appid"))
    End Sub
End Class
