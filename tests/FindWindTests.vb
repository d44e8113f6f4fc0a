''' <summary>
''' Drives FindWind through HelpShow with three consultants, the third of them cancelled. Checks
''' what a pick, a search, a close and an unknown field hand back. Each WhenShown is armed before
''' HelpShow, since HelpShow waits in ShowDialog until the dialog closes.
''' </summary>
Public Class FindWindTests
    Public Sub New()
        Exec("delete from HMConsultants",
             "insert into HMConsultants(conscode,consdesc,iscancel) values ('C1','Dr Ahmed Khan',0),('C2','Dr Bilal',null),('C3','Dr Aamir',1)")
        OpenModule()
    End Sub

    <Fact>
    Public Sub APickReturnsTheReturnColumnOrTheCodeColumn()
        WhenShown(Of FindWind)(Sub(f)
                                   Assert.Equal("Find : Consultants ", f.Text)
                                   DoubleClickCell(f.FindGrid, 1)
                               End Sub)
        ' With consdesc as the return column, the picked row's description comes back. With an
        ' empty return column the code column comes back, and the lower-case field name is
        ' accepted too.
        Assert.Equal("Dr Bilal", HelpShow("CONSCODE", "HMVIEWCPROC", "old", "consdesc"))
        WhenShown(Of FindWind)(Sub(f) DoubleClickCell(f.FindGrid, 1))
        Assert.Equal("C2", HelpShow("conscode", "HMVIEWCPROC", "old", ""))
    End Sub

    <Fact>
    Public Sub TheSearchNarrowsTheRowsAndEnterPicksOne()
        WhenShown(Of FindWind)(Sub(f)
                                   f.findtext.Text = "bil"
                                   Assert.Equal({"Dr Bilal"}, Column(f.FindGrid, "consdesc"))
                                   f.ActiveControl = f.FindGrid
                                   ' &H100 is the Windows key-down message. ProcessCmdKey is
                                   ' protected, so it is called through reflection with the grid
                                   ' active, where Enter picks the current row.
                                   Dim msg As Message = Message.Create(f.FindGrid.Handle, &H100, New IntPtr(Keys.Enter), IntPtr.Zero)
                                   GetType(FindWind).GetMethod("ProcessCmdKey", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance) _
                                       .Invoke(f, New Object() {msg, Keys.Enter})
                               End Sub)
        Assert.Equal("Dr Bilal", HelpShow("CONSCODE", "HMVIEWCPROC", "old", "consdesc"))
    End Sub

    <Fact>
    Public Sub ClosingWithoutAPickReturnsTheCurrentValue()
        WhenShown(Of FindWind)(Sub(f) f.Close())
        Assert.Equal("old", HelpShow("CONSCODE", "HMVIEWCPROC", "old", "consdesc"))
    End Sub

    <Fact>
    Public Sub AnUnknownFieldReturnsTheCurrentValueAndOpensNoDialog()
        Dim opened As Boolean = False
        Dim watch As Timer = WhenShown(Of FindWind)(Sub(f)
                                                        opened = True
                                                        f.Close()
                                                    End Sub)
        ' The timer stays armed through HelpShow and is disposed afterwards, so opened shows
        ' whether any FindWind appeared at all.
        Assert.Equal("old", HelpShow("NOSUCHFIELD", "HMVIEWCPROC", "old", "consdesc"))
        watch.Dispose()
        Assert.False(opened)
    End Sub
End Class
