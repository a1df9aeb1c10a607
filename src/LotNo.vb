''' <summary>
''' Shows a modal frmInputLot dialog after Init. On OK it copies the form's LotNo into pLotNo and
''' returns True, otherwise False, and disposes the form either way.
''' </summary>
Public Module LotNo

    Public Function GetLotNoFF(ByRef pLotNo As String, ByVal pPartNo As String) As Boolean
        Dim frmInput As New frmInputLot()
        Try
            frmInput.Init()
            If frmInput.ShowDialog = Windows.Forms.DialogResult.OK Then
                pLotNo = frmInput.LotNo
                Return True
            Else
                Return False
            End If

        Finally
            frmInput.Dispose()
        End Try
    End Function

End Module
