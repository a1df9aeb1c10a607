''' <summary>
''' A dialog that asks whether a wash check passed: Init shows the question, OK stores "Y" when rbOK
''' is checked and "N" otherwise, and the caller reads WashRslt after DialogResult OK.
''' </summary>
Public Class frmWashCheck

    Private sRet As String

    Public Sub New()
        MyBase.New()

        InitializeComponent()

        ' Resize form to full screen
        StartFullScreen(Me, lblDummy)

    End Sub

    Public ReadOnly Property WashRslt() As String
        Get
            WashRslt = sRet
        End Get
    End Property
    Public Sub Init(ByVal title As String)

        lblDescription.Text = title
        rbOK.ForeColor = Color.Green
        rbFailed.ForeColor = Color.Red

    End Sub

    Private Sub cmdOK_LinkClicked(ByVal sender As System.Object, ByVal e As OpenNETCF.Windows.Forms.LinkLabel2LinkClickedEventArgs) Handles cmdOK.LinkClicked
        If rbOK.Checked = True Then
            sRet = "Y"
        Else
            sRet = "N"
        End If
        ' Setting DialogResult closes a modal dialog.
        Me.DialogResult = DialogResult.OK

    End Sub

End Class
