' Drives a Symbol barcode reader and hands each scan to a callback. Init_Scanner creates and
' enables the reader but leaves reading stopped; StartRead attaches the handler and queues a read,
' and each good read stores its source in gBarCodeType, passes its text to the SetSendData
' delegate and re-arms. StopRead detaches and flushes, Term_Scanner releases the reader, and
' PrevInstance detects a second running copy through a named mutex.
Imports Symbol.Barcode
Imports Symbol.Generic
Public Class pda
    Dim aReader As Symbol.Barcode.Reader = Nothing
    Dim aDevice As Symbol.Generic.Device = Nothing
    Dim aReaderData As Symbol.Generic.ReaderData = Nothing
    Dim aReadNotifyHandler As EventHandler = Nothing
    Dim bScannerEnabled As Boolean
    Dim fSendData As GotData
    Public Function Init_Scanner() As Boolean

        ' Returns False without change when a reader exists, so a second call never creates
        ' another reader.
        If Not aReader Is Nothing Then Return False

        aReader = New Symbol.Barcode.Reader()
        aReaderData = aReader.Actions.NewReaderData()
        aReader.Actions.Enable()
        aReadNotifyHandler = AddressOf Me.aReader_ReadNotify
        bScannerEnabled = True
        Me.StopRead()
        bScannerEnabled = False
        Return True

    End Function
    Public Sub Term_Scanner()
        If Not aReader Is Nothing Then
            aReader.Actions.Disable()
            aReader.Dispose()
            aReader = Nothing
        End If
        If Not aReaderData Is Nothing Then
            aReaderData.Dispose()
            aReaderData = Nothing
        End If
    End Sub
    Public WriteOnly Property SetSendData() As maqs5.GotData
        Set(ByVal Value As maqs5.GotData)
            fSendData = Value
        End Set
    End Property

    ''' <summary>
    ''' The callback runs before StartRead, whose StopRead clears gBarCodeType. Any exception,
    ''' including one from an unset callback, is swallowed before StartRead, leaving scanning
    ''' stopped until StartRead is called again.
    ''' </summary>
    Private Sub aReader_ReadNotify(ByVal o As Object, ByVal e As EventArgs)
        Try
            ' Handle good read here
            Dim theData As Symbol.Generic.ReaderData
            theData = aReader.GetNextReaderData()
            If Not theData Is Nothing Then
                If theData.Result = Symbol.Results.SUCCESS Then
                    gBarCodeType = theData.Source
                    fSendData(theData.Text)
                    Me.StartRead()
                End If
            End If
        Catch
        End Try


    End Sub

    Public Sub StartRead()
        ' Stopping first removes any attached handler, so repeated StartRead calls never attach it
        ' twice.
        Me.StopRead()
        If aReader Is Nothing And aReaderData Is Nothing Then Exit Sub
        AddHandler aReader.ReadNotify, aReadNotifyHandler
        aReader.Actions.Read(aReaderData)
        bScannerEnabled = True
    End Sub

    Public Sub StopRead()
        If Not aReader Is Nothing Then
            RemoveHandler aReader.ReadNotify, aReadNotifyHandler
            aReader.Actions.Flush()
            bScannerEnabled = False
            gBarCodeType = ""
        End If
    End Sub


End Class


Public Class PrevInstance

    Private Const ERROR_ALREADY_EXISTS As Integer = 183
    Private Declare Function GetLastError Lib "coredll.dll" () As Integer
    Private Declare Unicode Function CreateMutex Lib "coredll.dll" Alias "CreateMutexW" (ByVal lpMutexAttributes As IntPtr, _
      ByVal InitialOwner As System.Boolean, ByVal MutexName As String) As System.Int32

    ''' <summary>
    ''' Creates a mutex named after the executing assembly; if it already exists, GetLastError gives
    ''' ERROR_ALREADY_EXISTS and the result is True. The handle stays open, keeping the name taken
    ''' while this process runs; a failed create or an exception returns False.
    ''' </summary>
    Public Shared Function IsInstanceRunning() As Boolean
        Try
            Dim mutex As Integer
            Dim name As String

            name = System.Reflection.Assembly.GetExecutingAssembly().GetName().Name

            mutex = CreateMutex(IntPtr.Zero, True, name)
            If mutex Then
                If GetLastError = ERROR_ALREADY_EXISTS Then
                    Return True
                Else
                    Return False
                End If
            Else
                Return False
            End If
        Catch ex As Exception
            MsgBox("IsInstanceRunning Error: " & ex.ToString)
        End Try
    End Function

End Class
Public Class OpData
    Public permission As String
    Public OpCode As String
    Public OpName As String
    Public StaffID As Integer
    ''' <summary>
    ''' Resets text fields to empty and StaffID to -1; the constructor calls it so new instances
    ''' start this way.
    ''' </summary>
    Public Sub clear()
        permission = ""
        OpCode = ""
        OpName = ""
        StaffID = -1
    End Sub

    Public Sub New()
        clear()
    End Sub
End Class

Public Class EquipData
    Public CycleID As String
    Public CycleName As String
    Public ID As String
    Public Equip As String
    Public TypeID As String

    Public Sub clear()
        CycleID = ""
        CycleName = ""
        ID = ""
        Equip = ""
        TypeID = ""
    End Sub

    Public Sub New()
        clear()
    End Sub
End Class
Public Class BatchData
    Public instruction As String
    Public batchno As String
    Public title As String

    Public Sub clear()
        instruction = ""
        batchno = ""
        title = ""
    End Sub

    Public Sub New()
        clear()
    End Sub
End Class
Public Class StoreData
    Public sstep As String
    Public accno As String
    Public cc As String
    Public detail As String
    Public title As String
    Public storeid As Integer

    Public Sub clear()
        sstep = ""
        accno = ""
        cc = ""
        detail = ""
        title = ""
        storeid = -1
    End Sub

    Public Sub New()
        clear()
    End Sub
End Class
