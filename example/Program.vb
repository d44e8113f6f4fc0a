' An example host: it does the suite's main program's part and no more. It sets what the host
' sets on MAINCLASS from its command line, opens the module's screen through CallObject, prints
' what CallObject returns, and runs the message loop until the screen closes.
' Arguments: connection string, user, company, branch, menu description, tag.
Module Program
    Sub Main(ByVal args() As String)
        MODHMVIEWCPROC.MAINCLASS.Set_constring = args(0)
        MODHMVIEWCPROC.MAINCLASS.Set_UserId = args(1)
        MODHMVIEWCPROC.MAINCLASS.Set_CompId = args(2)
        MODHMVIEWCPROC.MAINCLASS.Set_BranCode = args(3)
        MODHMVIEWCPROC.MAINCLASS.Set_Menudesc = args(4)
        Dim host As New MODHMVIEWCPROC.MAINCLASS
        Console.WriteLine("CallObject returned: """ & host.CallObject(args(5)) & """")
        Application.Run(Application.OpenForms(0))
    End Sub
End Module
