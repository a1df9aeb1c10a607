' Shows the equipment input dialog modally and returns True only when that dialog closes with OK.
Option Strict Off
Option Explicit On 

Public Module Equipment

    Public Function GetEquipmentDetailsFF() As Boolean
        Using dlgInput As New frmInputEquipment()
            dlgInput.Init()

            If dlgInput.ShowDialog() = DialogResult.OK Then
                Return True
            Else
                Return False
            End If
        End Using
    End Function

End Module
