<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSetup
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Private mainMenu1 As System.Windows.Forms.MainMenu

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSetup))
        Me.mainMenu1 = New System.Windows.Forms.MainMenu
        Me.cmdOK = New OpenNETCF.Windows.Forms.LinkLabel2
        Me.cmdCancel = New OpenNETCF.Windows.Forms.LinkLabel2
        Me.pnlTop = New System.Windows.Forms.Panel
        Me.lblDummy = New System.Windows.Forms.Label
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.cmbSite = New System.Windows.Forms.ComboBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.nDebugOpt = New System.Windows.Forms.NumericUpDown
        Me.chkDebug = New System.Windows.Forms.CheckBox
        Me.GroupBox1 = New OpenNETCF.Windows.Forms.GroupBox
        Me.rbCheck = New System.Windows.Forms.RadioButton
        Me.rbProcess = New System.Windows.Forms.RadioButton
        Me.rbNo = New System.Windows.Forms.RadioButton
        Me.cmdDelete = New OpenNETCF.Windows.Forms.LinkLabel2
        Me.txtUnitID = New System.Windows.Forms.TextBox
        Me.txtSystemPassword = New System.Windows.Forms.TextBox
        Me.txtPass = New System.Windows.Forms.TextBox
        Me.txtUser = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.TabPage5 = New System.Windows.Forms.TabPage
        Me.btnSample = New System.Windows.Forms.LinkLabel
        Me.btnSip = New OpenNETCF.Windows.Forms.Button2
        Me.btnTest = New System.Windows.Forms.LinkLabel
        Me.DBConnStr = New System.Windows.Forms.TextBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.pnlRF = New System.Windows.Forms.Panel
        Me.cmbHosts = New System.Windows.Forms.ComboBox
        Me.txtFTPPort = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.txtRemoteIP = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.chkRF = New System.Windows.Forms.CheckBox
        Me.TabPage4 = New System.Windows.Forms.TabPage
        Me.lblVersionNo = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.pnlTop.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.pnlRF.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdOK
        '
        Me.cmdOK.AutoSize = False
        Me.cmdOK.BackColor = System.Drawing.Color.White
        Me.cmdOK.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.cmdOK.LinkColor = System.Drawing.Color.MidnightBlue
        Me.cmdOK.Location = New System.Drawing.Point(270, 256)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(37, 23)
        Me.cmdOK.TabIndex = 25
        Me.cmdOK.Text = "OK"
        '
        'cmdCancel
        '
        Me.cmdCancel.AutoSize = False
        Me.cmdCancel.BackColor = System.Drawing.Color.White
        Me.cmdCancel.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.cmdCancel.LinkColor = System.Drawing.Color.MidnightBlue
        Me.cmdCancel.Location = New System.Drawing.Point(8, 256)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(80, 23)
        Me.cmdCancel.TabIndex = 24
        Me.cmdCancel.Text = "Cancel"
        '
        'pnlTop
        '
        Me.pnlTop.BackColor = System.Drawing.Color.LightSkyBlue
        Me.pnlTop.Controls.Add(Me.lblDummy)
        Me.pnlTop.Location = New System.Drawing.Point(0, 0)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(318, 24)
        '
        'lblDummy
        '
        Me.lblDummy.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.lblDummy.Location = New System.Drawing.Point(0, 2)
        Me.lblDummy.Name = "lblDummy"
        Me.lblDummy.Size = New System.Drawing.Size(235, 16)
        Me.lblDummy.Text = "MaQS.Net v4.1.4"
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage5)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
        Me.TabControl1.Location = New System.Drawing.Point(0, 24)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(318, 224)
        Me.TabControl1.TabIndex = 29
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.Color.White
        Me.TabPage1.Controls.Add(Me.cmbSite)
        Me.TabPage1.Controls.Add(Me.Label11)
        Me.TabPage1.Controls.Add(Me.nDebugOpt)
        Me.TabPage1.Controls.Add(Me.chkDebug)
        Me.TabPage1.Controls.Add(Me.GroupBox1)
        Me.TabPage1.Controls.Add(Me.cmdDelete)
        Me.TabPage1.Controls.Add(Me.txtUnitID)
        Me.TabPage1.Controls.Add(Me.txtSystemPassword)
        Me.TabPage1.Controls.Add(Me.txtPass)
        Me.TabPage1.Controls.Add(Me.txtUser)
        Me.TabPage1.Controls.Add(Me.Label4)
        Me.TabPage1.Controls.Add(Me.Label3)
        Me.TabPage1.Controls.Add(Me.Label2)
        Me.TabPage1.Controls.Add(Me.Label1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(310, 198)
        Me.TabPage1.Text = "General Options"
        '
        'cmbSite
        '
        Me.cmbSite.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSite.Location = New System.Drawing.Point(86, 97)
        Me.cmbSite.Name = "cmbSite"
        Me.cmbSite.Size = New System.Drawing.Size(100, 23)
        Me.cmbSite.TabIndex = 22
        '
        'Label11
        '
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold)
        Me.Label11.Location = New System.Drawing.Point(8, 100)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(72, 16)
        Me.Label11.Text = "Site:"
        '
        'nDebugOpt
        '
        Me.nDebugOpt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
        Me.nDebugOpt.Location = New System.Drawing.Point(263, 97)
        Me.nDebugOpt.Name = "nDebugOpt"
        Me.nDebugOpt.Size = New System.Drawing.Size(40, 20)
        Me.nDebugOpt.TabIndex = 14
        '
        'chkDebug
        '
        Me.chkDebug.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold)
        Me.chkDebug.Location = New System.Drawing.Point(199, 91)
        Me.chkDebug.Name = "chkDebug"
        Me.chkDebug.Size = New System.Drawing.Size(60, 28)
        Me.chkDebug.TabIndex = 13
        Me.chkDebug.Text = "Debug"
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.White
        Me.GroupBox1.Controls.Add(Me.rbCheck)
        Me.GroupBox1.Controls.Add(Me.rbProcess)
        Me.GroupBox1.Controls.Add(Me.rbNo)
        Me.GroupBox1.Location = New System.Drawing.Point(207, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(96, 80)
        '
        'rbCheck
        '
        Me.rbCheck.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold)
        Me.rbCheck.Location = New System.Drawing.Point(8, 53)
        Me.rbCheck.Name = "rbCheck"
        Me.rbCheck.Size = New System.Drawing.Size(80, 20)
        Me.rbCheck.TabIndex = 2
        Me.rbCheck.Text = "At Check"
        '
        'rbProcess
        '
        Me.rbProcess.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold)
        Me.rbProcess.Location = New System.Drawing.Point(8, 33)
        Me.rbProcess.Name = "rbProcess"
        Me.rbProcess.Size = New System.Drawing.Size(80, 20)
        Me.rbProcess.TabIndex = 1
        Me.rbProcess.Text = "At Process"
        '
        'rbNo
        '
        Me.rbNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold)
        Me.rbNo.Location = New System.Drawing.Point(8, 13)
        Me.rbNo.Name = "rbNo"
        Me.rbNo.Size = New System.Drawing.Size(41, 20)
        Me.rbNo.TabIndex = 0
        Me.rbNo.Text = "No"
        '
        'cmdDelete
        '
        Me.cmdDelete.AutoSize = False
        Me.cmdDelete.BackColor = System.Drawing.Color.White
        Me.cmdDelete.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.cmdDelete.Location = New System.Drawing.Point(37, 175)
        Me.cmdDelete.Name = "cmdDelete"
        Me.cmdDelete.Size = New System.Drawing.Size(219, 22)
        Me.cmdDelete.TabIndex = 11
        Me.cmdDelete.Text = "Delete Scanned File"
        '
        'txtUnitID
        '
        Me.txtUnitID.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
        Me.txtUnitID.Location = New System.Drawing.Point(86, 75)
        Me.txtUnitID.Name = "txtUnitID"
        Me.txtUnitID.Size = New System.Drawing.Size(100, 19)
        Me.txtUnitID.TabIndex = 10
        '
        'txtSystemPassword
        '
        Me.txtSystemPassword.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
        Me.txtSystemPassword.Location = New System.Drawing.Point(86, 53)
        Me.txtSystemPassword.Name = "txtSystemPassword"
        Me.txtSystemPassword.Size = New System.Drawing.Size(100, 19)
        Me.txtSystemPassword.TabIndex = 9
        '
        'txtPass
        '
        Me.txtPass.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
        Me.txtPass.Location = New System.Drawing.Point(86, 31)
        Me.txtPass.Name = "txtPass"
        Me.txtPass.Size = New System.Drawing.Size(100, 19)
        Me.txtPass.TabIndex = 8
        '
        'txtUser
        '
        Me.txtUser.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
        Me.txtUser.Location = New System.Drawing.Point(86, 8)
        Me.txtUser.Name = "txtUser"
        Me.txtUser.Size = New System.Drawing.Size(100, 19)
        Me.txtUser.TabIndex = 7
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold)
        Me.Label4.Location = New System.Drawing.Point(8, 78)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(72, 16)
        Me.Label4.Text = "Unit ID:"
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold)
        Me.Label3.Location = New System.Drawing.Point(8, 49)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(76, 27)
        Me.Label3.Text = "System Password:"
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold)
        Me.Label2.Location = New System.Drawing.Point(8, 32)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(72, 16)
        Me.Label2.Text = "Password:"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold)
        Me.Label1.Location = New System.Drawing.Point(8, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(72, 16)
        Me.Label1.Text = "User Name:"
        '
        'TabPage5
        '
        Me.TabPage5.BackColor = System.Drawing.Color.White
        Me.TabPage5.Controls.Add(Me.btnSample)
        Me.TabPage5.Controls.Add(Me.btnSip)
        Me.TabPage5.Controls.Add(Me.btnTest)
        Me.TabPage5.Controls.Add(Me.DBConnStr)
        Me.TabPage5.Controls.Add(Me.Label12)
        Me.TabPage5.Location = New System.Drawing.Point(4, 22)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Size = New System.Drawing.Size(310, 198)
        Me.TabPage5.Text = "Database"
        '
        'btnSample
        '
        Me.btnSample.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.btnSample.ForeColor = System.Drawing.Color.MidnightBlue
        Me.btnSample.Location = New System.Drawing.Point(223, 124)
        Me.btnSample.Name = "btnSample"
        Me.btnSample.Size = New System.Drawing.Size(84, 20)
        Me.btnSample.TabIndex = 38
        Me.btnSample.Text = "Show sample"
        Me.btnSample.TextAlign = System.Drawing.ContentAlignment.TopLeft
        '
        'btnSip
        '
        Me.btnSip.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.btnSip.BackgroundImage = Nothing
        Me.btnSip.BorderColor = System.Drawing.Color.White
        Me.btnSip.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.btnSip.Image = CType(resources.GetObject("btnSip.Image"), System.Drawing.Image)
        Me.btnSip.Location = New System.Drawing.Point(9, 127)
        Me.btnSip.Name = "btnSip"
        Me.btnSip.Size = New System.Drawing.Size(19, 20)
        Me.btnSip.TabIndex = 37
        Me.btnSip.TransparentImage = False
        '
        'btnTest
        '
        Me.btnTest.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Regular)
        Me.btnTest.ForeColor = System.Drawing.Color.MidnightBlue
        Me.btnTest.Location = New System.Drawing.Point(196, 151)
        Me.btnTest.Name = "btnTest"
        Me.btnTest.Size = New System.Drawing.Size(111, 20)
        Me.btnTest.TabIndex = 29
        Me.btnTest.Text = "Test connection"
        Me.btnTest.TextAlign = System.Drawing.ContentAlignment.TopLeft
        '
        'DBConnStr
        '
        Me.DBConnStr.Location = New System.Drawing.Point(9, 33)
        Me.DBConnStr.Multiline = True
        Me.DBConnStr.Name = "DBConnStr"
        Me.DBConnStr.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.DBConnStr.Size = New System.Drawing.Size(294, 88)
        Me.DBConnStr.TabIndex = 27
        '
        'Label12
        '
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold)
        Me.Label12.Location = New System.Drawing.Point(9, 12)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(185, 18)
        Me.Label12.Text = "Database Connection String"
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.Color.White
        Me.TabPage2.Controls.Add(Me.pnlRF)
        Me.TabPage2.Controls.Add(Me.chkRF)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(310, 198)
        Me.TabPage2.Text = "RF Options"
        '
        'pnlRF
        '
        Me.pnlRF.BackColor = System.Drawing.Color.White
        Me.pnlRF.Controls.Add(Me.cmbHosts)
        Me.pnlRF.Controls.Add(Me.txtFTPPort)
        Me.pnlRF.Controls.Add(Me.Label6)
        Me.pnlRF.Controls.Add(Me.txtRemoteIP)
        Me.pnlRF.Controls.Add(Me.Label5)
        Me.pnlRF.Location = New System.Drawing.Point(38, 40)
        Me.pnlRF.Name = "pnlRF"
        Me.pnlRF.Size = New System.Drawing.Size(224, 86)
        '
        'cmbHosts
        '
        Me.cmbHosts.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
        Me.cmbHosts.Location = New System.Drawing.Point(117, 51)
        Me.cmbHosts.Name = "cmbHosts"
        Me.cmbHosts.Size = New System.Drawing.Size(100, 19)
        Me.cmbHosts.TabIndex = 15
        Me.cmbHosts.Visible = False
        '
        'txtFTPPort
        '
        Me.txtFTPPort.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
        Me.txtFTPPort.Location = New System.Drawing.Point(141, 24)
        Me.txtFTPPort.Name = "txtFTPPort"
        Me.txtFTPPort.Size = New System.Drawing.Size(72, 19)
        Me.txtFTPPort.TabIndex = 12
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold)
        Me.Label6.Location = New System.Drawing.Point(141, 8)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(72, 16)
        Me.Label6.Text = "FTP Port:"
        '
        'txtRemoteIP
        '
        Me.txtRemoteIP.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
        Me.txtRemoteIP.Location = New System.Drawing.Point(5, 24)
        Me.txtRemoteIP.Name = "txtRemoteIP"
        Me.txtRemoteIP.Size = New System.Drawing.Size(128, 19)
        Me.txtRemoteIP.TabIndex = 9
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold)
        Me.Label5.Location = New System.Drawing.Point(5, 8)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(128, 16)
        Me.Label5.Text = "Remote IP Address:"
        '
        'chkRF
        '
        Me.chkRF.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold)
        Me.chkRF.Location = New System.Drawing.Point(42, 8)
        Me.chkRF.Name = "chkRF"
        Me.chkRF.Size = New System.Drawing.Size(69, 20)
        Me.chkRF.TabIndex = 14
        Me.chkRF.Text = "Enabled"
        '
        'TabPage4
        '
        Me.TabPage4.BackColor = System.Drawing.Color.White
        Me.TabPage4.Controls.Add(Me.lblVersionNo)
        Me.TabPage4.Controls.Add(Me.Label10)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Size = New System.Drawing.Size(310, 198)
        Me.TabPage4.Text = "About"
        '
        'lblVersionNo
        '
        Me.lblVersionNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold)
        Me.lblVersionNo.Location = New System.Drawing.Point(79, 168)
        Me.lblVersionNo.Name = "lblVersionNo"
        Me.lblVersionNo.Size = New System.Drawing.Size(147, 20)
        Me.lblVersionNo.Text = "Version 1.0"
        Me.lblVersionNo.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label10
        '
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Bold)
        Me.Label10.ForeColor = System.Drawing.Color.Blue
        Me.Label10.Location = New System.Drawing.Point(90, 25)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(113, 29)
        Me.Label10.Text = "MaQS.NET"
        '
        'frmSetup
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(318, 295)
        Me.ControlBox = False
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.pnlTop)
        Me.Menu = Me.mainMenu1
        Me.Name = "frmSetup"
        Me.Text = "frmSetup"
        Me.pnlTop.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.TabPage5.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.pnlRF.ResumeLayout(False)
        Me.TabPage4.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmdOK As OpenNETCF.Windows.Forms.LinkLabel2
    Friend WithEvents cmdCancel As OpenNETCF.Windows.Forms.LinkLabel2
    Friend WithEvents pnlTop As System.Windows.Forms.Panel
    Friend WithEvents lblDummy As System.Windows.Forms.Label
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtUnitID As System.Windows.Forms.TextBox
    Friend WithEvents txtSystemPassword As System.Windows.Forms.TextBox
    Friend WithEvents txtPass As System.Windows.Forms.TextBox
    Friend WithEvents txtUser As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmdDelete As OpenNETCF.Windows.Forms.LinkLabel2
    Friend WithEvents GroupBox1 As OpenNETCF.Windows.Forms.GroupBox
    Friend WithEvents rbCheck As System.Windows.Forms.RadioButton
    Friend WithEvents rbProcess As System.Windows.Forms.RadioButton
    Friend WithEvents rbNo As System.Windows.Forms.RadioButton
    Friend WithEvents nDebugOpt As System.Windows.Forms.NumericUpDown
    Friend WithEvents chkDebug As System.Windows.Forms.CheckBox
    Friend WithEvents pnlRF As System.Windows.Forms.Panel
    Friend WithEvents chkRF As System.Windows.Forms.CheckBox
    Friend WithEvents txtFTPPort As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtRemoteIP As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cmbHosts As System.Windows.Forms.ComboBox
    Friend WithEvents lblVersionNo As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents cmbSite As System.Windows.Forms.ComboBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents DBConnStr As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents btnTest As System.Windows.Forms.LinkLabel
    Friend WithEvents btnSip As OpenNETCF.Windows.Forms.Button2
    Friend WithEvents btnSample As System.Windows.Forms.LinkLabel
End Class
