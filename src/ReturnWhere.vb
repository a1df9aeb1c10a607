' Shows frmReturnWhere modally, copies its ReturnTo value into the caller's ByRef string and
' disposes the form even if showing it throws.
Imports Microsoft.VisualBasic
Imports System
Imports System.Data.SqlServerCe
Imports System.Windows.Forms
Imports OpenNETCF.Windows.Forms

Public Module ReturnWhere
    Public Sub GetReturnToFF(ByRef sWhere As String)
        Dim dlg As New frmReturnWhere
        Try
            dlg.ShowDialog()
            sWhere = dlg.ReturnTo
        Finally
            dlg.Dispose()
        End Try
    End Sub
End Module
