<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmStockType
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
        Me.pnlTop = New System.Windows.Forms.Panel
        Me.lblDummy = New System.Windows.Forms.Label
        Me.lblTitle = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.rbLoan = New System.Windows.Forms.RadioButton
        Me.rbCons = New System.Windows.Forms.RadioButton
        Me.rbOwned = New System.Windows.Forms.RadioButton
        Me.cmdOK = New OpenNETCF.Windows.Forms.LinkLabel2
        Me.pnlTop.SuspendLayout()
        Me.Panel1.SuspendLayout()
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
        Me.lblDummy.Location = New System.Drawing.Point(3, 3)
        Me.lblDummy.Name = "lblDummy"
        Me.lblDummy.Size = New System.Drawing.Size(234, 16)
        Me.lblDummy.Text = "MaQS.Net v4.1.4"
        '
        'lblTitle
        '
        Me.lblTitle.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular)
        Me.lblTitle.ForeColor = System.Drawing.Color.Red
        Me.lblTitle.Location = New System.Drawing.Point(3, 26)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(234, 24)
        Me.lblTitle.Text = "Select the stock type"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.LightGray
        Me.Panel1.Controls.Add(Me.rbOwned)
        Me.Panel1.Controls.Add(Me.rbCons)
        Me.Panel1.Controls.Add(Me.rbLoan)
        Me.Panel1.Location = New System.Drawing.Point(49, 71)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(219, 151)
        '
        'rbLoan
        '
        Me.rbLoan.Location = New System.Drawing.Point(30, 101)
        Me.rbLoan.Name = "rbLoan"
        Me.rbLoan.Size = New System.Drawing.Size(100, 20)
        Me.rbLoan.TabIndex = 0
        Me.rbLoan.TabStop = False
        Me.rbLoan.Text = "Loan"
        '
        'rbCons
        '
        Me.rbCons.Location = New System.Drawing.Point(30, 64)
        Me.rbCons.Name = "rbCons"
        Me.rbCons.Size = New System.Drawing.Size(118, 20)
        Me.rbCons.TabIndex = 1
        Me.rbCons.TabStop = False
        Me.rbCons.Text = "Consignment"
        '
        'rbOwned
        '
        Me.rbOwned.Checked = True
        Me.rbOwned.Location = New System.Drawing.Point(30, 27)
        Me.rbOwned.Name = "rbOwned"
        Me.rbOwned.Size = New System.Drawing.Size(100, 20)
        Me.rbOwned.TabIndex = 2
        Me.rbOwned.Text = "Owned"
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
        Me.cmdOK.TabIndex = 26
        Me.cmdOK.Text = "OK"
        '
        'frmStockType
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(318, 295)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.pnlTop)
        Me.Controls.Add(Me.lblTitle)
        Me.Menu = Me.mainMenu1
        Me.Name = "frmStockType"
        Me.Text = "Form2"
        Me.pnlTop.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlTop As System.Windows.Forms.Panel
    Friend WithEvents lblDummy As System.Windows.Forms.Label
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents rbOwned As System.Windows.Forms.RadioButton
    Friend WithEvents rbCons As System.Windows.Forms.RadioButton
    Friend WithEvents rbLoan As System.Windows.Forms.RadioButton
    Friend WithEvents cmdOK As OpenNETCF.Windows.Forms.LinkLabel2
End Class
