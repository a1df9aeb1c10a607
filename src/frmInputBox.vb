''' <summary>
''' Asks for one line of text, either typed or received through oPDA. On load it registers DataRcvd
''' as the oPDA data callback and starts a read. Received data is put in the box and handled exactly
''' like OK. OK, Enter or incoming data store the text in Result and close the form. Result stays
''' Nothing if the form closes any other way. Closing also hides the input panel if it is showing.
''' </summary>
Public Class frmInputBox

    Inherits System.Windows.Forms.Form


#Region " Windows Form Designer generated code "

    Public Sub New(ByVal prompt As String, ByVal title As String)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        lblDesc.Text = prompt
        Call StartFullScreen(Me, lblDummy)
        lblDummy.Text = title

    End Sub

#End Region

    Private mResult As String

    Public ReadOnly Property Result() As String
        Get
            Return (mResult)
        End Get
    End Property

    Private Sub DataRcvd(ByVal value As String)

        txtInput.Text = value
        ' Both arguments are Nothing, which cmdOK_LinkClicked does not read.
        cmdOK_LinkClicked(Nothing, Nothing)

    End Sub

    Private Sub frmInputBox_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The callback is registered before StartRead, so a value that arrives as soon as reading
        ' begins already has a handler.
        oPDA.SetSendData = New GotData(AddressOf DataRcvd)
        oPDA.StartRead()

        txtInput.Focus()

    End Sub

    Private Sub txtInput_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtInput.KeyDown

        If e.KeyCode = Keys.Enter Then cmdOK_LinkClicked(sender, Nothing)

    End Sub

    Private Sub cmdOK_LinkClicked(ByVal sender As Object, ByVal e As OpenNETCF.Windows.Forms.LinkLabel2LinkClickedEventArgs) Handles cmdOK.LinkClicked

        mResult = txtInput.Text
        Me.Close()

    End Sub

    Private Sub btnSip_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSip.Click

        If SipOn Then
            Call HideSip()
        Else
            Call ShowSip()
            ' Focus goes back to the text box so panel keystrokes land there.
            txtInput.Focus()
        End If

    End Sub

    Private Sub frmInputBox_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing

        If SipOn Then Call HideSip()

    End Sub

End Class
