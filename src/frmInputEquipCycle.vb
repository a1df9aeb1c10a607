' Collects an equipment cycle code from a scanner or the keyboard and resolves it to a cycle name.
' Init must run before ShowDialog: it copies the shared display lines, routes scans to DataRcvd
' and starts reading. Scans and the Enter key both go through the OK handler. That handler looks
' the code up for the sterilizing and washing functions, appends the name to the shared display
' info, and closes with OK.
Imports maqs5.Utility
Public Class frmInputEquipCycle

#Region "Event Handlers"
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        StartFullScreen(Me, lblDummy)
    End Sub

    Public Sub Init()
        lblTitle.Text = sProcedure
        ' Copies the existing shared display lines into this form's list.
        For i As Int32 = 0 To oDisplayInfo.Items.Count - 1 Step 1
            mInfo.Items.Add(oDisplayInfo.Items(i))
        Next i

        'Update scan data read routine pointer
        oPDA.SetSendData = AddressOf DataRcvd

        'Begin reading scans
        oPDA.StartRead()

        txtInput.Text = ""
        txtInput.Focus()
    End Sub

    'Evaluate the scan data
    Private Sub DataRcvd(ByVal value As String)

        txtInput.Text = value

        ' Submits a scan at once without waiting for Enter; the handler ignores both arguments.
        cmdOK_LinkClicked(Nothing, Nothing)

    End Sub

    ' To close this form upon a carriage return in the textbox
    Private Sub txtInput_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtInput.KeyDown
        If e.KeyCode = Keys.Enter Then cmdOK_LinkClicked(sender, Nothing)
    End Sub

    Private Sub cmdCancel_LinkClicked(ByVal sender As System.Object, ByVal e As OpenNETCF.Windows.Forms.LinkLabel2LinkClickedEventArgs) Handles cmdCancel.LinkClicked
        DialogResult = Windows.Forms.DialogResult.Cancel

    End Sub

    Private Sub cmdOK_LinkClicked(ByVal sender As Object, ByVal e As OpenNETCF.Windows.Forms.LinkLabel2LinkClickedEventArgs) Handles cmdOK.LinkClicked

        ' Empty input does nothing, and the dialog stays open.
        If txtInput.Text.Length > 0 Then
            Equip_Inst.CycleID = txtInput.Text
            'First Find Equipment Cycle
            Select Case currentFunction
                Case ProgramFunction.SterilizingProcess, ProgramFunction.WashingProcess
                    ' Padding the ID to 10 characters gives a fixed-width key, for example "E1"
                    ' and "05" become "E1        05".
                    Equip_Inst.CycleName = GetEquipmentCycle(Equip_Inst.ID.PadRight(10) + Equip_Inst.CycleID)
                    If Equip_Inst.CycleName = "NOT FOUND" Then
                        MsgBox("Equipment Cycle Type " + Equip_Inst.CycleID + " NOT FOUND", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "Equipment cycle type not found")
                        txtInput.Text = ""
                        txtInput.Focus()
                        Return
                    End If

                    oDisplayInfo.Items.Add("Cycle: " + Equip_Inst.CycleName)
                    ' Setting DialogResult closes the modal dialog, so GetEquipCycleFF returns
                    ' True.
                    DialogResult = Windows.Forms.DialogResult.OK
            End Select
        End If

    End Sub


    Function GetEquipmentCycle(ByVal ID As String) As String

        Dim sRecord As String = BinFind(dataDir + "EqpTask.txt", ID, 12, 114)

        If sRecord = "NOT FOUND" Then
            Return sRecord
        End If

        ' Mid is 1-based, so the name comes from characters 63 to 112 of the record, trimmed.
        Return Trim(Mid(sRecord, 63, 50))

    End Function

#End Region
End Class
