' Moves data between the device and an FTP server, one job each time the form is shown. The caller
' picks the direction and file index through Init before showing the form. Load sets the titles,
' and the first Paint runs either UploadData or DownloadData directly on the UI thread. The FTP
' client's events drive the progress bar from currentFileSize, which is set just before each
' transfer. An upload sends scanned.dat under a timestamped name and then deletes the local copy;
' a download fetches one entry of downloadFiles into dataDir, records the outcome in GotFile and
' closes the form.
Imports System.Windows.Forms
Imports System.IO

Imports EnterpriseDT.Net.Ftp
Imports System.Net
Imports OpenNETCF.Threading


Public Class frmTransfer

    ''' <summary>
    ''' Init's pWhichFile indexes this list, and the status line counts against its Length, so
    ''' adding a name changes the "of N files" total as well.
    ''' </summary>
    Public Shared downloadFiles As String() = New String() {"stores.txt", "stercomb.txt", "EqpTask.txt", _
                                                            "operator.txt", "product.txt", "sites.txt", "discreason.txt", "stockid.txt"}

    Private mode As TransferMode
    Private iWhichFile As Integer
    Private bGotFile As Boolean
    Private bStarted As Boolean
    ''' <summary>
    ''' Declared WithEvents, so each new client assigned in UploadData or DownloadData is wired to
    ''' the BytesTransferred, TransferStarted and TransferComplete handlers below.
    ''' </summary>
    Private WithEvents ftp As FTPClient
    Private ftpThread As Thread2

    Private ftpTimeout As Integer = 30000

    ''' <summary>
    ''' Denominator for the progress percentage: the local file length on upload, or the server's
    ''' reported size on download, set before the transfer begins.
    ''' </summary>
    Private currentFileSize As Long
    Private totalBytesTransferred As Long

    Public Sub New()
        MyBase.New()

        InitializeComponent()

        ' Resize this form to full screen
        StartFullScreen(Me, lblDummy)
        lblDummy.Text = "Transfer Files"
        Me.Text = frmMainInstance.Text

    End Sub

    ''' <summary>
    ''' Set by DownloadData; the caller reads it after the form closes to learn whether the
    ''' requested file was fetched.
    ''' </summary>
    Public ReadOnly Property GotFile() As Boolean

        Get
            Return bGotFile
        End Get

    End Property

    ' Configure the form for operation
    Public Sub Init(ByVal mode As TransferMode, ByVal pWhichFile As Integer)
        Me.mode = mode
        Me.iWhichFile = pWhichFile
    End Sub

    ' Upload part
    Private Sub UploadData()

        ' Check whether the data file exists
        If File.Exists(dataDir & "scanned.dat") = False Then
            lblStatus.Text = "No data to send!"
            cmdOK.Visible = True
            Exit Sub
        End If

        Dim addr As String = PDSIni.slSetup.Item("REMOTE HOST")
        Dim remoteUser As String
        Dim remotePwd As String
        Dim remoteFile As String
        Dim port As Integer
        remoteUser = PDSIni.slSetup.Item("USERNAME")
        remotePwd = PDSIni.slSetup.Item("PASSWORD")

        Try

            ' Retrieve FTP port setting
            port = Convert.ToInt32(PDSIni.slSetup.Item("FTP PORT"))

        Catch ex As Exception

            ' A bad setting is reported and nothing is sent.
            lblStatus.Text = "Invalid FTP port. Check INI file."
            cmdOK.Visible = True
            Exit Sub

        End Try


        Try

            If IsAddrIP(addr) = True Then
                ' A host that IsAddrIP accepts is parsed into an IPAddress; any other string is
                ' passed to the client as a host name.
                ftp = New FTPClient(Net.IPAddress.Parse(addr), port)
            Else
                ftp = New FTPClient(addr, port)
            End If

            ' The client raises BytesTransferred about every 256 bytes, which keeps the bar
            ' updating often.
            Me.ftp.TransferNotifyInterval = 256

            lblStatus.Text = "Transferring data ..."

            ' Connect to the server
            ftp.Login(remoteUser, remotePwd)
            ftp.ChDir("/")

            Dim fi As New FileInfo(dataDir & "scanned.dat")
            Me.currentFileSize = fi.Length

            ' Transfer the file as .dtx first and then rename to .dat
            remoteFile = "SCAN" & PDSIni.slSetup.Item("UNIT ID") & DateTime.Now.ToString("ddMMyyyyHHmmss")

            ' Start the transfer itself
            ftp.Put(dataDir & "scanned.dat", remoteFile & ".dtx")

            lblStatus.Text = "Transfer successful."

            ftp.Rename(remoteFile & ".dtx", remoteFile & ".dat")
            ftp.Quit()

            ' Delete the file if success
            File.Delete(dataDir & "scanned.dat")


        Catch ex As Exception

            Dim outMsg As String = "Error transferring data. "

            If debugMode = True Then outMsg = outMsg & ex.Message

            lblStatus.Text = outMsg

            ' Quit has its own Try, so a failure while disconnecting cannot escape the handler.
            Try
                ftp.Quit()
            Catch
            End Try

        End Try

        ' Done - show OK button
        cmdOK.Visible = True

    End Sub

    ' Download part
    Private Sub DownloadData()

        Dim addr As String = PDSIni.slSetup.Item("REMOTE HOST")
        Dim port As Integer
        Dim iErrCode As Integer

        Dim remoteUser As String = PDSIni.slSetup.Item("USERNAME")
        Dim remotePwd As String = PDSIni.slSetup.Item("PASSWORD")
        Dim oneFile As String

        oneFile = ""

        Try

            ' Retrieve FTP port setting
            port = Convert.ToInt32(PDSIni.slSetup.Item("FTP PORT"))

        Catch ex As Exception

            lblStatus.Text = "Invalid FTP port. Check INI file."
            ' Unlike the upload, a download closes the form on every outcome, so the caller relies
            ' on GotFile rather than the user reading lblStatus.
            cmdOK_LinkClicked(Nothing, Nothing)
            Exit Sub

        End Try

        Try

            If IsAddrIP(addr) = True Then
                ftp = New FTPClient(Net.IPAddress.Parse(addr), port)
            Else
                ftp = New FTPClient(addr, port)
            End If

            lblStatus.Text = "Transferring data ..."

            ' Connect and start the transfer
            Me.Update()

            ftp.Login(remoteUser, remotePwd)
            ftp.ChDir("/")

            ' oneFile should be something like "filename.ext"
            iErrCode = 0

            oneFile = downloadFiles(iWhichFile)

            Me.pbProgress.Value = 0
            Me.totalBytesTransferred = 0

            ' For example, index 2 shows "EqpTask.txt, 3 of 8 files".
            lblStatus.Text = String.Format("Downloading: {0}, {1} of {2} files ...", oneFile, iWhichFile + 1, _
                downloadFiles.Length)
            Me.Update()

            ' The size is fetched before Get so the progress handler has a denominator; if this
            ' fails, control jumps to the outer Catch with bGotFile unchanged.
            currentFileSize = ftp.Size(oneFile)

            bGotFile = False
            Try
                ftp.Get(dataDir & oneFile, "/" & oneFile)
                bGotFile = True

            Catch ex As Exception
                ' The not-available message appears only when RETR occurs after the first
                ' character of the error. Any other failure leaves bGotFile False, and the caller
                ' reports it.
                If ex.Message.IndexOf("RETR") > 0 Then

                    If iWhichFile = 11 Then
                        bGotFile = True

                    Else

                        ' Display message for download failure
                        ShowMsg("File " & oneFile & " not available for transfer", MsgType.mtError)
                        bGotFile = False
                    End If

                End If

            End Try

            If bGotFile Then lblStatus.Text = "Transfer successful."
            ftp.Quit()


        Catch ex As Exception

            ' No status is set here, and the form closes straight away, so a connection failure is
            ' seen only through GotFile.
            If Not ftp Is Nothing Then
                Try
                    ftp.Quit()
                Catch
                End Try
            End If

        End Try

        ' Closes the form by calling the link handler directly; it ignores its arguments, so
        ' passing Nothing is enough.
        cmdOK_LinkClicked(Nothing, Nothing)

    End Sub

    Private Sub frmTransfer_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint

        ' Only the first paint starts the transfer; later repaints leave its status on screen.
        If bStarted Then Exit Sub
        bStarted = True

        If mode = TransferMode.Upload Then
            UploadData()

        Else
            DownloadData()

        End If

    End Sub

    Private Sub ftp_BytesTransferred(ByVal ftpClient As Object, ByVal bytesTransferred As BytesTransferredEventArgs) Handles ftp.BytesTransferred
        Try
            ' For example, 512 of 2048 bytes gives 25. A zero size or a result outside the bar's
            ' range raises an exception that is ignored, leaving the bar as it was.
            Me.pbProgress.Value = Convert.ToInt32((bytesTransferred.ByteCount / Me.currentFileSize) * 100)
        Catch ex As Exception
        End Try

    End Sub

    Private Sub ftp_TransferStarted(ByVal sender As Object, ByVal e As System.EventArgs) Handles ftp.TransferStarted
        ' Each transfer starts the bar from zero.
        Me.pbProgress.Value = 0
        Me.totalBytesTransferred = 0
    End Sub

    Private Sub ftp_TransferComplete(ByVal sender As Object, ByVal e As System.EventArgs) Handles ftp.TransferComplete
        ' Fills the bar when the client reports the transfer finished, whatever the last
        ' notification showed.
        Me.pbProgress.Value = 100
        Me.totalBytesTransferred = 0
    End Sub

    Private Sub frmTransfer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Load runs before the first Paint, so these texts show only until the transfer methods
        ' overwrite lblStatus.
        If mode = TransferMode.Upload Then
            Me.lblTitle.Text = "Transmit files"
            Me.lblStatus.Text = "Uploading files ..."

        Else
            Me.lblTitle.Text = "Receive files"
            Me.lblStatus.Text = "Downloading files ..."

        End If

    End Sub

    Private Sub cmdOK_LinkClicked(ByVal sender As System.Object, ByVal e As OpenNETCF.Windows.Forms.LinkLabel2LinkClickedEventArgs) Handles cmdOK.LinkClicked
        Me.Close()

    End Sub

End Class
