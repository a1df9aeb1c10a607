''' <summary>
''' Modal dialog that collects a quantity, prefilled with 1 and selected so typing replaces it. Init
''' must run before showing: it sets the title and optional UOM label, copies the display items into
''' the list and stops the device reader. OK, Enter and DataRcvd all go through one handler, which
''' closes with OK only for an integer that, above 500, is also confirmed.
''' </summary>
Public Class frmInputQty

    Private sQty As String

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        StartFullScreen(Me, lblDummy)

    End Sub

    Public ReadOnly Property Qty() As String
        Get
            Return sQty
        End Get
    End Property

    Public Sub Init(ByVal sUOM As String)

        lblTitle.Text = General.sProcedure
        If sUOM <> "" Then
            lbUOM.Text = "UOM: " & sUOM
        End If

        For intRow As Integer = 0 To oDisplayInfo.Items.Count - 1
            mInfo.Items.Add(oDisplayInfo.Items(intRow))
        Next

        General.oPDA.StopRead()

        txtInput.Text = "1"
        txtInput.Focus()
        txtInput.SelectAll()

    End Sub

    Private Sub DataRcvd(ByVal value As String)

        txtInput.Text = value
        ' Received data is submitted at once, passing Nothing for sender and arguments since the
        ' handler ignores them.
        cmdOK_LinkClicked(Nothing, Nothing)

    End Sub

    Private Sub cmdCancel_LinkClicked(ByVal sender As Object, ByVal e As OpenNETCF.Windows.Forms.LinkLabel2LinkClickedEventArgs) Handles cmdCancel.LinkClicked

        txtInput.Text = ""
        Me.DialogResult = Windows.Forms.DialogResult.Cancel

    End Sub

    Private Sub cmdOK_LinkClicked(ByVal sender As Object, ByVal e As OpenNETCF.Windows.Forms.LinkLabel2LinkClickedEventArgs) Handles cmdOK.LinkClicked

        ' Empty input does nothing and leaves the dialog open.
        If txtInput.Text.Length > 0 Then

            sQty = txtInput.Text
            ' The box is cleared first; each rejection path below writes sQty back so the user can
            ' correct it.
            txtInput.Text = ""

            Dim nQty As Integer
            Try
                nQty = Convert.ToInt32(sQty)
            Catch ex As Exception
                ShowMsg("INVALID QUANTITY! Please enter a valid quantity.", MsgType.mtError)
                txtInput.Text = sQty
                txtInput.Focus()
                txtInput.SelectAll()
                Return
            End Try

            'check if large quantity
            If nQty > 500 Then
                ' Values over 500, e.g. 600, need a Yes; No restores the text and keeps the dialog
                ' open.
                If ShowMsg("Assign " & sQty & " as the quantity?", MsgType.mtConfirm) = MsgBoxResult.No Then
                    txtInput.Text = sQty
                    txtInput.Focus()
                    txtInput.SelectAll()
                    Return
                End If
            End If

            Me.DialogResult = Windows.Forms.DialogResult.OK


        End If

    End Sub

    Private Sub txtInput_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtInput.KeyDown

        If e.KeyCode = Keys.Enter Then
            cmdOK_LinkClicked(sender, Nothing)
        End If

    End Sub

End Class
