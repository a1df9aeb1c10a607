' Shows a full-screen modal message on the device, beeping repeatedly while it is open, and
' returns the button pressed. ShowMsg pauses oPDA reading, configures frmMsg, shows it, then
' restarts reading and disposes the form even if showing fails. Confirm messages get Yes and No
' buttons; other types get only OK.
Imports System
Imports System.ComponentModel

Public Class frmMsg

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        Utility.StartFullScreen(Me, lblDummy)
        lblDummy.Text = "Important Message"
    End Sub

    Public Sub Init(ByVal sMsg As String, Optional ByVal mtype As General.MsgType = General.MsgType.mtError)
        LinkLabel1.Text = sMsg
        Timer1.Enabled = True

    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' i takes 1, 21, 41 and 61, each beeped three times, so every tick plays twelve beeps
        ' until a button stops the timer.
        For i% = 1 To 4 * 20 Step 20
            For j% = 1 To 3
                API.MessageBeep(i)
            Next
        Next

    End Sub
    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Timer1.Enabled = False
        ' cmdOK doubles as Yes; its caption, set by ShowMsg for confirms, decides the result.
        If cmdOK.Text = "Yes" Then
            Me.DialogResult = DialogResult.Yes
        Else
            Me.DialogResult = DialogResult.OK
        End If
    End Sub

    Private Sub cmdNo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNo.Click
        Timer1.Enabled = False
        Me.DialogResult = DialogResult.No

    End Sub
End Class

Public Class API
    Public Const POWER_STATE_RESET = &H800000         'Restart the system 

    Declare Function SetSystemPowerState Lib "coredll.dll" ( _
    ByVal psState As Char(), ByVal StateFlags As Int32, _
    ByVal Options As Int32) As Int32

    Declare Sub MessageBeep Lib "coredll.dll" Alias "MessageBeep" (ByVal code As Integer)
End Class

Public Module Msg
    Public Function ShowMsg(ByVal sMsg As String, Optional ByVal mtype As General.MsgType = General.MsgType.mtError) As MsgBoxResult

        Dim f As New frmMsg
        Try
            oPDA.StopRead()

            f.Init(sMsg, mtype)
            f.cmdNo.Visible = False
            If mtype = General.MsgType.mtConfirm Then
                f.cmdNo.Visible = True
                f.cmdOK.Text = "Yes"
            End If
            ' Setting DialogResult in the click handlers closes the dialog and becomes this return
            ' value.
            Return f.ShowDialog()
        Finally
            oPDA.StartRead()
            f.Dispose()
        End Try
    End Function
End Module
