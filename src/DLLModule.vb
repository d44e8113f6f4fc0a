Module DLLModule
    ''' <summary>
    ''' The module's globals: what the host set on MAINCLASS, the formats of dates, the user's
    ''' setup, and the values that the dialogs hand back to the screen that opened them.
    ''' </summary>
    Public sErrMsg As String = ""
    Public sisCallObj As Boolean
    Public sObjTag As Object
    Public sUserId, sCompId, sBranCode, sMenuDesc, sFormPara, sLinkDoc As String
    Public sUserType As String = ""
    Public sYearTag As String = ""
    Public sDtQuery, sDtFormatMMM As String
    Public sReportLimitDays As Integer
    Public sFindAutoRefr As Boolean
    Public sFindVochType, sFindVochNo As String
    Public sPickDate As String
    Public sfindappid As Integer
    Public sfinddrname As String
    Public sfindappdate As Date
    Public mdatefm, mdateto As Date

    ''' <summary>
    ''' The look of the module's read-only grids: a navy bold header, black lines, no row headers.
    ''' </summary>
    Public Sub Style_Grid(ByVal grid As DataGridView)
        With grid.ColumnHeadersDefaultCellStyle
            .BackColor = Color.Navy
            .ForeColor = Color.White
            .Font = New Font(grid.Font, FontStyle.Bold)
            .Alignment = DataGridViewContentAlignment.MiddleCenter
        End With
        With grid
            .ReadOnly = True
            .ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.Single
            .CellBorderStyle = DataGridViewCellBorderStyle.Single
            .GridColor = Color.Black
            .RowHeadersVisible = False
            .MultiSelect = False
        End With
    End Sub

    Public Sub Para2Var(ByVal s_objtag As Object)
        sObjTag = s_objtag
        dsnCompStr = MAINCLASS.Set_constring
        sUserId = MAINCLASS.Set_UserId
        sCompId = MAINCLASS.Set_CompId
        sBranCode = MAINCLASS.Set_BranCode
        sMenuDesc = MAINCLASS.Set_Menudesc
        sFormPara = MAINCLASS.Set_FormPara
        sLinkDoc = MAINCLASS.Set_LinkDoc
    End Sub

    ''' <summary>
    ''' Sets the formats and the period, then reads the user's type and the setup row. A failure
    ''' leaves its message in sErrMsg, which CallObject hands back to the host.
    ''' </summary>
    Public Sub InitSetup()
        dsnCompType = "MYSQL"
        sDtQuery = "yyyy-MM-dd" : sDtFormatMMM = "dd/MMM/yyyy"
        mdatefm = Today : mdateto = Today
        Try
            Dim dt As DataTable
            sUserType = ""
            If Len(Trim(sUserId)) > 0 Then
                dt = adusers_getdata(sUserId)
                If dt.Rows.Count > 0 Then sUserType = Trim(dt.Rows(0).Item("usertype") & "")
            End If
            dt = adsetup_getdata("")
            If dt.Rows.Count > 0 Then
                sReportLimitDays = Val(dt.Rows(0).Item("reportlimitdays") & "")
                sFindAutoRefr = Val(dt.Rows(0).Item("findautorefr") & "") <> 0
            End If
        Catch ex As Exception
            sErrMsg = ex.Message
        End Try
    End Sub
End Module
