Imports System.Web
Imports System.Data.OleDb
Imports MySql.Data.MySqlClient
Module GLModule
    Dim mQuery As String
    Dim mstrPass As String
    Dim mvochtype As String
    Dim mvochno As String

    ''' <summary>
    ''' Builds the next voucher number for a type and branch in the date's month: the highest
    ''' existing number whose first four characters match the date as yyMM, plus one. The table name
    ''' carries DLLModule.sYearTag as a suffix.
    ''' </summary>
    Public Function ChckGLVno(ByVal mvochdate As Object, ByVal mvochtype As Object, ByVal mbrancode As Object) As String
        Dim mQuery As String
        Dim mIntQue As DataTable
        mQuery = "select max(vochno) as MaxVochno "
        mQuery += "from glmast" & DLLModule.sYearTag & " "
        mQuery += "where vochtype='" & Replace(Convert.ToString(mvochtype), "'", "''") & "' and brancode=" & mbrancode & " "
        mQuery += "and left(vochno,4)='" & Format(mvochdate, "yyMM") & "' "
        mIntQue = DBFunctions.getdata(DBFunctions.dsnCompType, DBFunctions.dsnCompStr, mQuery)
        ' MAX over no matching rows still returns one row, but with a null value, so a month's
        ' first voucher is usually caught by the next branch and becomes yyMM followed by 00001.
        If mIntQue.Rows.Count < 1 Then
            Return Format(mvochdate, "yyMM") + "00001"
        ElseIf IsDBNull(mIntQue.Rows(0).Item("MaxVochno")) Then
            Return Format(mvochdate, "yyMM") + "00001"
        Else
            ' Val drops leading zeros, so padding back to nine digits keeps the yyMM prefix, e.g.
            ' "050300017" becomes 50300018, then "050300018".
            Return Format(Val(mIntQue.Rows(0).Item("maxvochno")) + 1, "000000000")
        End If
    End Function
    ''' <summary>
    ''' Returns an account's closing balance over the branches in MBranList, which goes unquoted
    ''' into IN() as a comma-separated list. The result is opening amounts plus signed transactions
    ''' plus link debits minus link credits, skipping cancelled rows.
    ''' </summary>
    Public Function GetGLBalance(ByVal MBranList As String, ByVal m_glcode As String) As Double
        Dim mQuery As String
        Dim Balance As Double = 0.0
        Dim mIntRead As DataTable
        mQuery = "select sum(dt.closamnt) as closamnt "
        mQuery += "from ("
        mQuery += "select sum(a.openamnt) as closamnt "
        mQuery += "from glaccts a "
        mQuery += "where (a.iscancel is null or a.iscancel<=0) and a.brancode in(" & MBranList & ") and a.acctcode='" & Replace(m_glcode, "'", "''") & "' "
        mQuery += "and a.openamnt is not null "
        mQuery += "union all "
        ' drcrsign sets the sign of each transaction amount.
        mQuery += "select sum(a.amount*a.drcrsign) as closamnt "
        mQuery += "from gltran a "
        mQuery += "where (a.iscancel is null or a.iscancel<=0) and a.brancode in(" & MBranList & ") and a.acctcode='" & Replace(m_glcode, "'", "''") & "' "
        mQuery += "and a.amount is not null "
        mQuery += "union all "
        mQuery += "select sum(a.dramount) as closamnt "
        mQuery += "from gltranlink a "
        mQuery += "where (a.iscancel is null or a.iscancel<=0) and a.brancode in(" & MBranList & ") and a.dracctcode='" & Replace(m_glcode, "'", "''") & "' "
        mQuery += "and a.dramount is not null "
        mQuery += "union all "
        ' Credits from link rows are negated so they lower the balance.
        mQuery += "select sum(a.cramount*-1) as closamnt "
        mQuery += "from gltranlink a "
        mQuery += "where (a.iscancel is null or a.iscancel<=0) and a.brancode in(" & MBranList & ") and a.cracctcode='" & Replace(m_glcode, "'", "''") & "' "
        mQuery += "and a.cramount is not null "
        mQuery += ") dt "
        mIntRead = DBFunctions.getdata(DBFunctions.dsnCompType, DBFunctions.dsnCompStr, mQuery)
        ' If there are no rows or the total is null, the balance stays 0.
        If mIntRead.Rows.Count < 1 Then
        ElseIf IsDBNull(mIntRead.Rows(0).Item("closamnt")) Then
        Else
            Balance = Val(mIntRead.Rows(0).Item("closamnt"))
        End If
        Return Balance
    End Function
End Module
