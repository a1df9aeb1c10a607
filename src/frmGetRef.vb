''' <summary>
''' Full-screen dialog that collects a non-empty reference, either typed or delivered through oPDA's
''' read callback. Init must run before ShowDialog so the callback is hooked and the box is cleared.
''' </summary>
Public Class frmGetRef

    Sub New()
        InitializeComponent()
        Utility.StartFullScreen(Me, Me.lblDummy)
    End Sub


    Public Sub Init()
        oPDA.SetSendData = New GotData(AddressOf DataRcvd)
        oPDA.StartRead()

        txtInput.Text = ""
        txtInput.Focus()
    End Sub

    ''' <summary>
    ''' Scanned data is used only while the text box has focus, and is then submitted as if OK had
    ''' been clicked.
    ''' </summary>
    Private Sub DataRcvd(ByVal value As String)
        If txtInput.Focused = True Then
            txtInput.Text = value
            cmdOK_LinkClicked_1(Nothing, Nothing)
        End If
    End Sub

    Private Sub cmdOK_LinkClicked_1(ByVal sender As System.Object, ByVal e As OpenNETCF.Windows.Forms.LinkLabel2LinkClickedEventArgs) Handles cmdOK.LinkClicked
        ' Blank or whitespace-only input keeps the dialog open and puts focus back on the box.
        If Trim(txtInput.Text) <> "" Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Else
            txtInput.Focus()
        End If
    End Sub

    Private Sub cmdCancel_LinkClicked_1(ByVal sender As System.Object, ByVal e As OpenNETCF.Windows.Forms.LinkLabel2LinkClickedEventArgs) Handles cmdCancel.LinkClicked
        txtInput.Text = ""
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

End Class
