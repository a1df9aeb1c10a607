<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmInputItem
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmInputItem))
        Me.mainMenu1 = New System.Windows.Forms.MainMenu
        Me.cmdOK = New OpenNETCF.Windows.Forms.LinkLabel2
        Me.cmdCancel = New OpenNETCF.Windows.Forms.LinkLabel2
        Me.txtInput = New System.Windows.Forms.TextBox
        Me.lblInstructions = New System.Windows.Forms.Label
        Me.mInfo = New System.Windows.Forms.ListBox
        Me.lblTitle = New System.Windows.Forms.Label
        Me.pnlTop = New System.Windows.Forms.Panel
        Me.lblDummy = New System.Windows.Forms.Label
        Me.pnlWait = New System.Windows.Forms.Panel
        Me.Label1 = New System.Windows.Forms.Label
        Me.cmdReason = New System.Windows.Forms.Button
        Me.btnSip = New OpenNETCF.Windows.Forms.Button2
        Me.lblDesc = New System.Windows.Forms.Label
        Me.pnlTop.SuspendLayout()
        Me.pnlWait.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.Color.White
        Me.cmdOK.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.cmdOK.LinkColor = System.Drawing.Color.MidnightBlue
        Me.cmdOK.Location = New System.Drawing.Point(270, 256)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(37, 23)
        Me.cmdOK.TabIndex = 18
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
        Me.cmdCancel.TabIndex = 17
        Me.cmdCancel.Text = "Finished"
        '
        'txtInput
        '
        Me.txtInput.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular)
        Me.txtInput.Location = New System.Drawing.Point(68, 219)
        Me.txtInput.Name = "txtInput"
        Me.txtInput.Size = New System.Drawing.Size(184, 20)
        Me.txtInput.TabIndex = 16
        '
        'lblInstructions
        '
        Me.lblInstructions.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold)
        Me.lblInstructions.Location = New System.Drawing.Point(45, 195)
        Me.lblInstructions.Name = "lblInstructions"
        Me.lblInstructions.Size = New System.Drawing.Size(232, 25)
        Me.lblInstructions.Text = "Input Barcode"
        Me.lblInstructions.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'mInfo
        '
        Me.mInfo.Enabled = False
        Me.mInfo.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular)
        Me.mInfo.Location = New System.Drawing.Point(1, 53)
        Me.mInfo.Name = "mInfo"
        Me.mInfo.Size = New System.Drawing.Size(314, 92)
        Me.mInfo.TabIndex = 15
        '
        'lblTitle
        '
        Me.lblTitle.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular)
        Me.lblTitle.ForeColor = System.Drawing.Color.Red
        Me.lblTitle.Location = New System.Drawing.Point(3, 26)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(233, 24)
        Me.lblTitle.Text = "Cancel Patient Item"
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
        Me.lblDummy.Size = New System.Drawing.Size(234, 16)
        Me.lblDummy.Text = "MaQS.Net v4.1.4"
        '
        'pnlWait
        '
        Me.pnlWait.BackColor = System.Drawing.Color.Navy
        Me.pnlWait.Controls.Add(Me.Label1)
        Me.pnlWait.Location = New System.Drawing.Point(53, 112)
        Me.pnlWait.Name = "pnlWait"
        Me.pnlWait.Size = New System.Drawing.Size(216, 48)
        Me.pnlWait.Visible = False
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Bold)
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(12, 6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(192, 36)
        Me.Label1.Text = "Please wait, performing online check ..."
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'cmdReason
        '
        Me.cmdReason.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        Me.cmdReason.Location = New System.Drawing.Point(48, 115)
        Me.cmdReason.Name = "cmdReason"
        Me.cmdReason.Size = New System.Drawing.Size(144, 32)
        Me.cmdReason.TabIndex = 23
        Me.cmdReason.Text = "Return Reason"
        '
        'btnSip
        '
        Me.btnSip.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.btnSip.BorderColor = System.Drawing.Color.White
        Me.btnSip.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.btnSip.Image = CType(resources.GetObject("btnSip.Image"), System.Drawing.Image)
        Me.btnSip.Location = New System.Drawing.Point(256, 219)
        Me.btnSip.Name = "btnSip"
        Me.btnSip.Size = New System.Drawing.Size(19, 20)
        Me.btnSip.TabIndex = 35
        Me.btnSip.TransparentImage = False
        '
        'lblDesc
        '
        Me.lblDesc.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.lblDesc.Location = New System.Drawing.Point(2, 146)
        Me.lblDesc.Name = "lblDesc"
        Me.lblDesc.Size = New System.Drawing.Size(230, 47)
        '
        'frmInputItem
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(318, 282)
        Me.ControlBox = False
        Me.Controls.Add(Me.pnlWait)
        Me.Controls.Add(Me.lblDesc)
        Me.Controls.Add(Me.btnSip)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.txtInput)
        Me.Controls.Add(Me.lblInstructions)
        Me.Controls.Add(Me.mInfo)
        Me.Controls.Add(Me.lblTitle)
        Me.Controls.Add(Me.pnlTop)
        Me.Controls.Add(Me.cmdReason)
        Me.Menu = Me.mainMenu1
        Me.Name = "frmInputItem"
        Me.Text = "frmInputItem"
        Me.pnlTop.ResumeLayout(False)
        Me.pnlWait.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmdOK As OpenNETCF.Windows.Forms.LinkLabel2
    Friend WithEvents cmdCancel As OpenNETCF.Windows.Forms.LinkLabel2
    Friend WithEvents txtInput As System.Windows.Forms.TextBox
    Friend WithEvents lblInstructions As System.Windows.Forms.Label
    Friend WithEvents mInfo As System.Windows.Forms.ListBox
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents pnlTop As System.Windows.Forms.Panel
    Friend WithEvents lblDummy As System.Windows.Forms.Label
    Friend WithEvents pnlWait As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmdReason As System.Windows.Forms.Button
    Friend WithEvents btnSip As OpenNETCF.Windows.Forms.Button2
    Friend WithEvents lblDesc As System.Windows.Forms.Label
End Class
