' Lets the user pick one of two return destinations and passes the choice back through ReturnTo as
' "C" or "S". On load it fills the reason combo from discreason.txt in General.dataDir, one item
' per line, and selects the first item. The reason combo is enabled only while rbCSSD is checked,
' and only that choice writes the selected reason to General.currentRec.discreason.
Imports Microsoft.VisualBasic
Imports System
Imports System.Drawing
Imports System.IO
Imports System.Data.SqlServerCe
Imports System.Windows.Forms
Imports OpenNETCF.Windows.Forms

Public Class frmReturnWhere

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        Utility.StartFullScreen(Me, lblDummy)
    End Sub

    ''' <summary>
    ''' Stays Nothing unless cmdOK is clicked, so a dialog closed any other way returns Nothing to
    ''' the caller.
    ''' </summary>
    Dim sRet As String

    Public ReadOnly Property ReturnTo() As String
        Get
            Return sRet
        End Get
    End Property


    Private Sub frmReturnWhere_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim sTmp As String
        Dim tf As StreamReader = File.OpenText(General.dataDir + "discreason.txt")
        sTmp = tf.ReadLine()
        While Not (sTmp Is Nothing)
            Me.cbReason.Items.Add(sTmp)
            sTmp = tf.ReadLine()
        End While
        tf.Close()
        ' Setting index 0 throws when the file has no lines, because the combo is then empty.
        Me.cbReason.SelectedIndex = 0

        rbCSSD.ForeColor = Color.Red
        rbStore.ForeColor = Color.Green
    End Sub

    Private Sub cmdOK_LinkClicked(ByVal sender As System.Object, ByVal e As OpenNETCF.Windows.Forms.LinkLabel2LinkClickedEventArgs) Handles cmdOK.LinkClicked
        If Me.rbCSSD.Checked Then
            sRet = "C"
            General.currentRec.discreason = Me.cbReason.Text
        Else
            sRet = "S"
        End If
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub rbCSSD_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbCSSD.CheckedChanged
        If Me.rbCSSD.Checked Then
            Me.cbReason.Enabled = True
        End If
    End Sub

    Private Sub rbStore_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbStore.CheckedChanged
        If Me.rbStore.Checked Then
            Me.cbReason.Enabled = False
        End If
    End Sub
End Class
