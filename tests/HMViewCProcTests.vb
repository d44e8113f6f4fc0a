''' <summary>
''' Checks HMViewCProc's View, lookups, appointment search and preview against fixed receipts,
''' consultants and one appointment. A fresh screen is shown after OpenModule for each test and
''' closed in Dispose. Dialogs that the screen opens with ShowDialog are answered by WhenShown,
''' which must be armed before the click that blocks.
''' </summary>
Public Class HMViewCProcTests
    Implements IDisposable

    Private ReadOnly screen As HMViewCProc

    Public Sub New()
        ' Within the viewed period, R1 is the only uncancelled morning receipt of the first
        ' consultant: R2 is from the evening, R3 belongs to another consultant, R4 is cancelled,
        ' and R5 falls outside the period.
        Exec("delete from HMRecMast", "delete from gltranlink", "delete from HMConsultants", "delete from HMApp", "delete from hmpatients",
             "insert into HMRecMast(entrydate,PaymentMode,receiptno,mrno,patientname,drname,NetAmount,staffshift,iscancel) values " &
             "('2026-11-10','Cash','R1',501,'Sara Ali','Dr Ahmed Khan',1500,'Morning',null)," &
             "('2026-11-10','Cash','R2',502,'Omar Farooq','Dr Ahmed Khan',900,'Evening',0)," &
             "('2026-11-11','Card','R3',503,'Hina Raza','Dr Bilal',700,'Morning',0)," &
             "('2026-11-12','Cash','R4',504,'Ali Shah','Dr Ahmed Khan',800,'Morning',1)," &
             "('2026-12-01','Cash','R5',505,'Zara Khan','Dr Ahmed Khan',600,'Morning',0)",
             "insert into HMConsultants(conscode,consdesc,iscancel) values ('C1','Dr Ahmed Khan',0),('C2','Dr Bilal',null),('C3','Dr Aamir',1)",
             "insert into hmpatients(mrno) values (501)",
             "insert into HMApp(appid,drname,appdate,mrno,patientname,contact) values (7001,'Dr Bilal','2026-11-20',501,'Sara Ali','0300111')")
        OpenModule()
        screen = New HMViewCProc
        screen.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        screen.Close()
    End Sub

    Private Sub View(ByVal fm As String, ByVal [to] As String, ByVal doctor As String, ByVal shift As String)
        screen.datefm.Text = fm : screen.dateto.Text = [to] : screen.drname.Text = doctor : screen.staffshift.Text = shift
        screen.cmdView.PerformClick()
    End Sub

    <Fact>
    Public Sub ViewShowsTheUncancelledReceiptsOfThePeriodDoctorAndShift()
        View("01/Nov/2026", "30/Nov/2026", "Ahmed", "Morning")
        Assert.Equal({"R1"}, Column(screen.FindGrid, "receiptno"))
        View("01/Nov/2026", "30/Nov/2026", "", "")
        ' An empty doctor and shift apply no filter on those fields, leaving the period's three
        ' uncancelled receipts.
        Assert.Equal({"R1", "R2", "R3"}, Column(screen.FindGrid, "receiptno"))
    End Sub

    <Fact>
    Public Sub DoctorLookupKeepsThePickedConsultant()
        ' The cancelled consultant is not listed, and double-clicking row 1 picks the second
        ' consultant, whose description lands in drname.
        WhenShown(Of FindWind)(Sub(f)
                                   Assert.Equal({"Dr Ahmed Khan", "Dr Bilal"}, Column(f.FindGrid, "consdesc"))
                                   DoubleClickCell(f.FindGrid, 1)
                               End Sub)
        screen.btndrname.PerformClick()
        Assert.Equal("Dr Bilal", screen.drname.Text)
    End Sub

    <Fact>
    Public Sub DateButtonsKeepThePickedDateAndCancelKeepsTheFirst()
        screen.datefm.Text = "01/Nov/2026" : screen.dateto.Text = "30/Nov/2026"
        WhenShown(Of ADPickDate)(Sub(f)
                                     f.MonthCalendar1.SetDate(New Date(2026, 11, 5))
                                     f.btnOk.PerformClick()
                                 End Sub)
        screen.btndatefm.PerformClick()
        Assert.Equal("05/Nov/2026", screen.datefm.Text)
        ' The calendar is moved before Cancel, so an unchanged To box shows that a cancelled pick
        ' keeps the earlier text.
        WhenShown(Of ADPickDate)(Sub(f)
                                     f.MonthCalendar1.SetDate(New Date(2026, 11, 9))
                                     f.BtnCancel.PerformClick()
                                 End Sub)
        screen.btndateto.PerformClick()
        Assert.Equal("30/Nov/2026", screen.dateto.Text)
    End Sub

    <Fact>
    Public Sub FindAppFillsDoctorAndDatesFromThePickedAppointment()
        Dim finder As HMFindApp = Nothing
        ' The dialog is kept in finder so that it can be checked as closed once the pick has set
        ' sfindappid.
        WhenShown(Of HMFindApp)(Sub(f)
                                    finder = f
                                    f.findvoch.Text = "7001"
                                    f.FindNow.PerformClick()
                                    DoubleClickCell(f.FindGrid, 0)
                                End Sub)
        screen.cmdFind.PerformClick()
        Assert.Equal(7001, sfindappid)
        Assert.False(finder.Visible)
        Assert.Equal("Dr Bilal", screen.drname.Text)
        Assert.Equal("20/Nov/2026", screen.datefm.Text)
        Assert.Equal("20/Nov/2026", screen.dateto.Text)
    End Sub

    <Fact>
    Public Sub PreviewHandsTheGridRowsToTheReportAsHtml()
        ' Filtering on part of the second consultant's name leaves only R3, so R1 must be absent
        ' from the page, and the printed period is the one View stored.
        View("01/Nov/2026", "30/Nov/2026", "Bilal", "")
        Dim html As String = screen.Preview_Html()
        Assert.Contains("<th>receiptno</th>", html)
        Assert.Contains("<td>R3</td>", html)
        Assert.Contains("<td>Hina Raza</td>", html)
        Assert.Contains("01/Nov/2026 to 30/Nov/2026", html)
        Assert.DoesNotContain("R1", html)
        screen.cmdPrvw.PerformClick()
        ' The preview window is found by its form name, since cmdPrvw keeps no reference to it.
        Dim report As Form = Application.OpenForms("ShowPDF")
        Assert.True(report.Visible)
        report.Close()
    End Sub
End Class
