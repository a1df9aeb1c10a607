''' <summary>
''' Lists patients parsed from a caret-delimited string, keeping each display entry in cbMRN and its
''' id in cbID at the same index, so Pat_ID can return the id for the chosen entry once init has
''' filled both lists.
''' </summary>
Public Class frmSelectPat
    Public Sub New()
        InitializeComponent()
        Utility.StartFullScreen(Me, Me.lblDummy)
    End Sub

    Public ReadOnly Property Pat_ID() As String
        Get
            ' The same index works in both lists because init adds to them together.
            Return CStr(Me.cbID.Items(Me.cbMRN.SelectedIndex))
        End Get
    End Property

    Public Sub init(ByVal pPatdata As String)

        Dim patdata() As String
        Dim pat As String
        Dim pr As StringList

        'can either contain a single record or multiple wth "^" delimiters
        patdata = pPatdata.Split(CChar("^"))
        pr = New StringList
        For Each pat In patdata
            ' Empty pieces, such as one after a trailing "^", are skipped.
            If pat <> "" Then
                pr.LoadFromString(pat, "|")
                Me.cbMRN.Items.Add("(" + pr("site") + ") " + pr("name"))
                Me.cbID.Items.Add(pr("p_id"))
            End If
        Next

        ' Selects the first patient, so at least one nonempty record is needed here.
        Me.cbMRN.SelectedIndex = 0
        pr = Nothing
    End Sub

    Private Sub cmdOK_LinkClicked_1(ByVal sender As System.Object, ByVal e As OpenNETCF.Windows.Forms.LinkLabel2LinkClickedEventArgs) Handles cmdOK.LinkClicked
        ' The caller reads Pat_ID after an OK result.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub
    Private Sub cmdCancel_LinkClicked_1(ByVal sender As System.Object, ByVal e As OpenNETCF.Windows.Forms.LinkLabel2LinkClickedEventArgs) Handles cmdCancel.LinkClicked
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

End Class
