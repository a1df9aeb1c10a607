' Prompts full-screen for a serial number, taken either from typing confirmed by Enter or the OK
' link, or from the barcode scanner. Init must run before the dialog is shown: it sets the title,
' copies the display items into the list and routes scanner data to DataRcvd. Confirmed non-empty
' input is stored, appended to the last scanned display item, and closes the dialog with OK.
Partial Public Class frmInputSerial

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

		'Add any initialization after the InitializeComponent() call
		Utility.StartFullScreen(Me, lblDummy)
	End Sub

#Region " Private Data "
	Private sSerialNo As String
	Private sPartNo As String
#End Region

#Region " Public Properties "
	Public ReadOnly Property SerialNo() As String
		Get
			Return sSerialNo
		End Get
	End Property

	Public ReadOnly Property PartNo() As String
		Get
			Return sPartNo
		End Get
	End Property
#End Region

#Region " Public Methods "
	Public Sub Init()
		'initial screen settings
		lblTitle.Text = sProcedure

		'Fill list control with information
		Dim iIndex As Integer
		For iIndex = 0 To oDisplayInfo.Items.Count - 1
			mInfo.Items.Add(oDisplayInfo.Items.Item(iIndex))
		Next iIndex 
		
		'activate barcode scanner
		oPDA.SetSendData = AddressOf Me.DataRcvd
        oPDA.StartRead()

		txtInput.Text = ""
		txtInput.Focus()
	End Sub

	Private Sub DataRcvd(ByVal value As String)
		txtInput.Text = value
		' A scan confirms at once by reusing the OK handler, which ignores its arguments.
		cmdOK_LinkClicked(Nothing, Nothing)
	End Sub
#End Region

    Private Sub txtInput_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtInput.KeyDown
        If e.KeyCode = System.Windows.Forms.Keys.Enter Then
            cmdOK_LinkClicked(sender, Nothing)
        End If
    End Sub

    Private Sub cmdCancel_LinkClicked(ByVal sender As System.Object, ByVal e As OpenNETCF.Windows.Forms.LinkLabel2LinkClickedEventArgs) Handles cmdCancel.LinkClicked
	   txtInput.Text = ""
	   Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
	End Sub

	Private Sub cmdOK_LinkClicked(ByVal sender As System.Object, ByVal e As OpenNETCF.Windows.Forms.LinkLabel2LinkClickedEventArgs) Handles cmdOK.LinkClicked
	   ' Empty input leaves the dialog open.
	   If txtInput.Text.Length > 0 Then
		  sSerialNo = txtInput.Text
		  ' For example, an item "A1" with serial "S9" becomes "A1/S9".
		  oDisplayInfo.Items.Item(iLastItemScanned) = oDisplayInfo.Items.Item(iLastItemScanned) + "/" + sSerialNo
		  DialogResult = System.Windows.Forms.DialogResult.OK
	   End If
	End Sub
End Class
