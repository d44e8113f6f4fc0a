Imports MySql.Data.MySqlClient

''' <summary>
''' Every function builds one SQL statement in mQuery and runs it against dsnCompType and dsnCompStr
''' through getdata, getdataseq or Exec_SQL; the update functions return Exec_SQL's error text,
''' which adcompany_update treats as success when it is blank.
''' </summary>
Module ADWebAPIs
#Region "Global Definitions"
    ''' <summary>
    ''' ThreadStatic gives each thread its own copy, and the initializer runs only for the first
    ''' thread, so other threads start with Nothing; every function assigns mQuery before using it.
    ''' </summary>
    <ThreadStatic> Dim mQuery As String = "" : <ThreadStatic> Dim m_errmessage As String = ""

    Private Function SqlStr(ByVal mvalue As String) As String
        ' Doubling single quotes keeps the value inside a quoted SQL literal, e.g. it's becomes
        ' it''s.
        SqlStr = Replace(mvalue, "'", "''")
    End Function

#End Region

    Public Function getADModules() As DataTable
        ' distinct yields one row per module id even though admenu has many rows per module.
        mQuery = "select distinct moduleid from admenu order by moduleid "
        getADModules = getdata(dsnCompType, dsnCompStr, mQuery)
    End Function

    Public Function GetADUsers() As DataTable
        mQuery = "select * from adusers order by userid"
        GetADUsers = getdata(dsnCompType, dsnCompStr, mQuery)
    End Function

#Region "ADSetup"
    Public Function adsetup_getdata(ByVal msetupid As String) As DataTable
        mQuery = "Select * from adsetup where 1=1 "

        adsetup_getdata = getdataseq(dsnCompType, dsnCompStr, mQuery)
    End Function

    Public Function adsetup_update(ByVal msetupid As String, ByVal mstrUpdate As String) As String
        mQuery = "Update adconfig "
        ' mstrUpdate is inserted verbatim, so it must already be a complete assignment list such
        ' as "col1='x', col2=1" with its values quoted.
        mQuery += "set " + mstrUpdate + " "
        m_errmessage = Exec_SQL(dsnCompType, dsnCompStr, mQuery)

        adsetup_update = m_errmessage
    End Function
#End Region
#Region "ADUsers"
    Public Function adusers_getdata(ByVal muserid As String) As DataTable
        mQuery = "Select userid,username,userpwd,emailid,usertype,bdateentry,noofbdays,defaultmodule,Appalow_cons1,entruser,entrdate,islocked,lockuser,lockdate,"
        mQuery += "inactive,inactuser,inactdate,iscancel,cancuser,cancuser,cancdate,updtuser,updtdate from adusers where 1=1 "
        ' ifnull treats a missing flag as 0, so only users whose userinvisible is null or not
        ' positive are listed.
        mQuery += "and ifnull(userinvisible,0)<=0 "

        ' A blank or whitespace-only id lists all visible users; Trim(Nothing) returns an empty
        ' string, so Nothing does the same.
        If (Trim(muserid).Length > 0) Then mQuery += "and userid='" & SqlStr(muserid) & "' "
        mQuery += "order by userid "

        adusers_getdata = getdataseq(dsnCompType, dsnCompStr, mQuery)
    End Function

    Public Function adusers_getdata_next(ByVal muserid As String) As DataTable
        ' The smallest id above the current one is the next in sort order, e.g. ids a, b, c with
        ' current b gives c; past the last id, min still returns one row, with a null userid.
        mQuery = "Select min(userid) as userid from ADUsers where userid>'" + SqlStr(muserid) + "' "
        adusers_getdata_next = getdataseq(dsnCompType, dsnCompStr, mQuery)
    End Function

    Public Function adusers_getdata_prev(ByVal muserid As String) As DataTable
        ' Mirror of the next lookup: the largest id below the current one, or one row with a null
        ' userid before the first.
        mQuery = "Select max(userid) as userid from ADUsers where userid<'" + SqlStr(muserid) + "' "
        adusers_getdata_prev = getdataseq(dsnCompType, dsnCompStr, mQuery)
    End Function

    Public Function adusers_update(ByVal muserid As String, ByVal mstrUpdate As String) As String
        mQuery = "Update ADUsers "
        mQuery += "set " + mstrUpdate + " where userid='" & SqlStr(muserid) & "' "

        m_errmessage = Exec_SQL(dsnCompType, dsnCompStr, mQuery)

        adusers_update = m_errmessage
    End Function

#End Region

#Region "ADCompany"
    Public Function ADCompany_getdata(ByVal mcompcode As String) As DataTable
        mQuery = "Select compcode,compname,regkey,compaddr,compcity,comptel,compntn,compgst,compemail,compcoun,iscancel "
        mQuery += "from ADCompany where 1=1 "

        If (Trim(mcompcode).Length > 0) Then mQuery += "and compcode='" & SqlStr(mcompcode) & "' "
        mQuery += "order by compcode "

        ADCompany_getdata = getdataseq(dsnCompType, dsnCompStr, mQuery)
    End Function

    Public Function adcompany_update(ByVal mcompcode As String, ByVal mstrUpdate As String) As String
        ' Inserts a bare row holding only compcode when none exists, so the following Update acts
        ' as insert-or-update.
        mQuery = "insert into adcompany(compcode) select '" & SqlStr(mcompcode) & "'" & " where not exists(select 1 from adcompany x where x.compcode='" & SqlStr(mcompcode) & "') "
        m_errmessage = Exec_SQL(dsnCompType, dsnCompStr, mQuery)

        ' The Update runs only when the insert reported no error text.
        If Len(Trim(m_errmessage)) <= 0 Then
            mQuery = "Update adcompany "
            mQuery += "set " + mstrUpdate + " where compcode='" & SqlStr(mcompcode) & "' "

            m_errmessage = Exec_SQL(dsnCompType, dsnCompStr, mQuery)
        End If

        adcompany_update = m_errmessage
    End Function

#End Region

#Region "ADUserAuth"
    Public Function aduserauth_getdata(ByVal muserid As String) As DataTable
        mQuery = "Select a.menuid,a.menudesc,"
        mQuery += "b.alowview,b.alowadd,b.alowedt,b.alowdel,b.alowprnt "
        mQuery += "From admenu a "
        mQuery += "left join aduserauth b on b.menuid=a.menuid and b.userid='" & SqlStr(muserid) & "' "
        mQuery += "where (a.iscancel is null or a.iscancel<=0) "
        mQuery += "and (a.notshow is null or a.notshow<=0) "
        mQuery += "order by a.menuid "

        aduserauth_getdata = getdataseq(dsnCompType, dsnCompStr, mQuery)
    End Function

#End Region

End Module
