' Shows a full-screen entry form that resolves a typed or scanned code into a product record held
' in a StringList, which the caller reads through Rslt after the dialog closes with OK. Init must
' run before the form is shown: it copies the display lines into the list box and points the oPDA
' scanner callback at DataRcvd. Enter, the OK link and scanner data all go through
' cmdOK_LinkClicked, which calls InputOK. InputOK picks a validation chain from currentFunction.
' Product lookups go through GetProduct, which tries the online database first and falls back to
' the local product.txt file, and a "prodcode" of "NOT FOUND" marks a failed lookup at every step.
Option Strict On
Option Explicit On 

Imports System.Data.SqlServerCe
Imports OpenNETCF.Windows.Forms

Public Class frmInputItem

    ''' <summary>
    ''' Rebuilt on every submission in InputOK and exposed through Rslt. The lookup helpers write
    ''' their results into it by key.
    ''' </summary>
    Private slData As StringList
    Private sPartNo As String
    ''' <summary>
    ''' Working copy of the entered text. CheckProcessedPack and ItemFound shorten it when they
    ''' convert a HIBCC code or strip a trailing serial number.
    ''' </summary>
    Private input As String

    Public ReadOnly Property Rslt() As StringList
        Get
            Return slData
        End Get
    End Property

    Public Sub New()
        MyBase.New()

        InitializeComponent()

        StartFullScreen(Me, lblDummy)
    End Sub


    ''' <summary>
    ''' Must be called before ShowDialog, because it binds scanner input and fills the history list
    ''' from oDisplayInfo.
    ''' </summary>
    Public Sub Init()
 
        cmdReason.Visible = False

        lblTitle.Text = sProcedure
        txtInput.Text = ""
        Dim i As Integer
        For i = 0 To oDisplayInfo.Items.Count - 1
            mInfo.Items.Add(oDisplayInfo.Items(i))
        Next

        ' Scrolls so the last three lines show; with 5 items TopIndex becomes 2, showing items 2
        ' to 4.
        If (mInfo.Items.Count > 3) Then
            mInfo.TopIndex = mInfo.Items.Count - 3
        End If

        ' From here on, scanned data arrives at DataRcvd and is validated exactly like typed
        ' input.
        oPDA.SetSendData = AddressOf DataRcvd
        oPDA.StartRead()

        txtInput.Focus()

    End Sub

    ''' <summary>
    ''' Puts the scan into the textbox and runs the OK handler with Nothing arguments, which it
    ''' ignores, so scans share one validation path with typed input.
    ''' </summary>
    Private Sub DataRcvd(ByVal value As String)

        txtInput.Text = value
        cmdOK_LinkClicked(Nothing, Nothing)

    End Sub

    ''' <summary>
    ''' True only for a found product whose type is S or C. It uses its own parameter, which hides
    ''' the field of the same name.
    ''' </summary>
    Private Function IsStoreItem(ByRef slData As StringList) As Boolean

        GetProduct(slData)

        If slData("prodcode") = "NOT FOUND" Then
            Return False
        End If

        If slData("prodtype") = "S" Or slData("prodtype") = "C" Then
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Treats the input as product code plus a 12-character serial; for example
    ''' "ABC123000000000042" gives serial "000000000042" and code "ABC123".
    ''' </summary>
    Private Function CheckProcessedPack() As Boolean

        Dim sProdCode As String

        If input.Length < 12 Then
            ShowMsg("PRODUCT NOT FOUND!", MsgType.mtError)
            txtInput.Focus()
            Return False
        End If

        slData.Set("serialno", input.Substring(input.Length - 12, 12))
        ' A serial already in this load is rejected before any product lookup is done.
        If SerialNoExists(slData("serialno")) Then
            ShowMsg(slData("serialno") + " has already been scanned in this load", MsgType.mtError)
            txtInput.Focus()
            Return False
        End If

        input = input.Substring(0, input.Length - 12)
        slData.Set("prodcode", input)

        ' CheckItemAndSerialNo may set prodcode to "NOT FOUND", and in that case GetProduct is
        ' skipped.
        CheckItemAndSerialNo(slData)

        If slData("prodcode") <> "NOT FOUND" Then
            GetProduct(slData)
        End If

        If slData("prodcode") = "NOT FOUND" Then
            ShowMsg("PRODUCT NOT FOUND!", MsgType.mtError)
            txtInput.Focus()
            Return False
        End If

        ' The biological-indicator and special-processing messages are warnings only; the method
        ' still returns True.
        If (currentFunction = ProgramFunction.SterilizingProcess) Then
            If slData("biocheck") = "Y" Then ShowMsg("Pack requires a Biological Indicator!", MsgType.mtError)
        End If

        If (currentFunction = ProgramFunction.WashingProcess) Then
            If Convert.ToInt16(slData("specialproc")) > 0 Then
                ShowMsg(slData("specialproc") & " instrument(s) require(s) Special Processing", MsgType.mtError)
            End If
        End If

        Return True

    End Function

    ''' <summary>
    ''' Accepts types S, N, B, T and C except in SterilizingCheck or WashingProcess. Type P is
    ''' accepted only in WashingProcess, and any other type gets an error message.
    ''' </summary>
    Private Function CheckBuyIn() As Boolean

        GetProduct(slData)

        If slData("prodcode") = "NOT FOUND" Then
            Return False
        End If

        Select Case slData("prodtype")

            Case "S", "N", "B", "T", "C"
                If currentFunction = ProgramFunction.SterilizingCheck Then
                    ShowMsg("ITEM CANNOT BE PROCESSED!", MsgType.mtError)
                    txtInput.Focus()
                    Return False
                End If

                If currentFunction = ProgramFunction.WashingProcess Then
                    ShowMsg("ITEM CANNOT BE WASHED!", MsgType.mtError)
                    txtInput.Focus()
                    Return False
                End If

                Return True

            Case "P"

                If currentFunction = ProgramFunction.WashingProcess Then
                    If Convert.ToInt16(slData("specialproc")) > 0 Then
                        ShowMsg(slData("specialproc") & " instrument(s) require(s) Special Processing", MsgType.mtError)
                    End If
                    Return True
                End If

                Return False

            Case Else

                ShowMsg("Unknown product type " & slData("prodtype"), MsgType.mtError)
                Return False

        End Select

    End Function

    ''' <summary>
    ''' Looks the part number up within StoreLoc1. When offline, GetProductFromPartno gives "NOT
    ''' FOUND", so this returns False.
    ''' </summary>
    Private Function CheckPartNo() As Boolean

        slData.Set("storeloc", currentRec.StoreLoc1)
        GetProductFromPartno(slData)

        If slData("prodcode") = "NOT FOUND" Then
            Return False
        End If

        sPartNo = input

        Return True

    End Function

    Private Function AddToCart() As Boolean

        Dim sProdCode As String

        slData.Set("storeloc1", currentRec.StoreLoc1)
        ' Preset to "-1" so that, if sqlCheckActivation leaves maqsid unchanged, the product is
        ' treated as not found.
        slData.Set("maqsid", "-1")
        sProdCode = slData("prodcode")

        'get the item record - check the otherfields
        SQLServerStuff.sqlCheckActivation(slData)
        If slData("maqsid") = "-1" Then
            ShowMsg("PRODUCT NOT FOUND", MsgType.mtError)
            txtInput.Focus()
            txtInput.SelectAll()
            Return False
        End If

        Return True

    End Function

    ''' <summary>
    ''' Returns False only when the user cancels the selection dialog. A failed lookup still returns
    ''' True with prodcode "NOT FOUND", so callers must test prodcode. "count" is seeded with "0" so
    ''' that an offline lookup, which sets no count, lands in case 0.
    ''' </summary>
    Private Function ItsAPartNo(ByVal pInput As String) As Boolean

        Dim iCount As Integer = 0

        slData.Set("prodcode", pInput)
        slData.Set("count", "0")
        GetAllDescsForPartno(slData)

        If currentFunction = ProgramFunction.StoreReceipt Then
            slData.Set("storeloc", currentRec.StoreLoc2)
        Else
            slData.Set("storeloc", currentRec.StoreLoc1)
        End If

        iCount = CInt(slData("count"))

        Select Case iCount
            Case 0
                slData.Set("partno", "")
                slData.Set("prodcode", "NOT FOUND")
                Return True

            ' With one match, the fields with suffix 1 are copied into the unsuffixed keys that
            ' the rest of the form reads.
            Case 1
                slData.Set("orig_supplier", slData("supp1"))
                slData.Set("prodcode", slData("itemcode1"))
                slData.Set("rebatecode", slData("rebatecode1"))

                ' A cleared partno means cmdOK_LinkClicked adds no "Part No" line for buy-in
                ' items.
                If slData("is_buyin1") = "Y" Then
                    slData.Set("partno", "")
                End If

                GetProduct(slData)
                Return True

            Case Else

                ' With several matches the user picks one. o.Rslt is the suffix used, so a result
                ' of 2 reads "supp2", "itemcode2" and "rebatecode2".
                Using o As New frmSelectPartNo()

                    o.init(slData)
                    If o.ShowDialog = DialogResult.Cancel Then
                        Return False
                    End If

                    slData.Set("orig_supplier", slData("supp" & o.Rslt.ToString))
                    slData.Set("prodcode", slData("itemcode" & o.Rslt.ToString))
                    slData.Set("rebatecode", slData("rebatecode" & o.Rslt.ToString))

                    If slData("is_buyin" & o.Rslt.ToString) = "Y" Then
                        slData.Set("partno", "")
                    End If

                    GetProduct(slData)

                    Return True

                End Using

        End Select

    End Function

    ''' <summary>
    ''' Tries a cascade of lookups, each only while prodcode is still "NOT FOUND": HIBCC conversion,
    ''' part number, plain product code, catalogue search, GS1 GTIN to part number, plain code
    ''' again, and finally splitting off a 12-character serial.
    ''' </summary>
    Private Function ItemFound() As Boolean

        Dim sPartNoHIBCC As String
        Dim sKey As String
        Dim sLotNo As String
        Dim sGID As String
        Dim iType As Integer

        sPartNoHIBCC = ""
        ' The HIBCC conversion reads the textbox text, and the converted code is kept as the part
        ' number.
        If input.Substring(0, 1) = "+" Then
            input = ItemCodeFromHibcc(txtInput.Text)
            sPartNoHIBCC = input
        End If

        slData.Set("prodcode", input)

        If Not ItsAPartNo(input) Then
            Return False
        End If

        ' Overwrites any partno that ItsAPartNo set, so input that is not HIBCC leaves this step
        ' with an empty partno.
        slData.Set("partno", sPartNoHIBCC)
        If slData("prodcode") <> "NOT FOUND" Then
            GetProduct(slData)
        Else
            slData.Set("prodcode", input)
            GetProduct(slData)
        End If

        If slData("prodcode") = "NOT FOUND" AndAlso _
            ((currentFunction = ProgramFunction.PatientItems) Or (currentFunction = ProgramFunction.StockTake)) Then

            'at this point we haven't found the item from the GTIN. Now see if the original barcode was just an itemcode
            slData.Set("prodcode", input)
            SQLServerStuff.sqlSearchProductCatalogue(slData)
            ' For a patient item found only in the catalogue, it warns and, when there is a rebate
            ' code, asks for the lot number and stock type. A False from GetLotNoFF aborts the
            ' whole item.
            If (currentFunction = ProgramFunction.PatientItems) AndAlso _
                    (slData("prodcode") <> "NOT FOUND") Then

                ShowMsg("Item not activated in store; cannot determine Lot No.", MsgType.mtError)

                If slData("rebatecode") <> "" Then
                    sLotNo = ""
                    If LotNo.GetLotNoFF(sLotNo, slData("PartNo")) = False Then Return False

                    slData.Set("lotno", sLotNo)
                    iType = StockType.GetStockType()
                    slData.Set("stocktype", iType.ToString)
                End If
            End If
        End If

        If slData("prodcode") = "NOT FOUND" Then

            slData.Set("prodcode", input)
            ' so what is the product ID really asking for anyway?

            sGID = Get_Value_For_GS1_AI("01", input)
            If sGID = "NOT FOUND" Then
                slData.Set("prodcode", "NOT FOUND") 
            Else
                SQLServerStuff.sqlGetPartNoFromGTIN(sGID, slData("partno"))
                Select Case slData("partno")
                    Case "-1", "NOT FOUND"
                        slData.Set("prodcode", "NOT FOUND") 
                
                    Case Else
                        If Not ItsAPartNo(slData("partno")) Then Return False
                        If slData("prodcode") <> "NOT FOUND" Then
                            ' The full barcode is remembered only when the GTIN route found a
                            ' product.
                            gsLastGS1Barcode = input
                        End If
                End Select
            End If

        End If

        If slData("prodcode") = "NOT FOUND" Then
            slData.Set("prodcode", input)
            GetProduct(slData)
        End If

        ' Last resort, splitting the input the same way as CheckProcessedPack. CancelPatientItem
        ' skips the duplicate-serial test.
        If slData("prodcode") = "NOT FOUND" Then


            If input.Length < 12 Then
                ShowMsg("PRODUCT NOT FOUND!", MsgType.mtError)
                txtInput.Focus()
                Return False
            End If

            slData.Set("serialno", input.Substring(input.Length - 12, 12))
            If currentFunction <> ProgramFunction.CancelPatientItem Then
                If SerialNoExists(slData("serialno")) Then
                    ShowMsg(slData("serialno") + " has already been scanned in this load", MsgType.mtError)
                    txtInput.Focus()
                    Return False
                End If
            End If

            input = input.Substring(0, input.Length - 12)
            slData.Set("prodcode", input)

            CheckItemAndSerialNo(slData)

            If slData("prodcode") <> "NOT FOUND" Then
                GetProduct(slData)
            End If

            If slData("prodcode") = "NOT FOUND" Then
                ShowMsg("PRODUCT NOT FOUND!", MsgType.mtError)
                txtInput.Focus()
                Return False
            End If

            Return True


        End If

        Return True

    End Function

    ''' <summary>
    ''' Resets the record on every submission, seeding prodcode and partno with the raw text. A
    ''' currentFunction with no Case here makes the function return the default False.
    ''' </summary>
    Private Function InputOK() As Boolean


        slData = New StringList
        slData.Set("serialno", "")

        input = txtInput.Text
        slData.Set("prodcode", input)
        slData.Set("partno", input)

        slData.Set("orig_supplier", "")
        sPartNo = ""

        Select Case currentFunction

            Case ProgramFunction.SterilizingProcess
                Return CheckProcessedPack()

            Case ProgramFunction.StoreIssue, _
                ProgramFunction.StoreReceipt, _
                ProgramFunction.PatientItems, _
                ProgramFunction.CancelPatientItem

                Return ItemFound()

            Case ProgramFunction.ShoppingCart
                Return AddToCart()

            Case ProgramFunction.StockTake, _
                ProgramFunction.POReceipt

                ' StockTake and POReceipt accept anything ItemFound resolves except type P.
                If ItemFound() Then
                    If slData("prodtype") = "P" Then
                        Return False
                    Else
                        Return True
                    End If
                End If
                Return False
        End Select

    End Function

    Private Sub txtInput_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtInput.KeyDown
        If e.KeyCode = Keys.Enter Then
            cmdOK_LinkClicked(sender, Nothing)
        End If
    End Sub

    Private Sub cmdCancel_LinkClicked(ByVal sender As System.Object, ByVal e As OpenNETCF.Windows.Forms.LinkLabel2LinkClickedEventArgs) Handles cmdCancel.LinkClicked

        txtInput.Text = ""
        DialogResult = DialogResult.Cancel

    End Sub

    Private Sub cmdOK_LinkClicked(ByVal sender As System.Object, ByVal e As OpenNETCF.Windows.Forms.LinkLabel2LinkClickedEventArgs) Handles cmdOK.LinkClicked

        Dim sRC As String

        If txtInput.Text.Length > 0 AndAlso InputOK() Then

            ' Trims oDisplayInfo to iLastItemScanned + 1 entries so a new scan replaces the lines
            ' of the last one. For example, 6 entries with iLastItemScanned 3 lose two entries,
            ' and index 3 is then overwritten.
            While oDisplayInfo.Items.Count > iLastItemScanned + 1

                oDisplayInfo.Items.RemoveAt(oDisplayInfo.Items.Count - 1)

            End While
            oDisplayInfo.Items(iLastItemScanned) = "Item: " + slData("prodcode") + slData("serialno")

            lblDesc.Text = slData("proddesc")

            sRC = ""
            ' In VB string comparison Nothing equals "", so sRC is filled only for a non-empty
            ' rebate code.
            If slData.Get("rebatecode") <> Nothing Then
                sRC = "R/c: " & slData("rebatecode")
            End If

            If slData("partno") <> "" Then
                oDisplayInfo.Items.Add("Part No: " & slData("PartNo") & " " & sRC)
            Else
                If sRC <> "" Then
                    oDisplayInfo.Items.Add(sRC)
                End If
            End If


            ' Setting DialogResult closes the modal form, and the caller then reads Rslt.
            DialogResult = DialogResult.OK
        End If

    End Sub


    ''' <summary>
    ''' Saves prodcode because the online query overwrites it. A returned "-1" means no connection,
    ''' so the saved code is restored and looked up locally. The same local path runs whenever
    ''' online checking is off.
    ''' </summary>
    Public Sub GetProduct(ByRef slData As StringList)

        Dim doingOnLine As Boolean = False
        Dim sHold As String

        sHold = slData("prodcode")

        If DoingOnlineChecking() Then
            'first try an online check
            sqlGetProductData(slData)

            Select Case slData("prodcode")
                Case "-1"
                    MessageBox.Show("Could not connect to the wireless network")
                    doingOnLine = True
            End Select
        Else
            doingOnLine = True
        End If

        If doingOnLine Then

            'connection failed or no online check required
            slData.Set("prodcode", sHold)
            GetProductLocally(slData)

        End If

    End Sub


    ''' <summary>
    ''' Reads a fixed-width record from product.txt: code in characters 1 to 25, description 26 to
    ''' 85, type 86, sterilizing combination 87 to 96, and biocheck 107. A local hit always gives
    ''' specialproc "0".
    ''' </summary>
    Public Sub GetProductLocally(ByRef slData As StringList)

        Dim data As String

        data = BinFind(dataDir & "product.txt", slData("prodcode"), 25, 109)
        If data = "NOT FOUND" Then
            'cannot find in the database

            slData.Set("prodcode", "NOT FOUND")

        Else
            slData.Set("prodcode", Trim(Mid(data, 1, 25)))
            slData.Set("proddesc", Trim(Mid(data, 26, 60)))
            slData.Set("prodtype", Trim(Mid(data, 86, 1)))
            slData.Set("stercomb", Trim(Mid(data, 87, 10)))
            slData.Set("biocheck", Mid(data, 107, 1))
            slData.Set("specialproc", "0")
        End If

    End Sub

    ''' <summary>
    ''' Part-number lookup exists only online; offline it always yields "NOT FOUND".
    ''' </summary>
    Public Sub GetProductFromPartno(ByRef slData As StringList)

        If DoingOnlineChecking() Then
            SQLServerStuff.sqlGetProductFromPartno(slData)
            Exit Sub
        Else
            slData.Set("prodcode", "NOT FOUND")
        End If

    End Sub

    Public Sub GetAllDescsForPartno(ByRef slData As StringList)

        If DoingOnlineChecking() Then
            SQLServerStuff.sqlGetAllDescsForPartNo(slData)
        Else
            slData.Set("prodcode", "NOT FOUND")
        End If

    End Sub

    Private Sub btnSip_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSip.Click

        If (SipOn) Then
            HideSip()
        Else
            ShowSip()
        End If

    End Sub

    ''' <summary>
    ''' Hides the input panel on close so it does not stay open over the next form.
    ''' </summary>
    Private Sub frmInputItem_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        If (SipOn) Then
            HideSip()
        End If

    End Sub

End Class
