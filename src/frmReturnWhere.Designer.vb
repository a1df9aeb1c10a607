<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmReturnWhere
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
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.mainMenu1 = New System.Windows.Forms.MainMenu
        Me.cmdOK = New OpenNETCF.Windows.Forms.LinkLabel2
        Me.pnlTop = New System.Windows.Forms.Panel
        Me.lblDummy = New System.Windows.Forms.Label
        Me.rbCSSD = New System.Windows.Forms.RadioButton
        Me.rbStore = New System.Windows.Forms.RadioButton
        Me.Label1 = New System.Windows.Forms.Label
        Me.cbReason = New System.Windows.Forms.ComboBox
        Me.pnlTop.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.Color.White
        Me.cmdOK.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.cmdOK.LinkColor = System.Drawing.Color.MidnightBlue
        Me.cmdOK.Location = New System.Drawing.Point(270, 256)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(34, 23)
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
        'rbCSSD
        '
        Me.rbCSSD.Checked = True
        Me.rbCSSD.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular)
        Me.rbCSSD.Location = New System.Drawing.Point(43, 83)
        Me.rbCSSD.Name = "rbCSSD"
        Me.rbCSSD.Size = New System.Drawing.Size(224, 20)
        Me.rbCSSD.TabIndex = 29
        Me.rbCSSD.Text = "Discard (opened)"
        '
        'rbStore
        '
        Me.rbStore.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular)
        Me.rbStore.Location = New System.Drawing.Point(43, 160)
        Me.rbStore.Name = "rbStore"
        Me.rbStore.Size = New System.Drawing.Size(226, 20)
        Me.rbStore.TabIndex = 30
        Me.rbStore.TabStop = False
        Me.rbStore.Text = "Return to Store (unopened)"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(43, 107)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(100, 20)
        Me.Label1.Text = "Reason:"
        '
        'cbReason
        '
        Me.cbReason.Location = New System.Drawing.Point(43, 128)
        Me.cbReason.Name = "cbReason"
        Me.cbReason.Size = New System.Drawing.Size(227, 23)
        Me.cbReason.TabIndex = 33
        '
        'frmReturnWhere
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(318, 295)
        Me.ControlBox = False
        Me.Controls.Add(Me.cbReason)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.rbStore)
        Me.Controls.Add(Me.rbCSSD)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.pnlTop)
        Me.Menu = Me.mainMenu1
        Me.Name = "frmReturnWhere"
        Me.Text = "frmReturnWhere"
        Me.pnlTop.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmdOK As OpenNETCF.Windows.Forms.LinkLabel2
    Friend WithEvents pnlTop As System.Windows.Forms.Panel
    Friend WithEvents lblDummy As System.Windows.Forms.Label
    Friend WithEvents rbCSSD As System.Windows.Forms.RadioButton
    Friend WithEvents rbStore As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cbReason As System.Windows.Forms.ComboBox

End Class
