' Shows a completion screen whose captions depend on the mode string passed to Init, along with
' the record count reported by SQLStuff.DBRecCount. The caller must call Init after construction
' and before showing the form. The complete link closes the dialog with OK and the scan link
' closes it with Retry, leaving the caller to act on the result. The list link opens frmListItems
' with a mode flag and then recounts, so the count label and the list link's enabled state are
' refreshed after that dialog closes.
Imports Microsoft.VisualBasic
Imports System
Imports System.Data.SqlServerCe
Imports System.Windows.Forms
Imports OpenNETCF.Windows.Forms

Public Class frmProcCheck

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        Utility.StartFullScreen(Me, lblDummy)
    End Sub

    ''' <summary>
    ''' Mode string kept from Init so the count text can be rebuilt after the list dialog closes.
    ''' </summary>
    Dim s As String
    ''' <summary>
    ''' Set to 0 for batch and wash and to 1 for stock and any other mode, then passed unchanged to
    ''' frmListItems.Init.
    ''' </summary>
    Dim i As Int32

    Public Sub Init(ByVal sWhich As String)
        Dim iCount As Int32
        s = sWhich
        Select Case s
            Case "batch"
                Me.lblDummy.Text = "Processing Check"
                i = 0

            Case "wash"
                Me.lblDummy.Text = "Washing Check"
                Me.btnComplete.Text = "Washing Complete"
                i = 0

            Case "stock"
                Me.lblDummy.Text = "Stocktake"
                Me.btnComplete.Text = "Stocktake Complete"
                i = 1
            ' Any mode other than the three above, including Nothing or an empty string, falls
            ' here.
            Case Else
                Me.lblDummy.Text = "Patient Assign"
                Me.btnComplete.Text = "Assignment Complete"
                i = 1

        End Select
        iCount = SQLStuff.DBRecCount()
        Me.lbCount.Text = iCount.ToString() + " labels have been scanned for this " + s
        ' With no records there is nothing to list, so the list link is disabled; for example, a
        ' count of 0 in stock mode shows "0 labels have been scanned for this stock".
        If iCount = 0 Then
            Me.btnList.Enabled = False
        Else
            Me.btnList.Enabled = True
        End If
    End Sub


    Private Sub btnComplete_LinkClicked(ByVal sender As Object, ByVal e As OpenNETCF.Windows.Forms.LinkLabel2LinkClickedEventArgs) Handles btnComplete.LinkClicked
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub btnScan_LinkClicked(ByVal sender As System.Object, ByVal e As OpenNETCF.Windows.Forms.LinkLabel2LinkClickedEventArgs) Handles btnScan.LinkClicked
        Me.DialogResult = DialogResult.Retry
    End Sub

    Private Sub btnList_LinkClicked(ByVal sender As System.Object, ByVal e As OpenNETCF.Windows.Forms.LinkLabel2LinkClickedEventArgs) Handles btnList.LinkClicked
        Dim f As New frmListItems
        Dim iCount As Int32
        Try
            f.Init(i)
            f.ShowDialog()
        Finally
            f.Dispose()
        End Try
        ' Recounts after the list dialog closes, repeating the label and enable logic from Init.
        iCount = SQLStuff.DBRecCount()
        Me.lbCount.Text = iCount.ToString() + " labels have been scanned for this " + s
        If iCount = 0 Then
            Me.btnList.Enabled = False
        Else
            Me.btnList.Enabled = True
        End If

    End Sub

End Class
