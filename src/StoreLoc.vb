' Shows the store-location input form as a modal dialog and returns True only when it closes with
' OK; the form is disposed either way.
Option Strict Off
Option Explicit On
Imports OpenNETCF.Windows.Forms
Public Module StoreLoc
    Public Function GetStoreLocDetailsFF(Optional ByVal pOnline As Boolean = False) As Boolean

        Dim f As New frmInputStoreLoc

        Try

            f.Init(pOnline)
            If f.ShowDialog() = Windows.Forms.DialogResult.OK Then
                GetStoreLocDetailsFF = True
            Else
                GetStoreLocDetailsFF = False
            End If

        Finally

            f.Dispose()

        End Try

    End Function
End Module
