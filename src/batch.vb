''' <summary>
''' Shows frmInputBatch modally and returns True only on OK. The form records the entry itself and
''' is disposed either way.
''' </summary>
Public Module batch
    Public Function GetBatchFF() As Boolean
        Dim Entry As New frmInputBatch
        Try
            Entry.Init()
            If Entry.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Return True
            End If
            Return False
        Finally
            Entry.Dispose()
        End Try
    End Function
End Module
