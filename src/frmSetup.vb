''' <summary>
''' A settings form that copies values between the PDSIni.slSetup key/value list and its controls,
''' and persists them through PDSIni.SaveIniValues. Init fills the controls from the settings and
''' from the sites.txt and hosts.txt lists in dataDir. The OK link writes them back, saves them, and
''' then sets usingFTP and the transfer links on frmMainInstance to match the RF checkbox. The Test
''' button saves only the connection string at once, whether or not OK is clicked afterwards. Shared
''' state such as debugMode, debugOpt and usingFTP is changed only on OK, except that Init also sets
''' debugOpt.
''' </summary>
Public Class frmSetup

    Public Sub New()

        ''This call is required by the Windows Form Designer.
        InitializeComponent()

        ''Add any initialization after the InitializeComponent() call.
        StartFullScreen(Me, lblDummy)
        lblDummy.Text = "Configure"

    End Sub
    ''' <summary>
    ''' Encrypts a string with the given cipher
    ''' </summary>
    Private Function ASCIIEncrypt(ByVal Data As String, _
  ByVal Cipher As String) As String
        Dim Output As String
        ' the encrypted string
        Dim I As Integer
        ' Loop index
        Dim KeyChar As Char
        Dim KeyValue As Byte
        Dim cipherLength As Integer
        ' Return empty if no data is present
        If Len(Data) = 0 Then Return ""
        Output = ""
        cipherLength = Len(Cipher)
        For I = 1 To Len(Data)
            ' The cipher repeats cyclically. With a 3-character cipher, data position 4 reuses
            ' cipher character 1. Asc reads only the first character of the rest of the string
            ' that Mid$ returns.
            KeyValue = CByte( _
      Asc(Mid$(Cipher, ((I - 1) Mod cipherLength) + 1)))
            If Asc(Mid$(Data, I, 1)) >= 128 Then
                KeyChar = Chr(((Asc(Mid$(Data, I, 1))) Xor (KeyValue And &H7F)))
            ElseIf Asc(Mid$(Data, I, 1)) >= 64 Then
                KeyChar = Chr(((Asc(Mid$(Data, I, 1))) Xor (KeyValue And &H3F)))
            ElseIf Asc(Mid$(Data, I, 1)) >= 32 Then
                KeyChar = Chr(((Asc(Mid$(Data, I, 1))) Xor (KeyValue And &H1F)))
            Else
                KeyChar = Mid$(Data, I, 1)
            End If
            Output = Output + KeyChar
        Next
        Return Output
    End Function
    ''' <summary>
    ''' Reads every setting into its control. Keys that are missing are shown as the blank string
    ''' that this code compares against.
    ''' </summary>
    Public Sub Init()
        Dim s As String
        txtRemoteIP.Text = PDSIni.slSetup.Item("REMOTE HOST")
        txtUnitID.Text = PDSIni.slSetup.Item("UNIT ID")
        txtFTPPort.Text = PDSIni.slSetup.Item("FTP PORT")
        txtUser.Text = PDSIni.slSetup.Item("USERNAME")
        txtPass.Text = PDSIni.slSetup.Item("PASSWORD")
        txtSystemPassword.Text = PDSIni.slSetup.Item("SYSTEM PASSWORD")

        If PDSIni.slSetup.Item("DEBUG") = "YES" Then
            chkDebug.Checked = True
            ' A blank DEBUGOPT means option 0. A non-numeric value makes Convert.ToInt16 throw,
            ' and a value outside the control's range makes the Value assignment throw.
            If PDSIni.slSetup.Item("DEBUGOPT") = "" Then
                nDebugOpt.Value = 0
                debugOpt = 0
            Else
                nDebugOpt.Value = Convert.ToInt16(PDSIni.slSetup.Item("DEBUGOPT"))
                debugOpt = CInt(nDebugOpt.Value)
            End If
        Else
            chkDebug.Checked = False
        End If

        ' Any value other than "P" or "C", including the "NO" that OK writes, selects rbNo.
        s = PDSIni.slSetup.Item("USER BATCHNO")
        If s = "P" Then
            rbProcess.Checked = True
        ElseIf s = "C" Then
            rbCheck.Checked = True
        Else
            rbNo.Checked = True
        End If

        If PDSIni.slSetup.Item("RFCOMMS") = "YES" Then
            chkRF.Checked = True
            pnlRF.Enabled = True
        Else
            chkRF.Checked = False
            pnlRF.Enabled = False
        End If

        ' When no unit ID is saved, the device ID is suggested instead. It is stored only if OK is
        ' clicked.
        If txtUnitID.Text = "" Then
            txtUnitID.Text = OpenNETCF.WindowsCE.DeviceManagement.GetDeviceID
        End If
        '''''''''''''''''  Get Site #  ''''''''''''''''''''''''''
        Dim desc As String
        Dim i As Integer

        Try
            i = 0
            ' The list is cleared only after the file opens. If sites.txt is missing, the error is
            ' shown and the combo keeps whatever items it already had.
            Using sr As New System.IO.StreamReader(dataDir & "sites.txt")
                cmbSite.Items.Clear()
                Do
                    desc = sr.ReadLine
                    If Not (desc Is Nothing) AndAlso desc <> "" Then
                        ' Only the first 20 characters of each non-blank line are kept, then
                        ' trimmed. A 25-character line loses its last 5 characters.
                        cmbSite.Items.Add(desc.PadRight(20).Substring(0, 20).Trim)
                    End If
                Loop Until desc Is Nothing
            End Using
        Catch exs As Exception
            ShowError("Could not retrieve SITE descriptions.", exs, MsgBoxStyle.Exclamation)
        End Try
        Dim sSite As String
        sSite = PDSIni.slSetup.Item("SITE")
        If sSite <> "" Then
            ' A saved site that is not in the list is dropped from the in-memory settings. The
            ' removal is persisted only when the settings are next saved.
            If cmbSite.Items.IndexOf(sSite) = -1 Then
                PDSIni.slSetup.Remove("SITE")
            Else
                cmbSite.SelectedItem = sSite
            End If
        End If
        '''''''''''''''''''''''''''''''''''''''''''''''''''''
        '''' MSSQL ''''''''''''''''
        DBConnStr.Text = PDSIni.slSetup.Item("DBCONNSTR")

        '''''''' Hosts ''''''''''''''
        Dim j As Integer

        Try
            j = 0
            ' Same loading scheme as the sites list, but lines are cut at 50 characters and read
            ' errors are ignored silently.
            Using sr As New System.IO.StreamReader(dataDir & "hosts.txt")
                cmbHosts.Items.Clear()
                Do
                    desc = sr.ReadLine
                    If Not (desc Is Nothing) AndAlso desc <> "" Then
                        cmbHosts.Items.Add(Trim(desc.PadRight(50).Substring(0, 50)))
                    End If
                Loop Until desc Is Nothing
            End Using
        Catch exs As Exception

        End Try

        If IO.File.Exists(dataDir & "scanned.dat") Then
            cmdDelete.Visible = True
        Else
            cmdDelete.Visible = False
        End If

        ' ToString(3) gives major.minor.build.
        lblVersionNo.Text = "Version " & System.Reflection.Assembly.GetExecutingAssembly.GetName.Version.ToString(3)
    End Sub

    Private Sub cmdCancel_LinkClicked(ByVal sender As System.Object, ByVal e As OpenNETCF.Windows.Forms.LinkLabel2LinkClickedEventArgs) Handles cmdCancel.LinkClicked
        Me.Close()
    End Sub

    Private Sub cmdOK_LinkClicked(ByVal sender As System.Object, ByVal e As OpenNETCF.Windows.Forms.LinkLabel2LinkClickedEventArgs) Handles cmdOK.LinkClicked
        ' Empty fields remove their key rather than storing a blank value.
        If txtRemoteIP.Text <> "" Then PDSIni.slSetup.Item("REMOTE HOST") = txtRemoteIP.Text Else PDSIni.slSetup.Remove("REMOTE HOST")
        If txtUnitID.Text <> "" Then PDSIni.slSetup.Item("UNIT ID") = txtUnitID.Text Else PDSIni.slSetup.Remove("UNIT ID")
        If txtFTPPort.Text <> "" Then PDSIni.slSetup.Item("FTP PORT") = txtFTPPort.Text Else PDSIni.slSetup.Remove("FTP PORT")

        ' RFCOMMS is always written as YES or NO, never removed.
        If chkRF.Checked = True Then PDSIni.slSetup.Item("RFCOMMS") = "YES" Else PDSIni.slSetup.Item("RFCOMMS") = "NO"

        If txtUser.Text <> "" Then PDSIni.slSetup.Item("USERNAME") = txtUser.Text Else PDSIni.slSetup.Remove("USERNAME")
        If txtPass.Text <> "" Then PDSIni.slSetup.Item("PASSWORD") = txtPass.Text Else PDSIni.slSetup.Remove("PASSWORD")
        If rbProcess.Checked Then
            PDSIni.slSetup.Item("USER BATCHNO") = "P"
        ElseIf rbCheck.Checked Then
            PDSIni.slSetup.Item("USER BATCHNO") = "C"
        Else
            PDSIni.slSetup.Item("USER BATCHNO") = "NO"
        End If

        debugMode = chkDebug.Checked

        ' When debug is off, DEBUGOPT keeps its previous value, so it comes back when debug is
        ' re-enabled.
        If chkDebug.Checked Then
            PDSIni.slSetup.Item("DEBUG") = "YES"
            PDSIni.slSetup.Item("DEBUGOPT") = nDebugOpt.Value.ToString
            debugOpt = Convert.ToInt32(nDebugOpt.Value)
        Else
            PDSIni.slSetup.Item("DEBUG") = "NO"
        End If

        ' An empty field leaves the old system password in place, so it cannot be cleared here.
        If txtSystemPassword.Text <> "" Then
            PDSIni.slSetup.Item("SYSTEM PASSWORD") = txtSystemPassword.Text
        End If

        ' If no sites were loaded, SITE is removed. If sites exist but none is selected, the saved
        ' SITE is kept.
        If cmbSite.Items.Count > 0 Then
            If Not cmbSite.SelectedItem Is Nothing Then
                PDSIni.slSetup.Item("SITE") = CStr(cmbSite.SelectedItem)
            End If
        Else
            PDSIni.slSetup.Remove("SITE")
        End If
        ' Written even when empty, unlike the other text fields.
        PDSIni.slSetup.Item("DBCONNSTR") = DBConnStr.Text
        PDSIni.SaveIniValues()

        DoingOnlineChecking()

        ' The RF choice decides whether FTP transfer is used and whether the transfer links on the
        ' main form are available.
        If chkRF.Checked Then
            usingFTP = True
            frmMainInstance.lbXfer1.Visible = True
            frmMainInstance.lbXfer.Visible = True
            frmMainInstance.lbXfer2.Visible = True
            frmMainInstance.lbReceiveFiles.Enabled = True
            frmMainInstance.lbPatientCancel.Enabled = True
            frmMainInstance.lbPrefCardAlloc.Enabled = True
        Else
            usingFTP = False
            frmMainInstance.lbXfer1.Visible = False
            frmMainInstance.lbXfer.Visible = False
            frmMainInstance.lbXfer2.Visible = False
            frmMainInstance.lbReceiveFiles.Enabled = False
            frmMainInstance.lbPatientCancel.Enabled = False
            frmMainInstance.lbPrefCardAlloc.Enabled = False
        End If
        Me.Close()
    End Sub

    Private Sub cmdDelete_LinkClicked(ByVal sender As System.Object, ByVal e As OpenNETCF.Windows.Forms.LinkLabel2LinkClickedEventArgs) Handles cmdDelete.LinkClicked
        Dim ex As IO.IOException
        ' Only IOException is caught; any other exception from Delete propagates. The link is
        ' hidden only after a successful delete.
        If IO.File.Exists(dataDir & "scanned.dat") Then
            Try
                IO.File.Delete(dataDir & "scanned.dat")
                MsgBox("Scanned file deleted successfully.", MsgBoxStyle.Information)
                cmdDelete.Visible = False
            Catch ex
                MsgBox("Could not delete scanned file. Ensure the file is not already open and try again.", MsgBoxStyle.Exclamation)
            End Try
        End If

    End Sub

    Private Sub chkRF_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkRF.CheckStateChanged
        ' Keeps the RF panel in step with the checkbox after Init.
        pnlRF.Enabled = chkRF.Checked
    End Sub

    Private Sub btnTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTest.Click
        Dim Connected As Boolean

        ' Red marks a test in progress and is restored at the end.
        btnTest.ForeColor = Color.Red
        ' The connection string is saved immediately, so it persists even if the form is then
        ' cancelled.
        PDSIni.slSetup.Item("DBCONNSTR") = DBConnStr.Text
        PDSIni.SaveIniValues()
        ' Any open SQL connection is closed before the check runs.
        SQLServerStuff.CloseSQLConn()

        If Not (PDSIni.NWisConnected) Then
            MsgBox("Not connected to a network", MsgBoxStyle.Exclamation)
        Else
            Connected = SQLServerStuff.DBIsConnected
            ' Only success gets a message here.
            If Connected Then MsgBox("Test connection succeeded")
        End If
        btnTest.ForeColor = Color.MidnightBlue
    End Sub

    Private Sub btnSip_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSip.Click
        ' Toggles the soft input panel. When it is shown, focus moves to the connection string
        ' field for typing.
        If SipOn = True Then
            HideSip()
        Else
            ShowSip()
            DBConnStr.Focus()
        End If
    End Sub

    Private Sub btnSample_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSample.Click
        ' Shows a template connection string whose ? placeholders are to be replaced.
        MsgBox("Password=?;Persist Security Info=True;User ID=?;Data Source=203.0.113.10;Initial Catalog=maqs")
    End Sub

End Class
