''' <summary>
''' Lets the user pick one entry from a full-screen list whose items are built as "date of birth -
''' name" from numbered dob and name keys in a StringList. Site_ID then returns the site stored for
''' that entry.
''' </summary>
Public Class frmSelectMRN

    Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        Utility.StartFullScreen(Me, lblDummy)

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Public ReadOnly Property Site_ID() As String
        Get
            ' cbSite is filled in step with cbMRN, so the visible list's index picks the matching
            ' site: choosing the second entry returns the site2 value.
            Return cbSite.Items(cbMRN.SelectedIndex)
        End Get
    End Property
    Public Sub init(ByRef slData As StringList)
        Dim intCount As Integer
        Dim strTemp As String
        Dim strDesc As String
        ' Keys run 1-based up to count; a count of zero leaves the list empty, so selecting index
        ' 0 below fails.
        For intCount = 1 To Convert.ToInt32(slData.Item("count"))
            strTemp = "dob" & intCount.ToString
            strDesc = slData.Item(strTemp) & " - "
            strTemp = "name" & intCount.ToString
            strDesc = strDesc + slData.Item(strTemp)
            cbMRN.Items.Add(strDesc)
            strTemp = "site" & intCount.ToString
            cbSite.Items.Add(slData.Item(strTemp))
        Next
        cbMRN.SelectedIndex = 0
    End Sub

    Private Sub cmdOK_LinkClicked_1(ByVal sender As System.Object, ByVal e As OpenNETCF.Windows.Forms.LinkLabel2LinkClickedEventArgs) Handles cmdOK.LinkClicked
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub cmdCancel_LinkClicked_1(ByVal sender As System.Object, ByVal e As OpenNETCF.Windows.Forms.LinkLabel2LinkClickedEventArgs) Handles cmdCancel.LinkClicked
        Me.DialogResult = DialogResult.Cancel
    End Sub

End Class
