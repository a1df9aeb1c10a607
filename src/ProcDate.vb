''' <summary>
''' Lets the user pick one procedure date from a calendar and returns it as a day/month/year string.
''' GetProcDate builds the form, calls Init to set the title and selection limits, and shows it
''' modally. On OK it copies ProcDate into the caller's variable and logs it to oDisplayInfo. The
''' form is disposed whether or not a date was chosen.
''' </summary>
Public Class frmInputDate

    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        Call StartFullScreen(Me, lblDummy)

    End Sub

#End Region

    Private dProcDate As String

    Public Sub Init()

        lblTitle.Text = sProcedure
        dtProcDate.MaxSelectionCount = 1
        dtProcDate.ShowTodayCircle = True
        Try
            ' Latest selectable date is five days after today. Any exception from setting it is
            ' ignored, so Init still moves focus to the calendar.
            dtProcDate.MaxDate = Today.AddDays(5)
        Catch ex As Exception
        End Try
        dtProcDate.Focus()

    End Sub

    Public ReadOnly Property ProcDate() As String
        Get
            Return dProcDate
        End Get
    End Property

    Private Sub cmdCancel_LinkClicked(ByVal sender As Object, ByVal e As OpenNETCF.Windows.Forms.LinkLabel2LinkClickedEventArgs) Handles cmdCancel.LinkClicked

        DialogResult = Windows.Forms.DialogResult.Cancel

    End Sub

    Private Sub cmdOK_LinkClicked(ByVal sender As Object, ByVal e As OpenNETCF.Windows.Forms.LinkLabel2LinkClickedEventArgs) Handles cmdOK.LinkClicked

        ' The day and month are always two digits, so the 7th of March gives 07/03 followed by the
        ' four-digit year. ProcDate stays Nothing unless OK is clicked.
        dProcDate = dtProcDate.SelectionStart.ToString("dd/MM/yyyy")
        DialogResult = Windows.Forms.DialogResult.OK

    End Sub

End Class

Public Module ProcDate

    Public Function GetProcDate(ByRef sPD As String) As Boolean

        Dim frm As New frmInputDate
        Try
            frm.Init()
            If frm.ShowDialog() = DialogResult.OK Then
                sPD = frm.ProcDate
                oDisplayInfo.Items.Add("Proc.Date: " & sPD)
                Return True
            End If
            ' On Cancel or any other close, sPD keeps its previous value.
            Return False
        Finally
            frm.Dispose()
        End Try

    End Function

End Module
