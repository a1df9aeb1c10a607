<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProcCheck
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
        Me.pnlTop = New System.Windows.Forms.Panel
        Me.lblDummy = New System.Windows.Forms.Label
        Me.lbCount = New System.Windows.Forms.Label
        Me.btnList = New OpenNETCF.Windows.Forms.LinkLabel2
        Me.btnScan = New OpenNETCF.Windows.Forms.LinkLabel2
        Me.btnComplete = New OpenNETCF.Windows.Forms.LinkLabel2
        Me.pnlTop.SuspendLayout()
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
        Me.lblDummy.Location = New System.Drawing.Point(0, 2)
        Me.lblDummy.Name = "lblDummy"
        Me.lblDummy.Size = New System.Drawing.Size(234, 16)
        Me.lblDummy.Text = "MaQS.Net v4.1.4"
        '
        'lbCount
        '
        Me.lbCount.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Bold)
        Me.lbCount.Location = New System.Drawing.Point(8, 32)
        Me.lbCount.Name = "lbCount"
        Me.lbCount.Size = New System.Drawing.Size(307, 40)
        Me.lbCount.Text = "99 labels have been scanned for this batch"
        '
        'btnList
        '
        Me.btnList.BackColor = System.Drawing.Color.White
        Me.btnList.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.btnList.LinkColor = System.Drawing.Color.MidnightBlue
        Me.btnList.Location = New System.Drawing.Point(75, 96)
        Me.btnList.Name = "btnList"
        Me.btnList.Size = New System.Drawing.Size(168, 23)
        Me.btnList.TabIndex = 30
        Me.btnList.Text = "List Scanned Items"
        '
        'btnScan
        '
        Me.btnScan.BackColor = System.Drawing.Color.White
        Me.btnScan.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.btnScan.LinkColor = System.Drawing.Color.MidnightBlue
        Me.btnScan.Location = New System.Drawing.Point(82, 136)
        Me.btnScan.Name = "btnScan"
        Me.btnScan.Size = New System.Drawing.Size(161, 23)
        Me.btnScan.TabIndex = 31
        Me.btnScan.Text = "Scan more items"
        '
        'btnComplete
        '
        Me.btnComplete.BackColor = System.Drawing.Color.White
        Me.btnComplete.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.btnComplete.LinkColor = System.Drawing.Color.MidnightBlue
        Me.btnComplete.Location = New System.Drawing.Point(66, 255)
        Me.btnComplete.Name = "btnComplete"
        Me.btnComplete.Size = New System.Drawing.Size(184, 23)
        Me.btnComplete.TabIndex = 32
        Me.btnComplete.Text = "Processing Complete"
        '
        'frmProcCheck
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(318, 295)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnComplete)
        Me.Controls.Add(Me.btnScan)
        Me.Controls.Add(Me.btnList)
        Me.Controls.Add(Me.lbCount)
        Me.Controls.Add(Me.pnlTop)
        Me.Menu = Me.mainMenu1
        Me.Name = "frmProcCheck"
        Me.Text = "frmProcCheck"
        Me.pnlTop.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlTop As System.Windows.Forms.Panel
    Friend WithEvents lblDummy As System.Windows.Forms.Label
    Friend WithEvents lbCount As System.Windows.Forms.Label
    Friend WithEvents btnList As OpenNETCF.Windows.Forms.LinkLabel2
    Friend WithEvents btnScan As OpenNETCF.Windows.Forms.LinkLabel2
    Friend WithEvents btnComplete As OpenNETCF.Windows.Forms.LinkLabel2

End Class
