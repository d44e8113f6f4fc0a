Option Strict Off
Option Explicit On
''' <summary>
''' Builds SQL text for the general ledger tables (glaccts, gllevels, glmast, gltran, gltranlink)
''' and runs it through getdataseq, getdata, GetItem or Exec_SQL with the shared dsnCompType and
''' dsnCompStr settings. Read methods return a DataTable. Write methods return the text that
''' Exec_SQL gave back, where blank means success.
''' </summary>
Module GLWebAPIs
    ''' <summary>
    ''' Each thread has its own copy of this SQL buffer, so requests on different threads do not
    ''' overwrite each other's half-built text. The initializer runs only once, so on other threads
    ''' the field starts as Nothing. Every method assigns it before appending to it.
    ''' </summary>
    <ThreadStatic> Dim mQuery As String = ""

    ''' <summary>
    ''' Holds the last Exec_SQL result on this thread. In the write methods, non-blank text means
    ''' the previous step failed and every later step is skipped.
    ''' </summary>
    <ThreadStatic> Dim m_errmessage As String = ""

    ''' <summary>
    ''' Doubles each single quote so the value can sit inside a '...' SQL literal; for example
    ''' O'Neil becomes O''Neil. Only string literals pass through here. Numbers, dates and sBranCode
    ''' are joined to the SQL as they are.
    ''' </summary>
    Private Function SqlStr(ByVal value As String) As String
        Return Replace(value, "'", "''")
    End Function

    ''' <summary>
    ''' Returns one row with the largest acctcode whose trimmed length equals levelno. When ctrlcode
    ''' is non-blank, it also requires the first levelno characters of the code to equal ctrlcode.
    ''' </summary>
    Public Function glaccts_max_level(ByVal levelno As Integer, ByVal ctrlcode As String) As DataTable
        Dim dt As DataTable

        ' "where 1=1" lets each optional filter below begin with "and", whether or not an earlier
        ' filter was added.
        mQuery = "select max(acctcode) as acctcode from glaccts where 1=1 "
        mQuery = mQuery & "and len(ltrim(rtrim(acctcode)))=" & levelno & " "
        If Len(ctrlcode) > 0 Then
            mQuery = mQuery & "and left(acctcode," & levelno & ")='" & SqlStr(ctrlcode) & "' "
        End If
        dt = getdataseq(dsnCompType, dsnCompStr, mQuery)
        Return dt
    End Function
    ''' <summary>
    ''' Returns one row, MaxCode, holding the highest account code for the current branch. sBranCode
    ''' is placed in the SQL without quotes here.
    ''' </summary>
    Public Function glaccts_maxacctcode() As DataTable
        Dim dt As DataTable
        dt = getdataseq(dsnCompType, dsnCompStr, "Select max(acctcode) as MaxCode From glaccts where brancode=" & sBranCode & " ")
        Return dt
    End Function
    ''' <summary>
    ''' A levellen of zero or less adds no filter, so every level comes back ordered by levelno.
    ''' </summary>
    Public Function gllevels_getdata(ByVal levellen As Integer) As DataTable
        Dim dt As DataTable
        mQuery = "select * from gllevels where 1=1 "
        If levellen > 0 Then
            mQuery = mQuery & "and levellen=" & levellen & " "
        End If
        mQuery = mQuery & "order by levelno "
        dt = getdataseq(dsnCompType, dsnCompStr, mQuery)
        Return dt
    End Function
    ''' <summary>
    ''' Works in two steps. It first reads levelplen for the given level through GetItem, and Val
    ''' turns a non-numeric result into 0. It then lists the code and description of every account
    ''' whose trimmed code is exactly that long. For example, a levelplen of 2 returns all
    ''' two-character codes.
    ''' </summary>
    Public Function parentacctdesc_getdata(ByVal levelno As Integer) As DataTable
        Dim dt As DataTable
        Dim parentlen As Integer
        mQuery = "select levelplen from gllevels where levelno=" & Val(levelno) & ""
        parentlen = Val(GetItem(dsnCompType, dsnCompStr, mQuery))
        mQuery = "select acctcode,acctdesc from glaccts where len(ltrim(rtrim(acctcode)))=" & parentlen & ""
        dt = getdataseq(dsnCompType, dsnCompStr, mQuery)
        Return dt
    End Function
    ''' <summary>
    ''' Saves one voucher as a glmast header plus numbered gltran lines, in this order: pick a
    ''' number if none was given, make sure the header exists, apply mastdt, mark the old lines
    ''' cancelled, write the kept rows, then delete the lines still marked. mastdt must be a
    ''' ready-made "col=value,..." list because it is joined to the SET clause unchanged. The result
    ''' is blank on success, or the error text of the first failing step.
    ''' </summary>
    Public Function glvoch_update(ByVal vochtype As String, ByVal vochno As String, _
            ByVal vochdt As Date, ByVal mastdt As String, _
            ByVal trandt As DataTable) As String
        Dim trancount As Integer
        Dim n As Integer
        Dim bexists As Boolean
        m_errmessage = ""
        Dim mprefix As String = ""
        Dim iscancel As Double = 0
        ' Val gives 0 for blank, "0" or text starting with a non-digit, so in each of those cases
        ' ChckGLVno supplies a new number from the date, type and branch.
        If Val(vochno) <= 0 Then
            vochno = Trim(ChckGLVno(vochdt, vochtype, sBranCode))
        End If
        ' Here mQuery holds only a WHERE condition, which Check_TranExist uses against the named
        ' table.
        mQuery = "vochtype='" & SqlStr(Trim(vochtype)) & "' "
        mQuery = mQuery & "and vochno='" & SqlStr(Trim(vochno)) & "' "
        bexists = Check_TranExist(dsnCompType, dsnCompStr, "glmast", mQuery)
        ' Only the key, prefix, cancel flag and entry audit columns are inserted. The header's
        ' other columns are filled by the mastdt update that follows, which runs for new and
        ' existing headers alike.
        If bexists = False Then
            mQuery = "Insert Into glmast(vochtype,vochno,vochpref,vochsuff,"
            mQuery = mQuery & "iscancel,cancuser,cancdate,entruser,entrdate) "
            mQuery = mQuery & "Values('" & SqlStr(vochtype) & "',"
            mQuery = mQuery & "'" & SqlStr(Trim(vochno)) & "','" & mprefix & "',"
            mQuery = mQuery & iscancel & ","
            mQuery = mQuery & "0,'',null,'" & sUserId & "','" & Format(Now, "yyyy/MM/dd HH:mm") & "'"
            mQuery = mQuery & ")"
            m_errmessage = Exec_SQL(dsnCompType, dsnCompStr, mQuery)
        End If
        ' Each step runs only if the previous one left m_errmessage blank after trimming.
        If Len(Trim(m_errmessage)) <= 0 Then
            mQuery = "update glmast set " & mastdt & " where vochtype='" & SqlStr(Trim(vochtype)) & "' "
            mQuery = mQuery & "and vochno='" & SqlStr(Trim(vochno)) & "' "
            m_errmessage = Exec_SQL(dsnCompType, dsnCompStr, mQuery)
        End If

        If Len(Trim(m_errmessage)) <= 0 Then
            ' Every existing line is marked cancelled first. Lines rewritten by the loop get
            ' iscancel=0 again, and any left over are removed by the delete at the end. For
            ' example, a voucher that had 5 lines and is saved with 3 keeps tranno 1 to 3 and
            ' loses 4 and 5.
            mQuery = "update gltran set iscancel=1 where vochtype='" & SqlStr(Trim(vochtype)) & "' "
            mQuery = mQuery & "and vochno='" & SqlStr(Trim(vochno)) & "' "
            m_errmessage = Exec_SQL(dsnCompType, dsnCompStr, mQuery)
        End If


        If Len(Trim(m_errmessage)) <= 0 Then
            ' trancount numbers only the rows that are kept, so skipped input rows leave no gaps.
            ' Input rows [valid, blank account, valid] become tranno 1 and 2.
            trancount = 0
            For n = 0 To trandt.Rows.Count - 1
                ' A row is kept only if it has a non-blank account and its debit and credit
                ' differ. Debit 100 with credit 100 nets to 0 and is skipped. VB's And does not
                ' short-circuit, so both tests are always evaluated.
                If Len(Trim(trandt.Rows(n).Item("acctcode"))) <> 0 _
                        And Math.Abs(Val(trandt.Rows(n).Item("dramount")) - Val(trandt.Rows(n).Item("cramount"))) <> 0 Then
                    trancount = trancount + 1
                    mQuery = "vochtype='" & SqlStr(Trim(vochtype)) & "' "
                    mQuery = mQuery & "and vochno='" & SqlStr(Trim(vochno)) & "' "
                    mQuery = mQuery & "and tranno=" & trancount & " "
                    bexists = Check_TranExist(dsnCompType, dsnCompStr, "gltran", mQuery)
                    ' When the numbered line is missing, a bare key row is inserted first. The
                    ' single UPDATE below then fills every column, whether the line is new or
                    ' reused.
                    If bexists = False Then
                        mQuery = "Insert Into gltran(vochtype,vochno,tranno,iscancel) "
                        mQuery = mQuery & "Values('" & SqlStr(vochtype) & "','" & SqlStr(vochno) & "'," & trancount & ",0) "
                        m_errmessage = Exec_SQL(dsnCompType, dsnCompStr, mQuery)
                        ' On failure the loop stops and the error stays set, so the final cleanup
                        ' delete does not run. Lines already written and the cancel marks from the
                        ' earlier update remain as they are.
                        If Len(Trim(m_errmessage)) > 0 Then
                            Exit For
                        End If
                    End If
                    mQuery = "update gltran set "
                    mQuery = mQuery & "vochdate='" & Format(vochdt, "yyyy/MM/dd") & "',"

                    mQuery = mQuery & "acctcode='" & SqlStr(trandt.Rows(n).Item("acctcode")) & "',"

                    ' Single quotes in refno and remarks are removed rather than doubled, so
                    ' O'Neil is stored as ONeil. acctcode goes through SqlStr, which keeps its
                    ' quotes.
                    mQuery = mQuery & "refno='" & Trim(Replace(trandt.Rows(n).Item("refno"), "'", "")) & "',"
                    mQuery = mQuery & "remarks='" & Trim(Replace(trandt.Rows(n).Item("remarks"), "'", "")) & "',"
                    ' amount stores the net absolute difference. For example, debit 150 with
                    ' credit 40 gives 110.
                    mQuery = mQuery & "amount=" & Math.Abs(Val(trandt.Rows(n).Item("dramount")) - Val(trandt.Rows(n).Item("cramount"))) & ","

                    ' The larger side decides the type. Debit 150 with credit 40 gives 'D',
                    ' drcrsign 1, dramount 110 and cramount 0. Debit 20 with credit 70 gives 'C',
                    ' drcrsign -1 and cramount 50. drcrsign lets the balance queries below sum
                    ' amount*drcrsign into a signed balance.
                    If Val(trandt.Rows(n).Item("dramount")) >= Val(trandt.Rows(n).Item("cramount")) Then
                        mQuery = mQuery & "drcrtype='D',drcrsign=1,"
                        mQuery = mQuery & "dramount=" & Math.Abs(Val(trandt.Rows(n).Item("dramount")) - Val(trandt.Rows(n).Item("cramount"))) & ",cramount=0,"
                    Else
                        mQuery = mQuery & "drcrtype='C',drcrsign=-1,"
                        mQuery = mQuery & "dramount=0,cramount=" & Math.Abs(Val(trandt.Rows(n).Item("dramount")) - Val(trandt.Rows(n).Item("cramount"))) & ","
                    End If

                    ' Setting iscancel=0 revives a line that the earlier update marked as
                    ' cancelled, so the final delete keeps it.
                    mQuery = mQuery & "acctcorr='',"
                    mQuery = mQuery & "iscancel=0 "
                    mQuery = mQuery & "where vochtype='" & SqlStr(Trim(vochtype)) & "' "
                    mQuery = mQuery & "and vochno='" & SqlStr(Trim(vochno)) & "' "
                    mQuery = mQuery & "and tranno=" & trancount & " "
                    m_errmessage = Exec_SQL(dsnCompType, dsnCompStr, mQuery)
                    If Len(Trim(m_errmessage)) > 0 Then
                        Exit For
                    End If

                End If
            Next
        End If

        If Len(Trim(m_errmessage)) <= 0 Then
            ' Removes only the lines the loop did not rewrite during this call, because those are
            ' the only ones still marked as cancelled.
            mQuery = "delete from gltran where vochtype='" & SqlStr(Trim(vochtype)) & "' "
            mQuery = mQuery & "and vochno='" & SqlStr(Trim(vochno)) & "' "
            mQuery = mQuery & "and (iscancel is not null and iscancel>=1) "
            m_errmessage = Exec_SQL(dsnCompType, dsnCompStr, mQuery)
        End If

        Return m_errmessage
    End Function
    ''' <summary>
    ''' Turns each gltranlink row, which pairs a debit account with a credit account, into up to two
    ''' rows: one for the debit side and one for the credit side. For example, a row with debit
    ''' account X for 500 and credit account Y for 500 yields X 500/0 and Y 0/500. A blank vochno
    ''' returns every voucher of the type. Results are newest first.
    ''' </summary>
    Public Function gltranlink_getdata(ByVal vochtype As String, _
            ByVal vochno As String, ByVal findvochno As String, _
            ByVal findacctdesc As String) As DataTable
        Dim dt As DataTable

        mQuery = "select dt.vochdate as Date,dt.vochno as DocNo,dt.TranNo,dt.AcctCode,dt.AcctDesc,"
        mQuery = mQuery & "dt.RefNo,dt.Remarks,dt.DrAmount,dt.CrAmount "
        mQuery = mQuery & "from ("

        mQuery = mQuery & "Select b.vochdate,b.vochno,b.tranno,b.dracctcode as acctcode,c.acctdesc,b.refno,b.refdate,"
        mQuery = mQuery & "b.drremarks as remarks,b.dramount,0 as cramount "
        mQuery = mQuery & "From gltranlink b "
        mQuery = mQuery & "left join glaccts c on c.acctcode=b.dracctcode "
        ' A side is listed only when its amount is non-zero.
        mQuery = mQuery & "where b.dramount<>0 and b.vochtype='" & SqlStr(vochtype) & "' "
        If Len(Trim(vochno)) > 0 Then
            mQuery = mQuery & "and b.vochno='" & SqlStr(vochno) & "' "
        End If
        ' union all keeps identical rows from both halves instead of merging them.
        mQuery = mQuery & "union all "
        mQuery = mQuery & "Select b.vochdate,b.vochno,b.tranno,b.cracctcode,c.acctdesc,b.refno,b.refdate,"
        mQuery = mQuery & "b.crremarks as remarks,0 as dramount,b.cramount "
        mQuery = mQuery & "From gltranlink b "
        mQuery = mQuery & "left join glaccts c on c.acctcode=b.cracctcode "
        mQuery = mQuery & "where b.cramount<>0 and b.vochtype='" & SqlStr(vochtype) & "' "
        If Len(Trim(vochno)) > 0 Then
            mQuery = mQuery & "and b.vochno='" & SqlStr(vochno) & "' "
        End If
        ' The document number and description filters sit outside the union, so they apply to both
        ' sides at once through the dt aliases.
        mQuery = mQuery & ") dt "
        mQuery = mQuery & "where 1=1 "
        If Len(Trim(findvochno)) > 0 Then
            mQuery = mQuery & "and dt.DocNo like '%" & SqlStr(Trim(findvochno)) & "%' "
        End If
        If Len(Trim(findacctdesc)) > 0 Then
            mQuery = mQuery & "and dt.acctdesc like '%" & SqlStr(Trim(findacctdesc)) & "%' "
        End If
        mQuery = mQuery & "order by dt.vochdate desc,dt.vochno desc,dt.tranno,dt.AcctCode "

        dt = getdataseq(dsnCompType, dsnCompStr, mQuery)
        Return dt
    End Function
    ''' <summary>
    ''' Returns one row holding the smallest vochno above the given one, or NULL if none exists. The
    ''' comparison is textual, so the next number after "9" is not "10", because '1' sorts before
    ''' '9'.
    ''' </summary>
    Public Function glmast_vochno_next(ByVal vochtype As String, ByVal vochno As String) As DataTable
        Dim dt As DataTable

        mQuery = "select min(vochno) as vochno From glmast Where vochtype='" & SqlStr(vochtype) & "' and vochno>'" & SqlStr(vochno) & "' "
        dt = getdataseq(dsnCompType, dsnCompStr, mQuery)
        Return dt
    End Function
    ''' <summary>
    ''' Mirror of glmast_vochno_next: the largest vochno below the given one, compared as text, or
    ''' NULL if none exists.
    ''' </summary>
    Public Function glmast_vochno_prev(ByVal vochtype As String, ByVal vochno As String) As DataTable
        Dim dt As DataTable

        mQuery = "select max(vochno) as vochno From glmast Where vochtype='" & SqlStr(vochtype) & "' and vochno<'" & SqlStr(vochno) & "' "
        dt = getdataseq(dsnCompType, dsnCompStr, mQuery)
        Return dt
    End Function
    ''' <summary>
    ''' Two-argument overload that returns the raw gltranlink rows of one voucher without splitting
    ''' debit and credit sides.
    ''' </summary>
    Public Function gltranlink_getdata(ByVal vochtype As String, ByVal vochno As String) As DataTable
        Dim dt As DataTable

        mQuery = "Select * From gltranlink where vochtype='" & SqlStr(vochtype) & "' and vochno='" & SqlStr(vochno) & "' "
        dt = getdataseq(dsnCompType, dsnCompStr, mQuery)
        Return dt
    End Function
    ''' <summary>
    ''' Cancels the header without deleting it: sets iscancel=1 and records the user and the time.
    ''' The line tables are untouched, so gltran_delete and gltranlink_delete have to be called on
    ''' their own.
    ''' </summary>
    Public Function glmast_delete(ByVal vochtype As String, ByVal vochno As String) As String
        mQuery = "Update glmast set "
        mQuery = mQuery & "iscancel=1,"
        mQuery = mQuery & "cancuser='" & sUserId & "',"
        mQuery = mQuery & "cancdate='" & Format(Now, "yyyy/MM/dd HH:mm") & "' "
        mQuery = mQuery & "where vochtype='" & SqlStr(vochtype) & "' and vochno='" & SqlStr(vochno) & "' "
        m_errmessage = Exec_SQL(dsnCompType, dsnCompStr, mQuery)
        Return m_errmessage
    End Function
    ''' <summary>
    ''' Marks all lines of the voucher with iscancel=1. Every report query here filters with
    ''' "iscancel is null or iscancel&lt;=0", so these lines drop out of them.
    ''' </summary>
    Public Function gltran_delete(ByVal vochtype As String, ByVal vochno As String) As String
        mQuery = "Update gltran set iscancel=1 where vochtype='" & SqlStr(vochtype) & "' and vochno='" & SqlStr(vochno) & "' "
        m_errmessage = Exec_SQL(dsnCompType, dsnCompStr, mQuery)
        Return m_errmessage
    End Function
    ''' <summary>
    ''' Same cancel marking as gltran_delete, applied to the paired debit/credit rows in gltranlink.
    ''' </summary>
    Public Function gltranlink_delete(ByVal vochtype As String, ByVal vochno As String) As String
        mQuery = "Update gltranlink set iscancel=1 where vochtype='" & SqlStr(vochtype) & "' and vochno='" & SqlStr(vochno) & "' "
        m_errmessage = Exec_SQL(dsnCompType, dsnCompStr, mQuery)
        Return m_errmessage
    End Function
    ''' <summary>
    ''' Lists non-cancelled receipts from HMRecMast whose entrydate lies in the range. Each is left
    ''' joined to gltranlink rows of type 'HMINV' whose vochno equals the receipt number, so
    ''' receipts with no such row show NULL vochtype, vochno and vochdate. distinct merges rows that
    ''' are identical in every column.
    ''' </summary>
    Public Function glintchck_getmQuery(ByVal mdatefm As Date, ByVal mdateto As Date, _
            ByVal drname As String, ByVal staffshift As String) As DataTable
        Dim dt As DataTable

        mQuery = "select distinct a.entrydate,a.PaymentMode,a.receiptno,a.mrno,a.patientname,a.drname,"
        mQuery = mQuery & "a.consultation,"
        mQuery = mQuery & "a.Surgery_Name,a.DayCare,"
        mQuery = mQuery & "a.Discount,a.NetAmount,a.PaidAmount,a.Remainingamount,b.vochtype,b.vochno,b.vochdate "
        mQuery = mQuery & "from HMRecMast a "
        mQuery = mQuery & "left join gltranlink b on b.vochtype='HMINV' and b.vochno=a.receiptno "
        mQuery = mQuery & "where (a.iscancel is null or a.iscancel<=0) "
        ' Both range ends are formatted with sDtQuery, and between includes both of them.
        mQuery = mQuery & "and a.entrydate between '" & Format(mdatefm, sDtQuery) & "' and '" & Format(mdateto, sDtQuery) & "' "
        If Len(Trim(drname)) <> 0 Then
            mQuery = mQuery & "and a.drname like '%" & SqlStr(Trim(drname)) & "%' "
        End If

        ' A blank staffshift adds no filter; any other value is matched as a substring.
        If Len(Trim(staffshift)) <= 0 Then

        Else
            mQuery = mQuery & "and a.staffshift like '%" & SqlStr(Trim(staffshift)) & "%' "
        End If

        mQuery = mQuery & "order by a.entrydate,a.PaymentMode,a.receiptno "

        dt = getdataseq(dsnCompType, dsnCompStr, mQuery)
        Return dt
    End Function
    ''' <summary>
    ''' Creates or updates an account of the current branch. A code that Val reads as zero or less,
    ''' or "**NEW**", is replaced by a generated one. mdata must be a ready-made "col=value,..."
    ''' list, applied to the new or existing row. The result is blank on success or the Exec_SQL
    ''' error text.
    ''' </summary>
    Public Function glaccts_update(ByVal ctrlcode As String, _
            ByVal acctcode As String, ByVal mdata As String) As String
        Dim dt As DataTable

        If Val(acctcode) <= 0 Or Trim(acctcode) = "**NEW**" Then
            ' The next code comes from the highest code under this ctrlcode. The insert below does
            ' not set ctrlcode, so only rows whose ctrlcode was set through mdata are counted.
            mQuery = "Select max(acctcode) as MaxCode From glaccts where brancode=" & sBranCode & " "
            mQuery = mQuery & "and ctrlcode='" & SqlStr(ctrlcode) & "' "
            dt = getdata(dsnCompType, dsnCompStr, mQuery)
            ' Three cases fall back to ctrlcode followed by five zeros: no row, a NULL MaxCode
            ' (MAX over no rows), or a blank value checked below.
            If dt.Rows.Count <= 0 Then
                acctcode = Trim(ctrlcode) & "00000"
            Else
                If Not IsDBNull(dt.Rows(0).Item("MaxCode")) Then
                    acctcode = dt.Rows(0).Item("MaxCode")
                Else
                    acctcode = Trim(ctrlcode) & "00000"
                End If
            End If

            If Len(Trim(acctcode)) <= 0 Then
                acctcode = Trim(ctrlcode) & "00000"
            End If

            ' Adds 1 and pads to at least seven digits. ctrlcode "12" with no accounts gives
            ' "1200000", so the new code is "1200001". An existing max of "1200007" gives
            ' "1200008". ctrlcode "123" gives "12300001", because the format sets only a minimum
            ' width.
            acctcode = Format(Val(acctcode) + 1, "0000000")
        End If

        ' Cleared here because m_errmessage may still hold text from an earlier call on this
        ' thread, and the check below depends on it.
        m_errmessage = ""

        ' If the branch/code pair is missing, a skeleton row with only the key and audit columns
        ' is inserted. The UPDATE then applies mdata to it.
        mQuery = "Select acctcode from glaccts where brancode=" & sBranCode & " and acctcode='" & SqlStr(acctcode) & "' "
        dt = getdata(dsnCompType, dsnCompStr, mQuery)
        If dt.Rows.Count <= 0 Then
            mQuery = "Insert Into glaccts"
            mQuery = mQuery & "(brancode,acctcode,iscancel,cancuser,cancdate,entruser,entrdate) "
            mQuery = mQuery & "values(" & sBranCode & ",'" & SqlStr(acctcode) & "',"
            mQuery = mQuery & "0,'',null,'" & sUserId & "','" & Format(Now, "yyyy/MM/dd") & "'"
            mQuery = mQuery & ")"
            m_errmessage = Exec_SQL(dsnCompType, dsnCompStr, mQuery)
        End If

        If Len(Trim(m_errmessage)) <= 0 Then
            mQuery = "update glaccts set "
            mQuery = mQuery & mdata
            mQuery = mQuery & " where brancode=" & sBranCode & " and acctcode='" & SqlStr(acctcode) & "' "
            m_errmessage = Exec_SQL(dsnCompType, dsnCompStr, mQuery)
        End If

        Return m_errmessage
    End Function
    ''' <summary>
    ''' Joins glaccts to itself so each account also carries its control account's description as
    ''' ctrldesc. Each non-blank argument adds a filter. acctdesc matches as a substring; ctrlcode
    ''' and acctcode must match exactly.
    ''' </summary>
    Public Function glaccts_getdata(ByVal ctrlcode As String, ByVal acctcode As String, ByVal acctdesc As String) As DataTable
        Dim dt As DataTable

        mQuery = "select a.*,b.acctdesc as ctrldesc from (glaccts a left join glaccts b on b.acctcode=a.ctrlcode) "
        mQuery = mQuery & "where a.brancode=" & sBranCode & " "
        If Len(Trim(ctrlcode)) > 0 Then
            mQuery = mQuery & "and a.ctrlcode='" & SqlStr(ctrlcode) & "' "
        End If
        If Len(Trim(acctcode)) > 0 Then
            mQuery = mQuery & "and a.acctcode='" & SqlStr(acctcode) & "' "
        End If
        If Len(Trim(acctdesc)) > 0 Then
            mQuery = mQuery & "and a.acctdesc like '%" & SqlStr(acctdesc) & "%' "
        End If
        mQuery = mQuery & "order by a.acctcode "

        dt = getdataseq(dsnCompType, dsnCompStr, mQuery)
        Return dt
    End Function
    ''' <summary>
    ''' Computes one account's balance from gltran alone: the sum of amount*drcrsign over lines not
    ''' cancelled. Debits count as positive and credits as negative, so debit 500 with credit 200
    ''' gives 300. With no lines, the outer SUM still returns one row, holding NULL.
    ''' </summary>
    Public Function glaccts_closbal(ByVal macctcode As String) As DataTable
        Dim dt As DataTable
        Dim closamnt As Double = 0
        mQuery = "select sum(dt.closamnt) as closamnt "
        mQuery = mQuery & "from ("
        mQuery = mQuery & "select a.acctcode,b.acctdesc,"
        mQuery = mQuery & "sum(a.amount*a.drcrsign) as closamnt "
        mQuery = mQuery & "from gltran a "
        mQuery = mQuery & "left join glaccts b on b.acctcode=a.acctcode "
        mQuery = mQuery & "where (a.iscancel is null or a.iscancel<=0) and a.acctcode='" & SqlStr(macctcode) & "' "
        mQuery = mQuery & "group by a.acctcode,b.acctdesc "
        mQuery = mQuery & ") dt "
        dt = getdata(dsnCompType, dsnCompStr, mQuery)
        Return dt
    End Function
    ''' <summary>
    ''' Returns every account type, sorted, with no filter.
    ''' </summary>
    Public Function glAcctType_Getdata() As DataTable
        Dim dt As DataTable
        dt = getdata(dsnCompType, dsnCompStr, "select accttype from glAcctType order by accttype")
        Return dt
    End Function
    ''' <summary>
    ''' Returns every account group, sorted, with no filter.
    ''' </summary>
    Public Function glacctgroup_getdata() As DataTable
        Dim dt As DataTable
        dt = getdata(dsnCompType, dsnCompStr, "select acctgroup from glacctgroup order by acctgroup")
        Return dt
    End Function
    ''' <summary>
    ''' Lists control accounts (ctrldetl=1) of the current branch by description. A blank ctrlcode
    ''' returns all of them; otherwise only that code. sBranCode is quoted here, unlike in the
    ''' glaccts queries above.
    ''' </summary>
    Public Function glctrls_getdata(ByVal ctrlcode As String) As DataTable
        Dim dt As DataTable

        If Len(Trim(ctrlcode)) <= 0 Then
            mQuery = "select acctdesc,acctcode from glaccts where ctrldetl=1 and brancode='" & sBranCode & "' "
            mQuery = mQuery & "order by acctdesc"
        Else
            mQuery = "select acctdesc,acctcode from glaccts where ctrldetl=1 and acctcode='" & SqlStr(ctrlcode) & "' "
            mQuery = mQuery & "and brancode='" & sBranCode & "' "
            mQuery = mQuery & "order by acctdesc"
        End If
        dt = getdataseq(dsnCompType, dsnCompStr, mQuery)
        Return dt
    End Function

    ''' <summary>
    ''' Builds per-account balances from six union parts: signed gltran lines, gltranlink debits
    ''' counted as positive, and gltranlink credits counted as negative, each once for the opening
    ''' period and once for the date range. The first character of openparameter picks which parts
    ''' return rows: "1" gives opening balances before mdatefm, "2" gives only the movement within
    ''' the range, and "3" gives both, which is the closing balance at mdateto. Any other value
    ''' returns no rows.
    ''' </summary>
    Public Function GLViewTb2c_query(ByVal mdatefm As Date, ByVal mdateto As Date, _
             ByVal acctcdfm As String, ByVal acctcdto As String, _
             ByVal openparameter As String) As DataTable
        Dim dt As DataTable
        Dim txtstr As String

        txtstr = "select dt.acctcode,dt.acctdesc,sum(dt.closamnt) as closamnt "
        txtstr = txtstr & "from ("
        txtstr = txtstr & "select a.acctcode,b.acctdesc,sum(a.amount*a.drcrsign) as closamnt "
        txtstr = txtstr & "from gltran a "
        txtstr = txtstr & "left join glaccts b on b.acctcode=a.acctcode "
        txtstr = txtstr & "where (a.iscancel is null or a.iscancel<=0) "
        ' The account range applies only when both ends are non-blank. If either is blank, no
        ' range filter is added.
        If Len(Trim(acctcdfm)) <> 0 And Len(Trim(acctcdto)) <> 0 Then
            txtstr = txtstr & "and a.acctcode between '" & SqlStr(acctcdfm) & "' and '" & SqlStr(acctcdto) & "' "
        End If
        If Left(openparameter, 1) = "1" Or Left(openparameter, 1) = "3" Then
            txtstr = txtstr & "and a.vochdate<'" & Format(mdatefm, sDtQuery) & "' "
        Else
            ' "1=2" empties this part but keeps its columns, so the union still lines up.
            txtstr = txtstr & "and 1=2 "
        End If
        txtstr = txtstr & "group by a.acctcode,b.acctdesc "

        txtstr = txtstr & "union all "
        txtstr = txtstr & "select a.dracctcode,b.acctdesc,sum(a.dramount) as closamnt "
        txtstr = txtstr & "from gltranlink a "
        txtstr = txtstr & "left join glaccts b on b.acctcode=a.dracctcode "
        txtstr = txtstr & "where (a.iscancel is null or a.iscancel<=0) "
        If Len(Trim(acctcdfm)) <> 0 And Len(Trim(acctcdto)) <> 0 Then
            txtstr = txtstr & "and a.dracctcode between '" & SqlStr(acctcdfm) & "' and '" & SqlStr(acctcdto) & "' "
        End If
        If Left(openparameter, 1) = "1" Or Left(openparameter, 1) = "3" Then
            txtstr = txtstr & "and a.vochdate<'" & Format(mdatefm, sDtQuery) & "' "
        Else
            txtstr = txtstr & "and 1=2 "
        End If
        txtstr = txtstr & "group by a.dracctcode,b.acctdesc "

        txtstr = txtstr & "union all "
        txtstr = txtstr & "select a.cracctcode,b.acctdesc,sum(a.cramount)*-1 as closamnt "
        txtstr = txtstr & "from gltranlink a "
        txtstr = txtstr & "left join glaccts b on b.acctcode=a.cracctcode "
        txtstr = txtstr & "where (a.iscancel is null or a.iscancel<=0) "
        If Len(Trim(acctcdfm)) <> 0 And Len(Trim(acctcdto)) <> 0 Then
            txtstr = txtstr & "and a.cracctcode between '" & SqlStr(acctcdfm) & "' and '" & SqlStr(acctcdto) & "' "
        End If
        If Left(openparameter, 1) = "1" Or Left(openparameter, 1) = "3" Then
            txtstr = txtstr & "and a.vochdate<'" & Format(mdatefm, sDtQuery) & "' "
        Else
            txtstr = txtstr & "and 1=2 "
        End If
        txtstr = txtstr & "group by a.cracctcode,b.acctdesc "

        txtstr = txtstr & "union all "
        txtstr = txtstr & "select a.acctcode,b.acctdesc,"
        ' This period part signs by drcrtype instead of drcrsign. For lines written by
        ' glvoch_update, 'D' and 'C' give the same 1 and -1, while any other drcrtype, including
        ' NULL, counts as -1. The union takes its column names from the first part, so this one
        ' needs no alias.
        txtstr = txtstr & "sum(a.amount*case a.drcrtype when 'D' then 1 else -1 end) "
        txtstr = txtstr & "from gltran a "
        txtstr = txtstr & "left join glaccts b on b.acctcode=a.acctcode "
        txtstr = txtstr & "where (a.iscancel is null or a.iscancel<=0) "
        If Len(Trim(acctcdfm)) <> 0 And Len(Trim(acctcdto)) <> 0 Then
            txtstr = txtstr & "and a.acctcode between '" & SqlStr(acctcdfm) & "' and '" & SqlStr(acctcdto) & "' "
        End If
        If Left(openparameter, 1) = "2" Or Left(openparameter, 1) = "3" Then
            txtstr = txtstr & "and a.vochdate between '" & Format(mdatefm, sDtQuery) & "' and '" & Format(mdateto, sDtQuery) & "' "
        Else
            txtstr = txtstr & "and 1=2 "
        End If
        txtstr = txtstr & "group by a.acctcode,b.acctdesc "

        txtstr = txtstr & "union all "
        txtstr = txtstr & "select a.dracctcode,b.acctdesc,"
        txtstr = txtstr & "sum(a.dramount) "
        txtstr = txtstr & "from gltranlink a "
        txtstr = txtstr & "left join glaccts b on b.acctcode=a.dracctcode "
        txtstr = txtstr & "where (a.iscancel is null or a.iscancel<=0) "
        If Len(Trim(acctcdfm)) <> 0 And Len(Trim(acctcdto)) <> 0 Then
            txtstr = txtstr & "and a.dracctcode between '" & SqlStr(acctcdfm) & "' and '" & SqlStr(acctcdto) & "' "
        End If
        If Left(openparameter, 1) = "2" Or Left(openparameter, 1) = "3" Then
            txtstr = txtstr & "and a.vochdate between '" & Format(mdatefm, sDtQuery) & "' and '" & Format(mdateto, sDtQuery) & "' "
        Else
            txtstr = txtstr & "and 1=2 "
        End If
        txtstr = txtstr & "group by a.dracctcode,b.acctdesc "

        txtstr = txtstr & "union all "
        txtstr = txtstr & "select a.cracctcode,b.acctdesc,"
        txtstr = txtstr & "sum(a.cramount)*-1 "
        txtstr = txtstr & "from gltranlink a "
        txtstr = txtstr & "left join glaccts b on b.acctcode=a.cracctcode "
        txtstr = txtstr & "where (a.iscancel is null or a.iscancel<=0) "
        If Len(Trim(acctcdfm)) <> 0 And Len(Trim(acctcdto)) <> 0 Then
            txtstr = txtstr & "and a.cracctcode between '" & SqlStr(acctcdfm) & "' and '" & SqlStr(acctcdto) & "' "
        End If
        If Left(openparameter, 1) = "2" Or Left(openparameter, 1) = "3" Then
            txtstr = txtstr & "and a.vochdate between '" & Format(mdatefm, sDtQuery) & "' and '" & Format(mdateto, sDtQuery) & "' "
        Else
            txtstr = txtstr & "and 1=2 "
        End If
        txtstr = txtstr & "group by a.cracctcode,b.acctdesc "

        txtstr = txtstr & ") dt "
        txtstr = txtstr & "group by dt.acctcode,dt.acctdesc "

        ' Accounts whose parts net to zero are left out.
        txtstr = txtstr & "having sum(dt.closamnt)<>0 "

        ' Wraps the totals with fixed columns: blank ctrlcode and ctrldesc, debit and credit set
        ' to zero with two decimal places, and ctrldetl 2. The rows are sorted by the third and
        ' fourth columns, acctcode then acctdesc.
        mQuery = "select ' ' as ctrlcode,' ' as ctrldesc,acctcode,acctdesc,closamnt,"
        mQuery = mQuery & "00000000000.00 as debit,00000000000.00 as credit,2 as ctrldetl "
        mQuery = mQuery & "from (" & txtstr & ") dt1 "
        mQuery = mQuery & "order by 3,4 "

        dt = getdataseq(dsnCompType, dsnCompStr, mQuery)
        Return dt
    End Function
    ''' <summary>
    ''' Returns one row per account with the signed opening amount before mdatefm, and the separate
    ''' debit and credit totals within the range, from gltran and both sides of gltranlink. For
    ''' example, opening debits of 1000 plus period debit 200 and credit 50 give openamnt 1000, trdr
    ''' 200 and trcr 50. opdr, opcr, cldr and clcr come back as zeros. An account stays in the
    ''' result if any of the three sums is non-zero.
    ''' </summary>
    Public Function GLViewTb6c_query(ByVal mdatefm As Date, ByVal mdateto As Date, _
            ByVal acctcdfm As String, ByVal acctcdto As String) As DataTable
        Dim dt As DataTable

        mQuery = "select acctcode,acctdesc,sum(openamnt) as openamnt,"
        mQuery = mQuery & "0000000000.00 as opdr,0000000000.00 as opcr,"
        mQuery = mQuery & "sum(trdr) as trdr,sum(trcr) as trcr,"
        mQuery = mQuery & "0000000000.00 as cldr,0000000000.00 as clcr "
        mQuery = mQuery & "from ("

        ' Opening parts sign gltran by drcrsign, add gltranlink debits and subtract gltranlink
        ' credits. The union takes its column names from this first part.
        mQuery = mQuery & "select a.acctcode,b.acctdesc,(a.amount*a.drcrsign) as openamnt,0 as trdr,0 as trcr "
        mQuery = mQuery & "from gltran a "
        mQuery = mQuery & "left join glaccts b on b.acctcode=a.acctcode "
        mQuery = mQuery & "where (a.iscancel is null or a.iscancel<=0) "
        mQuery = mQuery & "and (a.vochdate<'" & Format(mdatefm, sDtQuery) & "') "
        If Len(Trim(acctcdfm)) <> 0 And Len(Trim(acctcdto)) <> 0 Then
            mQuery = mQuery & "and a.acctcode between '" & SqlStr(acctcdfm) & "' and '" & SqlStr(acctcdto) & "' "
        End If

        mQuery = mQuery & "union all "
        mQuery = mQuery & "select a.dracctcode,b.acctdesc,(a.dramount) as openamnt,0 as trdr,0 as trcr "
        mQuery = mQuery & "from gltranlink a "
        mQuery = mQuery & "left join glaccts b on b.acctcode=a.dracctcode "
        mQuery = mQuery & "where (a.iscancel is null or a.iscancel<=0) "
        mQuery = mQuery & "and (a.vochdate<'" & Format(mdatefm, sDtQuery) & "') "
        If Len(Trim(acctcdfm)) <> 0 And Len(Trim(acctcdto)) <> 0 Then
            mQuery = mQuery & "and a.dracctcode between '" & SqlStr(acctcdfm) & "' and '" & SqlStr(acctcdto) & "' "
        End If

        mQuery = mQuery & "union all "
        mQuery = mQuery & "select a.cracctcode,b.acctdesc,(a.cramount)*-1 as openamnt,0 as trdr,0 as trcr "
        mQuery = mQuery & "from gltranlink a "
        mQuery = mQuery & "left join glaccts b on b.acctcode=a.cracctcode "
        mQuery = mQuery & "where (a.iscancel is null or a.iscancel<=0) "
        mQuery = mQuery & "and (a.vochdate<'" & Format(mdatefm, sDtQuery) & "') "
        If Len(Trim(acctcdfm)) <> 0 And Len(Trim(acctcdto)) <> 0 Then
            mQuery = mQuery & "and a.cracctcode between '" & SqlStr(acctcdfm) & "' and '" & SqlStr(acctcdto) & "' "
        End If

        mQuery = mQuery & "union all "
        ' Period parts keep debit and credit unsigned in separate columns, so trdr and trcr are
        ' both positive totals.
        mQuery = mQuery & "select a.acctcode,b.acctdesc,0,"
        mQuery = mQuery & "a.dramount,a.cramount "
        mQuery = mQuery & "from gltran a "
        mQuery = mQuery & "left join glaccts b on b.acctcode=a.acctcode "
        mQuery = mQuery & "where (a.iscancel is null or a.iscancel<=0) "
        mQuery = mQuery & "and a.vochdate between '" & Format(mdatefm, sDtQuery) & "' and '" & Format(mdateto, sDtQuery) & "' "
        If Len(Trim(acctcdfm)) <> 0 And Len(Trim(acctcdto)) <> 0 Then
            mQuery = mQuery & "and a.acctcode between '" & SqlStr(acctcdfm) & "' and '" & SqlStr(acctcdto) & "' "
        End If


        mQuery = mQuery & "union all "
        mQuery = mQuery & "select a.dracctcode,b.acctdesc,0,"
        mQuery = mQuery & "a.dramount,0 "
        mQuery = mQuery & "from gltranlink a "
        mQuery = mQuery & "left join glaccts b on b.acctcode=a.dracctcode "
        mQuery = mQuery & "where (a.iscancel is null or a.iscancel<=0) "
        mQuery = mQuery & "and a.vochdate between '" & Format(mdatefm, sDtQuery) & "' and '" & Format(mdateto, sDtQuery) & "' "
        If Len(Trim(acctcdfm)) <> 0 And Len(Trim(acctcdto)) <> 0 Then
            mQuery = mQuery & "and a.dracctcode between '" & SqlStr(acctcdfm) & "' and '" & SqlStr(acctcdto) & "' "
        End If

        mQuery = mQuery & "union all "
        mQuery = mQuery & "select a.cracctcode,b.acctdesc,0,"
        mQuery = mQuery & "0,a.cramount "
        mQuery = mQuery & "from gltranlink a "
        mQuery = mQuery & "left join glaccts b on b.acctcode=a.cracctcode "
        mQuery = mQuery & "where (a.iscancel is null or a.iscancel<=0) "
        mQuery = mQuery & "and a.vochdate between '" & Format(mdatefm, sDtQuery) & "' and '" & Format(mdateto, sDtQuery) & "' "
        If Len(Trim(acctcdfm)) <> 0 And Len(Trim(acctcdto)) <> 0 Then
            mQuery = mQuery & "and a.cracctcode between '" & SqlStr(acctcdfm) & "' and '" & SqlStr(acctcdto) & "' "
        End If

        mQuery = mQuery & ") dt "
        mQuery = mQuery & "group by acctcode,acctdesc "
        mQuery = mQuery & "having sum(openamnt)<>0 or sum(trdr)<>0 or sum(trcr)<>0 "
        mQuery = mQuery & "order by acctcode,acctdesc  "
        dt = getdataseq(dsnCompType, dsnCompStr, mQuery)
        Return dt
    End Function
    ''' <summary>
    ''' Lists ledger lines dated within the range from gltran and both sides of gltranlink, sorted
    ''' by date, type, number and account. A non-blank acctcdfm is used as both ends of between,
    ''' which is an exact match. sVochTypeList is placed inside in(...) unchanged, so it must
    ''' already be a quoted comma list such as 'A','B'. CBalance is always 0.
    ''' </summary>
    Public Function GLViewTran_query(ByVal mdatefm As Date, ByVal mdateto As Date, _
            ByVal acctcdfm As String, ByVal sVochTypeList As String) As DataTable
        Dim dt As DataTable

        mQuery = "select a.vochdate as VochDate,a.VochType as VochType,a.Vochno as VochNo,"
        mQuery = mQuery & "a.acctcode as AcctCode,b.acctdesc as AcctDesc,a.RefNo,a.Remarks,"
        mQuery = mQuery & "a.dramount as Debit,a.cramount as Credit,0 as CBalance "
        mQuery = mQuery & "from (gltran a "
        mQuery = mQuery & "left join glaccts b on b.acctcode=a.acctcode) "
        mQuery = mQuery & "where (a.iscancel is null or a.iscancel<=0) "
        mQuery = mQuery & "and a.vochdate between '" & Format(mdatefm, sDtQuery) & "' and '" & Format(mdateto, sDtQuery) & "' "
        If Len(Trim(acctcdfm)) <> 0 Then
            mQuery = mQuery & "and a.acctcode between '" & SqlStr(acctcdfm) & "' and '" & SqlStr(acctcdfm) & "' "
        End If
        If Len(Trim(sVochTypeList)) > 0 Then
            mQuery = mQuery & "and a.vochtype in(" & sVochTypeList & ") "
        End If

        mQuery = mQuery & "union all "
        mQuery = mQuery & "select a.VochDate,a.VochType as VochType,a.Vochno as VochNo,"
        mQuery = mQuery & "a.dracctcode as AcctCode,b.acctdesc as AcctDesc,a.RefNo,a.drRemarks,"
        mQuery = mQuery & "a.dramount as Debit,0 as Credit,0 as CBalance "
        mQuery = mQuery & "from (gltranlink a "
        mQuery = mQuery & "left join glaccts b on b.acctcode=a.dracctcode) "
        ' Only positive gltranlink amounts are listed here, while gltranlink_getdata lists any
        ' non-zero amount. The union takes its column names from the first part, so drRemarks and
        ' crRemarks come out under Remarks.
        mQuery = mQuery & "where (a.iscancel is null or a.iscancel<=0) and a.dramount>0 "
        mQuery = mQuery & "and a.vochdate between '" & Format(mdatefm, sDtQuery) & "' and '" & Format(mdateto, sDtQuery) & "' "
        If Len(Trim(acctcdfm)) <> 0 Then
            mQuery = mQuery & "and a.dracctcode between '" & SqlStr(acctcdfm) & "' and '" & SqlStr(acctcdfm) & "' "
        End If
        If Len(Trim(sVochTypeList)) > 0 Then
            mQuery = mQuery & "and a.vochtype in(" & sVochTypeList & ") "
        End If

        mQuery = mQuery & "union all "
        mQuery = mQuery & "select a.vochdate as VochDate,a.VochType as VochType,a.Vochno as VochNo,"
        mQuery = mQuery & "a.cracctcode as AcctCode,b.acctdesc as AcctDesc,a.RefNo,a.crRemarks,"
        mQuery = mQuery & "0 as Debit,abs(a.cramount) as Credit,0 as CBalance "
        mQuery = mQuery & "from (gltranlink a "
        mQuery = mQuery & "left join glaccts b on b.acctcode=a.cracctcode) "
        mQuery = mQuery & "where (a.iscancel is null or a.iscancel<=0) and a.cramount>0 "
        mQuery = mQuery & "and a.vochdate between '" & Format(mdatefm, sDtQuery) & "' and '" & Format(mdateto, sDtQuery) & "' "
        If Len(Trim(acctcdfm)) <> 0 Then
            mQuery = mQuery & "and a.cracctcode between '" & SqlStr(acctcdfm) & "' and '" & SqlStr(acctcdfm) & "' "
        End If
        If Len(Trim(sVochTypeList)) > 0 Then
            mQuery = mQuery & "and a.vochtype in(" & sVochTypeList & ") "
        End If
        mQuery = mQuery & "order by 1,2,3,4"

        dt = getdataseq(dsnCompType, dsnCompStr, mQuery)
        Return dt
    End Function
    ''' <summary>
    ''' Returns every glmast row whose type and number match, unfiltered by iscancel, so cancelled
    ''' headers are returned as well.
    ''' </summary>
    Public Function glmast_getdata(ByVal vochtype As String, ByVal vochno As String) As DataTable
        Dim dt As DataTable

        mQuery = "Select * From glmast where vochtype='" & SqlStr(vochtype) & "' and vochno='" & SqlStr(vochno) & "' "
        dt = getdataseq(dsnCompType, dsnCompStr, mQuery)
        Return dt
    End Function
End Module
