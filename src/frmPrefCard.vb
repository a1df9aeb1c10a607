' Shows a full-screen dialog that collects a provider reference and a procedure code, either typed
' in or delivered by the scanner callback on General.oPDA. The dialog checks the pair against a
' pref card header lookup for the current patient site. It then asks the user to confirm the
' surgeon and procedure. Confirmed values are exposed upper-cased through the read-only
' properties. Scans fill the provider field first, then the procedure field, which submits the
' form automatically.
Option Strict On
Option Explicit On
Imports Microsoft.VisualBasic
Imports System
Imports System.Windows.Forms
Imports Atomic.CF

Public Class frmPrefCard
    Dim sProvider_ref As String
    Dim sProcID As String

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        StartFullScreen(Me, lblDummy)
    End Sub
    Public ReadOnly Property provider_ref() As String
        Get
            Return sProvider_ref
        End Get
    End Property
    Public ReadOnly Property procid() As String
        Get
            Return sProcID
        End Get
    End Property


    Private Sub frmPrefCard_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i As Integer

        For i = 0 To General.oDisplayInfo.Items.Count - 1
            mInfo.Items.Add(General.oDisplayInfo.Items(i))
        Next i

        ' The callback is registered before StartRead so that every scan read from then on is
        ' routed to DataRcvd.
        General.oPDA.SetSendData = New General.GotData(AddressOf DataRcvd)
        General.oPDA.StartRead()
        edProRef.Focus()
    End Sub

    ''' <summary>
    ''' If the provider field has focus, a scan fills it and moves focus on. Any other scan fills
    ''' the procedure field and runs the OK handler with Nothing arguments, which that handler never
    ''' reads.
    ''' </summary>
    Private Sub DataRcvd(ByVal value As String)
        If edProRef.Focused Then
            edProRef.Text = value
            edProc.Focus()
        Else
            edProc.Text = value
            cmdOK_LinkClicked(Nothing, Nothing)
        End If
    End Sub

    Private Sub cmdCancel_LinkClicked(ByVal sender As System.Object, ByVal e As OpenNETCF.Windows.Forms.LinkLabel2LinkClickedEventArgs) Handles cmdCancel.LinkClicked
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub cmdOK_LinkClicked(ByVal sender As System.Object, ByVal e As OpenNETCF.Windows.Forms.LinkLabel2LinkClickedEventArgs) Handles cmdOK.LinkClicked
        If Trim(edProRef.Text) = "" Then
            ShowMsg("Please scan a Provider Ref.", General.MsgType.mtError)
            edProRef.Focus()
            Exit Sub
        End If
        If Trim(edProc.Text) = "" Then
            ShowMsg("Please scan a Procedure Code", General.MsgType.mtError)
            edProc.Focus()
            Exit Sub
        End If
        Dim sSurgeon As String = ""
        Dim sProcedure As String = ""
        ' The confirmation below shows whatever surgeon and procedure text this call leaves in
        ' these variables.
        If Not sqlCheckPrefCardHdr(edProRef.Text, edProc.Text, General.currentRec.PatientSite, sSurgeon, sProcedure) Then
            ShowMsg("Surgeon/Procedure details not found", General.MsgType.mtError)
            edProRef.Focus()
            Exit Sub
        End If
        ' Values are stored before confirmation, but if the user declines, DialogResult is not set
        ' to OK, so GetPrefCardFF does not read them.
        sProvider_ref = edProRef.Text.ToUpper
        sProcID = edProc.Text.ToUpper
        If ShowMsg("Use these values:" + vbNewLine + sSurgeon + vbNewLine + sProcedure, General.MsgType.mtConfirm) = MsgBoxResult.Yes Then
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        End If
        Me.Close()
    End Sub

    Private Sub btnSip_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSip.Click
        ' Toggles the soft input panel depending on its current SipOn state.
        If SipOn Then
            Utility.HideSip()
        Else
            Utility.ShowSip()
        End If
    End Sub
End Class
