' Stand-in for the EnterpriseDT FTP client (edtFTPnet): only the members the program calls,
' doing real FTP through FluentFTP.
Imports System.IO
Imports System.Net
Imports FluentFTP

Namespace EnterpriseDT.Net.Ftp

    Public Class BytesTransferredEventArgs
        Inherits System.EventArgs
        Public ReadOnly ByteCount As Long
        Public Sub New(ByVal count As Long)
            ByteCount = count
        End Sub
    End Class

    Public Delegate Sub BytesTransferredHandler(ByVal ftpClient As Object, ByVal e As BytesTransferredEventArgs)

    Public Class FTPClient
        Private ReadOnly host As String
        Private ReadOnly port As Integer
        Private client As FluentFTP.FtpClient

        ''' <summary>
        ''' The interval is stored but never read, so BytesTransferred fires at FluentFTP's own
        ''' progress rate rather than after every TransferNotifyInterval bytes as in edtFTPnet.
        ''' </summary>
        Public Property TransferNotifyInterval() As Integer = 4096
        Public Event BytesTransferred As BytesTransferredHandler
        Public Event TransferStarted As System.EventHandler
        Public Event TransferComplete As System.EventHandler

        Public Sub New(ByVal address As IPAddress, ByVal port As Integer)
            Me.New(address.ToString(), port)
        End Sub

        Public Sub New(ByVal host As String, ByVal port As Integer)
            Me.host = host
            Me.port = port
        End Sub

        Public Sub Login(ByVal user As String, ByVal password As String)
            client = New FluentFTP.FtpClient(host, user, password, port)
            client.Connect()
        End Sub

        Public Sub ChDir(ByVal remoteDir As String)
            client.SetWorkingDirectory(remoteDir)
        End Sub

        Private Sub Progress(ByVal p As FtpProgress)
            RaiseEvent BytesTransferred(Me, New BytesTransferredEventArgs(p.TransferredBytes))
        End Sub

        Public Sub Put(ByVal localPath As String, ByVal remoteFile As String)
            RaiseEvent TransferStarted(Me, System.EventArgs.Empty)
            If client.UploadFile(localPath, remoteFile, FtpRemoteExists.Overwrite, False, FtpVerify.None, AddressOf Progress) <> FtpStatus.Success Then
                Throw New IOException("STOR " & remoteFile & " failed")
            End If
            RaiseEvent TransferComplete(Me, System.EventArgs.Empty)
        End Sub

        Public Sub Rename(ByVal fromName As String, ByVal toName As String)
            client.Rename(fromName, toName)
        End Sub

        Public Function Size(ByVal remoteFile As String) As Long
            Dim n As Long = client.GetFileSize(remoteFile)
            If n < 0 Then Throw New IOException("550 SIZE " & remoteFile & ": no such file")
            Return n
        End Function

        ''' <summary>A failed download is raised with the RETR command named in its message.</summary>
        Public Sub [Get](ByVal localPath As String, ByVal remoteFile As String)
            RaiseEvent TransferStarted(Me, System.EventArgs.Empty)
            Dim result As FtpStatus
            Try
                result = client.DownloadFile(localPath, remoteFile, FtpLocalExists.Overwrite, FtpVerify.None, AddressOf Progress)
            Catch ex As System.Exception
                Throw New IOException("550 RETR " & remoteFile & ": " & ex.Message, ex)
            End Try
            If result <> FtpStatus.Success Then Throw New IOException("550 RETR " & remoteFile & " failed")
            RaiseEvent TransferComplete(Me, System.EventArgs.Empty)
        End Sub

        Public Sub Quit()
            If client IsNot Nothing Then client.Disconnect()
        End Sub
    End Class

End Namespace
