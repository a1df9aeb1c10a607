''' <summary>
''' Shows a modal frmInputItem dialog that displays the description remembered from the previous
''' call. On OK it replaces slData's contents with the form's result, stores its proddesc entry for
''' the next call, and returns True.
''' </summary>
Public Module ScanItem

    Public Function GetScanItemFF(ByRef slData As StringList) As Boolean

        Dim oForm As New frmInputItem
        Try
            oForm.Init()
            oForm.lblDesc.Text = sLastDescScanned   ''did user press scan on prev screen

            If oForm.ShowDialog = Windows.Forms.DialogResult.OK Then
                slData.Clear()
                slData.Add(oForm.Rslt)
                sLastDescScanned = slData.Item("proddesc")
                oForm.Rslt.Clear()
                Return True
            Else
                Return False
            End If

        Finally
            oForm.Dispose()
        End Try
    End Function
End Module
