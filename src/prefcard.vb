' Runs the pref card dialog and passes its provider reference and procedure ID back to the caller
' through ByRef arguments.
option explicit on
Imports Symbol.Barcode
Imports System.Data.SqlServerCe
Imports System.Xml.Serialization
Imports System.Reflection
Imports maqs5.General
Imports Atomic.CF


Public Module prefcard
    Public Function GetPrefCardFF(ByRef sProvider As String, ByRef sProc As String) As Boolean
        'First get provider_ref and procedure ID from user via a Form
        Dim fPC As frmPrefCard
        fPC = New frmPrefCard
        Try

            ' The arguments are written only on OK. Otherwise they keep their incoming values and
            ' False is returned.
            If fPC.ShowDialog() = Windows.Forms.DialogResult.OK Then
                sProc = fPC.procid
                sProvider = fPC.provider_ref
                Return True
            Else
                Return False
            End If
        Finally
            ' Disposes the form whether ShowDialog returns normally or throws.
            fPC.Dispose()
        End Try
    End Function


End Module
