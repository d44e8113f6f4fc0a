''' <summary>
''' Opens a modal lookup window for a field key and returns the value picked there. The whole setup
''' lives in public module-level fields rather than in parameters. HelpShow clears those fields,
''' then matches the uppercased key to a caption, a two-column SQL select with filter, sort column
''' and column widths, and stores them. Next it shows FindWind modally and, once that window closes,
''' reads sHelpSele and sHelpText to decide what to return. Because the fields are shared, only one
''' lookup can be set up at a time, and a new call overwrites the previous one.
''' </summary>
Module HelpModule
    ''' <summary>
    ''' Set to False at the start of every call; HelpShow returns sHelpText only if this is True
    ''' after the window closes.
    ''' </summary>
    Public sHelpSele As Boolean
    ''' <summary>
    ''' Becomes True only when the key matches a case, and it alone decides whether FindWind is
    ''' shown.
    ''' </summary>
    Public sHelpExst As Boolean
    ''' <summary>
    ''' sHelpColWidth is a comma-separated width list; every case sets "20,60," for the code and
    ''' description columns, with a trailing comma.
    ''' </summary>
    Public sHelpText, sHelpColWidth As String
    ''' <summary>
    ''' sHelpCapt starts each call as the uppercased key and is replaced by a "Find : ..." caption
    ''' when a case matches; sHelpRSet ends up holding the complete SQL text.
    ''' </summary>
    Public sHelpCapt, sHelpRSet, sshelptext As Object
    ''' <summary>
    ''' Zero-based positions in the select list: every case puts the code at 0 and the description
    ''' at 1.
    ''' </summary>
    Public sHelpCol, sHelpDescCol As Integer
    ''' <summary>
    ''' sHelpQuery holds the select and from clause, sHelpCond1 and sHelpCond2 the where conditions,
    ''' and sHelpOrder the sort column; sHelpQuery2 is set to "" here and no case assigns it.
    ''' </summary>
    Public sHelpQuery, sHelpCond1, sHelpCond2, sHelpQuery2, sHelpOrder As String
    Public sHelpCurrValu As Object
    ''' <summary>
    ''' In every case sHelpColName names the same column as sHelpOrder; sHelpRetuCol is copied
    ''' straight from the retuCol argument.
    ''' </summary>
    Public sHelpColName, sHelpRetuCol As String
    Private mQuery As String = ""

    ''' <summary>
    ''' Only memVar picks the lookup, and it is matched regardless of case because it is uppercased
    ''' first; currValu is both published for the window and used as the fallback result.
    ''' </summary>
    Public Function HelpShow(ByVal memVar As String, ByVal progName As String, ByVal currValu As String, ByVal retuCol As String, Optional ByVal chkval As String = "") As String
        ' Every shared field is reset before the Select runs, so no caption, query or earlier
        ' selection from a previous call leaks into this one.
        memVar = UCase(memVar) : progName = UCase(progName) : sHelpSele = False : sHelpText = "" : sHelpExst = False : sHelpCapt = memVar
        sHelpRSet = "" : sHelpCurrValu = currValu : sHelpCol = 0 : sHelpRetuCol = retuCol : sHelpCond1 = ""
        sHelpCond2 = "" : sHelpQuery2 = ""
        ' sHelpExst was set to False just above, so this branch is always taken.
        If sHelpExst = False Then
            ' A key that matches no case leaves sHelpExst False, so no window opens and currValu
            ' comes back unchanged.
            Select Case memVar
                Case "MRNO"
                    sHelpCapt = "Find : Patients " : sHelpExst = True : sHelpColWidth = "20,60," : sHelpCol = 0 : sHelpDescCol = 1
                    sHelpQuery = "select mrno,patientname from HMPatients " : sHelpCond1 = "(iscancel is null or iscancel<=0) "
                    sHelpCond2 = "" : sHelpOrder = "patientname" : sHelpColName = "patientname"
                    ' For MRNO this builds "select mrno,patientname from HMPatients where
                    ' (iscancel is null or iscancel<=0)" followed by " order by patientname", with
                    ' extra spaces where the empty sHelpCond2 sits.
                    sHelpRSet = sHelpQuery & "where " & sHelpCond1 & " " & sHelpCond2 & " order by " & sHelpOrder
                Case "PAYMCODE"
                    sHelpCapt = "Find : Payment Modes" : sHelpExst = True : sHelpColWidth = "20,60," : sHelpCol = 0 : sHelpDescCol = 1
                    sHelpQuery = "select paymcode,paymdesc from HMPayModes " : sHelpCond1 = "(iscancel is null or iscancel<=0) "
                    sHelpCond2 = "" : sHelpOrder = "paymdesc" : sHelpColName = "paymdesc"
                    sHelpRSet = sHelpQuery & "where " & sHelpCond1 & " " & sHelpCond2 & " order by " & sHelpOrder
                ' DEPRCODE and the PRTYCODE, ACCTCODE, CASHCODE, BANKCODE, PETTYCASH and SHARECODE
                ' cases build the same glaccts query, limited to active, uncancelled rows with
                ' ctrldetl=2; only the caption differs.
                Case "DEPRCODE"
                    sHelpCapt = "Find : Depreciation Heads" : sHelpExst = True : sHelpColWidth = "20,60," : sHelpCol = 0 : sHelpDescCol = 1
                    sHelpQuery = "select acctcode,acctdesc from glaccts " : sHelpCond1 = "(iscancel is null or iscancel<=0) and (inactive is null or inactive<=0) and ctrldetl=2 "
                    sHelpCond2 = "" : sHelpOrder = "acctdesc" : sHelpColName = "acctdesc"
                    sHelpRSet = sHelpQuery & "where " & sHelpCond1 & " " & sHelpCond2 & " order by " & sHelpOrder

                ' Each remaining case follows the same pattern: select the code and description,
                ' drop cancelled rows (null or non-positive iscancel is kept), and sort by the
                ' description.
                Case "PROCCODE"
                    sHelpCapt = "Find : Procedures " : sHelpExst = True : sHelpColWidth = "20,60," : sHelpCol = 0 : sHelpDescCol = 1
                    sHelpQuery = "select proccode,procdesc from HMProcedures " : sHelpCond1 = "(iscancel is null or iscancel<=0) "
                    sHelpCond2 = "" : sHelpOrder = "procdesc" : sHelpColName = "procdesc"
                    sHelpRSet = sHelpQuery & "where " & sHelpCond1 & " " & sHelpCond2 & " order by " & sHelpOrder
                Case "SUBCODE"
                    sHelpCapt = "Find : Sub Codes " : sHelpExst = True : sHelpColWidth = "20,60," : sHelpCol = 0 : sHelpDescCol = 1
                    sHelpQuery = "select subcode,subdesc from hmsurgerysubs " : sHelpCond1 = "(iscancel is null or iscancel<=0) "
                    sHelpCond2 = "" : sHelpOrder = "subdesc" : sHelpColName = "subdesc"
                    sHelpRSet = sHelpQuery & "where " & sHelpCond1 & " " & sHelpCond2 & " order by " & sHelpOrder

                Case "CONSCODE"
                    sHelpCapt = "Find : Consultants " : sHelpExst = True : sHelpColWidth = "20,60," : sHelpCol = 0 : sHelpDescCol = 1
                    sHelpQuery = "select conscode,consdesc from HMConsultants " : sHelpCond1 = "(iscancel is null or iscancel<=0) "
                    sHelpCond2 = "" : sHelpOrder = "consdesc" : sHelpColName = "consdesc"
                    sHelpRSet = sHelpQuery & "where " & sHelpCond1 & " " & sHelpCond2 & " order by " & sHelpOrder

                Case "SERVCODE"
                    sHelpCapt = "Find : Services " : sHelpExst = True : sHelpColWidth = "20,60," : sHelpCol = 0 : sHelpDescCol = 1
                    sHelpQuery = "select servcode,servdesc from HMServices " : sHelpCond1 = "(iscancel is null or iscancel<=0) "
                    sHelpCond2 = "" : sHelpOrder = "servdesc" : sHelpColName = "servdesc"
                    sHelpRSet = sHelpQuery & "where " & sHelpCond1 & " " & sHelpCond2 & " order by " & sHelpOrder

                Case "PRTYCODE"
                    sHelpCapt = "Find : Parties" : sHelpExst = True : sHelpColWidth = "20,60," : sHelpCol = 0 : sHelpDescCol = 1
                    sHelpQuery = "select acctcode,acctdesc from glaccts " : sHelpCond1 = "(iscancel is null or iscancel<=0) and (inactive is null or inactive<=0) and ctrldetl=2 "
                    sHelpCond2 = "" : sHelpOrder = "acctdesc" : sHelpColName = "acctdesc"
                    sHelpRSet = sHelpQuery & "where " & sHelpCond1 & " " & sHelpCond2 & " order by " & sHelpOrder

                Case "ACCTCODE"
                    sHelpCapt = "Find : Accounts" : sHelpExst = True : sHelpColWidth = "20,60," : sHelpCol = 0 : sHelpDescCol = 1
                    sHelpQuery = "select acctcode,acctdesc from glaccts " : sHelpCond1 = "(iscancel is null or iscancel<=0) and (inactive is null or inactive<=0) and ctrldetl=2 "
                    sHelpCond2 = "" : sHelpOrder = "acctdesc" : sHelpColName = "acctdesc"
                    sHelpRSet = sHelpQuery & "where " & sHelpCond1 & " " & sHelpCond2 & " order by " & sHelpOrder

                Case "CASHCODE"
                    sHelpCapt = "Find : Cash Accounts" : sHelpExst = True : sHelpColWidth = "20,60," : sHelpCol = 0 : sHelpDescCol = 1
                    sHelpQuery = "select acctcode,acctdesc from glaccts " : sHelpCond1 = "(iscancel is null or iscancel<=0) and (inactive is null or inactive<=0) and ctrldetl=2 "
                    sHelpCond2 = "" : sHelpOrder = "acctdesc" : sHelpColName = "acctdesc"
                    sHelpRSet = sHelpQuery & "where " & sHelpCond1 & " " & sHelpCond2 & " order by " & sHelpOrder

                Case "BANKCODE"
                    sHelpCapt = "Find : Bank Accounts" : sHelpExst = True : sHelpColWidth = "20,60," : sHelpCol = 0 : sHelpDescCol = 1
                    sHelpQuery = "select acctcode,acctdesc from glaccts " : sHelpCond1 = "(iscancel is null or iscancel<=0) and (inactive is null or inactive<=0) and ctrldetl=2 "
                    sHelpCond2 = "" : sHelpOrder = "acctdesc" : sHelpColName = "acctdesc"
                    sHelpRSet = sHelpQuery & "where " & sHelpCond1 & " " & sHelpCond2 & " order by " & sHelpOrder

                Case "PETTYCASH"
                    sHelpCapt = "Find : PETTYCASH Accounts" : sHelpExst = True : sHelpColWidth = "20,60," : sHelpCol = 0 : sHelpDescCol = 1
                    sHelpQuery = "select acctcode,acctdesc from glaccts " : sHelpCond1 = "(iscancel is null or iscancel<=0) and (inactive is null or inactive<=0) and ctrldetl=2 "
                    sHelpCond2 = "" : sHelpOrder = "acctdesc" : sHelpColName = "acctdesc"
                    sHelpRSet = sHelpQuery & "where " & sHelpCond1 & " " & sHelpCond2 & " order by " & sHelpOrder

                Case "SHARECODE"
                    sHelpCapt = "Find : Consultant Shares" : sHelpExst = True : sHelpColWidth = "20,60," : sHelpCol = 0 : sHelpDescCol = 1
                    sHelpQuery = "select acctcode,acctdesc from glaccts " : sHelpCond1 = "(iscancel is null or iscancel<=0) and (inactive is null or inactive<=0) and ctrldetl=2 "
                    sHelpCond2 = "" : sHelpOrder = "acctdesc" : sHelpColName = "acctdesc"
                    sHelpRSet = sHelpQuery & "where " & sHelpCond1 & " " & sHelpCond2 & " order by " & sHelpOrder

                Case "SHARECODE"
                    sHelpCapt = "Find : Consultant Shares" : sHelpExst = True : sHelpColWidth = "20,60," : sHelpCol = 0 : sHelpDescCol = 1
                    sHelpQuery = "select acctcode,acctdesc from glaccts " : sHelpCond1 = "(iscancel is null or iscancel<=0) and (inactive is null or inactive<=0) and ctrldetl=2 "
                    sHelpCond2 = "" : sHelpOrder = "acctdesc" : sHelpColName = "acctdesc"
                    sHelpRSet = sHelpQuery & "where " & sHelpCond1 & " " & sHelpCond2 & " order by " & sHelpOrder

                Case "USERID"
                    sHelpCapt = "Find : User Ids" : sHelpExst = True : sHelpColWidth = "20,60," : sHelpCol = 0 : sHelpDescCol = 1
                    ' isnull(userinvisible,0) treats a null flag as 0, so users without the flag
                    ' are listed; unlike the other cases, this list is sorted by userid instead of
                    ' the description.
                    sHelpQuery = "select userid,username from adusers " : sHelpCond1 = "(iscancel is null or iscancel<=0) and isnull(userinvisible,0)<=0 "
                    sHelpCond2 = "" : sHelpOrder = "userid" : sHelpColName = "userid"
                    sHelpRSet = sHelpQuery & "where " & sHelpCond1 & " " & sHelpCond2 & " order by " & sHelpOrder

            End Select
        End If
        If sHelpExst = True Then
            ' A new FindWind is created on every call, and ShowDialog blocks until it closes, so
            ' sHelpSele and sHelpText are read only after the user has finished.
            Dim okform As New FindWind : okform.ShowDialog()
        End If
        ' If nothing was selected, for example when the window is closed without a choice, the
        ' original currValu is returned, so the caller can assign the result straight back to its
        ' field.
        If sHelpSele = True Then HelpShow = sHelpText Else HelpShow = currValu
    End Function

End Module
