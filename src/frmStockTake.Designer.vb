<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmStockTake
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
        Me.mainMenu1 = New System.Windows.Forms.MainMenu
        Me.cmdCancel = New OpenNETCF.Windows.Forms.LinkLabel2
        Me.pnlTop = New System.Windows.Forms.Panel
        Me.lblDummy = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.cbStores = New System.Windows.Forms.ComboBox
        Me.btnReset = New OpenNETCF.Windows.Forms.LinkLabel2
        Me.btnScan = New OpenNETCF.Windows.Forms.LinkLabel2
        Me.cbStoreIDs = New System.Windows.Forms.ComboBox
        Me.pnlTop.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.Color.White
        Me.cmdCancel.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.cmdCancel.LinkColor = System.Drawing.Color.MidnightBlue
        Me.cmdCancel.Location = New System.Drawing.Point(134, 255)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(50, 23)
        Me.cmdCancel.TabIndex = 25
        Me.cmdCancel.Text = "Back"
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
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
        Me.Label1.Location = New System.Drawing.Point(39, 46)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(143, 16)
        Me.Label1.Text = "Select Store Location"
        '
        'cbStores
        '
        Me.cbStores.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
        Me.cbStores.Location = New System.Drawing.Point(39, 64)
        Me.cbStores.Name = "cbStores"
        Me.cbStores.Size = New System.Drawing.Size(224, 19)
        Me.cbStores.TabIndex = 30
        '
        'btnReset
        '
        Me.btnReset.BackColor = System.Drawing.Color.White
        Me.btnReset.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular)
        Me.btnReset.Location = New System.Drawing.Point(39, 85)
        Me.btnReset.Name = "btnReset"
        Me.btnReset.Size = New System.Drawing.Size(231, 20)
        Me.btnReset.TabIndex = 31
        Me.btnReset.Text = "Reset stock count for the above store"
        '
        'btnScan
        '
        Me.btnScan.BackColor = System.Drawing.Color.White
        Me.btnScan.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular)
        Me.btnScan.Location = New System.Drawing.Point(39, 172)
        Me.btnScan.Name = "btnScan"
        Me.btnScan.Size = New System.Drawing.Size(237, 20)
        Me.btnScan.TabIndex = 32
        Me.btnScan.Text = "Scan packs & store items for this store"
        '
        'cbStoreIDs
        '
        Me.cbStoreIDs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
        Me.cbStoreIDs.Location = New System.Drawing.Point(39, 147)
        Me.cbStoreIDs.Name = "cbStoreIDs"
        Me.cbStoreIDs.Size = New System.Drawing.Size(224, 19)
        Me.cbStoreIDs.TabIndex = 33
        Me.cbStoreIDs.Visible = False
        '
        'frmStockTake
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(318, 295)
        Me.ControlBox = False
        Me.Controls.Add(Me.cbStoreIDs)
        Me.Controls.Add(Me.btnScan)
        Me.Controls.Add(Me.btnReset)
        Me.Controls.Add(Me.cbStores)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.pnlTop)
        Me.Menu = Me.mainMenu1
        Me.Name = "frmStockTake"
        Me.Text = "frmStockTake"
        Me.pnlTop.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmdCancel As OpenNETCF.Windows.Forms.LinkLabel2
    Friend WithEvents pnlTop As System.Windows.Forms.Panel
    Friend WithEvents lblDummy As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cbStores As System.Windows.Forms.ComboBox
    Friend WithEvents btnReset As OpenNETCF.Windows.Forms.LinkLabel2
    Friend WithEvents btnScan As OpenNETCF.Windows.Forms.LinkLabel2
    Friend WithEvents cbStoreIDs As System.Windows.Forms.ComboBox
End Class
