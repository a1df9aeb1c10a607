''' <summary>
''' Collects an equipment ID, either typed and confirmed with Enter or the OK link, or delivered by
''' the reader callback, and looks it up in EqpTask.txt through Utility.BinFind. Init must run
''' before ShowDialog: it sets the title, copies the shared display lines and registers DataRcvd
''' with General.oPDA. Lookup results are written to the shared General.Equip_Inst, and a found item
''' is appended to General.oDisplayInfo.
''' </summary>
Public Class frmInputEquipment

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        Utility.StartFullScreen(Me, lblDummy)
    End Sub

    Public Sub Init()
        lblTitle.Text = General.sProcedure

        Dim iCtr As Integer = 0
        For iCtr = 0 To General.oDisplayInfo.Items.Count - 1
            mInfo.Items.Add(General.oDisplayInfo.Items.Item(iCtr))
        Next

        Select Case General.currentFunction
            Case General.ProgramFunction.WashingProcess, General.ProgramFunction.SterilizingProcess
                lblInstructions.Text = "Input Equipment ID"
        End Select

        ' Read data comes back through DataRcvd, which fills the text box and takes the same OK
        ' path as manual entry.
        General.oPDA.SetSendData = New General.GotData(AddressOf DataRcvd)
        General.oPDA.StartRead()

        txtInput.Text = ""
        txtInput.Focus()
    End Sub

    Private Sub DataRcvd(ByVal value As String)
        Me.txtInput.Text = value
        cmdOK_LinkClicked(Nothing, Nothing)
    End Sub

    Private Sub cmdCancel_LinkClicked(ByVal sender As Object, ByVal e As OpenNETCF.Windows.Forms.LinkLabel2LinkClickedEventArgs) Handles cmdCancel.LinkClicked
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub cmdOK_LinkClicked(ByVal sender As Object, ByVal e As OpenNETCF.Windows.Forms.LinkLabel2LinkClickedEventArgs) Handles cmdOK.LinkClicked
        ' Empty input leaves the dialog open. For functions other than washing or sterilizing, the
        ' ID is stored but nothing closes the dialog.
        If txtInput.Text.Length > 0 Then
            General.Equip_Inst.ID = txtInput.Text
            Select Case General.currentFunction
                Case General.ProgramFunction.WashingProcess, General.ProgramFunction.SterilizingProcess
                    GetEquipment()
                    ' When the lookup misses, the input is cleared for another try and the dialog
                    ' stays open.
                    If General.Equip_Inst.Equip = "NOT FOUND" Then
                        MsgBox("Equipment " & General.Equip_Inst.ID & " NOT FOUND", MsgBoxStyle.ApplicationModal + MsgBoxStyle.Exclamation, "Equipment not found")
                        txtInput.Text = ""
                        txtInput.Focus()
                        Exit Sub
                    End If
                    General.oDisplayInfo.Items.Add("Equip: " & General.Equip_Inst.Equip)
                    Me.DialogResult = DialogResult.OK
            End Select
        End If

    End Sub


    Public Sub GetEquipment()
        Dim sMsg As String
        ' The key is the ID padded to 10 characters, and the record is read as ID in columns 1–10,
        ' cycle ID in 11–12 and equipment name in 13–62.
        sMsg = Utility.BinFind(General.dataDir & "EqpTask.txt", General.Equip_Inst.ID.PadRight(10), 10, 114)
        If sMsg = "NOT FOUND" Then
            General.Equip_Inst.Equip = sMsg
        Else
            General.Equip_Inst.CycleID = Trim(Mid(sMsg, 11, 2))
            General.Equip_Inst.Equip = Trim(Mid(sMsg, 13, 50))
        End If
    End Sub

    Private Sub txtInput_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtInput.KeyDown
        If e.KeyCode = Keys.Enter Then
            cmdOK_LinkClicked(sender, Nothing)
        End If
    End Sub


End Class
