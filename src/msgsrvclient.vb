' Wraps three store lookups so each shows the wait cursor while its sql helper runs and restores
' the default cursor in Finally, with any exception still passed to the caller.
Imports System.Windows.Forms

Public Module MsgSrvClient
    Public Function StoreOwnsItem(ByVal sLoc As String, ByVal sSerNo As String) As Boolean
        ' Starts as True, so True is returned unless the helper changes it.
        Dim bStoreOwns As Boolean = True
        Try
            Cursor.Current = Cursors.WaitCursor
            sqlGetStoreOwnsItem(sLoc, sSerNo, bStoreOwns)
            StoreOwnsItem = bStoreOwns
        Finally
            Cursor.Current = Cursors.Default
        End Try

    End Function

    Public Function OKtoAssign(ByVal sSerNo As String) As Boolean

        Try
            Cursor.Current = Cursors.WaitCursor
            OKtoAssign = sqlOKToAssign(sSerNo)
        Finally
            Cursor.Current = Cursors.Default
        End Try

    End Function
    Private bTryAgain As Boolean
    ''' <summary>
    ''' Request and reply share one StringList; afterwards only "1" in "expired" or "result" means
    ''' true, so any other value or none gives False.
    ''' </summary>
    Public Function StoreOwnsBuyIn(ByVal sType As String, ByVal sLoc As String, ByVal sProd As String, ByVal sSerNo As String, ByVal sLotNo As String, ByVal iQty As Integer, Optional ByRef bIsExpired As Boolean = False) As Boolean
        Dim sl As New StringList

        sl.Item("ptype") = sType
        sl.Item("storeloc") = sLoc
        sl.Item("productid") = sProd
        sl.Item("serialno") = sSerNo
        sl.Item("lotno") = sLotNo
        sl.Item("qty") = iQty.ToString
        sl.Item("expired") = "0"

        Try
            Cursor.Current = Cursors.WaitCursor
            sqlGetStoreOwnsBuyin(sl)
            bIsExpired = (sl.Item("expired") = "1")
            StoreOwnsBuyIn = (sl.Item("result") = "1")
        Finally
            Cursor.Current = Cursors.Default
            sl = Nothing
        End Try
    End Function

End Module
