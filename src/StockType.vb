''' <summary>
''' Shows the stock type dialog modally and returns 0, 1 or 2 for the checked owned, cons or loan
''' option, disposing the form even if showing fails.
''' </summary>
Public Module StockType
    Public Function GetStockType() As Integer

        Dim tfrm As New frmStockType

        Try
            tfrm.ShowDialog()

            If tfrm.rbOwned.Checked Then
                Return 0

            End If

            If tfrm.rbCons.Checked Then
                Return 1

            End If

            If tfrm.rbLoan.Checked Then
                Return 2

            End If

        Finally
            tfrm.Dispose()

        End Try

    End Function
End Module
