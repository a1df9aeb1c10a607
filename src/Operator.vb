' Shows the operator input dialog modally and, only when it closes with OK, copies the operator
' code and staff ID held in Op_Inst into currentRec; the dialog is always disposed.
Option Strict On
Option Explicit On 

Imports System

Public Module [Operator]
    Public Function GetOperatorDetails(Optional ByVal pSecondOp As Boolean = False) As Boolean
        Dim oFrm As New frmInputOperator
        Try
            oFrm.Init(pSecondOp)
            If (oFrm.ShowDialog() = DialogResult.OK) Then
                currentRec.OperatorID = Op_Inst.OpCode
                currentRec.mStaffid = Op_Inst.StaffID
                Return True
            Else
                Return False
            End If

        Finally
            oFrm.Dispose()
        End Try
    End Function
End Module
