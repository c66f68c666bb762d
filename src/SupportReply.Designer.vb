<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SupportReply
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
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.GB3 = New System.Windows.Forms.GroupBox()
        Me.cmbStChange = New System.Windows.Forms.ComboBox()
        Me.lblChange = New System.Windows.Forms.Label()
        Me.cmdRep = New System.Windows.Forms.Button()
        Me.txtReplyMsg = New System.Windows.Forms.TextBox()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.GB2 = New System.Windows.Forms.GroupBox()
        Me.txtPreviousMail = New System.Windows.Forms.TextBox()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.GB1 = New System.Windows.Forms.GroupBox()
        Me.txtSRDesc = New System.Windows.Forms.TextBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Button21 = New System.Windows.Forms.Button()
        Me.Label85 = New System.Windows.Forms.Label()
        Me.Panel1.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.GB3.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.GB2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.GB1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.Panel5)
        Me.Panel1.Controls.Add(Me.Panel4)
        Me.Panel1.Controls.Add(Me.Panel3)
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1028, 746)
        Me.Panel1.TabIndex = 0
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.GB3)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel5.Location = New System.Drawing.Point(0, 378)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(1028, 308)
        Me.Panel5.TabIndex = 141
        '
        'GB3
        '
        Me.GB3.Controls.Add(Me.cmbStChange)
        Me.GB3.Controls.Add(Me.lblChange)
        Me.GB3.Controls.Add(Me.cmdRep)
        Me.GB3.Controls.Add(Me.txtReplyMsg)
        Me.GB3.Dock = System.Windows.Forms.DockStyle.Top
        Me.GB3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GB3.Location = New System.Drawing.Point(0, 0)
        Me.GB3.Name = "GB3"
        Me.GB3.Size = New System.Drawing.Size(1028, 294)
        Me.GB3.TabIndex = 136
        Me.GB3.TabStop = False
        Me.GB3.Text = "Enter your Reply Message in the below Textbox"
        '
        'cmbStChange
        '
        Me.cmbStChange.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbStChange.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbStChange.ForeColor = System.Drawing.Color.MediumBlue
        Me.cmbStChange.FormattingEnabled = True
        Me.cmbStChange.Location = New System.Drawing.Point(418, 255)
        Me.cmbStChange.Name = "cmbStChange"
        Me.cmbStChange.Size = New System.Drawing.Size(156, 23)
        Me.cmbStChange.TabIndex = 123
        '
        'lblChange
        '
        Me.lblChange.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblChange.ForeColor = System.Drawing.Color.Blue
        Me.lblChange.Location = New System.Drawing.Point(302, 258)
        Me.lblChange.Name = "lblChange"
        Me.lblChange.Size = New System.Drawing.Size(110, 19)
        Me.lblChange.TabIndex = 124
        Me.lblChange.Text = "Change Status To"
        '
        'cmdRep
        '
        Me.cmdRep.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRep.ForeColor = System.Drawing.Color.Maroon
        Me.cmdRep.Location = New System.Drawing.Point(594, 255)
        Me.cmdRep.Name = "cmdRep"
        Me.cmdRep.Size = New System.Drawing.Size(94, 29)
        Me.cmdRep.TabIndex = 122
        Me.cmdRep.Text = "Send Reply"
        Me.cmdRep.UseVisualStyleBackColor = True
        '
        'txtReplyMsg
        '
        Me.txtReplyMsg.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtReplyMsg.Location = New System.Drawing.Point(6, 20)
        Me.txtReplyMsg.Multiline = True
        Me.txtReplyMsg.Name = "txtReplyMsg"
        Me.txtReplyMsg.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtReplyMsg.Size = New System.Drawing.Size(1010, 229)
        Me.txtReplyMsg.TabIndex = 121
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.GB2)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel4.Location = New System.Drawing.Point(0, 163)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(1028, 215)
        Me.Panel4.TabIndex = 140
        '
        'GB2
        '
        Me.GB2.Controls.Add(Me.txtPreviousMail)
        Me.GB2.Dock = System.Windows.Forms.DockStyle.Top
        Me.GB2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GB2.Location = New System.Drawing.Point(0, 0)
        Me.GB2.Name = "GB2"
        Me.GB2.Size = New System.Drawing.Size(1028, 202)
        Me.GB2.TabIndex = 137
        Me.GB2.TabStop = False
        Me.GB2.Text = "Previous Mail Message - Description"
        '
        'txtPreviousMail
        '
        Me.txtPreviousMail.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPreviousMail.Location = New System.Drawing.Point(11, 19)
        Me.txtPreviousMail.Multiline = True
        Me.txtPreviousMail.Name = "txtPreviousMail"
        Me.txtPreviousMail.ReadOnly = True
        Me.txtPreviousMail.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtPreviousMail.Size = New System.Drawing.Size(1005, 166)
        Me.txtPreviousMail.TabIndex = 122
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.GB1)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(0, 44)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(1028, 119)
        Me.Panel3.TabIndex = 139
        '
        'GB1
        '
        Me.GB1.Controls.Add(Me.txtSRDesc)
        Me.GB1.Dock = System.Windows.Forms.DockStyle.Top
        Me.GB1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GB1.Location = New System.Drawing.Point(0, 0)
        Me.GB1.Name = "GB1"
        Me.GB1.Size = New System.Drawing.Size(1028, 120)
        Me.GB1.TabIndex = 138
        Me.GB1.TabStop = False
        Me.GB1.Text = "Support Raised Description"
        '
        'txtSRDesc
        '
        Me.txtSRDesc.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSRDesc.Location = New System.Drawing.Point(6, 19)
        Me.txtSRDesc.Multiline = True
        Me.txtSRDesc.Name = "txtSRDesc"
        Me.txtSRDesc.ReadOnly = True
        Me.txtSRDesc.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtSRDesc.Size = New System.Drawing.Size(1010, 94)
        Me.txtSRDesc.TabIndex = 123
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.Button21)
        Me.Panel2.Controls.Add(Me.Label85)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1028, 44)
        Me.Panel2.TabIndex = 135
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
        Me.Button21.Size = New System.Drawing.Size(60, 44)
        Me.Button21.TabIndex = 136
        Me.Button21.Text = "Close"
        Me.Button21.UseVisualStyleBackColor = False
        '
        'Label85
        '
        Me.Label85.BackColor = System.Drawing.Color.Gold
        Me.Label85.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label85.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label85.ForeColor = System.Drawing.Color.Navy
        Me.Label85.Location = New System.Drawing.Point(0, 0)
        Me.Label85.Name = "Label85"
        Me.Label85.Size = New System.Drawing.Size(1028, 44)
        Me.Label85.TabIndex = 135
        Me.Label85.Text = "S E N D    R E P L Y   M A I L"
        Me.Label85.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'SupportReply
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1028, 746)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "SupportReply"
        Me.Text = "Send Reply to Ticket "
        Me.Panel1.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.GB3.ResumeLayout(False)
        Me.GB3.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.GB2.ResumeLayout(False)
        Me.GB2.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.GB1.ResumeLayout(False)
        Me.GB1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label85 As System.Windows.Forms.Label
    Friend WithEvents Button21 As System.Windows.Forms.Button
    Friend WithEvents GB3 As System.Windows.Forms.GroupBox
    Friend WithEvents cmbStChange As System.Windows.Forms.ComboBox
    Friend WithEvents lblChange As System.Windows.Forms.Label
    Friend WithEvents cmdRep As System.Windows.Forms.Button
    Friend WithEvents txtReplyMsg As System.Windows.Forms.TextBox
    Friend WithEvents GB1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtSRDesc As System.Windows.Forms.TextBox
    Friend WithEvents GB2 As System.Windows.Forms.GroupBox
    Friend WithEvents txtPreviousMail As System.Windows.Forms.TextBox
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
End Class
