<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmWashCheck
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.mainMenu1 = New System.Windows.Forms.MainMenu
        Me.cmdOK = New OpenNETCF.Windows.Forms.LinkLabel2
        Me.pnlTop = New System.Windows.Forms.Panel
        Me.lblDummy = New System.Windows.Forms.Label
        Me.rbOK = New System.Windows.Forms.RadioButton
        Me.rbFailed = New System.Windows.Forms.RadioButton
        Me.lblDescription = New System.Windows.Forms.Label
        Me.pnlTop.SuspendLayout()
        Me.SuspendLayout()
        '
        'mainMenu1
        '
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.Color.White
        Me.cmdOK.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.cmdOK.LinkColor = System.Drawing.Color.MidnightBlue
        Me.cmdOK.Location = New System.Drawing.Point(270, 258)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(37, 23)
        Me.cmdOK.TabIndex = 25
        Me.cmdOK.Text = "OK"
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
        'rbOK
        '
        Me.rbOK.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular)
        Me.rbOK.Location = New System.Drawing.Point(13, 83)
        Me.rbOK.Name = "rbOK"
        Me.rbOK.Size = New System.Drawing.Size(224, 20)
        Me.rbOK.TabIndex = 29
        Me.rbOK.Text = "Washing completed OK"
        '
        'rbFailed
        '
        Me.rbFailed.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular)
        Me.rbFailed.Location = New System.Drawing.Point(11, 131)
        Me.rbFailed.Name = "rbFailed"
        Me.rbFailed.Size = New System.Drawing.Size(224, 20)
        Me.rbFailed.TabIndex = 30
        Me.rbFailed.Text = "Washing Failed"
        '
        'lblDescription
        '
        Me.lblDescription.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold)
        Me.lblDescription.Location = New System.Drawing.Point(4, 29)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.Size = New System.Drawing.Size(233, 20)
        '
        'frmWashCheck
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(318, 295)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblDescription)
        Me.Controls.Add(Me.rbFailed)
        Me.Controls.Add(Me.rbOK)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.pnlTop)
        Me.Menu = Me.mainMenu1
        Me.Name = "frmWashCheck"
        Me.Text = "frmWashCheck"
        Me.pnlTop.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Private mainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents cmdOK As OpenNETCF.Windows.Forms.LinkLabel2
    Friend WithEvents pnlTop As System.Windows.Forms.Panel
    Friend WithEvents lblDummy As System.Windows.Forms.Label
    Friend WithEvents rbOK As System.Windows.Forms.RadioButton
    Friend WithEvents rbFailed As System.Windows.Forms.RadioButton
    Friend WithEvents lblDescription As System.Windows.Forms.Label
End Class
