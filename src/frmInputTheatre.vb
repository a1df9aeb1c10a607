''' <summary>
''' Lists the site's theatres in two parallel combo boxes on Load, names in cbTheatre and IDs in
''' cbId. Init copies the procedure title and display info in before showing, and OK, Enter or
''' Cancel set the dialog result.
''' </summary>
Public Class frmInputTheatre

    Public Sub New()

        InitializeComponent()
        Utility.StartFullScreen(Me, lblDummy)
    End Sub

    Public Sub Init()
        Dim i As Int32

        lblTitle.Text = General.sProcedure

        For i = 0 To General.oDisplayInfo.Items.Count - 1
            mInfo.Items.Add(General.oDisplayInfo.Items(i))
        Next

    End Sub

    Private Sub frmInputTheatre_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim oList As StringList
        Dim iNumTheatres As Int32

        oList = New StringList
        SQLServerStuff.sqlGetTheatresForSite(oList)
        ' The list carries count plus keys rm1..rmN and id1..idN; with zero theatres OK is
        ' disabled, leaving only Cancel.
        iNumTheatres = Convert.ToInt16(oList("count"))
        If iNumTheatres = 0 Then
            cmdOK.Enabled = False
        Else
            ' Keys are 1-based but items are added 0-based, so rm1 and id1 both land at index 0.
            For i = 1 To iNumTheatres
                cbTheatre.Items.Add(oList("rm" & i.ToString))
                cbId.Items.Add(oList("id" & i.ToString))
            Next
        End If

        cbTheatre.Text = ""
        cbTheatre.Focus()
        If iNumTheatres > 0 Then cbTheatre.SelectedIndex = 0

    End Sub

    Private Sub cbTheatre_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbTheatre.KeyDown
        ' Checking Enabled stops Enter accepting when no theatres loaded; the OK handler ignores
        ' its event args, so Nothing is passed.
        If e.KeyCode = System.Windows.Forms.Keys.Enter AndAlso cmdOK.Enabled Then
            cmdOK_LinkClicked_1(sender, Nothing)
        End If
    End Sub

    Private Sub cmdOK_LinkClicked_1(ByVal sender As System.Object, ByVal e As OpenNETCF.Windows.Forms.LinkLabel2LinkClickedEventArgs) Handles cmdOK.LinkClicked
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub cmdCancel_LinkClicked_1(ByVal sender As System.Object, ByVal e As OpenNETCF.Windows.Forms.LinkLabel2LinkClickedEventArgs) Handles cmdCancel.LinkClicked
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

End Class
