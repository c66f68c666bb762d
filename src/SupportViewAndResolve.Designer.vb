<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SupportViewAndResolve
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblSupport = New System.Windows.Forms.Label()
        Me.dgvTickets = New System.Windows.Forms.DataGridView()
        Me.lblTNo = New System.Windows.Forms.Label()
        Me.txtTNo = New System.Windows.Forms.TextBox()
        Me.lblFrom = New System.Windows.Forms.Label()
        Me.txtFrom = New System.Windows.Forms.TextBox()
        Me.lblSupportFrom = New System.Windows.Forms.Label()
        Me.txtSupportFrom = New System.Windows.Forms.TextBox()
        Me.lblReplyMsg = New System.Windows.Forms.Label()
        Me.txtReplyMsg = New System.Windows.Forms.TextBox()
        Me.cmdReply = New System.Windows.Forms.Button()
        Me.cmdUpdate = New System.Windows.Forms.Button()
        CType(Me.dgvTickets, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblSupport
        '
        Me.lblSupport.BackColor = System.Drawing.Color.Gold
        Me.lblSupport.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSupport.ForeColor = System.Drawing.Color.Navy
        Me.lblSupport.Location = New System.Drawing.Point(0, 0)
        Me.lblSupport.Name = "lblSupport"
        Me.lblSupport.Size = New System.Drawing.Size(1028, 48)
        Me.lblSupport.Text = "V I E W   /   P R O C E S S   R E Q U E S T"
        Me.lblSupport.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'dgvTickets
        '
        Me.dgvTickets.AllowUserToAddRows = False
        Me.dgvTickets.AllowUserToDeleteRows = False
        Me.dgvTickets.Location = New System.Drawing.Point(12, 56)
        Me.dgvTickets.MultiSelect = False
        Me.dgvTickets.Name = "dgvTickets"
        Me.dgvTickets.ReadOnly = True
        Me.dgvTickets.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvTickets.Size = New System.Drawing.Size(1004, 400)
        Me.dgvTickets.TabIndex = 0
        '
        'lblTNo
        '
        Me.lblTNo.Location = New System.Drawing.Point(12, 470)
        Me.lblTNo.Name = "lblTNo"
        Me.lblTNo.Size = New System.Drawing.Size(90, 20)
        Me.lblTNo.Text = "Ticket No"
        '
        'txtTNo
        '
        Me.txtTNo.Location = New System.Drawing.Point(110, 467)
        Me.txtTNo.Name = "txtTNo"
        Me.txtTNo.ReadOnly = True
        Me.txtTNo.Size = New System.Drawing.Size(120, 20)
        Me.txtTNo.TabIndex = 1
        '
        'lblFrom
        '
        Me.lblFrom.Location = New System.Drawing.Point(250, 470)
        Me.lblFrom.Name = "lblFrom"
        Me.lblFrom.Size = New System.Drawing.Size(90, 20)
        Me.lblFrom.Text = "Raised By"
        '
        'txtFrom
        '
        Me.txtFrom.Location = New System.Drawing.Point(345, 467)
        Me.txtFrom.Name = "txtFrom"
        Me.txtFrom.ReadOnly = True
        Me.txtFrom.Size = New System.Drawing.Size(150, 20)
        Me.txtFrom.TabIndex = 2
        '
        'lblSupportFrom
        '
        Me.lblSupportFrom.Location = New System.Drawing.Point(515, 470)
        Me.lblSupportFrom.Name = "lblSupportFrom"
        Me.lblSupportFrom.Size = New System.Drawing.Size(100, 20)
        Me.lblSupportFrom.Text = "Support From"
        '
        'txtSupportFrom
        '
        Me.txtSupportFrom.Location = New System.Drawing.Point(620, 467)
        Me.txtSupportFrom.Name = "txtSupportFrom"
        Me.txtSupportFrom.Size = New System.Drawing.Size(150, 20)
        Me.txtSupportFrom.TabIndex = 3
        '
        'lblReplyMsg
        '
        Me.lblReplyMsg.Location = New System.Drawing.Point(12, 500)
        Me.lblReplyMsg.Name = "lblReplyMsg"
        Me.lblReplyMsg.Size = New System.Drawing.Size(90, 20)
        Me.lblReplyMsg.Text = "Replies"
        '
        'txtReplyMsg
        '
        Me.txtReplyMsg.Location = New System.Drawing.Point(110, 497)
        Me.txtReplyMsg.Multiline = True
        Me.txtReplyMsg.Name = "txtReplyMsg"
        Me.txtReplyMsg.ReadOnly = True
        Me.txtReplyMsg.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtReplyMsg.Size = New System.Drawing.Size(660, 180)
        Me.txtReplyMsg.TabIndex = 4
        '
        'cmdReply
        '
        Me.cmdReply.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdReply.ForeColor = System.Drawing.Color.Maroon
        Me.cmdReply.Location = New System.Drawing.Point(800, 497)
        Me.cmdReply.Name = "cmdReply"
        Me.cmdReply.Size = New System.Drawing.Size(120, 29)
        Me.cmdReply.TabIndex = 5
        Me.cmdReply.Text = "Send Reply"
        '
        'cmdUpdate
        '
        Me.cmdUpdate.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdUpdate.ForeColor = System.Drawing.Color.Maroon
        Me.cmdUpdate.Location = New System.Drawing.Point(800, 537)
        Me.cmdUpdate.Name = "cmdUpdate"
        Me.cmdUpdate.Size = New System.Drawing.Size(120, 29)
        Me.cmdUpdate.TabIndex = 6
        Me.cmdUpdate.Text = "Update"
        '
        'SupportViewAndResolve
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1028, 700)
        Me.Controls.Add(Me.lblSupport)
        Me.Controls.Add(Me.dgvTickets)
        Me.Controls.Add(Me.lblTNo)
        Me.Controls.Add(Me.txtTNo)
        Me.Controls.Add(Me.lblFrom)
        Me.Controls.Add(Me.txtFrom)
        Me.Controls.Add(Me.lblSupportFrom)
        Me.Controls.Add(Me.txtSupportFrom)
        Me.Controls.Add(Me.lblReplyMsg)
        Me.Controls.Add(Me.txtReplyMsg)
        Me.Controls.Add(Me.cmdReply)
        Me.Controls.Add(Me.cmdUpdate)
        Me.Name = "SupportViewAndResolve"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "SupportViewAndResolve"
        CType(Me.dgvTickets, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblSupport As System.Windows.Forms.Label
    Friend WithEvents dgvTickets As System.Windows.Forms.DataGridView
    Friend WithEvents lblTNo As System.Windows.Forms.Label
    Friend WithEvents txtTNo As System.Windows.Forms.TextBox
    Friend WithEvents lblFrom As System.Windows.Forms.Label
    Friend WithEvents txtFrom As System.Windows.Forms.TextBox
    Friend WithEvents lblSupportFrom As System.Windows.Forms.Label
    Friend WithEvents txtSupportFrom As System.Windows.Forms.TextBox
    Friend WithEvents lblReplyMsg As System.Windows.Forms.Label
    Friend WithEvents txtReplyMsg As System.Windows.Forms.TextBox
    Friend WithEvents cmdReply As System.Windows.Forms.Button
    Friend WithEvents cmdUpdate As System.Windows.Forms.Button
End Class
