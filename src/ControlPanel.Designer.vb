<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ControlPanel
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
        Me.UserMnagementToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AdmissionTestsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ControlTablesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AdmissionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ProgramsAvailableToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StudentIdToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PublishNewsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SovereignAdminToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CancelRegistrationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CancelEnrollmentToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SendSMSPDCDueToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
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
        Me.PictureBox1.Size = New System.Drawing.Size(1016, 718)
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'MenuStrip1
        '
        Me.MenuStrip1.BackColor = System.Drawing.Color.Transparent
        Me.MenuStrip1.BackgroundImage = My.Resources.Resources.Control_Panel_copy
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.UserMnagementToolStripMenuItem, Me.AdmissionTestsToolStripMenuItem, Me.ControlTablesToolStripMenuItem, Me.PublishNewsToolStripMenuItem, Me.SovereignAdminToolStripMenuItem, Me.ExitToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(1016, 24)
        Me.MenuStrip1.TabIndex = 18
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'UserMnagementToolStripMenuItem
        '
        Me.UserMnagementToolStripMenuItem.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UserMnagementToolStripMenuItem.ForeColor = System.Drawing.Color.Yellow
        Me.UserMnagementToolStripMenuItem.Name = "UserMnagementToolStripMenuItem"
        Me.UserMnagementToolStripMenuItem.Size = New System.Drawing.Size(137, 20)
        Me.UserMnagementToolStripMenuItem.Text = "User Management"
        '
        'AdmissionTestsToolStripMenuItem
        '
        Me.AdmissionTestsToolStripMenuItem.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AdmissionTestsToolStripMenuItem.ForeColor = System.Drawing.Color.Yellow
        Me.AdmissionTestsToolStripMenuItem.Name = "AdmissionTestsToolStripMenuItem"
        Me.AdmissionTestsToolStripMenuItem.Size = New System.Drawing.Size(124, 20)
        Me.AdmissionTestsToolStripMenuItem.Text = "Admission Tests"
        '
        'ControlTablesToolStripMenuItem
        '
        Me.ControlTablesToolStripMenuItem.BackgroundImage = My.Resources.Resources.Control_Panel_copy
        Me.ControlTablesToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AdmissionsToolStripMenuItem, Me.StudentIdToolStripMenuItem})
        Me.ControlTablesToolStripMenuItem.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ControlTablesToolStripMenuItem.ForeColor = System.Drawing.Color.Yellow
        Me.ControlTablesToolStripMenuItem.Name = "ControlTablesToolStripMenuItem"
        Me.ControlTablesToolStripMenuItem.Size = New System.Drawing.Size(107, 20)
        Me.ControlTablesToolStripMenuItem.Text = "Control Tables"
        '
        'AdmissionsToolStripMenuItem
        '
        Me.AdmissionsToolStripMenuItem.BackColor = System.Drawing.Color.Transparent
        Me.AdmissionsToolStripMenuItem.BackgroundImage = My.Resources.Resources.Control_Panel_copy
        Me.AdmissionsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ProgramsAvailableToolStripMenuItem})
        Me.AdmissionsToolStripMenuItem.ForeColor = System.Drawing.Color.Yellow
        Me.AdmissionsToolStripMenuItem.Name = "AdmissionsToolStripMenuItem"
        Me.AdmissionsToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.AdmissionsToolStripMenuItem.Text = "Admissions"
        '
        'ProgramsAvailableToolStripMenuItem
        '
        Me.ProgramsAvailableToolStripMenuItem.BackColor = System.Drawing.Color.Transparent
        Me.ProgramsAvailableToolStripMenuItem.BackgroundImage = My.Resources.Resources.Control_Panel_copy
        Me.ProgramsAvailableToolStripMenuItem.ForeColor = System.Drawing.Color.Yellow
        Me.ProgramsAvailableToolStripMenuItem.Name = "ProgramsAvailableToolStripMenuItem"
        Me.ProgramsAvailableToolStripMenuItem.Size = New System.Drawing.Size(190, 22)
        Me.ProgramsAvailableToolStripMenuItem.Text = "Programs Available"
        '
        'StudentIdToolStripMenuItem
        '
        Me.StudentIdToolStripMenuItem.BackgroundImage = My.Resources.Resources.Control_Panel_copy
        Me.StudentIdToolStripMenuItem.ForeColor = System.Drawing.Color.Yellow
        Me.StudentIdToolStripMenuItem.Name = "StudentIdToolStripMenuItem"
        Me.StudentIdToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.StudentIdToolStripMenuItem.Text = "Student Id"
        '
        'PublishNewsToolStripMenuItem
        '
        Me.PublishNewsToolStripMenuItem.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PublishNewsToolStripMenuItem.ForeColor = System.Drawing.Color.Yellow
        Me.PublishNewsToolStripMenuItem.Name = "PublishNewsToolStripMenuItem"
        Me.PublishNewsToolStripMenuItem.Size = New System.Drawing.Size(99, 20)
        Me.PublishNewsToolStripMenuItem.Text = "Publish News"
        Me.PublishNewsToolStripMenuItem.Visible = False
        '
        'SovereignAdminToolStripMenuItem
        '
        Me.SovereignAdminToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CancelRegistrationToolStripMenuItem, Me.CancelEnrollmentToolStripMenuItem, Me.SendSMSPDCDueToolStripMenuItem})
        Me.SovereignAdminToolStripMenuItem.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SovereignAdminToolStripMenuItem.ForeColor = System.Drawing.Color.Yellow
        Me.SovereignAdminToolStripMenuItem.Name = "SovereignAdminToolStripMenuItem"
        Me.SovereignAdminToolStripMenuItem.Size = New System.Drawing.Size(138, 20)
        Me.SovereignAdminToolStripMenuItem.Text = "institute_db Admin"
        Me.SovereignAdminToolStripMenuItem.Visible = False
        '
        'CancelRegistrationToolStripMenuItem
        '
        Me.CancelRegistrationToolStripMenuItem.BackgroundImage = My.Resources.Resources.Control_Panel_copy
        Me.CancelRegistrationToolStripMenuItem.ForeColor = System.Drawing.Color.Yellow
        Me.CancelRegistrationToolStripMenuItem.Name = "CancelRegistrationToolStripMenuItem"
        Me.CancelRegistrationToolStripMenuItem.Size = New System.Drawing.Size(201, 22)
        Me.CancelRegistrationToolStripMenuItem.Text = "Cancel institute_db"
        '
        'CancelEnrollmentToolStripMenuItem
        '
        Me.CancelEnrollmentToolStripMenuItem.BackgroundImage = My.Resources.Resources.Control_Panel_copy
        Me.CancelEnrollmentToolStripMenuItem.ForeColor = System.Drawing.Color.Yellow
        Me.CancelEnrollmentToolStripMenuItem.Name = "CancelEnrollmentToolStripMenuItem"
        Me.CancelEnrollmentToolStripMenuItem.Size = New System.Drawing.Size(201, 22)
        Me.CancelEnrollmentToolStripMenuItem.Text = "Cancel Enrollment"
        '
        'SendSMSPDCDueToolStripMenuItem
        '
        Me.SendSMSPDCDueToolStripMenuItem.BackgroundImage = My.Resources.Resources.Control_Panel_copy
        Me.SendSMSPDCDueToolStripMenuItem.ForeColor = System.Drawing.Color.Yellow
        Me.SendSMSPDCDueToolStripMenuItem.Name = "SendSMSPDCDueToolStripMenuItem"
        Me.SendSMSPDCDueToolStripMenuItem.Size = New System.Drawing.Size(201, 22)
        Me.SendSMSPDCDueToolStripMenuItem.Text = "Send SMS - PDC due"
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ExitToolStripMenuItem.ForeColor = System.Drawing.Color.Yellow
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(43, 20)
        Me.ExitToolStripMenuItem.Text = "Exit"
        '
        'ControlPanel
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1016, 742)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "ControlPanel"
        Me.Text = "Control Panel"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents UserMnagementToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AdmissionTestsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents ControlTablesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AdmissionsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ProgramsAvailableToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PublishNewsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StudentIdToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SovereignAdminToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CancelRegistrationToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CancelEnrollmentToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SendSMSPDCDueToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

End Class
