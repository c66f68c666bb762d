<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SupportRaise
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
        Me.txtFile = New System.Windows.Forms.TextBox()
        Me.chkImage = New System.Windows.Forms.CheckBox()
        Me.GB1 = New System.Windows.Forms.GroupBox()
        Me.lblNote = New System.Windows.Forms.Label()
        Me.cmdBrowse = New System.Windows.Forms.Button()
        Me.lblTNo = New System.Windows.Forms.Label()
        Me.txtLink = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblLink = New System.Windows.Forms.Label()
        Me.cmbPriority = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblPriority = New System.Windows.Forms.Label()
        Me.cmbEffect = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblEffect = New System.Windows.Forms.Label()
        Me.cmbType = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmdSubmit = New System.Windows.Forms.Button()
        Me.lblCnt = New System.Windows.Forms.Label()
        Me.lblNEWSCnt = New System.Windows.Forms.Label()
        Me.lblDesc = New System.Windows.Forms.Label()
        Me.txtDesc = New System.Windows.Forms.TextBox()
        Me.cmbModule = New System.Windows.Forms.ComboBox()
        Me.lblModule = New System.Windows.Forms.Label()
        Me.lblType = New System.Windows.Forms.Label()
        Me.lblSupportRaise = New System.Windows.Forms.Label()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Button21 = New System.Windows.Forms.Button()
        Me.GB1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtFile
        '
        Me.txtFile.BackColor = System.Drawing.Color.White
        Me.txtFile.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFile.Location = New System.Drawing.Point(169, 130)
        Me.txtFile.Name = "txtFile"
        Me.txtFile.Size = New System.Drawing.Size(495, 21)
        Me.txtFile.TabIndex = 114
        '
        'chkImage
        '
        Me.chkImage.AutoSize = True
        Me.chkImage.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkImage.ForeColor = System.Drawing.Color.Blue
        Me.chkImage.Location = New System.Drawing.Point(32, 130)
        Me.chkImage.Name = "chkImage"
        Me.chkImage.Size = New System.Drawing.Size(126, 30)
        Me.chkImage.TabIndex = 113
        Me.chkImage.Text = "Upload an Image File" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(JPG only)"
        Me.chkImage.UseVisualStyleBackColor = True
        '
        'GB1
        '
        Me.GB1.BackColor = System.Drawing.Color.Transparent
        Me.GB1.Controls.Add(Me.lblNote)
        Me.GB1.Controls.Add(Me.cmdBrowse)
        Me.GB1.Controls.Add(Me.txtFile)
        Me.GB1.Controls.Add(Me.chkImage)
        Me.GB1.Controls.Add(Me.lblTNo)
        Me.GB1.Controls.Add(Me.txtLink)
        Me.GB1.Controls.Add(Me.Label5)
        Me.GB1.Controls.Add(Me.lblLink)
        Me.GB1.Controls.Add(Me.cmbPriority)
        Me.GB1.Controls.Add(Me.Label4)
        Me.GB1.Controls.Add(Me.lblPriority)
        Me.GB1.Controls.Add(Me.cmbEffect)
        Me.GB1.Controls.Add(Me.Label3)
        Me.GB1.Controls.Add(Me.lblEffect)
        Me.GB1.Controls.Add(Me.cmbType)
        Me.GB1.Controls.Add(Me.Label2)
        Me.GB1.Controls.Add(Me.Label1)
        Me.GB1.Controls.Add(Me.cmdSubmit)
        Me.GB1.Controls.Add(Me.lblCnt)
        Me.GB1.Controls.Add(Me.lblNEWSCnt)
        Me.GB1.Controls.Add(Me.lblDesc)
        Me.GB1.Controls.Add(Me.txtDesc)
        Me.GB1.Controls.Add(Me.cmbModule)
        Me.GB1.Controls.Add(Me.lblModule)
        Me.GB1.Controls.Add(Me.lblType)
        Me.GB1.Location = New System.Drawing.Point(12, 63)
        Me.GB1.Name = "GB1"
        Me.GB1.Size = New System.Drawing.Size(807, 410)
        Me.GB1.TabIndex = 116
        Me.GB1.TabStop = False
        '
        'lblNote
        '
        Me.lblNote.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNote.ForeColor = System.Drawing.Color.Maroon
        Me.lblNote.Location = New System.Drawing.Point(166, 154)
        Me.lblNote.Name = "lblNote"
        Me.lblNote.Size = New System.Drawing.Size(513, 19)
        Me.lblNote.TabIndex = 139
        Me.lblNote.Text = "For Windows 7x Users, put your image file into this location ->  C:\Program Files\" & _
            "SOLRENOR\Sovereign2012"
        Me.lblNote.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblNote.Visible = False
        '
        'cmdBrowse
        '
        Me.cmdBrowse.BackColor = System.Drawing.Color.White
        Me.cmdBrowse.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBrowse.ForeColor = System.Drawing.Color.Navy
        Me.cmdBrowse.Location = New System.Drawing.Point(670, 129)
        Me.cmdBrowse.Name = "cmdBrowse"
        Me.cmdBrowse.Size = New System.Drawing.Size(127, 25)
        Me.cmdBrowse.TabIndex = 115
        Me.cmdBrowse.Text = "&Browse"
        Me.cmdBrowse.UseVisualStyleBackColor = False
        '
        'lblTNo
        '
        Me.lblTNo.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTNo.ForeColor = System.Drawing.Color.Red
        Me.lblTNo.Location = New System.Drawing.Point(32, 369)
        Me.lblTNo.Name = "lblTNo"
        Me.lblTNo.Size = New System.Drawing.Size(317, 19)
        Me.lblTNo.TabIndex = 112
        Me.lblTNo.Text = "Your Ticket No"
        '
        'txtLink
        '
        Me.txtLink.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLink.Location = New System.Drawing.Point(169, 103)
        Me.txtLink.Name = "txtLink"
        Me.txtLink.Size = New System.Drawing.Size(628, 21)
        Me.txtLink.TabIndex = 5
        Me.txtLink.Text = "Please enter the menu option where you are facing a problem"
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Arial Black", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Red
        Me.Label5.Location = New System.Drawing.Point(141, 104)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(17, 19)
        Me.Label5.TabIndex = 111
        Me.Label5.Text = "*"
        '
        'lblLink
        '
        Me.lblLink.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLink.ForeColor = System.Drawing.Color.Blue
        Me.lblLink.Location = New System.Drawing.Point(29, 104)
        Me.lblLink.Name = "lblLink"
        Me.lblLink.Size = New System.Drawing.Size(103, 19)
        Me.lblLink.TabIndex = 110
        Me.lblLink.Text = "Link"
        '
        'cmbPriority
        '
        Me.cmbPriority.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPriority.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbPriority.ForeColor = System.Drawing.Color.MediumBlue
        Me.cmbPriority.FormattingEnabled = True
        Me.cmbPriority.Location = New System.Drawing.Point(594, 75)
        Me.cmbPriority.Name = "cmbPriority"
        Me.cmbPriority.Size = New System.Drawing.Size(203, 23)
        Me.cmbPriority.TabIndex = 4
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Arial Black", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Red
        Me.Label4.Location = New System.Drawing.Point(560, 76)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(18, 19)
        Me.Label4.TabIndex = 108
        Me.Label4.Text = "*"
        '
        'lblPriority
        '
        Me.lblPriority.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPriority.ForeColor = System.Drawing.Color.Blue
        Me.lblPriority.Location = New System.Drawing.Point(516, 77)
        Me.lblPriority.Name = "lblPriority"
        Me.lblPriority.Size = New System.Drawing.Size(49, 19)
        Me.lblPriority.TabIndex = 107
        Me.lblPriority.Text = "Priority"
        '
        'cmbEffect
        '
        Me.cmbEffect.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbEffect.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbEffect.ForeColor = System.Drawing.Color.MediumBlue
        Me.cmbEffect.FormattingEnabled = True
        Me.cmbEffect.Location = New System.Drawing.Point(169, 74)
        Me.cmbEffect.Name = "cmbEffect"
        Me.cmbEffect.Size = New System.Drawing.Size(341, 23)
        Me.cmbEffect.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Arial Black", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Red
        Me.Label3.Location = New System.Drawing.Point(140, 78)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(18, 19)
        Me.Label3.TabIndex = 105
        Me.Label3.Text = "*"
        '
        'lblEffect
        '
        Me.lblEffect.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEffect.ForeColor = System.Drawing.Color.Blue
        Me.lblEffect.Location = New System.Drawing.Point(29, 79)
        Me.lblEffect.Name = "lblEffect"
        Me.lblEffect.Size = New System.Drawing.Size(117, 19)
        Me.lblEffect.TabIndex = 104
        Me.lblEffect.Text = "Effect Of Problem"
        '
        'cmbType
        '
        Me.cmbType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbType.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbType.ForeColor = System.Drawing.Color.MediumBlue
        Me.cmbType.FormattingEnabled = True
        Me.cmbType.Location = New System.Drawing.Point(169, 45)
        Me.cmbType.Name = "cmbType"
        Me.cmbType.Size = New System.Drawing.Size(628, 23)
        Me.cmbType.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Arial Black", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Red
        Me.Label2.Location = New System.Drawing.Point(140, 49)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(18, 19)
        Me.Label2.TabIndex = 101
        Me.Label2.Text = "*"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Arial Black", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Red
        Me.Label1.Location = New System.Drawing.Point(140, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(18, 19)
        Me.Label1.TabIndex = 100
        Me.Label1.Text = "*"
        '
        'cmdSubmit
        '
        Me.cmdSubmit.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSubmit.ForeColor = System.Drawing.Color.Maroon
        Me.cmdSubmit.Location = New System.Drawing.Point(355, 362)
        Me.cmdSubmit.Name = "cmdSubmit"
        Me.cmdSubmit.Size = New System.Drawing.Size(109, 29)
        Me.cmdSubmit.TabIndex = 7
        Me.cmdSubmit.Text = "Submit"
        Me.cmdSubmit.UseVisualStyleBackColor = True
        '
        'lblCnt
        '
        Me.lblCnt.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCnt.ForeColor = System.Drawing.Color.Navy
        Me.lblCnt.Location = New System.Drawing.Point(747, 362)
        Me.lblCnt.Name = "lblCnt"
        Me.lblCnt.Size = New System.Drawing.Size(50, 19)
        Me.lblCnt.TabIndex = 96
        Me.lblCnt.Text = "cnt"
        '
        'lblNEWSCnt
        '
        Me.lblNEWSCnt.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNEWSCnt.ForeColor = System.Drawing.Color.Navy
        Me.lblNEWSCnt.Location = New System.Drawing.Point(586, 362)
        Me.lblNEWSCnt.Name = "lblNEWSCnt"
        Me.lblNEWSCnt.Size = New System.Drawing.Size(155, 19)
        Me.lblNEWSCnt.TabIndex = 95
        Me.lblNEWSCnt.Text = "Length of your Description"
        '
        'lblDesc
        '
        Me.lblDesc.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDesc.ForeColor = System.Drawing.Color.Blue
        Me.lblDesc.Location = New System.Drawing.Point(299, 173)
        Me.lblDesc.Name = "lblDesc"
        Me.lblDesc.Size = New System.Drawing.Size(211, 19)
        Me.lblDesc.TabIndex = 94
        Me.lblDesc.Text = "Description"
        Me.lblDesc.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'txtDesc
        '
        Me.txtDesc.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDesc.ForeColor = System.Drawing.Color.Black
        Me.txtDesc.Location = New System.Drawing.Point(29, 195)
        Me.txtDesc.MaxLength = 4999
        Me.txtDesc.Multiline = True
        Me.txtDesc.Name = "txtDesc"
        Me.txtDesc.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtDesc.Size = New System.Drawing.Size(768, 161)
        Me.txtDesc.TabIndex = 6
        Me.txtDesc.Text = "Should not exceed 5000 Characters"
        '
        'cmbModule
        '
        Me.cmbModule.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbModule.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbModule.ForeColor = System.Drawing.Color.MediumBlue
        Me.cmbModule.FormattingEnabled = True
        Me.cmbModule.Location = New System.Drawing.Point(169, 16)
        Me.cmbModule.Name = "cmbModule"
        Me.cmbModule.Size = New System.Drawing.Size(628, 23)
        Me.cmbModule.TabIndex = 1
        '
        'lblModule
        '
        Me.lblModule.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblModule.ForeColor = System.Drawing.Color.Blue
        Me.lblModule.Location = New System.Drawing.Point(29, 17)
        Me.lblModule.Name = "lblModule"
        Me.lblModule.Size = New System.Drawing.Size(117, 19)
        Me.lblModule.TabIndex = 85
        Me.lblModule.Text = "Select your Module"
        '
        'lblType
        '
        Me.lblType.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblType.ForeColor = System.Drawing.Color.Blue
        Me.lblType.Location = New System.Drawing.Point(29, 50)
        Me.lblType.Name = "lblType"
        Me.lblType.Size = New System.Drawing.Size(104, 19)
        Me.lblType.TabIndex = 92
        Me.lblType.Text = "Type Of Problem"
        '
        'lblSupportRaise
        '
        Me.lblSupportRaise.BackColor = System.Drawing.Color.Gold
        Me.lblSupportRaise.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblSupportRaise.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSupportRaise.ForeColor = System.Drawing.Color.Navy
        Me.lblSupportRaise.Location = New System.Drawing.Point(0, 0)
        Me.lblSupportRaise.Name = "lblSupportRaise"
        Me.lblSupportRaise.Size = New System.Drawing.Size(819, 47)
        Me.lblSupportRaise.TabIndex = 115
        Me.lblSupportRaise.Text = "R A I S E   A   S U P P O R T   T I C K E T"
        Me.lblSupportRaise.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Controls.Add(Me.GB1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(819, 485)
        Me.Panel1.TabIndex = 138
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.Button21)
        Me.Panel2.Controls.Add(Me.lblSupportRaise)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(819, 47)
        Me.Panel2.TabIndex = 117
        '
        'Button21
        '
        Me.Button21.BackColor = System.Drawing.Color.Lavender
        Me.Button21.Dock = System.Windows.Forms.DockStyle.Right
        Me.Button21.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button21.Font = New System.Drawing.Font("Times New Roman", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button21.ForeColor = System.Drawing.Color.Navy
        Me.Button21.Location = New System.Drawing.Point(759, 0)
        Me.Button21.Name = "Button21"
        Me.Button21.Size = New System.Drawing.Size(60, 47)
        Me.Button21.TabIndex = 134
        Me.Button21.Text = "Close"
        Me.Button21.UseVisualStyleBackColor = False
        '
        'SupportRaise
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(819, 485)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "SupportRaise"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Raise a Support Ticket"
        Me.GB1.ResumeLayout(False)
        Me.GB1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents txtFile As System.Windows.Forms.TextBox
    Friend WithEvents chkImage As System.Windows.Forms.CheckBox
    Friend WithEvents GB1 As System.Windows.Forms.GroupBox
    Friend WithEvents cmdBrowse As System.Windows.Forms.Button
    Friend WithEvents lblTNo As System.Windows.Forms.Label
    Friend WithEvents txtLink As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblLink As System.Windows.Forms.Label
    Friend WithEvents cmbPriority As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblPriority As System.Windows.Forms.Label
    Friend WithEvents cmbEffect As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblEffect As System.Windows.Forms.Label
    Friend WithEvents cmbType As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmdSubmit As System.Windows.Forms.Button
    Friend WithEvents lblCnt As System.Windows.Forms.Label
    Friend WithEvents lblNEWSCnt As System.Windows.Forms.Label
    Friend WithEvents lblDesc As System.Windows.Forms.Label
    Friend WithEvents txtDesc As System.Windows.Forms.TextBox
    Friend WithEvents cmbModule As System.Windows.Forms.ComboBox
    Friend WithEvents lblModule As System.Windows.Forms.Label
    Friend WithEvents lblType As System.Windows.Forms.Label
    Friend WithEvents lblSupportRaise As System.Windows.Forms.Label
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Button21 As System.Windows.Forms.Button
    Friend WithEvents lblNote As System.Windows.Forms.Label
End Class
