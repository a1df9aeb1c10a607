''' <summary>
''' Lets the user pick a part description from a full-screen list filled from numbered desc keys in
''' a StringList. Rslt then reports that choice as the key's number.
''' </summary>
Public Class frmSelectPartNo

    Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        Utility.StartFullScreen(Me, lblDummy)

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Public ReadOnly Property Rslt() As Integer
        Get
            ' Converts the 0-based list index to the 1-based key numbering, so picking the third
            ' entry returns 3, matching desc3.
            Return cbPartDescs.SelectedIndex + 1
        End Get
    End Property
    Public Sub init(ByRef slData As StringList)
        Dim intCount As Integer
        Dim strTemp As String
        ' Descriptions are read in order from desc1 up to the count value, so list position
        ' follows key number.
        For intCount = 1 To Convert.ToInt32(slData.Item("count"))
            strTemp = "desc" & intCount.ToString
            cbPartDescs.Items.Add(slData.Item(strTemp))
        Next
        cbPartDescs.SelectedIndex = 0
    End Sub

    Private Sub cmdOK_LinkClicked_1(ByVal sender As System.Object, ByVal e As OpenNETCF.Windows.Forms.LinkLabel2LinkClickedEventArgs) Handles cmdOK.LinkClicked
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub cmdCancel_LinkClicked_1(ByVal sender As System.Object, ByVal e As OpenNETCF.Windows.Forms.LinkLabel2LinkClickedEventArgs) Handles cmdCancel.LinkClicked
        Me.DialogResult = DialogResult.Cancel
    End Sub

End Class
