' Stand-in for System.Data.SqlServerCe (the device's local database): only the members the
' program calls, handed on to SQLite through Mono.Data.Sqlite. "?" parameters bind by position,
' and "int identity" columns number their rows as SQLite's integer keys do.
Imports System.Data
Imports Mono.Data.Sqlite

Namespace System.Data.SqlServerCe

    Public Class SqlCeException
        Inherits System.Exception
        Public Sub New(ByVal message As String, ByVal inner As System.Exception)
            MyBase.New(message, inner)
        End Sub
    End Class

    Friend Module SqlCeFile
        ''' <summary>"Data Source = \x\y.sdf" becomes the SQLite file's own connection string.</summary>
        Public Function SqliteSource(ByVal ce As String) As String
            ' Everything after the first "=" is taken as the file path, so any further keywords,
            ' which SQL Server CE parses, would end up in the file name here.
            Dim path As String = ce.Substring(ce.IndexOf("="c) + 1).Trim()
            If System.IO.Path.DirectorySeparatorChar = "/"c Then path = path.Replace("\"c, "/"c)
            Return "Data Source=" & path & ";Version=3"
        End Function
    End Module

    Public Class SqlCeEngine
        Private ReadOnly source As String
        Public Sub New(ByVal connectionString As String)
            source = connectionString
        End Sub
        Public Sub CreateDatabase()
            ' Opening creates the file if it is missing and simply opens it if it exists, whereas
            ' SQL Server CE's CreateDatabase throws when the file is already there.
            Dim c As New SqliteConnection(SqliteSource(source))
            c.Open()
            c.Close()
        End Sub
    End Class

    Public Class SqlCeConnection
        Implements System.IDisposable
        Friend ReadOnly Inner As SqliteConnection
        Public Sub New(ByVal connectionString As String)
            Inner = New SqliteConnection(SqliteSource(connectionString))
        End Sub
        Public Sub Open()
            Inner.Open()
        End Sub
        Public Sub Close()
            Inner.Close()
        End Sub
        Public Function CreateCommand() As SqlCeCommand
            Return New SqlCeCommand(Me)
        End Function
        Public Sub Dispose() Implements System.IDisposable.Dispose
            Inner.Dispose()
        End Sub
    End Class

    Public Class SqlCeParameter
        Public ReadOnly ParameterName As String
        Public ReadOnly DbType As SqlDbType
        Public Property Value() As Object
        Public Sub New(ByVal name As String, ByVal type As SqlDbType)
            ParameterName = name
            DbType = type
        End Sub
    End Class

    Public Class SqlCeParameterCollection
        Inherits System.Collections.Generic.List(Of SqlCeParameter)
        Public Shadows Function Add(ByVal p As SqlCeParameter) As SqlCeParameter
            MyBase.Add(p)
            Return p
        End Function
    End Class

    Public Class SqlCeCommand
        Private ReadOnly conn As SqlCeConnection
        Public Property CommandText() As String = ""
        Public ReadOnly Parameters As New SqlCeParameterCollection()

        Friend Sub New(ByVal c As SqlCeConnection)
            conn = c
        End Sub

        Private Function Prepare() As SqliteCommand
            Dim cmd As SqliteCommand = conn.Inner.CreateCommand()
            cmd.CommandText = System.Text.RegularExpressions.Regex.Replace(CommandText, "\bint\s+identity\b", "integer", _
                System.Text.RegularExpressions.RegexOptions.IgnoreCase)
            For Each p As SqlCeParameter In Parameters
                ' Only the value is passed on, by position; the parameter's name and SqlDbType are
                ' dropped, so SQLite takes the type from the value itself instead of converting to
                ' the declared type as SQL Server CE does.
                cmd.Parameters.Add(New SqliteParameter() With {.Value = If(p.Value, DBNull.Value)})
            Next
            Return cmd
        End Function

        Public Function ExecuteNonQuery() As Integer
            Try
                Return Prepare().ExecuteNonQuery()
            Catch ex As SqliteException
                Throw New SqlCeException(ex.Message, ex)
            End Try
        End Function

        Public Function ExecuteScalar() As Object
            Try
                Return Prepare().ExecuteScalar()
            Catch ex As SqliteException
                Throw New SqlCeException(ex.Message, ex)
            End Try
        End Function

        Public Function ExecuteReader() As SqlCeDataReader
            Try
                Return New SqlCeDataReader(Prepare().ExecuteReader())
            Catch ex As SqliteException
                Throw New SqlCeException(ex.Message, ex)
            End Try
        End Function
    End Class

    Public Class SqlCeDataReader
        Private ReadOnly inner As SqliteDataReader
        Friend Sub New(ByVal r As SqliteDataReader)
            inner = r
        End Sub
        Public Function Read() As Boolean
            Return inner.Read()
        End Function
        Default Public ReadOnly Property Item(ByVal name As String) As Object
            Get
                Return inner(name)
            End Get
        End Property
    End Class

    Public Class SqlCeDataAdapter
        Private ReadOnly inner As SqliteDataAdapter
        Public Sub New(ByVal sql As String, ByVal conn As SqlCeConnection)
            inner = New SqliteDataAdapter(sql, conn.Inner)
        End Sub
        Public Function Fill(ByVal ds As DataSet, ByVal table As String) As Integer
            Return inner.Fill(ds, table)
        End Function
    End Class

End Namespace
