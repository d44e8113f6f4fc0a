''' <summary>
''' Drives the FindUnInvoiced dialog against fixed glmast rows and checks which open purchase orders
''' and quotations it lists. Each test writes the user type, the report-day limit and the
''' auto-refresh flag through OpenModule, then opens a fresh dialog with Open. Dispose closes the
''' last dialog opened. The expected lists follow from each row's branch, age and cancel flag, and
''' from whether a later document names the row.
''' </summary>
Public Class FindUnInvoicedTests
    Implements IDisposable

    Private finder As FindUnInvoiced

    Public Sub New()
        Dim recent As String = Format(Today.AddDays(-5), "yyyy-MM-dd"), old As String = Format(Today.AddDays(-100), "yyyy-MM-dd")
        ' P002 is named by purchase U001 and P004 is in branch 2, so neither should appear. P003
        ' is 100 days old, so with a 30-day limit it is expected only for users of type A or S.
        ' P001 alone has an item line, and its empty party name leaves only glaccts to give its
        ' account's name.
        Exec("delete from glmast", "delete from ictran", "delete from glaccts", "delete from icitems", "delete from icitembrands",
             "insert into glmast(brancode,vochtype,vochno,vochdate,corrcode,PrtyName,porno,squoteno,iscancel) values " &
             "(1,'POR','P001','" & recent & "','S01','',null,null,0),(1,'POR','P002','" & recent & "','S02','Supplier Two',null,null,0)," &
             "(1,'POR','P003','" & old & "','S03','Supplier Three',null,null,null),(2,'POR','P004','" & recent & "','S01','',null,null,0)," &
             "(1,'PUR','U001','" & recent & "','S02','','P002',null,0)," &
             "(1,'SQT','Q001','" & recent & "','C01','Customer One',null,null,0),(1,'SQT','Q002','" & recent & "','C01','',null,null,0)," &
             "(1,'SQT','Q003','" & recent & "','C01','',null,null,0),(1,'SQT','Q004','" & recent & "','C01','',null,null,0)," &
             "(1,'SLS','S001','" & recent & "','C01','',null,'Q002',0),(1,'CSL','S002','" & recent & "','C01','',null,'Q003',0)," &
             "(1,'SLS','S003','" & recent & "','C01','',null,'Q004',1)",
             "insert into glaccts(brancode,acctcode,acctdesc) values (1,'S01','Supplier One')",
             "insert into ictran(brancode,vochtype,vochno,tranno,itemcode,qty) values (1,'POR','P001',1,'IT1',10)",
             "insert into icitems(itemcode,itemdesc,brandcode) values ('IT1','Paracetamol','B1')",
             "insert into icitembrands(brandcode,branddesc) values ('B1','Acme')")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        finder.Close()
    End Sub

    ' Opens the dialog as the suite's screens do: they set vochtype and brancode first.
    Private Sub Open(ByVal vochtype As String)
        finder = New FindUnInvoiced
        finder.vochtype.Text = vochtype : finder.brancode.Text = "1"
        finder.Show()
    End Sub

    <Fact>
    Public Sub PurchaseOrdersWithNoPurchaseAreListed()
        OpenModule("A", 30)
        Open("POR")
        finder.FindNow.PerformClick()
        Assert.Equal({"P003", "P001"}, Column(finder.FindGrid, "VoucherNo"))
        ' Rows with no item description are dropped before comparing, since P001 is the only
        ' voucher with an ictran line.
        Assert.Equal({"Paracetamol"}, Column(finder.FindGrid, "itemdesc").Where(Function(s) s <> ""))
    End Sub

    <Fact>
    Public Sub QuotationsWithNoUncancelledSaleAreListed()
        OpenModule("A")
        Open("SQT")
        finder.FindNow.PerformClick()
        ' Q002 and Q003 are each named by an uncancelled sale, of either sales type, so they drop
        ' out. Q004's only sale has iscancel 1, so Q004 stays listed along with Q001, which no
        ' sale names.
        Assert.Equal({"Q004", "Q001"}, Column(finder.FindGrid, "VoucherNo"))
    End Sub

    <Fact>
    Public Sub UnderAYearTagTheInvoicesAreLookedForInThatYearsTable()
        ' The rows are moved into the year table and glmast is emptied, so the expected vouchers
        ' can only come from the year tag's tables.
        Exec("create table if not exists glmast2026 like glmast", "create table if not exists ictran2026 like ictran",
             "create table if not exists glaccts2026 like glaccts", "create table if not exists icitems2026 like icitems",
             "delete from glmast2026", "insert into glmast2026 select * from glmast", "delete from glmast")
        OpenModule("A")
        sYearTag = "2026"
        Try
            Open("POR")
            finder.FindNow.PerformClick()
            Assert.Equal({"P003", "P001"}, Column(finder.FindGrid, "VoucherNo"))
            finder.Close()
            Open("SQT")
            finder.FindNow.PerformClick()
            Assert.Equal({"Q004", "Q001"}, Column(finder.FindGrid, "VoucherNo"))
        Finally
            ' sYearTag is a module global, so it is reset even when an assertion fails; otherwise
            ' later tests would query the year tables.
            sYearTag = ""
        End Try
    End Sub

    <Fact>
    Public Sub WithAutoRefreshTheTextFiltersNarrowTheRowsAsTheUserTypes()
        OpenModule("A", 0, 1)
        Open("POR")
        ' With findautorefr set to 1, the grid fills on opening without FindNow, and each filter
        ' box narrows it as its text changes.
        Assert.Equal({"P003", "P001"}, Column(finder.FindGrid, "VoucherNo"))
        finder.FindAcct.Text = "Supplier One"
        Assert.Equal({"P001"}, Column(finder.FindGrid, "VoucherNo"))
        finder.FindAcct.Text = "" : finder.branddesc.Text = "Acme"
        Assert.Equal({"P001"}, Column(finder.FindGrid, "VoucherNo"))
    End Sub

    <Fact>
    Public Sub UsersOtherThanAOrSSeeOnlyTheReportDays()
        OpenModule("U", 30)
        Open("POR")
        finder.FindNow.PerformClick()
        Assert.Equal({"P001"}, Column(finder.FindGrid, "VoucherNo"))
    End Sub

    <Fact>
    Public Sub ADoubleClickHandsBackTheDocument()
        OpenModule("S", 30)
        Open("POR")
        finder.FindNow.PerformClick()
        DoubleClickCell(finder.FindGrid, 0)
        Assert.Equal("P003", sFindVochNo)
        Assert.Equal("POR", sFindVochType)
        Assert.Equal("P003", sHelpText)
        Assert.True(sHelpSele)
        Assert.False(finder.Visible)
    End Sub
End Class
