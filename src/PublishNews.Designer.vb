<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PublishNews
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
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.GB1 = New System.Windows.Forms.GroupBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Date1 = New System.Windows.Forms.DateTimePicker()
        Me.lblExpDat = New System.Windows.Forms.Label()
        Me.cmdPublish = New System.Windows.Forms.Button()
        Me.lblCnt = New System.Windows.Forms.Label()
        Me.lblNEWSCnt = New System.Windows.Forms.Label()
        Me.lblNews = New System.Windows.Forms.Label()
        Me.txtNews = New System.Windows.Forms.TextBox()
        Me.cmbModule = New System.Windows.Forms.ComboBox()
        Me.lblModule = New System.Windows.Forms.Label()
        Me.lblSubj = New System.Windows.Forms.Label()
        Me.txtSubj = New System.Windows.Forms.TextBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Button21 = New System.Windows.Forms.Button()
        Me.Label57 = New System.Windows.Forms.Label()
        Me.Panel1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.GB1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.Panel3)
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1028, 746)
        Me.Panel1.TabIndex = 0
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.GB1)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(0, 54)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(1028, 551)
        Me.Panel3.TabIndex = 1
        '
        'GB1
        '
        Me.GB1.Controls.Add(Me.Label3)
        Me.GB1.Controls.Add(Me.Label2)
        Me.GB1.Controls.Add(Me.Label1)
        Me.GB1.Controls.Add(Me.Date1)
        Me.GB1.Controls.Add(Me.lblExpDat)
        Me.GB1.Controls.Add(Me.cmdPublish)
        Me.GB1.Controls.Add(Me.lblCnt)
        Me.GB1.Controls.Add(Me.lblNEWSCnt)
        Me.GB1.Controls.Add(Me.lblNews)
        Me.GB1.Controls.Add(Me.txtNews)
        Me.GB1.Controls.Add(Me.cmbModule)
        Me.GB1.Controls.Add(Me.lblModule)
        Me.GB1.Controls.Add(Me.lblSubj)
        Me.GB1.Controls.Add(Me.txtSubj)
        Me.GB1.Dock = System.Windows.Forms.DockStyle.Top
        Me.GB1.Location = New System.Drawing.Point(0, 0)
        Me.GB1.Name = "GB1"
        Me.GB1.Size = New System.Drawing.Size(1028, 504)
        Me.GB1.TabIndex = 113
        Me.GB1.TabStop = False
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Arial Black", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Red
        Me.Label3.Location = New System.Drawing.Point(94, 93)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(18, 19)
        Me.Label3.TabIndex = 102
        Me.Label3.Text = "*"
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Arial Black", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Red
        Me.Label2.Location = New System.Drawing.Point(74, 54)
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
        'Date1
        '
        Me.Date1.Location = New System.Drawing.Point(169, 90)
        Me.Date1.Name = "Date1"
        Me.Date1.Size = New System.Drawing.Size(203, 20)
        Me.Date1.TabIndex = 99
        '
        'lblExpDat
        '
        Me.lblExpDat.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblExpDat.ForeColor = System.Drawing.Color.Blue
        Me.lblExpDat.Location = New System.Drawing.Point(29, 93)
        Me.lblExpDat.Name = "lblExpDat"
        Me.lblExpDat.Size = New System.Drawing.Size(97, 19)
        Me.lblExpDat.TabIndex = 98
        Me.lblExpDat.Text = "Expiry Date"
        '
        'cmdPublish
        '
        Me.cmdPublish.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPublish.ForeColor = System.Drawing.Color.Maroon
        Me.cmdPublish.Location = New System.Drawing.Point(356, 469)
        Me.cmdPublish.Name = "cmdPublish"
        Me.cmdPublish.Size = New System.Drawing.Size(109, 29)
        Me.cmdPublish.TabIndex = 97
        Me.cmdPublish.Text = "Publish"
        Me.cmdPublish.UseVisualStyleBackColor = True
        '
        'lblCnt
        '
        Me.lblCnt.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCnt.ForeColor = System.Drawing.Color.Navy
        Me.lblCnt.Location = New System.Drawing.Point(724, 479)
        Me.lblCnt.Name = "lblCnt"
        Me.lblCnt.Size = New System.Drawing.Size(50, 19)
        Me.lblCnt.TabIndex = 96
        Me.lblCnt.Text = "cnt"
        '
        'lblNEWSCnt
        '
        Me.lblNEWSCnt.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNEWSCnt.ForeColor = System.Drawing.Color.Navy
        Me.lblNEWSCnt.Location = New System.Drawing.Point(591, 479)
        Me.lblNEWSCnt.Name = "lblNEWSCnt"
        Me.lblNEWSCnt.Size = New System.Drawing.Size(127, 19)
        Me.lblNEWSCnt.TabIndex = 95
        Me.lblNEWSCnt.Text = "Length of your NEWS"
        '
        'lblNews
        '
        Me.lblNews.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNews.ForeColor = System.Drawing.Color.Blue
        Me.lblNews.Location = New System.Drawing.Point(298, 122)
        Me.lblNews.Name = "lblNews"
        Me.lblNews.Size = New System.Drawing.Size(211, 19)
        Me.lblNews.TabIndex = 94
        Me.lblNews.Text = "News to be Published"
        Me.lblNews.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'txtNews
        '
        Me.txtNews.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNews.ForeColor = System.Drawing.Color.Black
        Me.txtNews.Location = New System.Drawing.Point(29, 144)
        Me.txtNews.MaxLength = 4999
        Me.txtNews.Multiline = True
        Me.txtNews.Name = "txtNews"
        Me.txtNews.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtNews.Size = New System.Drawing.Size(768, 319)
        Me.txtNews.TabIndex = 93
        Me.txtNews.Text = "Should not exceed 5000 Characters"
        '
        'cmbModule
        '
        Me.cmbModule.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbModule.ForeColor = System.Drawing.Color.MediumBlue
        Me.cmbModule.FormattingEnabled = True
        Me.cmbModule.Location = New System.Drawing.Point(169, 16)
        Me.cmbModule.Name = "cmbModule"
        Me.cmbModule.Size = New System.Drawing.Size(628, 23)
        Me.cmbModule.TabIndex = 4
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
        'lblSubj
        '
        Me.lblSubj.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSubj.ForeColor = System.Drawing.Color.Blue
        Me.lblSubj.Location = New System.Drawing.Point(29, 55)
        Me.lblSubj.Name = "lblSubj"
        Me.lblSubj.Size = New System.Drawing.Size(53, 19)
        Me.lblSubj.TabIndex = 92
        Me.lblSubj.Text = "Subject"
        '
        'txtSubj
        '
        Me.txtSubj.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSubj.ForeColor = System.Drawing.Color.MediumBlue
        Me.txtSubj.Location = New System.Drawing.Point(169, 45)
        Me.txtSubj.MaxLength = 500
        Me.txtSubj.Multiline = True
        Me.txtSubj.Name = "txtSubj"
        Me.txtSubj.Size = New System.Drawing.Size(628, 39)
        Me.txtSubj.TabIndex = 8
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.Button21)
        Me.Panel2.Controls.Add(Me.Label57)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1028, 54)
        Me.Panel2.TabIndex = 0
        '
        'Button21
        '
        Me.Button21.BackColor = System.Drawing.Color.Lavender
        Me.Button21.Dock = System.Windows.Forms.DockStyle.Right
        Me.Button21.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button21.Font = New System.Drawing.Font("Times New Roman", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button21.ForeColor = System.Drawing.Color.Navy
        Me.Button21.Location = New System.Drawing.Point(968, 0)
        Me.Button21.Name = "Button21"
        Me.Button21.Size = New System.Drawing.Size(60, 54)
        Me.Button21.TabIndex = 134
        Me.Button21.Text = "Close"
        Me.Button21.UseVisualStyleBackColor = False
        '
        'Label57
        '
        Me.Label57.BackColor = System.Drawing.Color.Gold
        Me.Label57.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label57.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label57.ForeColor = System.Drawing.Color.Navy
        Me.Label57.Location = New System.Drawing.Point(0, 0)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(1028, 54)
        Me.Label57.TabIndex = 2
        Me.Label57.Text = "P U B L I S H    N E W S"
        Me.Label57.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PublishNews
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1028, 746)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "PublishNews"
        Me.Text = "Publish News"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Panel1.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.GB1.ResumeLayout(False)
        Me.GB1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label57 As System.Windows.Forms.Label
    Friend WithEvents Button21 As System.Windows.Forms.Button
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents GB1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Date1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblExpDat As System.Windows.Forms.Label
    Friend WithEvents cmdPublish As System.Windows.Forms.Button
    Friend WithEvents lblCnt As System.Windows.Forms.Label
    Friend WithEvents lblNEWSCnt As System.Windows.Forms.Label
    Friend WithEvents lblNews As System.Windows.Forms.Label
    Friend WithEvents txtNews As System.Windows.Forms.TextBox
    Friend WithEvents cmbModule As System.Windows.Forms.ComboBox
    Friend WithEvents lblModule As System.Windows.Forms.Label
    Friend WithEvents lblSubj As System.Windows.Forms.Label
    Friend WithEvents txtSubj As System.Windows.Forms.TextBox
End Class
