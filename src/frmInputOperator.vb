' Collects an operator code, either typed or delivered through the oPDA read callback, and accepts
' it only if a matching line exists in operator.txt under dataDir. Init wires the callback and
' starts reading, and Closing stops it; the callback and the Enter key both route into the OK
' handler. GetOperator uses Op_Inst.OpName as a found flag: it is preset to "NOT FOUND" and
' replaced by the name from the first line whose code and permission match.
Option Explicit On 

Imports OpenNETCF.Windows.Forms

Imports System
Imports System.Data.SqlServerCe
Imports System.IO
Imports System.ComponentModel

Public Class frmInputOperator

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        Utility.StartFullScreen(Me, lblDummy)
    End Sub

    ''' <summary>
    ''' Call before ShowDialog; in second-operator mode Cancel is relabelled Skip, but it still
    ''' returns Cancel to the caller.
    ''' </summary>
    Public Sub Init(ByVal pSecondOp As Boolean)
        lblTitle.Text = General.sProcedure
        If pSecondOp = True Then
            cmdCancel.Text = "Skip"
            lblTitle.Text = General.sProcedure + " (Second Operator)"
        End If
        General.oPDA.SetSendData = New General.GotData(AddressOf DataRcvd)
        General.oPDA.StartRead()
        txtInput.Text = ""
        txtInput.Focus()
    End Sub

    Private Sub DataRcvd(ByVal value As String)
        txtInput.Text = value
        ' Submits straight away, so scanned input needs no button press.
        cmdOK_LinkClicked(Nothing, Nothing)
    End Sub

    Private Sub cmdCancel_LinkClicked(ByVal sender As System.Object, ByVal e As OpenNETCF.Windows.Forms.LinkLabel2LinkClickedEventArgs) Handles cmdCancel.LinkClicked
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub cmdOK_LinkClicked(ByVal sender As System.Object, ByVal e As OpenNETCF.Windows.Forms.LinkLabel2LinkClickedEventArgs) Handles cmdOK.LinkClicked
        If txtInput.Text.Length = 0 Then
            Exit Sub
        End If

        Op_Inst.OpCode = txtInput.Text
        Me.pnlWait.Show()
        GetOperator()
        Me.pnlWait.Hide()
        ' OpName stays "NOT FOUND" when no line matches or reading the file fails, so both cases
        ' reject the code and clear it for a retry.
        If Op_Inst.OpName = "NOT FOUND" Then
            MsgBox("FUNCTION NOT ALLOWED" & vbCrLf & "CONTACT ADMIN", MsgBoxStyle.OkOnly, "MaQS")
            txtInput.Text = ""
            txtInput.Focus()
            Exit Sub
        End If
        oDisplayInfo.Items.Add("OpID: " & txtInput.Text)
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub frmInputOperator_Closing(ByVal sender As Object, ByVal e As CancelEventArgs) Handles Me.Closing
        oPDA.StopRead()
    End Sub

    Public Sub GetOperator()
        Dim LineIn As String = ""
        Dim oStreamReader As System.IO.StreamReader

        Try
            Op_Inst.OpName = "NOT FOUND"

            If currentFunction <> ProgramFunction.SterilizingProcess Then
                If (Utility.DoingOnlineChecking()) Then
                    SQLServerStuff.sqlCheckOpIDPermission()
                End If
            End If

            'Open operator file for reading
            oStreamReader = New System.IO.StreamReader((dataDir + "operator.txt"), True)

            'Search file for selected Operator
            While Op_Inst.OpName = "NOT FOUND"

                LineIn = oStreamReader.ReadLine

                If LineIn Is Nothing Then
                    Exit While
                End If

                ' Fixed-width record: code in columns 1-16, name in 17-36, permission in 37-39;
                ' e.g. a line whose columns 37-39 are "  5" matches permission 5 after CInt.
                If LineIn.Substring(0, 16).Trim = Op_Inst.OpCode And CInt(LineIn.Substring(36, 3).Trim) = CInt(Op_Inst.permission) Then
                    'Read Operator Details
                    Op_Inst.OpName = Trim(Mid(LineIn, 17, 20))

                End If
            End While

            oStreamReader.Close()

        Catch oErr As IO.IOException
            Utility.ShowError("Could not get operator details.", oErr, MsgBoxStyle.Exclamation)
        End Try

    End Sub

    Private Sub txtInput_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtInput.KeyDown
        If e.KeyCode = Keys.Enter Then
            cmdOK_LinkClicked(sender, Nothing)
        End If
    End Sub

End Class
