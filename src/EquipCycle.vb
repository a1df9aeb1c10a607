''' <summary>
''' Shows the equipment-cycle input dialog modally after initializing it, returns True only on OK,
''' and always disposes the form.
''' </summary>
Module EquipCycle

    Public Function GetEquipCycleFF() As Boolean
        Dim EquipCycle As New frmInputEquipCycle
        Try

            EquipCycle.Init()

            If EquipCycle.ShowDialog = Windows.Forms.DialogResult.OK Then
                Return True
            Else
                Return False
            End If
        Finally
            EquipCycle.Dispose()
        End Try
    End Function
End Module
