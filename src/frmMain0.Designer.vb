<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain0
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Private mainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents pnlTop As System.Windows.Forms.Panel
    Friend WithEvents pnlTabCtrl As System.Windows.Forms.Panel
    Friend WithEvents tcMain As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents lblDummy As System.Windows.Forms.Label
    Friend WithEvents Button21 As OpenNETCF.Windows.Forms.Button2
    Friend WithEvents lblIPAddr As System.Windows.Forms.Label
    Friend WithEvents lbRecordStock As System.Windows.Forms.Button
    Friend WithEvents lbStockTake As System.Windows.Forms.Button
    Friend WithEvents lbReceiveFiles As System.Windows.Forms.Button
    Friend WithEvents lbSetup As System.Windows.Forms.Button
    Friend WithEvents lbXfer As System.Windows.Forms.LinkLabel
    Friend WithEvents lbXfer1 As System.Windows.Forms.LinkLabel
    Friend WithEvents lbXfer2 As System.Windows.Forms.LinkLabel
    Friend WithEvents lbProcessItems As System.Windows.Forms.Button
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents lbDateTime As System.Windows.Forms.LinkLabel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnReceiptPO As System.Windows.Forms.Button
    Friend WithEvents lbCart As System.Windows.Forms.Button
    Friend WithEvents lbIssueItems As System.Windows.Forms.Button
    Friend WithEvents lbReceiveItems As System.Windows.Forms.Button
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents btnPreAllocPrefCard As System.Windows.Forms.Button
    Friend WithEvents btnPreAllocate As System.Windows.Forms.Button
    Friend WithEvents lbPatientReport As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lbPatientCancel As System.Windows.Forms.Button
    Friend WithEvents lbPrefCardAlloc As System.Windows.Forms.Button
    Friend WithEvents lbPatientAlloc As System.Windows.Forms.Button
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain0))
        Me.mainMenu1 = New System.Windows.Forms.MainMenu
        Me.pnlTop = New System.Windows.Forms.Panel
        Me.lblDummy = New System.Windows.Forms.Label
        Me.pnlTabCtrl = New System.Windows.Forms.Panel
        Me.tcMain = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.Label3 = New System.Windows.Forms.Label
        Me.btnReceiptPO = New System.Windows.Forms.Button
        Me.lbCart = New System.Windows.Forms.Button
        Me.lbIssueItems = New System.Windows.Forms.Button
        Me.lbReceiveItems = New System.Windows.Forms.Button
        Me.TextBox3 = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.lbDateTime = New System.Windows.Forms.LinkLabel
        Me.lbProcessItems = New System.Windows.Forms.Button
        Me.lbXfer = New System.Windows.Forms.LinkLabel
        Me.Button21 = New OpenNETCF.Windows.Forms.Button2
        Me.lblIPAddr = New System.Windows.Forms.Label
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.btnPreAllocPrefCard = New System.Windows.Forms.Button
        Me.btnPreAllocate = New System.Windows.Forms.Button
        Me.lbPatientReport = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.lbPatientCancel = New System.Windows.Forms.Button
        Me.lbXfer1 = New System.Windows.Forms.LinkLabel
        Me.lbPrefCardAlloc = New System.Windows.Forms.Button
        Me.lbPatientAlloc = New System.Windows.Forms.Button
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.lbSetup = New System.Windows.Forms.Button
        Me.lbRecordStock = New System.Windows.Forms.Button
        Me.lbXfer2 = New System.Windows.Forms.LinkLabel
        Me.lbReceiveFiles = New System.Windows.Forms.Button
        Me.lbStockTake = New System.Windows.Forms.Button
        Me.TextBox4 = New System.Windows.Forms.TextBox
        Me.pnlTop.SuspendLayout()
        Me.pnlTabCtrl.SuspendLayout()
        Me.tcMain.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.SuspendLayout()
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
        Me.lblDummy.Location = New System.Drawing.Point(0, 4)
        Me.lblDummy.Name = "lblDummy"
        Me.lblDummy.Size = New System.Drawing.Size(234, 16)
        Me.lblDummy.Text = "MaQS.Net v4.1.4"
        '
        'pnlTabCtrl
        '
        Me.pnlTabCtrl.Controls.Add(Me.tcMain)
        Me.pnlTabCtrl.Location = New System.Drawing.Point(0, 24)
        Me.pnlTabCtrl.Name = "pnlTabCtrl"
        Me.pnlTabCtrl.Size = New System.Drawing.Size(318, 273)
        '
        'tcMain
        '
        Me.tcMain.Controls.Add(Me.TabPage1)
        Me.tcMain.Controls.Add(Me.TabPage2)
        Me.tcMain.Controls.Add(Me.TabPage3)
        Me.tcMain.Location = New System.Drawing.Point(0, 0)
        Me.tcMain.Name = "tcMain"
        Me.tcMain.SelectedIndex = 0
        Me.tcMain.Size = New System.Drawing.Size(318, 276)
        Me.tcMain.TabIndex = 2
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.Color.White
        Me.TabPage1.Controls.Add(Me.Label3)
        Me.TabPage1.Controls.Add(Me.btnReceiptPO)
        Me.TabPage1.Controls.Add(Me.lbCart)
        Me.TabPage1.Controls.Add(Me.lbIssueItems)
        Me.TabPage1.Controls.Add(Me.lbReceiveItems)
        Me.TabPage1.Controls.Add(Me.TextBox3)
        Me.TabPage1.Controls.Add(Me.Label1)
        Me.TabPage1.Controls.Add(Me.lbDateTime)
        Me.TabPage1.Controls.Add(Me.lbProcessItems)
        Me.TabPage1.Controls.Add(Me.lbXfer)
        Me.TabPage1.Controls.Add(Me.Button21)
        Me.TabPage1.Controls.Add(Me.lblIPAddr)
        Me.TabPage1.Controls.Add(Me.TextBox1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 25)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(310, 247)
        Me.TabPage1.Text = "CSSD/Stores"
        '
        'Label3
        '
        Me.Label3.ForeColor = System.Drawing.Color.Red
        Me.Label3.Location = New System.Drawing.Point(19, 51)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(46, 16)
        Me.Label3.Text = "Stores"
        '
        'btnReceiptPO
        '
        Me.btnReceiptPO.BackColor = System.Drawing.Color.Silver
        Me.btnReceiptPO.ForeColor = System.Drawing.Color.Red
        Me.btnReceiptPO.Location = New System.Drawing.Point(24, 158)
        Me.btnReceiptPO.Name = "btnReceiptPO"
        Me.btnReceiptPO.Size = New System.Drawing.Size(264, 20)
        Me.btnReceiptPO.TabIndex = 23
        Me.btnReceiptPO.Text = "Purchase Order Receipt"
        '
        'lbCart
        '
        Me.lbCart.BackColor = System.Drawing.Color.Silver
        Me.lbCart.ForeColor = System.Drawing.Color.Red
        Me.lbCart.Location = New System.Drawing.Point(24, 128)
        Me.lbCart.Name = "lbCart"
        Me.lbCart.Size = New System.Drawing.Size(264, 20)
        Me.lbCart.TabIndex = 22
        Me.lbCart.Text = "Add Items to Shopping Cart"
        '
        'lbIssueItems
        '
        Me.lbIssueItems.BackColor = System.Drawing.Color.Silver
        Me.lbIssueItems.ForeColor = System.Drawing.Color.Red
        Me.lbIssueItems.Location = New System.Drawing.Point(24, 72)
        Me.lbIssueItems.Name = "lbIssueItems"
        Me.lbIssueItems.Size = New System.Drawing.Size(264, 20)
        Me.lbIssueItems.TabIndex = 20
        Me.lbIssueItems.Text = "Issue Items"
        '
        'lbReceiveItems
        '
        Me.lbReceiveItems.BackColor = System.Drawing.Color.Silver
        Me.lbReceiveItems.ForeColor = System.Drawing.Color.Red
        Me.lbReceiveItems.Location = New System.Drawing.Point(24, 100)
        Me.lbReceiveItems.Name = "lbReceiveItems"
        Me.lbReceiveItems.Size = New System.Drawing.Size(264, 20)
        Me.lbReceiveItems.TabIndex = 21
        Me.lbReceiveItems.Text = "Receive Items"
        '
        'TextBox3
        '
        Me.TextBox3.BackColor = System.Drawing.Color.White
        Me.TextBox3.Location = New System.Drawing.Point(10, 57)
        Me.TextBox3.Multiline = True
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.ReadOnly = True
        Me.TextBox3.Size = New System.Drawing.Size(294, 143)
        Me.TextBox3.TabIndex = 24
        '
        'Label1
        '
        Me.Label1.ForeColor = System.Drawing.Color.Red
        Me.Label1.Location = New System.Drawing.Point(19, 5)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(63, 16)
        Me.Label1.Text = "Sterilizing  "
        '
        'lbDateTime
        '
        Me.lbDateTime.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.lbDateTime.ForeColor = System.Drawing.Color.Red
        Me.lbDateTime.Location = New System.Drawing.Point(204, 203)
        Me.lbDateTime.Name = "lbDateTime"
        Me.lbDateTime.Size = New System.Drawing.Size(100, 14)
        Me.lbDateTime.TabIndex = 18
        Me.lbDateTime.Text = "24/10/2015"
        Me.lbDateTime.TextAlign = System.Drawing.ContentAlignment.TopLeft
        '
        'lbProcessItems
        '
        Me.lbProcessItems.BackColor = System.Drawing.Color.Bisque
        Me.lbProcessItems.Location = New System.Drawing.Point(24, 23)
        Me.lbProcessItems.Name = "lbProcessItems"
        Me.lbProcessItems.Size = New System.Drawing.Size(264, 20)
        Me.lbProcessItems.TabIndex = 1
        Me.lbProcessItems.Text = "Process Items"
        '
        'lbXfer
        '
        Me.lbXfer.Font = New System.Drawing.Font("Arial Narrow", 10.0!, System.Drawing.FontStyle.Underline)
        Me.lbXfer.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lbXfer.Location = New System.Drawing.Point(111, 220)
        Me.lbXfer.Name = "lbXfer"
        Me.lbXfer.Size = New System.Drawing.Size(119, 21)
        Me.lbXfer.TabIndex = 9
        Me.lbXfer.Text = "Transmit All Data"
        '
        'Button21
        '
        Me.Button21.ActiveBackColor = System.Drawing.Color.White
        Me.Button21.BackColor = System.Drawing.Color.White
        Me.Button21.BackgroundImage = Nothing
        Me.Button21.Image = CType(resources.GetObject("Button21.Image"), System.Drawing.Image)
        Me.Button21.Location = New System.Drawing.Point(280, 218)
        Me.Button21.Name = "Button21"
        Me.Button21.Size = New System.Drawing.Size(20, 22)
        Me.Button21.TabIndex = 5
        '
        'lblIPAddr
        '
        Me.lblIPAddr.Font = New System.Drawing.Font("Arial Narrow", 8.0!, System.Drawing.FontStyle.Regular)
        Me.lblIPAddr.ForeColor = System.Drawing.Color.Red
        Me.lblIPAddr.Location = New System.Drawing.Point(10, 203)
        Me.lblIPAddr.Name = "lblIPAddr"
        Me.lblIPAddr.Size = New System.Drawing.Size(164, 13)
        Me.lblIPAddr.Text = "wecwec"
        '
        'TextBox1
        '
        Me.TextBox1.BackColor = System.Drawing.Color.White
        Me.TextBox1.Location = New System.Drawing.Point(10, 14)
        Me.TextBox1.Multiline = True
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.ReadOnly = True
        Me.TextBox1.Size = New System.Drawing.Size(294, 37)
        Me.TextBox1.TabIndex = 11
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.Color.White
        Me.TabPage2.Controls.Add(Me.btnPreAllocPrefCard)
        Me.TabPage2.Controls.Add(Me.btnPreAllocate)
        Me.TabPage2.Controls.Add(Me.lbPatientReport)
        Me.TabPage2.Controls.Add(Me.Label2)
        Me.TabPage2.Controls.Add(Me.lbPatientCancel)
        Me.TabPage2.Controls.Add(Me.lbXfer1)
        Me.TabPage2.Controls.Add(Me.lbPrefCardAlloc)
        Me.TabPage2.Controls.Add(Me.lbPatientAlloc)
        Me.TabPage2.Controls.Add(Me.TextBox2)
        Me.TabPage2.Location = New System.Drawing.Point(4, 25)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(310, 247)
        Me.TabPage2.Text = "Theatre"
        '
        'btnPreAllocPrefCard
        '
        Me.btnPreAllocPrefCard.BackColor = System.Drawing.Color.LightGreen
        Me.btnPreAllocPrefCard.Enabled = False
        Me.btnPreAllocPrefCard.ForeColor = System.Drawing.Color.Red
        Me.btnPreAllocPrefCard.Location = New System.Drawing.Point(24, 109)
        Me.btnPreAllocPrefCard.Name = "btnPreAllocPrefCard"
        Me.btnPreAllocPrefCard.Size = New System.Drawing.Size(264, 20)
        Me.btnPreAllocPrefCard.TabIndex = 24
        Me.btnPreAllocPrefCard.Text = "PRE-Allocate using Preference Card"
        '
        'btnPreAllocate
        '
        Me.btnPreAllocate.BackColor = System.Drawing.Color.LightGreen
        Me.btnPreAllocate.Enabled = False
        Me.btnPreAllocate.ForeColor = System.Drawing.Color.Red
        Me.btnPreAllocate.Location = New System.Drawing.Point(24, 83)
        Me.btnPreAllocate.Name = "btnPreAllocate"
        Me.btnPreAllocate.Size = New System.Drawing.Size(264, 20)
        Me.btnPreAllocate.TabIndex = 23
        Me.btnPreAllocate.Text = "PRE-Allocate"
        '
        'lbPatientReport
        '
        Me.lbPatientReport.BackColor = System.Drawing.Color.LightGreen
        Me.lbPatientReport.Enabled = False
        Me.lbPatientReport.Location = New System.Drawing.Point(24, 162)
        Me.lbPatientReport.Name = "lbPatientReport"
        Me.lbPatientReport.Size = New System.Drawing.Size(264, 20)
        Me.lbPatientReport.TabIndex = 22
        Me.lbPatientReport.Text = "Patient Report"
        '
        'Label2
        '
        Me.Label2.ForeColor = System.Drawing.Color.DarkGreen
        Me.Label2.Location = New System.Drawing.Point(15, 7)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(53, 16)
        Me.Label2.Text = "Theatre  "
        '
        'lbPatientCancel
        '
        Me.lbPatientCancel.BackColor = System.Drawing.Color.LightGreen
        Me.lbPatientCancel.Enabled = False
        Me.lbPatientCancel.Location = New System.Drawing.Point(24, 136)
        Me.lbPatientCancel.Name = "lbPatientCancel"
        Me.lbPatientCancel.Size = New System.Drawing.Size(264, 20)
        Me.lbPatientCancel.TabIndex = 21
        Me.lbPatientCancel.Text = "Cancel from Patient"
        '
        'lbXfer1
        '
        Me.lbXfer1.Font = New System.Drawing.Font("Arial Narrow", 10.0!, System.Drawing.FontStyle.Underline)
        Me.lbXfer1.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lbXfer1.Location = New System.Drawing.Point(111, 220)
        Me.lbXfer1.Name = "lbXfer1"
        Me.lbXfer1.Size = New System.Drawing.Size(119, 21)
        Me.lbXfer1.TabIndex = 13
        Me.lbXfer1.Text = "Transmit All Data"
        '
        'lbPrefCardAlloc
        '
        Me.lbPrefCardAlloc.BackColor = System.Drawing.Color.LightGreen
        Me.lbPrefCardAlloc.Enabled = False
        Me.lbPrefCardAlloc.Location = New System.Drawing.Point(24, 55)
        Me.lbPrefCardAlloc.Name = "lbPrefCardAlloc"
        Me.lbPrefCardAlloc.Size = New System.Drawing.Size(264, 20)
        Me.lbPrefCardAlloc.TabIndex = 20
        Me.lbPrefCardAlloc.Text = "Allocate using Preference Card"
        '
        'lbPatientAlloc
        '
        Me.lbPatientAlloc.BackColor = System.Drawing.Color.LightGreen
        Me.lbPatientAlloc.Enabled = False
        Me.lbPatientAlloc.Location = New System.Drawing.Point(24, 29)
        Me.lbPatientAlloc.Name = "lbPatientAlloc"
        Me.lbPatientAlloc.Size = New System.Drawing.Size(264, 20)
        Me.lbPatientAlloc.TabIndex = 19
        Me.lbPatientAlloc.Text = "Allocate"
        '
        'TextBox2
        '
        Me.TextBox2.BackColor = System.Drawing.Color.White
        Me.TextBox2.Location = New System.Drawing.Point(10, 14)
        Me.TextBox2.Multiline = True
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.ReadOnly = True
        Me.TextBox2.Size = New System.Drawing.Size(294, 183)
        Me.TextBox2.TabIndex = 18
        '
        'TabPage3
        '
        Me.TabPage3.BackColor = System.Drawing.Color.White
        Me.TabPage3.Controls.Add(Me.lbSetup)
        Me.TabPage3.Controls.Add(Me.lbRecordStock)
        Me.TabPage3.Controls.Add(Me.lbXfer2)
        Me.TabPage3.Controls.Add(Me.lbReceiveFiles)
        Me.TabPage3.Controls.Add(Me.lbStockTake)
        Me.TabPage3.Controls.Add(Me.TextBox4)
        Me.TabPage3.Location = New System.Drawing.Point(4, 25)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(310, 247)
        Me.TabPage3.Text = "Administration"
        '
        'lbSetup
        '
        Me.lbSetup.BackColor = System.Drawing.Color.LightGreen
        Me.lbSetup.ForeColor = System.Drawing.Color.Navy
        Me.lbSetup.Location = New System.Drawing.Point(24, 132)
        Me.lbSetup.Name = "lbSetup"
        Me.lbSetup.Size = New System.Drawing.Size(264, 20)
        Me.lbSetup.TabIndex = 13
        Me.lbSetup.Text = "Setup"
        '
        'lbRecordStock
        '
        Me.lbRecordStock.BackColor = System.Drawing.Color.LightGreen
        Me.lbRecordStock.ForeColor = System.Drawing.Color.Navy
        Me.lbRecordStock.Location = New System.Drawing.Point(24, 97)
        Me.lbRecordStock.Name = "lbRecordStock"
        Me.lbRecordStock.Size = New System.Drawing.Size(264, 20)
        Me.lbRecordStock.TabIndex = 12
        Me.lbRecordStock.Text = "Record Stock Count"
        '
        'lbXfer2
        '
        Me.lbXfer2.Font = New System.Drawing.Font("Arial Narrow", 10.0!, System.Drawing.FontStyle.Underline)
        Me.lbXfer2.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lbXfer2.Location = New System.Drawing.Point(111, 220)
        Me.lbXfer2.Name = "lbXfer2"
        Me.lbXfer2.Size = New System.Drawing.Size(119, 21)
        Me.lbXfer2.TabIndex = 10
        Me.lbXfer2.Text = "Transmit All Data"
        '
        'lbReceiveFiles
        '
        Me.lbReceiveFiles.BackColor = System.Drawing.Color.LightGreen
        Me.lbReceiveFiles.ForeColor = System.Drawing.Color.Navy
        Me.lbReceiveFiles.Location = New System.Drawing.Point(24, 28)
        Me.lbReceiveFiles.Name = "lbReceiveFiles"
        Me.lbReceiveFiles.Size = New System.Drawing.Size(264, 20)
        Me.lbReceiveFiles.TabIndex = 10
        Me.lbReceiveFiles.Text = "Receive Files"
        '
        'lbStockTake
        '
        Me.lbStockTake.BackColor = System.Drawing.Color.LightGreen
        Me.lbStockTake.ForeColor = System.Drawing.Color.Navy
        Me.lbStockTake.Location = New System.Drawing.Point(24, 63)
        Me.lbStockTake.Name = "lbStockTake"
        Me.lbStockTake.Size = New System.Drawing.Size(264, 20)
        Me.lbStockTake.TabIndex = 11
        Me.lbStockTake.Text = "Stock Take"
        '
        'TextBox4
        '
        Me.TextBox4.BackColor = System.Drawing.Color.White
        Me.TextBox4.Location = New System.Drawing.Point(10, 14)
        Me.TextBox4.Multiline = True
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.ReadOnly = True
        Me.TextBox4.Size = New System.Drawing.Size(294, 152)
        Me.TextBox4.TabIndex = 11
        '
        'frmMain0
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(319, 298)
        Me.ControlBox = False
        Me.Controls.Add(Me.pnlTabCtrl)
        Me.Controls.Add(Me.pnlTop)
        Me.Menu = Me.mainMenu1
        Me.Name = "frmMain0"
        Me.Text = "MaQS.Net"
        Me.pnlTop.ResumeLayout(False)
        Me.pnlTabCtrl.ResumeLayout(False)
        Me.tcMain.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
