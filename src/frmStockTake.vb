' Runs a stock take on a handheld form. Store names and IDs are loaded from a fixed-width account
' file into two parallel combo boxes. Scanned items are collected in the shared sldata_col and,
' once the check dialog is confirmed, each is saved through one shared "M" BaseRecord. Reset saves
' an "L" record for the selected store instead.
Imports FTPClientCF
Imports System.IO

Public Class frmStockTake


    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        Utility.StartFullScreen(Me, Me.lblDummy)
    End Sub

    Private Sub frmStockTake_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The two lists are filled in step, so one index gives both the display name in cbStores
        ' and its ID in cbStoreIDs; the scan and reset handlers rely on this.
        GetStoreData(cbStores.Items, Me.cbStoreIDs.Items)
        If cbStores.Items.Count > 0 Then cbStores.SelectedIndex = 0
    End Sub

    Private Sub cmdCancel_LinkClicked(ByVal sender As Object, ByVal e As OpenNETCF.Windows.Forms.LinkLabel2LinkClickedEventArgs) Handles cmdCancel.LinkClicked
        Me.Close()
    End Sub


    Private Sub btnScan_LinkClicked(ByVal sender As Object, ByVal e As OpenNETCF.Windows.Forms.LinkLabel2LinkClickedEventArgs) Handles btnScan.LinkClicked
        ' An empty account file leaves no store to pick.
        If cbStores.SelectedIndex < 0 Then Exit Sub
        ' The operator, store and date/time are set once here and carried by every record saved at
        ' the end of the scan.
        currentRec = New BaseRecord("M")
        currentRec.SetDateAndTime()
        currentRec.OperatorID = Op_Inst.OpCode
        currentRec.StoreLoc1 = CStr(cbStoreIDs.Items(cbStores.SelectedIndex))

        oDisplayInfo.Items.Clear()
        oDisplayInfo.Items.Add("OpID: " & Op_Inst.OpCode)
        oDisplayInfo.Items.Add("Store: " & currentRec.StoreLoc1)

        Dim bln_ScanContinue As Boolean
        Dim bln_ProcChk_cancel As Boolean
        Dim item As New StringList

        Dim form As frmProcCheck
        If sldata_col Is Nothing Then
            sldata_col = New StringListCollection
        End If
        sldata_col.Clear()     'In case this sub last ran without a full save

        ' The blank display line's index goes into iLastItemScanned, and iPartNoInx is zeroed,
        ' before the first scan.
        iLastItemScanned = CShort(oDisplayInfo.Items.Add(" "))
        iPartNoInx = 0

        bln_ProcChk_cancel = False

        ' The outer loop goes back to scanning until the check dialog returns OK. Items already
        ' collected stay in sldata_col, so the next pass adds to them.
        While Not bln_ProcChk_cancel

            bln_ScanContinue = GetScanItemFF(item)

            ' Each True from GetScanItemFF yields one item. False ends this scanning pass and
            ' moves on to the check dialog.
            While bln_ScanContinue
                currentRec.ProductID = item("prodcode")
                currentRec.SerialNo = item("serialno")
                currentRec.Quantity = "1"
                ' Quantity defaults to one and lot is blank; the type cases below overwrite these
                ' where they prompt.
                item("qty") = "1"
                currentRec.LotNo = ""
                item("lotno") = ""
                'item already has prodtype, prodcode & qtyunit
                currentRec.pType = item("prodtype")

                ' Items of type P are kept as scanned. S asks for a quantity, B for a serial
                ' number, and T for a lot and then a quantity. C is refused with a message. Any
                ' other type is dropped without notice.
                Select Case item("prodtype")
                    Case "P"
                        'no q or sn needed for packs. XP inv process looks after this.
                        sldata_col.Add(item)

                    Case "S"
                        'get the q
                        If Not GetQuantityFF(currentRec.Quantity, "", "") Then
                            ' Cancelling a prompt leaves the whole handler: nothing collected is
                            ' saved, and sldata_col keeps its items until the Clear at the next
                            ' start.
                            currentRec = Nothing
                            Exit Sub
                        End If
                        item("qty") = currentRec.Quantity
                        sldata_col.Add(item)

                    Case "B"
                        If Not GetSerialNoFF(currentRec.SerialNo) Then
                            currentRec = Nothing
                            Exit Sub
                        End If
                        item("serialno") = currentRec.SerialNo
                        sldata_col.Add(item)

                    Case "T"
                        If Not GetLotNoFF(currentRec.LotNo, currentRec.PartNo) Then
                            currentRec = Nothing
                            Exit Sub
                        End If
                        item("lotno") = currentRec.LotNo
                        'Now get the q for this LOT
                        If Not GetQuantityFF(currentRec.Quantity, "", "") Then
                            currentRec = Nothing
                            Exit Sub
                        End If
                        item("qty") = currentRec.Quantity
                        sldata_col.Add(item)
                    Case "C"
                        MsgBox("Cannot stocktake Consumable Packs", MsgBoxStyle.Exclamation)
                    Case Else

                End Select
                item.Clear()
                bln_ScanContinue = GetScanItemFF(item)
            End While
            'Ok, we've finished scanning if we get here...
            form = New frmProcCheck
            Try
                form.Init("stock")
                If form.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    bln_ProcChk_cancel = True
                End If
            Finally
                form.Dispose()
            End Try
            ' Saving happens only on OK with at least one item. Each item overwrites the product
            ' fields of the one record, which is then saved, so one save is made per collected
            ' item.
            If bln_ProcChk_cancel AndAlso sldata_col.Count > 0 Then
                For Each item In sldata_col
                    currentRec.ProductID = item("prodcode")
                    currentRec.SerialNo = item("serialno")
                    currentRec.Quantity = item("qty")
                    currentRec.LotNo = item("lotno")
                    currentRec.pType = item("prodtype")
                    currentRec.Save()
                Next
                ' bln_ProcChk_cancel is now True, so the outer loop ends after this.
                currentRec = Nothing
            End If
        End While
        sldata_col = Nothing
    End Sub


    Private Sub btnReset_LinkClicked(ByVal sender As System.Object, ByVal e As OpenNETCF.Windows.Forms.LinkLabel2LinkClickedEventArgs) Handles btnReset.LinkClicked
        If cbStores.SelectedIndex < 0 Then Exit Sub
        ' Confirmation is asked before saving an "L" record with only the operator and store ID
        ' set.
        If MsgBox("Delete all stock records for " + cbStores.SelectedItem + " Are you sure?", MsgBoxStyle.YesNo, "") = MsgBoxResult.Yes Then
            currentRec = New BaseRecord("L")
            currentRec.OperatorID = Op_Inst.OpCode
            currentRec.StoreLoc1 = CStr(cbStoreIDs.Items(cbStores.SelectedIndex))
            currentRec.Save()
        End If

    End Sub

    Public Sub GetStoreData(ByRef slNames As ComboBox.ObjectCollection, ByRef slIDs As ComboBox.ObjectCollection)
        'read account.txt & fill slNames & slIDs
        'if account.txt empty then leave empty
        slNames.Clear()
        slIDs.Clear()
        Dim s_recin As String
        ' Each line must be at least 40 characters: characters 0–19 are the ID and 20–39 the name,
        ' both trimmed.
        Dim AcctFile As System.IO.StreamReader = New System.IO.StreamReader(dataDir & "account.txt", True)
        Do
            s_recin = AcctFile.ReadLine
            If s_recin IsNot Nothing Then
                slNames.Add(Trim(s_recin.Substring(20, 20)))
                slIDs.Add(Trim(s_recin.Substring(0, 20)))
            End If
        Loop Until s_recin Is Nothing
        AcctFile.Close()


    End Sub
End Class
