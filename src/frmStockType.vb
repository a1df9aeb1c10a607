Public Class frmStockType

    ' asks the user what type of stock is being worked with

    Public Sub New()
        MyBase.New()


        'This call is required by the Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        Utility.StartFullScreen(Me, lblDummy)

    End Sub

    ''' <summary>
    ''' Setting DialogResult closes the modal dialog; GetStockType then reads which radio button is
    ''' checked.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOK.Click

        ' just return the DialogResult
        DialogResult = DialogResult.OK

    End Sub

End Class
