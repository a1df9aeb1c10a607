''' <summary>
''' Shows the theatre picker modally and returns the picked theatre's ID, with its room name passed
''' back through pRoom, or -1 on cancel.
''' </summary>
Public Module Theatre

    Public Function GetTheatreID(ByRef pRoom As String) As Integer
        ' Get the ID of the theatre the Asset Is Currenctly In
        Dim oForm As frmInputTheatre

        oForm = New frmInputTheatre()
        Try
            oForm.Init()

            If oForm.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                pRoom = oForm.cbTheatre.Text
                ' cbId holds IDs in the same order as cbTheatre's names, so matching indexes
                ' yields the picked room's ID.
                oForm.cbId.SelectedIndex = oForm.cbTheatre.SelectedIndex
                Return Convert.ToInt16(oForm.cbId.Text)
            Else
                Return -1
            End If
        Finally
            oForm.Dispose()
        End Try

    End Function

End Module
