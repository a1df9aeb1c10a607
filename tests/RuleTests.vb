Imports System.Reflection

''' <summary>Rules the scanning jobs rest on: permissions, stores, the check screen, barcodes, BinFind.</summary>
Public Class RuleTests
    Inherits DeviceTest

    ''' <summary>Calls a function of the program's Utility module.</summary>
    Private Shared Function Utility(ByVal name As String, ParamArray args As Object()) As String
        ' Finds the type maqs5.Utility by name in the assembly that holds frmMain0 and calls the
        ' named method with Nothing as instance, so it must be Shared; GetMethod(name) without
        ' parameter types throws AmbiguousMatchException if the name is overloaded, and CStr
        ' requires a result convertible to String.
        Return CStr(GetType(maqs5.frmMain0).Assembly.GetType("maqs5.Utility").GetMethod(name).Invoke(Nothing, args))
    End Function

    <Fact>
    Public Sub OperatorWithoutThePermissionAndUnknownStoreAreRefused()
        Start()
        ' Operator 2002 is refused and its message is dismissed with OK, then 1001 is accepted and
        ' reaches the store screen, where an unknown store gives the second message; Messages
        ' keeps both in the order they were shown.
        Press("lbIssueItems", Enter("frmInputOperator", "2002"), Answer("OK"), Enter("frmInputOperator", "1001"),
              Enter("frmInputStoreLoc", "NOWHERE"), Answer("OK"), Tap("frmInputStoreLoc", "cmdCancel"))
        Assert.Equal({"FUNCTION NOT ALLOWED" & vbCrLf & "CONTACT ADMIN", "STORE LOCATION NOT FOUND"}, Messages)
    End Sub

    <Fact>
    Public Sub ListAndRemoveLeavesTheItemOutOfTheLines()
        Start()
        Press("lbProcessItems", Enter("frmInputOperator", "1001"), Enter("frmInputEquipment", "AC1"),
              Enter("frmInputEquipCycle", "01"), Enter("frmInputBatch", "7"),
              Enter("frmInputItem", "LAP100000000000001"), Enter("frmInputItem", "MIN200000000000002"),
              Tap("frmInputItem", "cmdCancel"), Tap("frmProcCheck", "btnList"),
              Act("frmListItems", Sub(f)
                                      ' Row 0 is the first scan, LAP100000000000001, so Remove
                                      ' drops it and leaves one line.
                                      Control(Of DataGrid)(f, "dbg1").CurrentRowIndex = 0
                                      Click(f, "cmdRemove")
                                      Click(f, "cmdClose")
                                  End Sub),
              Act("frmProcCheck", Sub(f)
                                      ' The count is read before Complete, since Complete saves
                                      ' the remaining lines.
                                      Assert.StartsWith("1 labels", Control(Of Label)(f, "lbCount").Text)
                                      Click(f, "btnComplete")
                                  End Sub))
        ' Only one record is saved, and its productid "MIN200" is the first six characters of the
        ' scan MIN200000000000002.
        Assert.Equal("MIN200", Scanned().Single()("productid"))
    End Sub

    <Fact>
    Public Sub RecordsKeepTheirTypeAndListsOneValueAKey()
        Start()
        Dim issue As New maqs5.BaseRecord("B"), receipt As New maqs5.BaseRecord("D")
        ' Saving writes one record whose type field is the code given to the constructor.
        issue.Save()
        Assert.Equal("B", Scanned().Single()("type"))
        Dim sl As New maqs5.StringList From {{"a", "1"}, {"b", "2"}}
        ' AddAtFront with an existing key replaces it: b=2 is dropped and b=3 goes first, so the
        ' result is b=3|a=1, not b=3|a=1|b=2.
        sl.AddAtFront("b", "3")
        Assert.Equal("b=3|a=1", sl.ToString())
    End Sub

    <Fact>
    Public Sub BarcodesGiveTheirItemAndLot()
        ' HIBCC: "+" then the labeller code (4), the item code and a unit of measure, "/" and a
        ' secondary "$$" with an expiry flag 3, a 6-digit date and the lot.
        Assert.Equal("ITEM0", Utility("ItemCodeFromHibcc", "+A123ITEM01/$$3250101LOT42Y"))
        ' The lot follows the 6-digit date, and the trailing Y is not part of it.
        Assert.Equal("LOT42", Utility("BLSFromHibcc", "+A123ITEM01/$$3250101LOT42Y"))
        ' A secondary alone: "$", the lot, then two check characters.
        Assert.Equal("LOTA12345", Utility("BLSFromHibcc", "+$LOTA12345XY"))
        ' AI 01 always has 14 digits, so the next AI starts right after them, and the
        ' variable-length AI 10 runs to the end: "ABC".
        Assert.Equal("ABC", maqs5.Get_Value_For_GS1_AI("10", "0105012345678900" & "10ABC"))
        Assert.Equal("05012345678900", maqs5.Get_Value_For_GS1_AI("01", "0105012345678900" & "10ABC"))
        ' An AI that is absent gives the text "NOT FOUND", not an empty string.
        Assert.Equal("NOT FOUND", maqs5.Get_Value_For_GS1_AI("10", "0105012345678900"))
    End Sub

    <Fact>
    Public Sub BinFindSearchesTheSortedFile()
        For Each code In {"CON100", "LAP100", "SUT300"}
            ' Each hit starts with its key padded to 25 characters, which shows the key field is
            ' that wide.
            Assert.StartsWith(code.PadRight(25), Utility("BinFind", DataDir & "product.txt", code, 25, 109))
        Next
        ' A key not in the file gives "NOT FOUND".
        Assert.Equal("NOT FOUND", Utility("BinFind", DataDir & "product.txt", "ZZZ999", 25, 109))
        ' A lowercase key still finds its record, so the match ignores case; ToLower on the result
        ' lets the check pass whatever case the file uses.
        Assert.StartsWith("lap100", Utility("BinFind", DataDir & "product.txt", "lap100", 25, 109).ToLower())
    End Sub
End Class
