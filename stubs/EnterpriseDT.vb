' Stand-in for the EnterpriseDT FTP client (edtFTPnet): only the members the program calls,
' doing real FTP through the framework's FtpWebRequest.
Imports System.IO
Imports System.Net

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
        Private credentials As NetworkCredential
        Private dir As String = "/"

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

        Private Function Request(ByVal remote As String, ByVal method As String) As FtpWebRequest
            If Not remote.StartsWith("/") Then remote = dir.TrimEnd("/"c) & "/" & remote
            Dim r As FtpWebRequest = CType(WebRequest.Create("ftp://" & host & ":" & port & remote), FtpWebRequest)
            r.Method = method
            r.Credentials = credentials
            r.UsePassive = True
            r.UseBinary = True
            r.KeepAlive = False
            r.Timeout = 30000
            Return r
        End Function

        ''' <summary>Logs in to check the user and password: an error is raised as the server gives it.</summary>
        Public Sub Login(ByVal user As String, ByVal password As String)
            credentials = New NetworkCredential(user, password)
            Request("/", WebRequestMethods.Ftp.PrintWorkingDirectory).GetResponse().Close()
        End Sub

        Public Sub ChDir(ByVal remoteDir As String)
            dir = remoteDir
        End Sub

        Private Sub Copy(ByVal source As Stream, ByVal target As Stream)
            RaiseEvent TransferStarted(Me, System.EventArgs.Empty)
            Dim buffer(Math.Max(TransferNotifyInterval, 1) - 1) As Byte
            Dim total As Long = 0
            Dim n As Integer = source.Read(buffer, 0, buffer.Length)
            While n > 0
                target.Write(buffer, 0, n)
                total += n
                RaiseEvent BytesTransferred(Me, New BytesTransferredEventArgs(total))
                n = source.Read(buffer, 0, buffer.Length)
            End While
            RaiseEvent TransferComplete(Me, System.EventArgs.Empty)
        End Sub

        Public Sub Put(ByVal localPath As String, ByVal remoteFile As String)
            Dim r As FtpWebRequest = Request(remoteFile, WebRequestMethods.Ftp.UploadFile)
            Using source As Stream = File.OpenRead(localPath), target As Stream = r.GetRequestStream()
                Copy(source, target)
            End Using
            r.GetResponse().Close()
        End Sub

        Public Sub Rename(ByVal fromName As String, ByVal toName As String)
            Dim r As FtpWebRequest = Request(fromName, WebRequestMethods.Ftp.Rename)
            r.RenameTo = toName
            r.GetResponse().Close()
        End Sub

        Public Function Size(ByVal remoteFile As String) As Long
            Using response As FtpWebResponse = CType(Request(remoteFile, WebRequestMethods.Ftp.GetFileSize).GetResponse(), FtpWebResponse)
                Return response.ContentLength
            End Using
        End Function

        ''' <summary>A failed download is raised with the RETR command named in its message.</summary>
        Public Sub [Get](ByVal localPath As String, ByVal remoteFile As String)
            Try
                Using response As WebResponse = Request(remoteFile, WebRequestMethods.Ftp.DownloadFile).GetResponse(), _
                      source As Stream = response.GetResponseStream(), target As Stream = File.Create(localPath)
                    Copy(source, target)
                End Using
            Catch ex As WebException
                Throw New IOException(ex.Message & " (RETR " & remoteFile & ")", ex)
            End Try
        End Sub

        Public Sub Quit()
        End Sub
    End Class

End Namespace
