<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ProgramAvailability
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
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.L3 = New System.Windows.Forms.Panel
        Me.P31 = New System.Windows.Forms.Panel
        Me.checkprog = New System.Windows.Forms.CheckedListBox
        Me.P3 = New System.Windows.Forms.Panel
        Me.selprog = New System.Windows.Forms.CheckBox
        Me.Panel6 = New System.Windows.Forms.Panel
        Me.P21 = New System.Windows.Forms.Panel
        Me.checkclass = New System.Windows.Forms.CheckedListBox
        Me.P2 = New System.Windows.Forms.Panel
        Me.selclass = New System.Windows.Forms.CheckBox
        Me.P11 = New System.Windows.Forms.Panel
        Me.checkstudy = New System.Windows.Forms.ComboBox
        Me.P1 = New System.Windows.Forms.Panel
        Me.selstudy = New System.Windows.Forms.CheckBox
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.Panel10 = New System.Windows.Forms.Panel
        Me.Button2 = New System.Windows.Forms.Button
        Me.Padd = New System.Windows.Forms.Panel
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.Panel7 = New System.Windows.Forms.Panel
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Button1 = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.Panel1.SuspendLayout()
        Me.L3.SuspendLayout()
        Me.P31.SuspendLayout()
        Me.P3.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.P21.SuspendLayout()
        Me.P2.SuspendLayout()
        Me.P11.SuspendLayout()
        Me.P1.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel10.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel7.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.L3)
        Me.Panel1.Controls.Add(Me.Panel6)
        Me.Panel1.Controls.Add(Me.Panel5)
        Me.Panel1.Controls.Add(Me.Panel4)
        Me.Panel1.Controls.Add(Me.Panel3)
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1016, 746)
        Me.Panel1.TabIndex = 0
        '
        'L3
        '
        Me.L3.Controls.Add(Me.P31)
        Me.L3.Controls.Add(Me.P3)
        Me.L3.Dock = System.Windows.Forms.DockStyle.Right
        Me.L3.Location = New System.Drawing.Point(397, 44)
        Me.L3.Name = "L3"
        Me.L3.Size = New System.Drawing.Size(403, 602)
        Me.L3.TabIndex = 23
        '
        'P31
        '
        Me.P31.Controls.Add(Me.checkprog)
        Me.P31.Dock = System.Windows.Forms.DockStyle.Top
        Me.P31.Location = New System.Drawing.Point(0, 24)
        Me.P31.Name = "P31"
        Me.P31.Size = New System.Drawing.Size(403, 239)
        Me.P31.TabIndex = 1
        '
        'checkprog
        '
        Me.checkprog.Dock = System.Windows.Forms.DockStyle.Top
        Me.checkprog.FormattingEnabled = True
        Me.checkprog.Location = New System.Drawing.Point(0, 0)
        Me.checkprog.Name = "checkprog"
        Me.checkprog.Size = New System.Drawing.Size(403, 229)
        Me.checkprog.TabIndex = 4
        '
        'P3
        '
        Me.P3.Controls.Add(Me.selprog)
        Me.P3.Dock = System.Windows.Forms.DockStyle.Top
        Me.P3.Location = New System.Drawing.Point(0, 0)
        Me.P3.Name = "P3"
        Me.P3.Size = New System.Drawing.Size(403, 24)
        Me.P3.TabIndex = 0
        '
        'selprog
        '
        Me.selprog.AutoSize = True
        Me.selprog.Dock = System.Windows.Forms.DockStyle.Left
        Me.selprog.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.selprog.Location = New System.Drawing.Point(0, 0)
        Me.selprog.Name = "selprog"
        Me.selprog.Size = New System.Drawing.Size(138, 24)
        Me.selprog.TabIndex = 3
        Me.selprog.Text = "Select Program"
        Me.selprog.UseVisualStyleBackColor = True
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.P21)
        Me.Panel6.Controls.Add(Me.P2)
        Me.Panel6.Controls.Add(Me.P11)
        Me.Panel6.Controls.Add(Me.P1)
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel6.Location = New System.Drawing.Point(116, 44)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(260, 602)
        Me.Panel6.TabIndex = 21
        '
        'P21
        '
        Me.P21.Controls.Add(Me.checkclass)
        Me.P21.Dock = System.Windows.Forms.DockStyle.Top
        Me.P21.Location = New System.Drawing.Point(0, 85)
        Me.P21.Name = "P21"
        Me.P21.Size = New System.Drawing.Size(260, 178)
        Me.P21.TabIndex = 3
        '
        'checkclass
        '
        Me.checkclass.Dock = System.Windows.Forms.DockStyle.Top
        Me.checkclass.FormattingEnabled = True
        Me.checkclass.Location = New System.Drawing.Point(0, 0)
        Me.checkclass.Name = "checkclass"
        Me.checkclass.Size = New System.Drawing.Size(260, 169)
        Me.checkclass.TabIndex = 4
        '
        'P2
        '
        Me.P2.Controls.Add(Me.selclass)
        Me.P2.Dock = System.Windows.Forms.DockStyle.Top
        Me.P2.Location = New System.Drawing.Point(0, 62)
        Me.P2.Name = "P2"
        Me.P2.Size = New System.Drawing.Size(260, 23)
        Me.P2.TabIndex = 2
        '
        'selclass
        '
        Me.selclass.AutoSize = True
        Me.selclass.Dock = System.Windows.Forms.DockStyle.Left
        Me.selclass.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.selclass.Location = New System.Drawing.Point(0, 0)
        Me.selclass.Name = "selclass"
        Me.selclass.Size = New System.Drawing.Size(115, 23)
        Me.selclass.TabIndex = 3
        Me.selclass.Text = "Select Class"
        Me.selclass.UseVisualStyleBackColor = True
        '
        'P11
        '
        Me.P11.Controls.Add(Me.checkstudy)
        Me.P11.Dock = System.Windows.Forms.DockStyle.Top
        Me.P11.Location = New System.Drawing.Point(0, 24)
        Me.P11.Name = "P11"
        Me.P11.Size = New System.Drawing.Size(260, 38)
        Me.P11.TabIndex = 1
        '
        'checkstudy
        '
        Me.checkstudy.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.checkstudy.FormattingEnabled = True
        Me.checkstudy.Location = New System.Drawing.Point(6, 6)
        Me.checkstudy.Name = "checkstudy"
        Me.checkstudy.Size = New System.Drawing.Size(244, 21)
        Me.checkstudy.TabIndex = 0
        '
        'P1
        '
        Me.P1.Controls.Add(Me.selstudy)
        Me.P1.Dock = System.Windows.Forms.DockStyle.Top
        Me.P1.Location = New System.Drawing.Point(0, 0)
        Me.P1.Name = "P1"
        Me.P1.Size = New System.Drawing.Size(260, 24)
        Me.P1.TabIndex = 0
        '
        'selstudy
        '
        Me.selstudy.AutoSize = True
        Me.selstudy.Dock = System.Windows.Forms.DockStyle.Left
        Me.selstudy.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.selstudy.Location = New System.Drawing.Point(0, 0)
        Me.selstudy.Name = "selstudy"
        Me.selstudy.Size = New System.Drawing.Size(179, 24)
        Me.selstudy.TabIndex = 3
        Me.selstudy.Text = "Select Study Centres"
        Me.selstudy.UseVisualStyleBackColor = True
        '
        'Panel5
        '
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel5.Location = New System.Drawing.Point(116, 646)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(684, 100)
        Me.Panel5.TabIndex = 12
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.Panel10)
        Me.Panel4.Controls.Add(Me.Padd)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel4.Location = New System.Drawing.Point(800, 44)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(216, 702)
        Me.Panel4.TabIndex = 11
        '
        'Panel10
        '
        Me.Panel10.Controls.Add(Me.Button2)
        Me.Panel10.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel10.Location = New System.Drawing.Point(0, 42)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(216, 221)
        Me.Panel10.TabIndex = 21
        '
        'Button2
        '
        Me.Button2.BackColor = System.Drawing.Color.Transparent
        Me.Button2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2.ForeColor = System.Drawing.Color.Black
        Me.Button2.Location = New System.Drawing.Point(49, 179)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(86, 33)
        Me.Button2.TabIndex = 19
        Me.Button2.Text = "SUBMIT"
        Me.Button2.UseVisualStyleBackColor = False
        '
        'Padd
        '
        Me.Padd.Dock = System.Windows.Forms.DockStyle.Top
        Me.Padd.Location = New System.Drawing.Point(0, 0)
        Me.Padd.Name = "Padd"
        Me.Padd.Size = New System.Drawing.Size(216, 42)
        Me.Padd.TabIndex = 20
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.Panel7)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel3.Location = New System.Drawing.Point(0, 44)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(116, 702)
        Me.Panel3.TabIndex = 10
        '
        'Panel7
        '
        Me.Panel7.Controls.Add(Me.PictureBox1)
        Me.Panel7.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel7.Location = New System.Drawing.Point(0, 0)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(116, 100)
        Me.Panel7.TabIndex = 4
        '
        'PictureBox1
        '
        Me.PictureBox1.Dock = System.Windows.Forms.DockStyle.Left
        Me.PictureBox1.Image = My.Resources.Resources.Add_user
        Me.PictureBox1.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(102, 100)
        Me.PictureBox1.TabIndex = 1
        Me.PictureBox1.TabStop = False
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Gold
        Me.Panel2.Controls.Add(Me.Button1)
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1016, 44)
        Me.Panel2.TabIndex = 9
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.Color.Transparent
        Me.Button1.Dock = System.Windows.Forms.DockStyle.Right
        Me.Button1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.ForeColor = System.Drawing.Color.Black
        Me.Button1.Location = New System.Drawing.Point(941, 0)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 44)
        Me.Button1.TabIndex = 10
        Me.Button1.Text = "Close"
        Me.Button1.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label1.Font = New System.Drawing.Font("Verdana", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(0, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(935, 44)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "Program Availability Grid"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ProgramAvailability
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(1016, 746)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "ProgramAvailability"
        Me.Text = "ProgramAvailability"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Panel1.ResumeLayout(False)
        Me.L3.ResumeLayout(False)
        Me.P31.ResumeLayout(False)
        Me.P3.ResumeLayout(False)
        Me.P3.PerformLayout()
        Me.Panel6.ResumeLayout(False)
        Me.P21.ResumeLayout(False)
        Me.P2.ResumeLayout(False)
        Me.P2.PerformLayout()
        Me.P11.ResumeLayout(False)
        Me.P1.ResumeLayout(False)
        Me.P1.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel10.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel7.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents selstudy As System.Windows.Forms.CheckBox
    Friend WithEvents checkclass As System.Windows.Forms.CheckedListBox
    Friend WithEvents selclass As System.Windows.Forms.CheckBox
    Friend WithEvents checkprog As System.Windows.Forms.CheckedListBox
    Friend WithEvents selprog As System.Windows.Forms.CheckBox
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents P1 As System.Windows.Forms.Panel
    Friend WithEvents L3 As System.Windows.Forms.Panel
    Friend WithEvents P3 As System.Windows.Forms.Panel
    Friend WithEvents P11 As System.Windows.Forms.Panel
    Friend WithEvents P31 As System.Windows.Forms.Panel
    Friend WithEvents Padd As System.Windows.Forms.Panel
    Friend WithEvents Panel10 As System.Windows.Forms.Panel
    Friend WithEvents checkstudy As System.Windows.Forms.ComboBox
    Friend WithEvents P21 As System.Windows.Forms.Panel
    Friend WithEvents P2 As System.Windows.Forms.Panel
End Class
