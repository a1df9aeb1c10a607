<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPrefCard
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPrefCard))
        Me.mainMenu1 = New System.Windows.Forms.MainMenu
        Me.cmdOK = New OpenNETCF.Windows.Forms.LinkLabel2
        Me.cmdCancel = New OpenNETCF.Windows.Forms.LinkLabel2
        Me.edProRef = New System.Windows.Forms.TextBox
        Me.lblInstructions = New System.Windows.Forms.Label
        Me.mInfo = New System.Windows.Forms.ListBox
        Me.pnlTop = New System.Windows.Forms.Panel
        Me.lblDummy = New System.Windows.Forms.Label
        Me.edProc = New System.Windows.Forms.TextBox
        Me.lbEpiText = New System.Windows.Forms.Label
        Me.btnSip = New OpenNETCF.Windows.Forms.Button2
        Me.cbProcedure = New System.Windows.Forms.ComboBox
        Me.cbProvider_ref = New System.Windows.Forms.ComboBox
        Me.cbProcID = New System.Windows.Forms.ComboBox
        Me.cbSurgeon = New System.Windows.Forms.ComboBox
        Me.pnlTop.SuspendLayout()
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
        Me.cmdOK.Size = New System.Drawing.Size(34, 23)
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
        'edProRef
        '
        Me.edProRef.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular)
        Me.edProRef.Location = New System.Drawing.Point(116, 155)
        Me.edProRef.Name = "edProRef"
        Me.edProRef.Size = New System.Drawing.Size(88, 20)
        Me.edProRef.TabIndex = 23
        '
        'lblInstructions
        '
        Me.lblInstructions.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold)
        Me.lblInstructions.Location = New System.Drawing.Point(39, 137)
        Me.lblInstructions.Name = "lblInstructions"
        Me.lblInstructions.Size = New System.Drawing.Size(229, 18)
        Me.lblInstructions.Text = "Enter/Scan Provider Ref"
        Me.lblInstructions.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'mInfo
        '
        Me.mInfo.Enabled = False
        Me.mInfo.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular)
        Me.mInfo.Location = New System.Drawing.Point(38, 50)
        Me.mInfo.Name = "mInfo"
        Me.mInfo.Size = New System.Drawing.Size(235, 77)
        Me.mInfo.TabIndex = 22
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
        'edProc
        '
        Me.edProc.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular)
        Me.edProc.Location = New System.Drawing.Point(116, 194)
        Me.edProc.Name = "edProc"
        Me.edProc.Size = New System.Drawing.Size(88, 20)
        Me.edProc.TabIndex = 30
        '
        'lbEpiText
        '
        Me.lbEpiText.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold)
        Me.lbEpiText.Location = New System.Drawing.Point(39, 176)
        Me.lbEpiText.Name = "lbEpiText"
        Me.lbEpiText.Size = New System.Drawing.Size(226, 18)
        Me.lbEpiText.Text = "Enter/Scan Procedure"
        Me.lbEpiText.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'btnSip
        '
        Me.btnSip.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.btnSip.BackgroundImage = Nothing
        Me.btnSip.BorderColor = System.Drawing.Color.White
        Me.btnSip.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.btnSip.Image = CType(resources.GetObject("btnSip.Image"), System.Drawing.Image)
        Me.btnSip.Location = New System.Drawing.Point(250, 155)
        Me.btnSip.Name = "btnSip"
        Me.btnSip.Size = New System.Drawing.Size(18, 20)
        Me.btnSip.TabIndex = 34
        Me.btnSip.TransparentImage = False
        '
        'cbProcedure
        '
        Me.cbProcedure.Location = New System.Drawing.Point(87, 40)
        Me.cbProcedure.Name = "cbProcedure"
        Me.cbProcedure.Size = New System.Drawing.Size(8, 23)
        Me.cbProcedure.TabIndex = 38
        Me.cbProcedure.Visible = False
        '
        'cbProvider_ref
        '
        Me.cbProvider_ref.Location = New System.Drawing.Point(113, 50)
        Me.cbProvider_ref.Name = "cbProvider_ref"
        Me.cbProvider_ref.Size = New System.Drawing.Size(100, 23)
        Me.cbProvider_ref.TabIndex = 39
        Me.cbProvider_ref.Visible = False
        '
        'cbProcID
        '
        Me.cbProcID.Location = New System.Drawing.Point(33, 31)
        Me.cbProcID.Name = "cbProcID"
        Me.cbProcID.Size = New System.Drawing.Size(100, 23)
        Me.cbProcID.TabIndex = 40
        Me.cbProcID.Visible = False
        '
        'cbSurgeon
        '
        Me.cbSurgeon.Location = New System.Drawing.Point(33, 220)
        Me.cbSurgeon.Name = "cbSurgeon"
        Me.cbSurgeon.Size = New System.Drawing.Size(100, 23)
        Me.cbSurgeon.TabIndex = 41
        Me.cbSurgeon.Visible = False
        '
        'frmPrefCard
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(318, 295)
        Me.ControlBox = False
        Me.Controls.Add(Me.cbSurgeon)
        Me.Controls.Add(Me.cbProcID)
        Me.Controls.Add(Me.cbProvider_ref)
        Me.Controls.Add(Me.cbProcedure)
        Me.Controls.Add(Me.btnSip)
        Me.Controls.Add(Me.edProc)
        Me.Controls.Add(Me.lbEpiText)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.edProRef)
        Me.Controls.Add(Me.lblInstructions)
        Me.Controls.Add(Me.mInfo)
        Me.Controls.Add(Me.pnlTop)
        Me.Menu = Me.mainMenu1
        Me.Name = "frmPrefCard"
        Me.Text = "frmPrefCard"
        Me.pnlTop.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmdOK As OpenNETCF.Windows.Forms.LinkLabel2
    Friend WithEvents cmdCancel As OpenNETCF.Windows.Forms.LinkLabel2
    Friend WithEvents edProRef As System.Windows.Forms.TextBox
    Friend WithEvents lblInstructions As System.Windows.Forms.Label
    Friend WithEvents mInfo As System.Windows.Forms.ListBox
    Friend WithEvents pnlTop As System.Windows.Forms.Panel
    Friend WithEvents lblDummy As System.Windows.Forms.Label
    Friend WithEvents edProc As System.Windows.Forms.TextBox
    Friend WithEvents lbEpiText As System.Windows.Forms.Label
    Friend WithEvents btnSip As OpenNETCF.Windows.Forms.Button2
    Friend WithEvents cbProcedure As System.Windows.Forms.ComboBox
    Friend WithEvents cbProvider_ref As System.Windows.Forms.ComboBox
    Friend WithEvents cbProcID As System.Windows.Forms.ComboBox
    Friend WithEvents cbSurgeon As System.Windows.Forms.ComboBox
End Class
