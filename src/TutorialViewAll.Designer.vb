<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TutorialViewAll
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TutorialViewAll))
        Me.lblUpload = New System.Windows.Forms.Label()
        Me.GB1 = New System.Windows.Forms.GroupBox()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.cmdSearch = New System.Windows.Forms.Button()
        Me.lblSearch = New System.Windows.Forms.Label()
        Me.cmbModule = New System.Windows.Forms.ComboBox()
        Me.txtSearch = New System.Windows.Forms.TextBox()
        Me.lblModule = New System.Windows.Forms.Label()
        Me.optKey = New System.Windows.Forms.RadioButton()
        Me.optModule = New System.Windows.Forms.RadioButton()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.AxAcroPDF1 = New AxAcroPDFLib.AxAcroPDF()
        Me.GB1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.AxAcroPDF1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblUpload
        '
        Me.lblUpload.BackColor = System.Drawing.Color.Navy
        Me.lblUpload.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblUpload.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUpload.ForeColor = System.Drawing.Color.GhostWhite
        Me.lblUpload.Location = New System.Drawing.Point(0, 0)
        Me.lblUpload.Name = "lblUpload"
        Me.lblUpload.Size = New System.Drawing.Size(1028, 60)
        Me.lblUpload.TabIndex = 128
        Me.lblUpload.Text = "T U T O R I A L   V I E W / S E A R C H"
        Me.lblUpload.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GB1
        '
        Me.GB1.Controls.Add(Me.ProgressBar1)
        Me.GB1.Controls.Add(Me.cmdSearch)
        Me.GB1.Controls.Add(Me.lblSearch)
        Me.GB1.Controls.Add(Me.cmbModule)
        Me.GB1.Controls.Add(Me.txtSearch)
        Me.GB1.Controls.Add(Me.lblModule)
        Me.GB1.Controls.Add(Me.optKey)
        Me.GB1.Controls.Add(Me.optModule)
        Me.GB1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GB1.Location = New System.Drawing.Point(5, 63)
        Me.GB1.Name = "GB1"
        Me.GB1.Size = New System.Drawing.Size(1011, 79)
        Me.GB1.TabIndex = 129
        Me.GB1.TabStop = False
        Me.GB1.Text = "Tutorial View / Search"
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(7, 55)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(998, 18)
        Me.ProgressBar1.TabIndex = 133
        '
        'cmdSearch
        '
        Me.cmdSearch.BackColor = System.Drawing.Color.White
        Me.cmdSearch.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSearch.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSearch.ForeColor = System.Drawing.Color.Navy
        Me.cmdSearch.Location = New System.Drawing.Point(725, 9)
        Me.cmdSearch.Name = "cmdSearch"
        Me.cmdSearch.Size = New System.Drawing.Size(84, 21)
        Me.cmdSearch.TabIndex = 132
        Me.cmdSearch.Text = "&Search"
        Me.cmdSearch.UseVisualStyleBackColor = False
        '
        'lblSearch
        '
        Me.lblSearch.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSearch.ForeColor = System.Drawing.Color.Blue
        Me.lblSearch.Location = New System.Drawing.Point(318, 33)
        Me.lblSearch.Name = "lblSearch"
        Me.lblSearch.Size = New System.Drawing.Size(149, 19)
        Me.lblSearch.TabIndex = 132
        Me.lblSearch.Text = "Search on Topic/Kewords"
        Me.lblSearch.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbModule
        '
        Me.cmbModule.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbModule.ForeColor = System.Drawing.Color.MediumBlue
        Me.cmbModule.FormattingEnabled = True
        Me.cmbModule.Location = New System.Drawing.Point(473, 9)
        Me.cmbModule.Name = "cmbModule"
        Me.cmbModule.Size = New System.Drawing.Size(246, 23)
        Me.cmbModule.TabIndex = 90
        '
        'txtSearch
        '
        Me.txtSearch.BackColor = System.Drawing.Color.White
        Me.txtSearch.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSearch.Location = New System.Drawing.Point(473, 33)
        Me.txtSearch.Name = "txtSearch"
        Me.txtSearch.Size = New System.Drawing.Size(246, 21)
        Me.txtSearch.TabIndex = 131
        '
        'lblModule
        '
        Me.lblModule.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblModule.ForeColor = System.Drawing.Color.Blue
        Me.lblModule.Location = New System.Drawing.Point(349, 10)
        Me.lblModule.Name = "lblModule"
        Me.lblModule.Size = New System.Drawing.Size(118, 19)
        Me.lblModule.TabIndex = 91
        Me.lblModule.Text = "Select your Module"
        Me.lblModule.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'optKey
        '
        Me.optKey.AutoSize = True
        Me.optKey.ForeColor = System.Drawing.Color.Maroon
        Me.optKey.Location = New System.Drawing.Point(172, 33)
        Me.optKey.Name = "optKey"
        Me.optKey.Size = New System.Drawing.Size(117, 17)
        Me.optKey.TabIndex = 1
        Me.optKey.TabStop = True
        Me.optKey.Text = "Keyword Search"
        Me.optKey.UseVisualStyleBackColor = True
        '
        'optModule
        '
        Me.optModule.AutoSize = True
        Me.optModule.ForeColor = System.Drawing.Color.Maroon
        Me.optModule.Location = New System.Drawing.Point(171, 10)
        Me.optModule.Name = "optModule"
        Me.optModule.Size = New System.Drawing.Size(91, 17)
        Me.optModule.TabIndex = 0
        Me.optModule.TabStop = True
        Me.optModule.Text = "Modulewise"
        Me.optModule.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.AutoScroll = True
        Me.Panel1.Location = New System.Drawing.Point(5, 148)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(353, 586)
        Me.Panel1.TabIndex = 130
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.AxAcroPDF1)
        Me.Panel2.Location = New System.Drawing.Point(357, 148)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(671, 586)
        Me.Panel2.TabIndex = 131
        '
        'AxAcroPDF1
        '
        Me.AxAcroPDF1.Enabled = True
        Me.AxAcroPDF1.Location = New System.Drawing.Point(0, 3)
        Me.AxAcroPDF1.Name = "AxAcroPDF1"
        Me.AxAcroPDF1.OcxState = CType(resources.GetObject("AxAcroPDF1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.AxAcroPDF1.Size = New System.Drawing.Size(668, 580)
        Me.AxAcroPDF1.TabIndex = 2
        '
        'TutorialViewAll
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1028, 746)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.GB1)
        Me.Controls.Add(Me.lblUpload)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "TutorialViewAll"
        Me.Text = "Tutorial View All"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.GB1.ResumeLayout(False)
        Me.GB1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        CType(Me.AxAcroPDF1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblUpload As System.Windows.Forms.Label
    Friend WithEvents GB1 As System.Windows.Forms.GroupBox
    Friend WithEvents optKey As System.Windows.Forms.RadioButton
    Friend WithEvents optModule As System.Windows.Forms.RadioButton
    Friend WithEvents cmbModule As System.Windows.Forms.ComboBox
    Friend WithEvents lblModule As System.Windows.Forms.Label
    Friend WithEvents lblSearch As System.Windows.Forms.Label
    Friend WithEvents txtSearch As System.Windows.Forms.TextBox
    Friend WithEvents cmdSearch As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents AxAcroPDF1 As AxAcroPDFLib.AxAcroPDF
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
End Class
