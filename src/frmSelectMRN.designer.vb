<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmSelectMRN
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
        Me.Label1 = New System.Windows.Forms.Label
        Me.cbMRN = New System.Windows.Forms.ComboBox
        Me.cmdOK = New OpenNETCF.Windows.Forms.LinkLabel2
        Me.cmdCancel = New OpenNETCF.Windows.Forms.LinkLabel2
        Me.pnlTop = New System.Windows.Forms.Panel
        Me.lblDummy = New System.Windows.Forms.Label
        Me.cbSite = New System.Windows.Forms.ComboBox
        Me.pnlTop.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(39, 30)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(181, 20)
        Me.Label1.Text = "Select the required Patient:"
        '
        'cbMRN
        '
        Me.cbMRN.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbMRN.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.cbMRN.Location = New System.Drawing.Point(39, 53)
        Me.cbMRN.Name = "cbMRN"
        Me.cbMRN.Size = New System.Drawing.Size(234, 19)
        Me.cbMRN.TabIndex = 1
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.Color.White
        Me.cmdOK.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.cmdOK.LinkColor = System.Drawing.Color.MidnightBlue
        Me.cmdOK.Location = New System.Drawing.Point(270, 256)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(37, 23)
        Me.cmdOK.TabIndex = 27
        Me.cmdOK.Text = "OK"
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.Color.White
        Me.cmdCancel.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.cmdCancel.LinkColor = System.Drawing.Color.MidnightBlue
        Me.cmdCancel.Location = New System.Drawing.Point(8, 256)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(80, 23)
        Me.cmdCancel.TabIndex = 26
        Me.cmdCancel.Text = "Cancel"
        '
        'pnlTop
        '
        Me.pnlTop.BackColor = System.Drawing.Color.LightSkyBlue
        Me.pnlTop.Controls.Add(Me.lblDummy)
        Me.pnlTop.Location = New System.Drawing.Point(0, 0)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(318, 23)
        '
        'lblDummy
        '
        Me.lblDummy.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.lblDummy.Location = New System.Drawing.Point(0, 2)
        Me.lblDummy.Name = "lblDummy"
        Me.lblDummy.Size = New System.Drawing.Size(235, 16)
        Me.lblDummy.Text = "MaQS.Net v4.1.4"
        '
        'cbSite
        '
        Me.cbSite.Location = New System.Drawing.Point(59, 132)
        Me.cbSite.Name = "cbSite"
        Me.cbSite.Size = New System.Drawing.Size(100, 23)
        Me.cbSite.TabIndex = 29
        Me.cbSite.Visible = False
        '
        'frmSelectMRN
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(318, 295)
        Me.ControlBox = False
        Me.Controls.Add(Me.cbSite)
        Me.Controls.Add(Me.pnlTop)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cbMRN)
        Me.Controls.Add(Me.Label1)
        Me.Menu = Me.mainMenu1
        Me.Name = "frmSelectMRN"
        Me.Text = "frmSelectPartNo"
        Me.pnlTop.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cbMRN As System.Windows.Forms.ComboBox
    Friend WithEvents cmdOK As OpenNETCF.Windows.Forms.LinkLabel2
    Friend WithEvents cmdCancel As OpenNETCF.Windows.Forms.LinkLabel2
    Friend WithEvents pnlTop As System.Windows.Forms.Panel
    Friend WithEvents lblDummy As System.Windows.Forms.Label
    Friend WithEvents cbSite As System.Windows.Forms.ComboBox
End Class
