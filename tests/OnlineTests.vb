''' <summary>Online jobs and checks, against the SQL Server stand-in with this class's own rows.</summary>
Public Class OnlineTests
    Inherits DeviceTest

    ''' <summary>
    ''' A whole INI line, key included, handed to Ini; public so the patient tests connect to the
    ''' same database on port 14330.
    ''' </summary>
    Public Const Connection As String = "DBConnStr=Data Source=127.0.0.1,14330;Initial Catalog=maqs;User ID=maqs;Password=maqs"

    ''' <summary>
    ''' Seed rows appended after schema.sql. Staff 1 (1001) holds codes 103 and 112, staff 3 (3003)
    ''' holds only 103, and staff 2 holds none. G500 is the part number of both GLV500 and GLV600,
    ''' and TAP700 is catalogued only in store 11. PO1001's rows carry 20 for SUT300 and 0 for
    ''' GLV500. The three packs are processed as REL, PRO and USE, with only serial 1 owned by MAIN.
    ''' </summary>
    Private Const Rows As String = "
insert into settings values ('N', 'N', 0);
insert into site values (1, 'MAIN HOSPITAL', 0);
insert into store values (10, 'MAIN', 'MAIN STORE', 1), (11, 'THEATRE1', 'THEATRE ONE', 1);
insert into staff values (1, '1001', 'JANE SMITH'), (2, '2002', 'TOM BROWN'), (3, '3003', 'ANN LEE');
insert into staffallow values (1, 103, 'MAIN HOSPITAL'), (1, 112, 'MAIN HOSPITAL'), (3, 103, 'MAIN HOSPITAL');
insert into uom values (1, 'EA'), (2, 'BOX');
insert into supplierlist values (1, 'ACME'), (2, 'MEDCO');
insert into productcatalogue values (100, 'SUT300', 'SUTURE 3-0', 'S-300', 'S-300', false),
    (101, 'IMP400', 'HIP IMPLANT', 'HIP-4', 'HIP-4', false), (102, 'GLV500', 'GLOVES', 'G500', 'G500', false),
    (103, 'GLV600', 'GLOVES LARGE', 'G500', 'G500', false), (104, 'TAP700', 'TAPE', 'T700', 'T700', false);
insert into productsupplieritem values (100, 1, 1, 'S-300', 1, '', 0), (101, 2, 2, 'HIP-4', 1, 'RB1', 0),
    (102, 1, 1, 'G500', 2, '', 0), (103, 2, 2, 'G500', 2, '', 0), (104, 1, 1, 'T700', 1, '', 0);
insert into storecatalogue values (1, 10, 100, 'SUTURE 3-0', 1, '', false), (2, 10, 101, 'HIP IMPLANT', 2, 'RB1', true),
    (3, 10, 102, 'GLOVES', 1, '', false), (4, 10, 103, 'GLOVES LARGE', 2, '', false), (5, 11, 104, 'TAPE', 1, '', false);
insert into storestockitem values (1, 10, 100, 50, '', null), (2, 10, 101, 5, 'LOT9', '2030-01-01');
insert into purchaseorderheader values (1, 'PO1001', 10);
insert into purchaseorderdetail values (1, 100, 20, 1), (1, 101, 3, 1), (1, 102, 0, 2);
insert into gs1 values ('05012345678900', 'S-300');
insert into consumablepack values ('CON100', 'CONSUMABLE DRESSING PACK');
insert into pack_template values ('LAP', 'LAPAROTOMY SET', 'STEAM', 'WASH', 1, 'N', 'N');
insert into pack values ('LAP100', 'LAP'), ('MIN200', 'LAP'), ('SCOPE1', 'LAP');
insert into processed values ('LAP100', '000000000001', 'REL'), ('MIN200', '000000000002', 'PRO'), ('SCOPE1', '000000000003', 'USE');
insert into itemowner values ('MAIN', '000000000001');"

    ''' <summary>
    ''' xUnit builds a new instance for every test, so each test starts from this INI and a freshly
    ''' loaded database. The schema goes first because the rows insert into its tables.
    ''' </summary>
    Public Sub New()
        Ini(Connection)
        Database(File.ReadAllText(Path.Combine(Root, "stubs", "sqlserver", "schema.sql")) & Rows)
    End Sub

    ''' <summary>
    ''' Pipes the script into psql, which takes its connection settings from its environment.
    ''' ON_ERROR_STOP makes psql quit at the first failing statement with a nonzero exit code, so
    ''' the assert fails the test instead of leaving a half-loaded database.
    ''' </summary>
    Public Shared Sub Database(ByVal sql As String)
        Dim p = Process.Start(New ProcessStartInfo("psql", "-q -v ON_ERROR_STOP=1") With {.UseShellExecute = False, .RedirectStandardInput = True})
        p.StandardInput.Write(sql)
        ' Closing standard input ends the script; without it psql would keep waiting for input and
        ' WaitForExit would not return.
        p.StandardInput.Close()
        p.WaitForExit()
        Assert.Equal(0, p.ExitCode)
    End Sub

    ''' <summary>
    ''' Tests the configured connection, then a string on port 14399, dismisses each result message
    ''' with OK, and leaves the form with Cancel.
    ''' </summary>
    <Fact>
    Public Sub SetupTestsTheConnection()
        Start()
        Press("lbSetup", Enter("frmInputBox", "1234"),
              Act("frmSetup", Sub(f) Click(f, "btnTest")), Answer("OK"),
              Act("frmSetup", Sub(f)
                                  Control(Of TextBox)(f, "DBConnStr").Text = "Data Source=127.0.0.1,14399;Initial Catalog=maqs;User ID=maqs;Password=maqs"
                                  Click(f, "btnTest")
                              End Sub), Answer("OK"),
              Tap("frmSetup", "cmdCancel"))
        Assert.Equal("Test connection succeeded", Messages(0))
        ' The edited string is in the INI file even though the form was left with Cancel.
        Assert.Contains("14399", IniValue("DBCONNSTR"))
        ' The failure text is not fixed here; it only must not be the success message.
        Assert.NotEqual("Test connection succeeded", Messages(1))
    End Sub

    <Fact>
    Public Sub ShoppingCartWritesALinePerItem()
        Start()
        Press("lbCart", Enter("frmInputOperator", "1001"), Enter("frmInputStoreLoc", "MAIN"),
              Enter("frmInputItem", "SUT300"),
              Act("frmInputQty", Sub(f)
                                     ' The quantity form shows SUT300's unit of measure, EA,
                                     ' before the quantity is typed.
                                     Assert.Equal("UOM: EA(20 on BO!)", Control(Of Label)(f, "lbUOM").Text)
                                     ' Enter returns a form name paired with an action; invoking
                                     ' that action here lets one step both check the label and
                                     ' type the quantity on the same form.
                                     Enter("frmInputQty", "4").Value.Invoke(f)
                                 End Sub),
              Enter("frmInputItem", "HIP-4"), Enter("frmInputQty", "2"),
              Enter("frmInputItem", "SUT300"), Answer("OK"),
              Enter("frmInputItem", "TAP700"), Acknowledge(),
              Tap("frmInputItem", "cmdCancel"))
        ' The second SUT300 is refused as a repeat, and TAP700, catalogued only for THEATRE1, is
        ' not found in MAIN.
        Assert.Equal({"This item has already been scanned", "PRODUCT NOT FOUND"}, Messages)
        Dim lines = Scanned()
        ' HIP-4 is IMP400's part number, so its line reads O/1/101/10/2/2/2: staff 1 for operator
        ' 1001, product 101, store 10, supplier 2 and catalogue row 2 from the seed rows, then
        ' quantity 2.
        Assert.Equal({"O/1/100/10/1/1/4", "O/1/101/10/2/2/2"}, lines.Select(Function(l) String.Join("/", l("type"), l("staffid"), l("maqsid"), l("storeid"), l("SupplierListId"), l("StoreCatalogueId"), l("qty"))))
    End Sub

    <Fact>
    Public Sub PurchaseOrderReceiptWritesALinePerItem()
        Start()
        ' An unknown order number gives the first message; the real receipt is a second run of the
        ' job.
        Press("btnReceiptPO", Enter("frmInputOperator", "1001"), Enter("frmInputBox", "PO9999"), Acknowledge())
        ' SUT300's 25 exceeds the 20 on the order, so the quantity is asked again. GLV500 has
        ' nothing left to receipt and GLV600 is not on PO1001, so neither item writes a line.
        Press("btnReceiptPO", Enter("frmInputOperator", "1001"), Enter("frmInputBox", "PO1001"),
              Enter("frmInputItem", "IMP400"), Enter("frmInputLot", "LOT5"), Enter("frmInputQty", "2"),
              Enter("frmInputItem", "SUT300"), Enter("frmInputQty", "25"), Acknowledge(), Enter("frmInputQty", "20"),
              Enter("frmInputItem", "GLV500"), Acknowledge(),
              Enter("frmInputItem", "GLV600"), Acknowledge(),
              Tap("frmInputItem", "cmdCancel"))
        Assert.Equal({"The Purchase Order No. does not exist", "The quantity must not be more than 20",
                      "The item has been fully receipted", "The item is not in the Purchase Order"}, Messages)
        Dim lines = Scanned()
        ' The item after one with a lot has none.
        Assert.Equal({"R/1/PO1001/IMP400/101/LOT5/2", "R/1/PO1001/SUT300/100//20"}, lines.Select(Function(l) String.Join("/", l("type"), l("staffid"), l("PONumber"), l("productid"), l("maqsid"), l("lotno"), l("qty"))))
    End Sub

    <Fact>
    Public Sub OperatorIsCheckedOnline()
        Start()
        ' 3003 holds 103 only in the database, 2002 lacks it, 9999 is unknown.
        Press("lbIssueItems", Enter("frmInputOperator", "2002"), Answer("OK"), Enter("frmInputOperator", "9999"), Answer("OK"),
              Enter("frmInputOperator", "3003"), Tap("frmInputStoreLoc", "cmdCancel"))
        ' Both refused operators give the same message; 3003 is accepted and the job is left at
        ' the store prompt.
        Assert.Equal(2, Messages.Count)
        Assert.All(Messages, Sub(m) Assert.StartsWith("FUNCTION NOT ALLOWED", m))
        ' With the database down, only the operator file can pass an operator.
        Ini("DBConnStr=Data Source=127.0.0.1,14399;Initial Catalog=maqs;User ID=maqs;Password=maqs")
        ' Re-reading the INI and closing the connection opened by the first run make the next run
        ' use the 14399 string.
        maqs5.PDSIni.GetIniValues()
        maqs5.SQLServerStuff.CloseSQLConn()
        Press("lbIssueItems", Enter("frmInputOperator", "3003"), Answer("OK"), Answer("No"), Answer("OK"), Tap("frmInputOperator", "cmdCancel"))
        ' This refusal adds a second line, CONTACT ADMIN, to the usual heading.
        Assert.Equal("FUNCTION NOT ALLOWED" & vbCrLf & "CONTACT ADMIN", Messages.Last())
    End Sub

    <Fact>
    Public Sub ProductsAreFoundByCodePartNumberAndGtin()
        Start()
        ' Receiving tries each way of naming an item: a pack barcode, a consumable pack code,
        ' product codes, the part numbers S-300 and G500, and a GS1 scan.
        Press("lbReceiveItems", Enter("frmInputOperator", "1001"), Enter("frmInputStoreLoc", "MAIN"),
              Enter("frmInputItem", "LAP100000000000001"),
              Enter("frmInputItem", "CON100"), Answer("OK"),
              Enter("frmInputItem", "IMP400"), Enter("frmInputLot", "LOT9"), Enter("frmInputQty", "1"),
              Enter("frmInputItem", "SUT300"), Enter("frmInputQty", "2"),
              Enter("frmInputItem", "S-300"), Enter("frmInputQty", "3"),
              Enter("frmInputItem", "G500"), Act("frmSelectPartNo", Sub(f)
                                                                    ' Index 1 of the picker is GLV600, the other product
                                                                    ' sharing G500, as its line shows.
                                                                    Control(Of ComboBox)(f, "cbPartDescs").SelectedIndex = 1
                                                                    Click(f, "cmdOK")
                                                                End Sub), Enter("frmInputQty", "4"),
              Scan("frmInputItem", "0105012345678900"), Enter("frmInputQty", "5"),
              Tap("frmInputItem", "cmdCancel"))
        Assert.Equal({"Cannot receive Consumable Packs"}, Messages)
        ' The scan 0105012345678900 is GS1 application identifier 01 followed by the GTIN held in
        ' gs1, which maps to S-300 and so to SUT300 with quantity 5.
        Assert.Equal({"LAP100/P/1", "IMP400/T/1", "SUT300/S/2", "SUT300/S/3", "GLV600/S/4", "SUT300/S/5"},
                     Scanned().Select(Function(l) String.Join("/", l("productid"), l("ptype"), l("qty"))))
    End Sub

    <Fact>
    Public Sub IssueItemsRefusesPacksNotReleasedAndMissingStock()
        Start()
        ' Each refusal matches a seed row: MIN200 is PRO and called UNCHECKED, SCOPE1 is USE and
        ' called UNSTERILE, and GLV500 has no stock row in MAIN. Only LAP100, released and owned
        ' by MAIN, is written.
        Press("lbIssueItems", Enter("frmInputOperator", "1001"), Enter("frmInputStoreLoc", "MAIN"), Enter("frmInputStoreLoc", "THEATRE1"),
              Enter("frmInputItem", "MIN200000000000002"), Acknowledge(),
              Enter("frmInputItem", "SCOPE1000000000003"), Acknowledge(),
              Enter("frmInputItem", "GLV500"), Enter("frmInputQty", "1"), Acknowledge(),
              Enter("frmInputItem", "LAP100000000000001"),
              Tap("frmInputItem", "cmdCancel"))
        Assert.Equal({"You are trying to issue an UNCHECKED item!", "You are trying to issue an UNSTERILE item!",
                      "Item GLV500 is not owned by the Store Location or there is not enough stock"}, Messages)
        Assert.Equal("LAP100", Scanned().Single()("productid"))
    End Sub
End Class
