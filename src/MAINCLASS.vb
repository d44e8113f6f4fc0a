''' <summary>
''' Holds session-wide values (connection string, user, company, branch, menu text, form parameter
''' and linked document) in shared fields behind Set_ properties, so a value set through one
''' reference is seen by every instance. CallObject and CallForm both clear sErrMsg, set sisCallObj,
''' pass the tag to Para2Var and run InitSetup before creating an HMViewCProc. CallObject shows that
''' form itself and returns sErrMsg. CallForm returns the form unshown for the caller to display.
''' </summary>
Public Class MAINCLASS
    Private Shared v_constring As String
    Public Shared Property Set_constring() As String
        Get
            Return v_constring
        End Get
        Set(ByVal value As String)
            v_constring = value
        End Set
    End Property

    Private Shared v_userid As String
    Public Shared Property Set_UserId() As String
        Get
            Return v_userid
        End Get
        Set(ByVal value As String)
            v_userid = value
        End Set
    End Property

    Private Shared v_compid As String
    Public Shared Property Set_CompId() As String
        Get
            Return v_compid
        End Get
        Set(ByVal value As String)
            v_compid = value
        End Set
    End Property

    Private Shared v_brancode As String
    Public Shared Property Set_BranCode() As String
        Get
            Return v_brancode
        End Get
        Set(ByVal value As String)
            v_brancode = value
        End Set
    End Property

    Private Shared v_menudesc As String
    Public Shared Property Set_Menudesc() As String
        Get
            Return v_menudesc
        End Get
        Set(ByVal value As String)
            v_menudesc = value
        End Set
    End Property

    Private Shared v_formpara As String
    Public Shared Property Set_FormPara() As String
        Get
            Return v_formpara
        End Get
        Set(ByVal value As String)
            v_formpara = value
        End Set
    End Property

    Private Shared v_linkdoc As String
    Public Shared Property Set_LinkDoc() As String
        Get
            Return v_linkdoc
        End Get
        Set(ByVal value As String)
            v_linkdoc = value
        End Set
    End Property

    Function AddMyValues(ByVal Value1 As Double, ByVal Value2 As Double) As Object
        ' Adds as Double and boxes the result as Object, e.g. 1.5 and 2 give 3.5.
        Return Value1 + Value2
    End Function

    Function CallObject(ByVal s_objtag As Object) As Object
        sErrMsg = "" : sisCallObj = True
        ' Para2Var runs before InitSetup, and both run before the form is constructed, so the new
        ' form sees whatever state they leave.
        Para2Var(s_objtag) : InitSetup()

        Dim frmobj As New HMViewCProc()
        frmobj.Show()
        ' Show does not wait for the form to close, so the returned sErrMsg holds only what was
        ' set up to this point.
        Return sErrMsg
    End Function

    Function CallForm(ByVal s_objtag As Object) As System.Windows.Forms.Form
        sErrMsg = "" : sisCallObj = True
        Para2Var(s_objtag) : InitSetup()

        ' No error text is returned here; the caller must read sErrMsg itself.
        Return New HMViewCProc()
    End Function
End Class
