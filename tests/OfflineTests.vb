''' <summary>The offline scanning jobs: lookups from the sample files, lines in scanned.dat.</summary>
Public Class OfflineTests
    Inherits DeviceTest

    ''' <summary>
    ''' Runs the process job through its header prompts and three pack barcodes. The typed repeat of
    ''' the scanned second pack and the third pack are each refused with a message that Acknowledge
    ''' dismisses, so scanned.dat must end with exactly two lines.
    ''' </summary>
    <Fact>
    Public Sub ProcessItemsWritesALineForEachPack()
        Start()
        ' Each pack barcode splits into a six-character product id and a twelve-digit serial:
        ' LAP100000000000001 becomes LAP100 and 000000000001, as the asserts below expect.
        Press("lbProcessItems", Enter("frmInputOperator", "1001"), Enter("frmInputEquipment", "AC1"),
              Enter("frmInputEquipCycle", "01"), Enter("frmInputBatch", "42"),
              Enter("frmInputItem", "LAP100000000000001"),
              Scan("frmInputItem", "MIN200000000000002"),
              Enter("frmInputItem", "MIN200000000000002"), Acknowledge(),
              Enter("frmInputItem", "SCOPE1000000000003"), Acknowledge(),
              Tap("frmInputItem", "cmdCancel"),
              Act("frmProcCheck", Sub(f)
                                      ' The check form must count only the two accepted packs
                                      ' before Complete is clicked.
                                      Assert.StartsWith("2 labels", Control(Of Label)(f, "lbCount").Text)
                                      Click(f, "btnComplete")
                                  End Sub))
        ' The refusal of a duplicate names the serial taken from the barcode.
        Assert.Contains("000000000002 has already been scanned in this load", Messages)
        Assert.Contains("Cannot process item in this equipment type", Messages)
        Dim lines = Scanned()
        ' Lines keep scan order, so LAP100 comes before MIN200.
        Assert.Equal({"LAP100", "MIN200"}, lines.Select(Function(l) l("productid")))
        Assert.Equal({"000000000001", "000000000002"}, lines.Select(Function(l) l("serialno")))
        ' Each line carries the header values entered at the start of the job; batchno is checked
        ' only against its pattern, PDA01 followed by twelve digits.
        Assert.All(lines, Sub(l)
                              Assert.Equal("A", l("type"))
                              Assert.Matches("^PDA01\d{12}$", l("batchno"))
                              Assert.Equal("AC1", l("steriliserid"))
                              Assert.Equal("01", l("cycleid"))
                              Assert.Equal("42", l("cycleno"))
                              Assert.Equal("1001", l("operatorid"))
                          End Sub)
    End Sub

    <Fact>
    Public Sub IssueItemsWritesPackStockAndTrackedLines()
        Start()
        ' The first location entered is written as storeloc1 and the second as storeloc2, as the
        ' last assert checks.
        Press("lbIssueItems", Enter("frmInputOperator", "1001"), Enter("frmInputStoreLoc", "MAIN"), Enter("frmInputStoreLoc", "THEATRE1"),
              Enter("frmInputItem", "LAP100000000000001"),
              Enter("frmInputItem", "SUT300"), Enter("frmInputQty", "3"),
              Enter("frmInputItem", "IMP400"), Enter("frmInputLot", "LOT9"), Enter("frmInputQty", "2"),
              Enter("frmInputItem", "CON100"), Answer("OK"),
              Tap("frmInputItem", "cmdCancel"))
        Assert.Contains("Cannot issue Consumable Packs", Messages)
        Dim lines = Scanned()
        ' ptype tells the three kinds apart: P for the pack with quantity 1, S for SUT300 with the
        ' typed quantity, and T for IMP400, the only item asked for a lot. CON100 is refused and
        ' adds no line.
        Assert.Equal({"LAP100/P/1/", "SUT300/S/3/", "IMP400/T/2/LOT9"}, lines.Select(Function(l) l("productid") & "/" & l("ptype") & "/" & l("qty") & "/" & l("lotno")))
        ' Only the pack line carries a serial.
        Assert.Equal("000000000001", lines(0)("serialno"))
        Assert.All(lines, Sub(l) Assert.Equal("B/MAIN/THEATRE1/1001", l("type") & "/" & l("storeloc1") & "/" & l("storeloc2") & "/" & l("operatorid")))
    End Sub

    <Fact>
    Public Sub ReceiveItemsWritesLines()
        Start()
        Press("lbReceiveItems", Enter("frmInputOperator", "1001"), Enter("frmInputStoreLoc", "MAIN"),
              Enter("frmInputItem", "SUT300"), Enter("frmInputQty", "5"),
              Tap("frmInputItem", "cmdCancel"))
        Dim line = Scanned().Single()
        ' Receiving asks for one location and writes it to storeloc2, giving
        ' D/MAIN/SUT300/5/S/1001.
        Assert.Equal("D/MAIN/SUT300/5/S/1001", line("type") & "/" & line("storeloc2") & "/" & line("productid") & "/" & line("qty") & "/" & line("ptype") & "/" & line("operatorid"))
    End Sub

    <Fact>
    Public Sub StockTakeNeedsAStoreWithAStocktake()
        Start()
        ' The second operator prompt is cancelled, which leaves opid2 empty in every line;
        ' THEATRE1 is refused with the no-stocktake message before MAIN is taken.
        Press("lbStockTake", Answer("OK"), Enter("frmInputBox", "1234"), Enter("frmInputOperator", "1001"), Tap("frmInputOperator", "cmdCancel"),
              Enter("frmInputStoreLoc", "THEATRE1"), Answer("OK"), Enter("frmInputStoreLoc", "MAIN"),
              Enter("frmInputItem", "SUT300"), Enter("frmInputQty", "7"),
              Enter("frmInputItem", "IMP400"), Enter("frmInputQty", "1"),
              Tap("frmInputItem", "cmdCancel"), Tap("frmProcCheck", "btnComplete"))
        Assert.Contains("No Stocktake Record found for the store", Messages)
        Dim lines = Scanned()
        Assert.Equal({"SUT300/S/7", "IMP400/T/1"}, lines.Select(Function(l) l("productid") & "/" & l("ptype") & "/" & l("qty")))
        ' Every line carries type L and the stocktake id ST2026 found for MAIN.
        Assert.All(lines, Sub(l) Assert.Equal("L/1001/ST2026/", l("type") & "/" & l("operatorid") & "/" & l("stocktakeid") & "/" & l("opid2")))
    End Sub

    <Fact>
    Public Sub RecordStockCountWritesLines()
        Start()
        Press("lbRecordStock", Enter("frmInputOperator", "1001"), Enter("frmInputStoreLoc", "MAIN"),
              Enter("frmInputItem", "SUT300"), Enter("frmInputQty", "4"),
              Enter("frmInputItem", "IMP400"), Enter("frmInputLot", "LOT7"), Enter("frmInputQty", "2"),
              Tap("frmInputItem", "cmdCancel"), Tap("frmProcCheck", "btnComplete"))
        Dim lines = Scanned()
        ' As with issuing, only the tracked IMP400 line has a lot.
        Assert.Equal({"SUT300/S/4/", "IMP400/T/2/LOT7"}, lines.Select(Function(l) l("productid") & "/" & l("ptype") & "/" & l("qty") & "/" & l("lotno")))
        ' Recording stock writes its one location to storeloc1, unlike receiving.
        Assert.All(lines, Sub(l) Assert.Equal("M/1001/MAIN", l("type") & "/" & l("operatorid") & "/" & l("storeloc1")))
    End Sub
End Class
