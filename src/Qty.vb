''' <summary>
''' Shows the quantity-entry form modally and, on OK, copies its quantity into the ByRef argument;
''' sQty is left unchanged on cancel.
''' </summary>
Public Module Qty

    Public Function GetQuantityFF(ByRef sQty As String, Optional ByVal sUOM As String = "", Optional ByVal sBOQty As String = "") As Boolean

        Dim frm As New frmInputQty
        Try

            Dim sUomBoQty As String
            If sUOM = "" Then
                sUomBoQty = ""
            Else
                ' With a UOM, e.g. "EA" and "3", the label becomes "EA(3 on BO!)"; an empty UOM
                ' omits the backorder text as well.
                sUomBoQty = sUOM & "(" & sBOQty & " on BO!)"
            End If

            frm.Init(sUomBoQty)
            If sLastDescScanned <> "" Then
                frm.lblDesc.Text = sLastDescScanned
            End If

            If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
                sQty = frm.Qty
                Return True
            Else
                Return False
            End If

        Finally
            frm.Dispose()
        End Try

    End Function

End Module
