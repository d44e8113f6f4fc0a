Imports System.Windows.Forms
Imports System.Drawing
Imports MySql.Data.MySqlClient
Imports System.Math

''' <summary>
''' Search window that lists open purchase orders (POR) or sales quotations (other voucher types)
''' with their item lines, and hands the chosen voucher number back through shared variables.
''' </summary>
Public Class FindUnInvoiced
    Dim misErrors As VariantType
    Dim mFindQuery As String
    Dim mErrMessage As String
    ''' <summary>
    ''' Result of the last search; its DefaultView is bound to FindGrid, so the grid reflects
    ''' whatever Find_Now last loaded.
    ''' </summary>
    Private dtFindHelpData As DataTable

    Dim mTopFindSw As Integer = 0

    Public Sub New()
        MyBase.New()

        Me.InitializeComponent()
    End Sub

    ''' <summary>
    ''' Turns Enter into Tab for text boxes, combo boxes and date pickers, so the user can move
    ''' through the filter fields with Enter; returning True swallows the original Enter. The key is
    ''' read from msg.WParam rather than keyData, so modifier keys are not part of the match. For
    ''' any other control type, such as the grid, Enter falls through to the base handling.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        Dim keyPressed As System.Windows.Forms.Keys = CType(msg.WParam.ToInt32, System.Windows.Forms.Keys)
        Select Case keyPressed
            Case Keys.Return
                Dim strActiveCtrl As String = Me.ActiveControl.GetType().Name.Trim.ToUpper
                Select Case strActiveCtrl
                    Case "TextBox".ToUpper

                        SendKeys.Send("{tab}")
                        Return True
                    Case "ComboBox".ToUpper

                        SendKeys.Send("{tab}")
                        Return True
                    Case "DateTimePicker".ToUpper

                        SendKeys.Send("{tab}")
                        Return True
                End Select

        End Select


        Return MyBase.ProcessCmdKey(msg, keyData)

    End Function

    ''' <summary>
    ''' The shared sFindAutoRefr setting decides whether the list fills as soon as the form opens
    ''' and whether every later filter edit re-runs the search.
    ''' </summary>
    Private Sub FindUnInvoiced_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AutoRefresh.Checked = sFindAutoRefr
        If AutoRefresh.Checked = True Then
            Find_Now()
        End If
    End Sub

    ''' <summary>
    ''' Puts the cursor back to the default arrow when the form is torn down.
    ''' </summary>
    Private Sub FindUnInvoiced_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Disposed
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Restyles the grid, builds one SQL string from the filter boxes, and rebinds the grid to the
    ''' fresh result. Each voucher appears once per item line, because its transaction lines are
    ''' left-joined in, and rows are ordered newest voucher number first, then by line number. Every
    ''' table except icitembrands carries the sYearTag suffix, so the search covers only the year
    ''' those tables belong to.
    ''' </summary>
    Private Sub Find_Now()
        With FindGrid.ColumnHeadersDefaultCellStyle
            .BackColor = Color.Navy
            .ForeColor = Color.White
            .Font = New Font(FindGrid.Font, FontStyle.Bold)

            .Alignment = DataGridViewContentAlignment.MiddleCenter
        End With
        With FindGrid
            .ReadOnly = True
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.DisplayedCellsExceptHeaders
            .ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.Single
            .CellBorderStyle = DataGridViewCellBorderStyle.Single
            .GridColor = Color.Black
            .RowHeadersVisible = False
            .SelectionMode = DataGridViewSelectionMode.CellSelect
            .MultiSelect = True

        End With
        ' POR lists purchase orders. Any other voucher type lists SQT quotations; that branch
        ' differs only in the voucher type and in the exists test near its end.
        If vochtype.Text = "POR" Then
            mFindQuery = "select a.vochno as VoucherNo,a.vochdate as VochDate,"
            mFindQuery = mFindQuery + "a.corrcode as PrtyCd,a.PrtyName,c.acctdesc as PartyName,"
            mFindQuery = mFindQuery + "a.SperCode,f.acctdesc as SalesPerson,"
            mFindQuery = mFindQuery + "b.itemcode,d.RefItemCode,d.itemdesc,e.branddesc,"
            mFindQuery = mFindQuery + "b.qty,b.rate,b.amount,b.discamnt,b.staxamnt,b.netamnt "
            mFindQuery = mFindQuery + "from (((((glmast" + sYearTag + " a "
            mFindQuery = mFindQuery + "left join ictran" + sYearTag + " b on b.vochtype=a.vochtype and b.vochno=a.vochno and b.brancode=a.brancode) "
            mFindQuery = mFindQuery + "left join glaccts" + sYearTag + " c on c.acctcode=a.corrcode and c.brancode=a.brancode) "
            mFindQuery = mFindQuery + "left join icitems" + sYearTag + " d on d.itemcode=b.itemcode) "
            mFindQuery = mFindQuery + "left join icitembrands e on e.brandcode=d.brandcode) "
            mFindQuery = mFindQuery + "left join glaccts" + sYearTag + " f on f.acctcode=a.SperCode and f.brancode=a.brancode) "
            ' A voucher counts as live when iscancel is null or zero or less; the same test is
            ' used on the vouchers checked against in the exists clause below.
            mFindQuery = mFindQuery + "where (a.iscancel is null or a.iscancel<=0) "
            mFindQuery = mFindQuery + "and a.vochtype='POR' "
            If vochtype.Text = "INT" Then
            Else
                ' Val gives 0 for non-numeric branch text, so an empty or bad branch box searches
                ' branch 0.
                mFindQuery = mFindQuery & "and a.brancode=" & Val(brancode.Text) & " "
            End If
            ' Users whose type is anything other than A or S only see recent vouchers. For
            ' example, sReportLimitDays = 30 keeps vouchers dated on or after today minus 30 days,
            ' with the date written in the sDtQuery format. A value of 0 removes the limit.
            If (sUserType <> "A") And (sUserType <> "S") Then
                If sReportLimitDays <> 0 Then
                    Dim dLimit As DateTime = Now.AddDays(-sReportLimitDays)
                    mFindQuery = mFindQuery + "and a.vochdate>='" + Format(dLimit, sDtQuery) + "' "
                End If
            End If
            If Len(Trim(FindAcct.Text)) > 0 Then
                ' Single quotes in the typed text are doubled so it can sit inside the quoted LIKE
                ' pattern. The account filter matches either the ledger account name or the
                ' free-text party name on the voucher.
                mFindQuery = mFindQuery + "and ( c.acctdesc like '%" + Replace(Trim(FindAcct.Text), "'", "''") + "%' or a.PrtyName like '%" + Replace(Trim(FindAcct.Text), "'", "''") + "%' ) "
            End If
            If Len(Trim(findvoch.Text)) > 0 Then
                mFindQuery = mFindQuery + "and a.vochno like '%" + Replace(Trim(findvoch.Text), "'", "''") + "%' "
            End If
            If Len(Trim(findrefno.Text)) > 0 Then
                mFindQuery = mFindQuery + "and a.refno like '%" + Replace(Trim(findrefno.Text), "'", "''") + "%' "
            End If
            If Len(Trim(FindItem.Text)) > 0 Then
                ' Because the item and brand filters sit in WHERE and test the left-joined tables,
                ' rows with no matching item line drop out. When either filter is used, only the
                ' matching lines of a voucher are listed.
                mFindQuery = mFindQuery + "and d.itemdesc like '%" + Replace(Trim(FindItem.Text), "'", "''") + "%' "
            End If
            If Len(Trim(branddesc.Text)) > 0 Then
                mFindQuery = mFindQuery + "and e.branddesc like '%" + Replace(Trim(branddesc.Text), "'", "''") + "%' "
            End If
            ' Keeps only purchase orders that no live PUR voucher points to through its porno
            ' field, meaning orders not yet purchased against.
            mFindQuery = mFindQuery + "and not exists(select x.vochno from glmast" + sYearTag + " x where (x.iscancel is null or x.iscancel<=0) "
            mFindQuery = mFindQuery + "and x.vochtype in('PUR') and x.porno=a.vochno "
            mFindQuery = mFindQuery + ") "
            mFindQuery = mFindQuery + "order by a.vochno desc,b.tranno "
        Else
            mFindQuery = "select a.vochno as VoucherNo,a.vochdate as VochDate,"
            mFindQuery = mFindQuery + "a.corrcode as PrtyCd,a.PrtyName,c.acctdesc as PartyName,"
            mFindQuery = mFindQuery + "a.SperCode,f.acctdesc as SalesPerson,"
            mFindQuery = mFindQuery + "b.itemcode,d.RefItemCode,d.itemdesc,e.branddesc,"
            mFindQuery = mFindQuery + "b.qty,b.rate,b.amount,b.discamnt,b.staxamnt,b.netamnt "
            mFindQuery = mFindQuery + "from (((((glmast" + sYearTag + " a "
            mFindQuery = mFindQuery + "left join ictran" + sYearTag + " b on b.vochtype=a.vochtype and b.vochno=a.vochno and b.brancode=a.brancode) "
            mFindQuery = mFindQuery + "left join glaccts" + sYearTag + " c on c.acctcode=a.corrcode and c.brancode=a.brancode) "
            mFindQuery = mFindQuery + "left join icitems" + sYearTag + " d on d.itemcode=b.itemcode) "
            mFindQuery = mFindQuery + "left join icitembrands e on e.brandcode=d.brandcode) "
            mFindQuery = mFindQuery + "left join glaccts" + sYearTag + " f on f.acctcode=a.SperCode and f.brancode=a.brancode) "
            mFindQuery = mFindQuery + "where (a.iscancel is null or a.iscancel<=0) "
            mFindQuery = mFindQuery + "and a.vochtype='SQT' "
            ' Here vochtype may be INT, and in that case the branch filter is skipped, so
            ' quotations from every branch are listed.
            If vochtype.Text = "INT" Then
            Else
                mFindQuery = mFindQuery & "and a.brancode=" & Val(brancode.Text) & " "
            End If
            If (sUserType <> "A") And (sUserType <> "S") Then
                If sReportLimitDays <> 0 Then
                    Dim dLimit As DateTime = Now.AddDays(-sReportLimitDays)
                    mFindQuery = mFindQuery + "and a.vochdate>='" + Format(dLimit, sDtQuery) + "' "
                End If
            End If
            If Len(Trim(FindAcct.Text)) > 0 Then
                mFindQuery = mFindQuery + "and ( c.acctdesc like '%" + Replace(Trim(FindAcct.Text), "'", "''") + "%' or a.PrtyName like '%" + Replace(Trim(FindAcct.Text), "'", "''") + "%' ) "
            End If
            If Len(Trim(findvoch.Text)) > 0 Then
                mFindQuery = mFindQuery + "and a.vochno like '%" + Replace(Trim(findvoch.Text), "'", "''") + "%' "
            End If
            If Len(Trim(findrefno.Text)) > 0 Then
                mFindQuery = mFindQuery + "and a.refno like '%" + Replace(Trim(findrefno.Text), "'", "''") + "%' "
            End If
            If Len(Trim(FindItem.Text)) > 0 Then
                mFindQuery = mFindQuery + "and d.itemdesc like '%" + Replace(Trim(FindItem.Text), "'", "''") + "%' "
            End If
            If Len(Trim(branddesc.Text)) > 0 Then
                mFindQuery = mFindQuery + "and e.branddesc like '%" + Replace(Trim(branddesc.Text), "'", "''") + "%' "
            End If
            ' Keeps only quotations that no live SLS or CSL voucher references through squoteno,
            ' meaning quotations not yet turned into a sale.
            mFindQuery = mFindQuery + "and not exists(select x.vochno from glmast" + sYearTag + " x where (x.iscancel is null or x.iscancel<=0) "
            mFindQuery = mFindQuery + "and x.vochtype in('SLS','CSL') and x.squoteno=a.vochno "
            mFindQuery = mFindQuery + ") "
            mFindQuery = mFindQuery + "order by a.vochno desc,b.tranno "
        End If

        ' getdata runs the finished SQL on the company connection described by dsnCompType and
        ' dsnCompStr.
        dtFindHelpData = getdata(dsnCompType, dsnCompStr, mFindQuery)
        FindGrid.DataSource = dtFindHelpData.DefaultView
    End Sub

    Private Sub FindNow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FindNow.Click
        Find_Now()
    End Sub

    ''' <summary>
    ''' Column 0 is VoucherNo, the first column in the SELECT, so that cell is the voucher number
    ''' handed back. The voucher type, number and sHelpSele flag are left in shared variables for
    ''' the form that opened this one.
    ''' </summary>
    Private Sub FindGrid_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles FindGrid.CellDoubleClick
        If FindGrid.Rows.Count > 0 Then
            If e.RowIndex >= 0 Then
                With FindGrid
                    sFindVochType = vochtype.Text
                    sFindVochNo = .Rows(e.RowIndex).Cells(0).Value
                    sHelpSele = True
                    sHelpText = sFindVochNo
                End With
            End If
        End If
        ' The form closes even when the double-click lands on the header row (RowIndex -1); in
        ' that case nothing is written to the shared variables here.
        Me.Close()
    End Sub

    ''' <summary>
    ''' With auto-refresh on, each keystroke in any filter box re-runs the full database query; the
    ''' four handlers below behave the same way for their own boxes.
    ''' </summary>
    Private Sub FindAcct_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles FindAcct.TextChanged
        If AutoRefresh.Checked = True Then
            Find_Now()
        End If
    End Sub

    Private Sub findvoch_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles findvoch.TextChanged
        If AutoRefresh.Checked = True Then
            Find_Now()
        End If
    End Sub

    Private Sub findrefno_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles findrefno.TextChanged
        If AutoRefresh.Checked = True Then
            Find_Now()
        End If
    End Sub

    Private Sub FindItem_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles FindItem.TextChanged
        If AutoRefresh.Checked = True Then
            Find_Now()
        End If
    End Sub

    Private Sub branddesc_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles branddesc.TextChanged
        If AutoRefresh.Checked = True Then
            Find_Now()
        End If
    End Sub

    Private Sub FindGrid_CellContentClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles FindGrid.CellContentClick

    End Sub
End Class
