' Stand-in for the Symbol barcode scanner library. There is no scanner here: Trigger delivers
' a scan to the armed reader, as the trigger button would, and raises ReadNotify.
Namespace Symbol
    Public Enum Results
        SUCCESS
        FAILURE
    End Enum
End Namespace

Namespace Symbol.Generic
    Public Class Device
    End Class

    Public Class ReaderData
        Implements System.IDisposable
        Public Property Result() As Symbol.Results = Symbol.Results.FAILURE
        Public Property Source() As String = ""
        Public Property Text() As String = ""
        Public Sub Dispose() Implements System.IDisposable.Dispose
        End Sub
    End Class
End Namespace

Namespace Symbol.Barcode
    Public Class Reader
        Implements System.IDisposable

        Private Shared armed As Reader
        Private pending As Symbol.Generic.ReaderData
        Public Event ReadNotify As System.EventHandler
        Public ReadOnly Actions As New ReaderActions(Me)

        ''' <summary>The scanner's trigger: the text read goes to the reader waiting for a read.</summary>
        Public Shared Function Trigger(ByVal text As String, Optional ByVal source As String = "Code 128") As Boolean
            Dim r As Reader = armed
            If r Is Nothing OrElse r.pending Is Nothing Then Return False
            r.pending.Text = text
            r.pending.Source = source
            r.pending.Result = Symbol.Results.SUCCESS
            armed = Nothing
            r.Notify()
            Return True
        End Function

        Private Sub Notify()
            RaiseEvent ReadNotify(Me, System.EventArgs.Empty)
        End Sub

        Public Function GetNextReaderData() As Symbol.Generic.ReaderData
            Dim d As Symbol.Generic.ReaderData = pending
            pending = Nothing
            Return d
        End Function

        Public Sub Dispose() Implements System.IDisposable.Dispose
            If armed Is Me Then armed = Nothing
        End Sub

        Public Class ReaderActions
            Private ReadOnly owner As Reader
            Friend Sub New(ByVal r As Reader)
                owner = r
            End Sub
            Public Function NewReaderData() As Symbol.Generic.ReaderData
                Return New Symbol.Generic.ReaderData()
            End Function
            ''' <summary>
            ''' Enable does nothing here, so Read arms the reader whether or not Enable was called;
            ''' the Symbol library wants the reader enabled before reads are submitted.
            ''' </summary>
            Public Sub Enable()
            End Sub
            Public Sub Disable()
                Flush()
            End Sub
            Public Sub Flush()
                owner.pending = Nothing
                If armed Is owner Then armed = Nothing
            End Sub
            Public Sub Read(ByVal data As Symbol.Generic.ReaderData)
                data.Result = Symbol.Results.FAILURE
                owner.pending = data
                armed = owner
            End Sub
        End Class
    End Class
End Namespace
