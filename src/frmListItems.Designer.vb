<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmListItems
	Inherits System.Windows.Forms.Form

#Region "Auto Generated Code"
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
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
       Friend WithEvents cmdClose As OpenNETCF.Windows.Forms.LinkLabel2
       Friend WithEvents cmdRemove As OpenNETCF.Windows.Forms.LinkLabel2
       Friend WithEvents pnlTop As System.Windows.Forms.Panel
       Friend WithEvents lblDummy As System.Windows.Forms.Label
       Friend WithEvents lbItemsScanned As System.Windows.Forms.ListBox
       Friend WithEvents dbg1 As System.Windows.Forms.DataGrid
       Friend WithEvents tsProcessed As System.Windows.Forms.DataGridTableStyle
       <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
           Me.mainMenu1 = New System.Windows.Forms.MainMenu()
           Me.cmdClose = New OpenNETCF.Windows.Forms.LinkLabel2()
           Me.cmdRemove = New OpenNETCF.Windows.Forms.LinkLabel2()
           Me.pnlTop = New System.Windows.Forms.Panel()
           Me.lblDummy = New System.Windows.Forms.Label()
           Me.lbItemsScanned = New System.Windows.Forms.ListBox()
           Me.dbg1 = New System.Windows.Forms.DataGrid()
           Me.tsProcessed = New System.Windows.Forms.DataGridTableStyle()
           Me.pnlTop.SuspendLayout()
           Me.SuspendLayout()
           '
           'cmdClose
           '
           Me.cmdClose.BackColor = System.Drawing.Color.White
           Me.cmdClose.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
           Me.cmdClose.LinkColor = System.Drawing.Color.MidnightBlue
           Me.cmdClose.Location = New System.Drawing.Point(245, 256)
           Me.cmdClose.Name = "cmdClose"
           Me.cmdClose.Size = New System.Drawing.Size(54, 23)
           Me.cmdClose.TabIndex = 25
           Me.cmdClose.Text = "Close"
           '
           'cmdRemove
           '
           Me.cmdRemove.BackColor = System.Drawing.Color.White
           Me.cmdRemove.Enabled = False
           Me.cmdRemove.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
           Me.cmdRemove.LinkColor = System.Drawing.Color.MidnightBlue
           Me.cmdRemove.Location = New System.Drawing.Point(8, 256)
           Me.cmdRemove.Name = "cmdRemove"
           Me.cmdRemove.Size = New System.Drawing.Size(80, 23)
           Me.cmdRemove.TabIndex = 24
           Me.cmdRemove.Text = "Remove"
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
           Me.lblDummy.Size = New System.Drawing.Size(237, 16)
           Me.lblDummy.Text = "MaQS.Net v4.1.4"
           '
           'lbItemsScanned
           '
           Me.lbItemsScanned.Font = New System.Drawing.Font("Courier New", 8.0!, System.Drawing.FontStyle.Regular)
           Me.lbItemsScanned.Location = New System.Drawing.Point(8, 32)
           Me.lbItemsScanned.Name = "lbItemsScanned"
           Me.lbItemsScanned.Size = New System.Drawing.Size(0, 2)
           Me.lbItemsScanned.TabIndex = 29
           '
           'dbg1
           '
           Me.dbg1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
           Me.dbg1.BackgroundColor = System.Drawing.Color.White
           Me.dbg1.Location = New System.Drawing.Point(0, 24)
           Me.dbg1.Name = "dbg1"
           Me.dbg1.Size = New System.Drawing.Size(318, 229)
           Me.dbg1.TabIndex = 31
           Me.dbg1.TableStyles.Add(Me.tsProcessed)
           '
           'tsProcessed
           '
           '
           'frmListItems
           '
           Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
           Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
           Me.AutoScroll = True
           Me.BackColor = System.Drawing.Color.White
           Me.ClientSize = New System.Drawing.Size(318, 295)
           Me.ControlBox = False
           Me.Controls.Add(Me.lbItemsScanned)
           Me.Controls.Add(Me.cmdClose)
           Me.Controls.Add(Me.cmdRemove)
           Me.Controls.Add(Me.pnlTop)
           Me.Controls.Add(Me.dbg1)
           Me.Menu = Me.mainMenu1
           Me.Name = "frmListItems"
           Me.Text = "frmListItems"
           Me.pnlTop.ResumeLayout(False)
           Me.ResumeLayout(False)

       End Sub
#End Region
   End Class
