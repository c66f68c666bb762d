<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Utility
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
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.SendSMSToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CentresToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CorporateToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SendMAilToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SendWhatsAppToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AdminToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SupportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RaiseARequestToolStripMenuItem = New System.Windows.Forms.ToolStripSeparator()
        Me.SupportRaiseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ViewRequestToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TutorialToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UploadToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ViewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ReportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'PictureBox1
        '
        Me.PictureBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PictureBox1.Image = My.Resources.Resources.Control_Panel_01
        Me.PictureBox1.Location = New System.Drawing.Point(0, 24)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(1028, 674)
        Me.PictureBox1.TabIndex = 19
        Me.PictureBox1.TabStop = False
        '
        'MenuStrip1
        '
        Me.MenuStrip1.BackColor = System.Drawing.Color.Transparent
        Me.MenuStrip1.BackgroundImage = My.Resources.Resources.Control_Panel_copy
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SendSMSToolStripMenuItem, Me.SendMAilToolStripMenuItem, Me.SendWhatsAppToolStripMenuItem, Me.SupportToolStripMenuItem, Me.ExitToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(1028, 24)
        Me.MenuStrip1.TabIndex = 20
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'SendSMSToolStripMenuItem
        '
        Me.SendSMSToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CentresToolStripMenuItem, Me.CorporateToolStripMenuItem})
        Me.SendSMSToolStripMenuItem.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SendSMSToolStripMenuItem.ForeColor = System.Drawing.Color.Yellow
        Me.SendSMSToolStripMenuItem.Name = "SendSMSToolStripMenuItem"
        Me.SendSMSToolStripMenuItem.Size = New System.Drawing.Size(81, 20)
        Me.SendSMSToolStripMenuItem.Text = "Send SMS"
        '
        'CentresToolStripMenuItem
        '
        Me.CentresToolStripMenuItem.Name = "CentresToolStripMenuItem"
        Me.CentresToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.CentresToolStripMenuItem.Text = "Centres"
        '
        'CorporateToolStripMenuItem
        '
        Me.CorporateToolStripMenuItem.Name = "CorporateToolStripMenuItem"
        Me.CorporateToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.CorporateToolStripMenuItem.Text = "Corporate"
        '
        'SendMAilToolStripMenuItem
        '
        Me.SendMAilToolStripMenuItem.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SendMAilToolStripMenuItem.ForeColor = System.Drawing.Color.Yellow
        Me.SendMAilToolStripMenuItem.Name = "SendMAilToolStripMenuItem"
        Me.SendMAilToolStripMenuItem.Size = New System.Drawing.Size(78, 20)
        Me.SendMAilToolStripMenuItem.Text = "Send Mail"
        Me.SendMAilToolStripMenuItem.Visible = False
        '
        'SendWhatsAppToolStripMenuItem
        '
        Me.SendWhatsAppToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AdminToolStripMenuItem})
        Me.SendWhatsAppToolStripMenuItem.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SendWhatsAppToolStripMenuItem.ForeColor = System.Drawing.Color.Yellow
        Me.SendWhatsAppToolStripMenuItem.Name = "SendWhatsAppToolStripMenuItem"
        Me.SendWhatsAppToolStripMenuItem.Size = New System.Drawing.Size(118, 20)
        Me.SendWhatsAppToolStripMenuItem.Text = "Send WhatsApp"
        Me.SendWhatsAppToolStripMenuItem.Visible = False
        '
        'AdminToolStripMenuItem
        '
        Me.AdminToolStripMenuItem.Name = "AdminToolStripMenuItem"
        Me.AdminToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.AdminToolStripMenuItem.Text = "Admin"
        '
        'SupportToolStripMenuItem
        '
        Me.SupportToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RaiseARequestToolStripMenuItem, Me.SupportRaiseToolStripMenuItem, Me.ViewRequestToolStripMenuItem, Me.TutorialToolStripMenuItem, Me.ReportToolStripMenuItem})
        Me.SupportToolStripMenuItem.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SupportToolStripMenuItem.ForeColor = System.Drawing.Color.Yellow
        Me.SupportToolStripMenuItem.Name = "SupportToolStripMenuItem"
        Me.SupportToolStripMenuItem.Size = New System.Drawing.Size(74, 20)
        Me.SupportToolStripMenuItem.Text = "Support "
        '
        'RaiseARequestToolStripMenuItem
        '
        Me.RaiseARequestToolStripMenuItem.BackColor = System.Drawing.Color.Sienna
        Me.RaiseARequestToolStripMenuItem.ForeColor = System.Drawing.Color.Gold
        Me.RaiseARequestToolStripMenuItem.Name = "RaiseARequestToolStripMenuItem"
        Me.RaiseARequestToolStripMenuItem.Size = New System.Drawing.Size(216, 6)
        '
        'SupportRaiseToolStripMenuItem
        '
        Me.SupportRaiseToolStripMenuItem.BackColor = System.Drawing.Color.SaddleBrown
        Me.SupportRaiseToolStripMenuItem.ForeColor = System.Drawing.Color.Gold
        Me.SupportRaiseToolStripMenuItem.Name = "SupportRaiseToolStripMenuItem"
        Me.SupportRaiseToolStripMenuItem.Size = New System.Drawing.Size(219, 22)
        Me.SupportRaiseToolStripMenuItem.Text = "Raise a Request"
        '
        'ViewRequestToolStripMenuItem
        '
        Me.ViewRequestToolStripMenuItem.BackColor = System.Drawing.Color.SaddleBrown
        Me.ViewRequestToolStripMenuItem.ForeColor = System.Drawing.Color.Gold
        Me.ViewRequestToolStripMenuItem.Name = "ViewRequestToolStripMenuItem"
        Me.ViewRequestToolStripMenuItem.Size = New System.Drawing.Size(219, 22)
        Me.ViewRequestToolStripMenuItem.Text = "View / Process Request"
        '
        'TutorialToolStripMenuItem
        '
        Me.TutorialToolStripMenuItem.BackColor = System.Drawing.Color.SaddleBrown
        Me.TutorialToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.UploadToolStripMenuItem, Me.ViewToolStripMenuItem})
        Me.TutorialToolStripMenuItem.ForeColor = System.Drawing.Color.Gold
        Me.TutorialToolStripMenuItem.Name = "TutorialToolStripMenuItem"
        Me.TutorialToolStripMenuItem.Size = New System.Drawing.Size(219, 22)
        Me.TutorialToolStripMenuItem.Text = "Tutorial"
        '
        'UploadToolStripMenuItem
        '
        Me.UploadToolStripMenuItem.BackColor = System.Drawing.Color.SaddleBrown
        Me.UploadToolStripMenuItem.ForeColor = System.Drawing.Color.Gold
        Me.UploadToolStripMenuItem.Name = "UploadToolStripMenuItem"
        Me.UploadToolStripMenuItem.Size = New System.Drawing.Size(116, 22)
        Me.UploadToolStripMenuItem.Text = "Upload"
        '
        'ViewToolStripMenuItem
        '
        Me.ViewToolStripMenuItem.BackColor = System.Drawing.Color.SaddleBrown
        Me.ViewToolStripMenuItem.ForeColor = System.Drawing.Color.Gold
        Me.ViewToolStripMenuItem.Name = "ViewToolStripMenuItem"
        Me.ViewToolStripMenuItem.Size = New System.Drawing.Size(116, 22)
        Me.ViewToolStripMenuItem.Text = "View"
        '
        'ReportToolStripMenuItem
        '
        Me.ReportToolStripMenuItem.BackColor = System.Drawing.Color.SaddleBrown
        Me.ReportToolStripMenuItem.ForeColor = System.Drawing.Color.Gold
        Me.ReportToolStripMenuItem.Name = "ReportToolStripMenuItem"
        Me.ReportToolStripMenuItem.Size = New System.Drawing.Size(219, 22)
        Me.ReportToolStripMenuItem.Text = "Report"
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ExitToolStripMenuItem.ForeColor = System.Drawing.Color.Yellow
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(42, 20)
        Me.ExitToolStripMenuItem.Text = "Exit"
        '
        'Utility
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1028, 698)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Name = "Utility"
        Me.Text = "U T I L I T I E S    M E N U"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents SendSMSToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SendMAilToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SupportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ViewRequestToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TutorialToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UploadToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ViewToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RaiseARequestToolStripMenuItem As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SupportRaiseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CentresToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CorporateToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SendWhatsAppToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AdminToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
