''' <summary>
''' Modal dialog that collects a batch/lot number typed in or delivered by a scan through
''' General.oPDA. Callers run Init before ShowDialog. Init copies the shared display list, registers
''' DataRcvd as the scan callback, starts reading, and pre-fills the box from AI 10 of the last GS1
''' barcode. Enter, a scan and the OK link all end in cmdOK_LinkClicked, which normalises the entry,
''' appends it to the shared display list and closes the dialog with OK.
''' </summary>
Public Class frmInputLot

    Private sLotNo, sPartNo As String

    Public Sub New()
        InitializeComponent()
        StartFullScreen(Me, lblDummy)
    End Sub

    Public ReadOnly Property LotNo() As String
        Get
            Return Me.sLotNo
        End Get
    End Property

    Public ReadOnly Property PartNo() As String
        Get
            Return Me.sPartNo
        End Get
    End Property

    Public Sub Init()
        lblTitle.Text = General.sProcedure

        Dim iNext As Integer

        For iNext = 0 To General.oDisplayInfo.Items.Count - 1
            mInfo.Items.Add(General.oDisplayInfo.Items(iNext))
        Next

        General.oPDA.SetSendData = AddressOf DataRcvd

        General.oPDA.StartRead()

        Me.txtInput.Text = ""
        If gsLastGS1Barcode <> "" Then
            Dim LotNumber As String = Get_Value_For_GS1_AI("10", gsLastGS1Barcode)
            ' Get_Value_For_GS1_AI reports a missing AI with the text "NOT FOUND", so in that case
            ' the box stays empty.
            If LotNumber <> "NOT FOUND" Then
                Me.txtInput.Text = LotNumber
                Me.txtInput.SelectAll()
            End If
        End If

        Me.txtInput.Focus()
    End Sub

    Private Sub DataRcvd(ByVal value As String)
        txtInput.Text = value
        ' A scan acts as an immediate OK, with no chance to edit the value first.
        cmdOK_LinkClicked(Nothing, Nothing)
    End Sub

    Private Sub txtInput_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtInput.KeyDown
        If e.KeyCode = Keys.Enter Then cmdOK_LinkClicked(sender, Nothing)
    End Sub

    Private Sub cmdCancel_LinkClicked(ByVal sender As System.Object, ByVal e As OpenNETCF.Windows.Forms.LinkLabel2LinkClickedEventArgs) Handles cmdCancel.LinkClicked
        Me.txtInput.Text = ""
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub cmdOK_LinkClicked(ByVal sender As System.Object, ByVal e As OpenNETCF.Windows.Forms.LinkLabel2LinkClickedEventArgs) Handles cmdOK.LinkClicked
        Me.txtInput.Text = Me.txtInput.Text.Trim

        If Me.txtInput.Text.Length = 0 Then
            MsgBox("please enter a Batch/Lot No.")
            Me.txtInput.Focus()
            Return
        End If
        sLotNo = Me.txtInput.Text

        ' The empty check above keeps Substring(0, 1) from failing. Entries starting with $ or +
        ' are converted with Utility.BLSFromHibcc.
        If sLotNo.Substring(0, 1) = "$" Or sLotNo.Substring(0, 1) = "+" Then
            sLotNo = Utility.BLSFromHibcc(Me.txtInput.Text)
        ElseIf General.GS1CodeWasScanned Then
            sLotNo = Get_Value_For_GS1_AI("10", Me.txtInput.Text)
            ' When the GS1 text has no AI 10, the raw entry is kept as the lot number.
            If sLotNo = "NOT FOUND" Then sLotNo = Me.txtInput.Text
        End If

        ' Appends "/" and the lot to the display line at iLastItemScanned, so "ABC" becomes
        ' "ABC/L123".
        General.oDisplayInfo.Items(iLastItemScanned) = General.oDisplayInfo.Items(iLastItemScanned) + "/" + sLotNo

        Me.DialogResult = Windows.Forms.DialogResult.OK

    End Sub

End Class
