''' <summary>Transmit All Data and Receive Files against the FTP server that run.sh starts.</summary>
Public Class TransferTests
    Inherits DeviceTest

    <Fact>
    Public Sub TransmitSendsScannedDataAndDeletesIt()
        ' Old uploads are removed so Single below counts only this transfer.
        For Each f In Directory.GetFiles(FtpRoot, "SCANPDA01*")
            File.Delete(f)
        Next
        File.WriteAllText(DataDir & "scanned.dat", "type=D||productid=SUT300||" & vbCrLf)
        Dim status As New List(Of String)
        Start()
        Press("lbXfer", Transfer(status))
        Assert.Equal("Transfer successful.", status.Single())
        Dim sent = Directory.GetFiles(FtpRoot, "SCANPDA01*")
        ' The upload is named SCANPDA01 plus 14 digits and keeps its contents unchanged.
        Assert.Matches("/SCANPDA01\d{14}\.dat$", sent.Single())
        Assert.Equal("type=D||productid=SUT300||" & vbCrLf, File.ReadAllText(sent.Single()))
        ' After a successful send, the local scanned.dat is deleted.
        Assert.False(File.Exists(DataDir & "scanned.dat"))

        Press("lbXfer1", Transfer(status))
        ' A second send finds no data, and the server still holds only one file.
        Assert.Equal("No data to send!", status.Last())
        Assert.Single(Directory.GetFiles(FtpRoot, "SCANPDA01*"))
    End Sub

    <Fact>
    Public Sub TransmitKeepsTheFileWhenTheServerIsDown()
        ' On this port the transfer fails, and scanned.dat must survive.
        Ini("FTP PORT=2199")
        File.WriteAllText(DataDir & "scanned.dat", "type=D||" & vbCrLf)
        Dim status As New List(Of String)
        Start()
        Press("lbXfer2", Transfer(status))
        Assert.Equal("Error transferring data. ", status.Single())
        Assert.True(File.Exists(DataDir & "scanned.dat"))
    End Sub

    <Fact>
    Public Sub ReceiveFilesDownloadsTheLookupFiles()
        ' DataDir is emptied so every lookup file must arrive by download.
        For Each f In Directory.GetFiles(DataDir)
            File.Delete(f)
        Next
        ' Without sites.txt on the server, that file's transfer fails, and its retry prompt is
        ' answered Cancel.
        File.Delete(FtpRoot & "/sites.txt")
        Try
            Start()
            ' Each file's transfer screen closes by itself.
            Press("lbReceiveFiles", Answer("Yes"), Answer("Cancel"))
        Finally
            ' Restored in Finally so later tests find it.
            File.Copy(Path.Combine(Root, "stubs", "data", "sites.txt"), FtpRoot & "/sites.txt")
        End Try
        Assert.Contains("Error in transfer! Try again?", Messages)
        For Each name In maqs5.frmTransfer.downloadFiles.Where(Function(n) n <> "sites.txt")
            ' Every other file matches its stub copy byte for byte.
            Assert.Equal(File.ReadAllBytes(Path.Combine(Root, "stubs", "data", name)), File.ReadAllBytes(DataDir & name))
        Next
        ' A job then reads the downloaded operator file.
        Press("lbReceiveItems", Enter("frmInputOperator", "1001"), Tap("frmInputStoreLoc", "cmdCancel"))
    End Sub
End Class
