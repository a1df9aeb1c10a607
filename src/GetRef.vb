''' <summary>
''' Shows frmGetRef modally. On OK it copies the entered text into brC.mPreAllocRef and returns
''' True; otherwise it returns False. The form is disposed either way.
''' </summary>
Public Module GetRef
    Public Function GetRefFF(ByRef brC As BaseRecord) As Boolean
        Dim Entry As New frmGetRef
        Try
            Entry.Init()
            If Entry.ShowDialog() = Windows.Forms.DialogResult.OK Then
                brC.mPreAllocRef = Entry.txtInput.Text
                Return True
            End If
            Return False
        Finally
            Entry.Dispose()
        End Try
    End Function
End Module
