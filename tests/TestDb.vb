<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' What the tests share: the module opened as the host opens it, their own rows in the test
' database, and the means to drive a dialog that the code under test opens with ShowDialog.
Friend Module TestDb
    Friend ReadOnly ConnStr As String = "server=127.0.0.1;port=" & If(Environment.GetEnvironmentVariable("HMDB_PORT"), "3316") & ";database=hmdb;uid=hmuser;pwd=hmpass"

    ' Writes the user TESTER of the given type and the setup row, sets the host's values on
    ' MAINCLASS, and runs Para2Var and InitSetup as CallObject does.
    Friend Sub OpenModule(Optional ByVal usertype As String = "A", Optional ByVal limitdays As Integer = 0, Optional ByVal autorefr As Integer = 0)
        Exec("delete from adusers", "delete from adsetup",
             "insert into adusers(userid,usertype) values('TESTER','" & usertype & "')",
             "insert into adsetup(reportlimitdays,findautorefr) values(" & limitdays & "," & autorefr & ")")
        MAINCLASS.Set_constring = ConnStr : MAINCLASS.Set_UserId = "TESTER" : MAINCLASS.Set_BranCode = "1"
        MAINCLASS.Set_Menudesc = "Consultants' Receipts"
        sErrMsg = "" : Para2Var("HMVIEWCPROC") : InitSetup()
        Assert.Equal("", sErrMsg)
    End Sub

    Friend Sub Exec(ByVal ParamArray sqls() As String)
        For Each sql As String In sqls
            Dim err As String = Exec_SQL("MYSQL", ConnStr, sql)
            If err <> "" Then Throw New Exception(err & ": " & sql)
        Next
    End Sub

    ' Runs the action on the first modal form of type T, from a timer of this thread, so that it
    ' also runs while a ShowDialog of that form waits. Stopping the timer that it returns cancels it.
    Friend Function WhenShown(Of T As Form)(ByVal action As Action(Of T)) As Timer
        Dim tmr As New Timer With {.Interval = 50}
        AddHandler tmr.Tick, Sub()
                                 For Each f As Form In Application.OpenForms
                                     If TypeOf f Is T AndAlso f.Visible AndAlso f.Modal Then
                                         tmr.Stop()
                                         action(DirectCast(f, T))
                                         Exit For
                                     End If
                                 Next
                             End Sub
        tmr.Start()
        Return tmr
    End Function

    ' The values of a column in the grid's rows, in their order.
    Friend Function Column(ByVal grid As DataGridView, ByVal name As String) As String()
        Return grid.Rows.Cast(Of DataGridViewRow).Where(Function(r) Not r.IsNewRow).Select(Function(r) Convert.ToString(r.Cells(name).Value)).ToArray
    End Function

    ' A double-click on a cell, raised through the grid's own event.
    Friend Sub DoubleClickCell(ByVal grid As DataGridView, ByVal row As Integer)
        GetType(DataGridView).GetMethod("OnCellDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance) _
            .Invoke(grid, New Object() {New DataGridViewCellEventArgs(0, row)})
    End Sub
End Module
