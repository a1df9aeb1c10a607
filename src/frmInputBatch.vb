''' <summary>
''' Full-screen dialog for a batch or load number. Init shows sProcedure, the batch instruction and
''' earlier oDisplayInfo lines, then hooks oPDA reads. A scan, Enter or OK stores the text in
''' Batch_Inst.batchno, appends a labelled line to oDisplayInfo and closes with OK.
''' </summary>
Public Class frmInputBatch

    Sub New()
        InitializeComponent()
        Utility.StartFullScreen(Me, Me.lblDummy)
    End Sub

    Public Sub Init()
        lblTitle.Text = sProcedure
        lblInstructions.Text = Batch_Inst.instruction

        Dim x As Integer
        ' Earlier lines are copied into this form's list, so lines appended on OK show only in
        ' later dialogs.
        For x = 0 To oDisplayInfo.Items.Count - 1
            mInfo.Items.Add(oDisplayInfo.Items(x))
        Next x

        oPDA.SetSendData = New GotData(AddressOf DataRcvd)
        oPDA.StartRead()

        txtInput.Text = ""
        txtInput.Focus()
    End Sub

    ''' <summary>
    ''' Any received value submits at once, whatever control has focus.
    ''' </summary>
    Private Sub DataRcvd(ByVal value As String)
        txtInput.Text = value
        cmdOK_LinkClicked(Nothing, Nothing)
    End Sub

    Private Sub txtInput_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtInput.KeyDown
        If e.KeyCode = Keys.Enter Then
            cmdOK_LinkClicked(sender, Nothing)
        End If
    End Sub

    Private Sub cmdOK_LinkClicked(ByVal sender As System.Object, ByVal e As OpenNETCF.Windows.Forms.LinkLabel2LinkClickedEventArgs) Handles cmdOK.LinkClicked
        Batch_Inst.batchno = txtInput.Text
        ' A procedure name containing both "Cycle" and "Batch" gets both lines appended.
        If InStr(sProcedure, "Cycle") <> 0 Then
            oDisplayInfo.Items.Add("Load#: " & txtInput.Text)
        End If
        If InStr(sProcedure, "Batch") <> 0 Then
            oDisplayInfo.Items.Add("Batch#: " & txtInput.Text)
        End If
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub cmdCancel_LinkClicked(ByVal sender As System.Object, ByVal e As OpenNETCF.Windows.Forms.LinkLabel2LinkClickedEventArgs) Handles cmdCancel.LinkClicked
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

End Class
