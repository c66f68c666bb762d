<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SendWhatsApp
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
        Me.Label85 = New System.Windows.Forms.Label()
        Me.GB2 = New System.Windows.Forms.GroupBox()
        Me.cmbTemp = New System.Windows.Forms.ComboBox()
        Me.lblTemp = New System.Windows.Forms.Label()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.cmdBrowse = New System.Windows.Forms.Button()
        Me.txtFileName = New System.Windows.Forms.TextBox()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.lblSheet = New System.Windows.Forms.Label()
        Me.lblPercent = New System.Windows.Forms.Label()
        Me.cmdImport = New System.Windows.Forms.Button()
        Me.lblP = New System.Windows.Forms.Label()
        Me.GB5 = New System.Windows.Forms.GroupBox()
        Me.lblImport = New System.Windows.Forms.Label()
        Me.lblImportCnt = New System.Windows.Forms.Label()
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.lblTempMsg = New System.Windows.Forms.Label()
        Me.lblExMsg = New System.Windows.Forms.Label()
        Me.cmdSend = New System.Windows.Forms.Button()
        Me.lblMaxRecCnt = New System.Windows.Forms.Label()
        Me.GB2.SuspendLayout()
        Me.GB5.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label85
        '
        Me.Label85.BackColor = System.Drawing.Color.Gold
        Me.Label85.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label85.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label85.ForeColor = System.Drawing.Color.Navy
        Me.Label85.Location = New System.Drawing.Point(0, 0)
        Me.Label85.Name = "Label85"
        Me.Label85.Size = New System.Drawing.Size(1028, 19)
        Me.Label85.TabIndex = 131
        Me.Label85.Text = "Send WhatsApp Message"
        Me.Label85.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GB2
        '
        Me.GB2.BackColor = System.Drawing.Color.Transparent
        Me.GB2.Controls.Add(Me.cmbTemp)
        Me.GB2.Controls.Add(Me.lblTemp)
        Me.GB2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GB2.Location = New System.Drawing.Point(4, 50)
        Me.GB2.Name = "GB2"
        Me.GB2.Size = New System.Drawing.Size(276, 85)
        Me.GB2.TabIndex = 133
        Me.GB2.TabStop = False
        Me.GB2.Text = "Type Of Message"
        '
        'cmbTemp
        '
        Me.cmbTemp.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTemp.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbTemp.FormattingEnabled = True
        Me.cmbTemp.Location = New System.Drawing.Point(10, 44)
        Me.cmbTemp.MaxDropDownItems = 15
        Me.cmbTemp.Name = "cmbTemp"
        Me.cmbTemp.Size = New System.Drawing.Size(260, 21)
        Me.cmbTemp.TabIndex = 136
        '
        'lblTemp
        '
        Me.lblTemp.AutoSize = True
        Me.lblTemp.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTemp.ForeColor = System.Drawing.Color.Maroon
        Me.lblTemp.Location = New System.Drawing.Point(28, 21)
        Me.lblTemp.Name = "lblTemp"
        Me.lblTemp.Size = New System.Drawing.Size(146, 13)
        Me.lblTemp.TabIndex = 3
        Me.lblTemp.Text = "Select your Template"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'cmdBrowse
        '
        Me.cmdBrowse.BackColor = System.Drawing.Color.Lavender
        Me.cmdBrowse.Font = New System.Drawing.Font("Times New Roman", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBrowse.ForeColor = System.Drawing.Color.Navy
        Me.cmdBrowse.Location = New System.Drawing.Point(509, 38)
        Me.cmdBrowse.Name = "cmdBrowse"
        Me.cmdBrowse.Size = New System.Drawing.Size(70, 29)
        Me.cmdBrowse.TabIndex = 9
        Me.cmdBrowse.Text = "Browse"
        Me.cmdBrowse.UseVisualStyleBackColor = False
        '
        'txtFileName
        '
        Me.txtFileName.BackColor = System.Drawing.Color.White
        Me.txtFileName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFileName.Location = New System.Drawing.Point(8, 40)
        Me.txtFileName.Name = "txtFileName"
        Me.txtFileName.Size = New System.Drawing.Size(495, 21)
        Me.txtFileName.TabIndex = 10
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(8, 67)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(571, 18)
        Me.ProgressBar1.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.ProgressBar1.TabIndex = 137
        '
        'lblSheet
        '
        Me.lblSheet.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSheet.ForeColor = System.Drawing.Color.Maroon
        Me.lblSheet.Location = New System.Drawing.Point(6, 21)
        Me.lblSheet.Name = "lblSheet"
        Me.lblSheet.Size = New System.Drawing.Size(473, 16)
        Me.lblSheet.TabIndex = 81
        Me.lblSheet.Text = "Your Excel Sheet Name Should be ""Sheet1"""
        '
        'lblPercent
        '
        Me.lblPercent.AutoSize = True
        Me.lblPercent.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPercent.ForeColor = System.Drawing.Color.Maroon
        Me.lblPercent.Location = New System.Drawing.Point(585, 72)
        Me.lblPercent.Name = "lblPercent"
        Me.lblPercent.Size = New System.Drawing.Size(40, 13)
        Me.lblPercent.TabIndex = 138
        Me.lblPercent.Text = "Perce"
        '
        'cmdImport
        '
        Me.cmdImport.BackColor = System.Drawing.Color.Lavender
        Me.cmdImport.Font = New System.Drawing.Font("Times New Roman", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdImport.ForeColor = System.Drawing.Color.Navy
        Me.cmdImport.Location = New System.Drawing.Point(585, 36)
        Me.cmdImport.Name = "cmdImport"
        Me.cmdImport.Size = New System.Drawing.Size(70, 29)
        Me.cmdImport.TabIndex = 82
        Me.cmdImport.Text = "Import"
        Me.cmdImport.UseVisualStyleBackColor = False
        '
        'lblP
        '
        Me.lblP.AutoSize = True
        Me.lblP.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblP.ForeColor = System.Drawing.Color.Maroon
        Me.lblP.Location = New System.Drawing.Point(609, 72)
        Me.lblP.Name = "lblP"
        Me.lblP.Size = New System.Drawing.Size(16, 13)
        Me.lblP.TabIndex = 139
        Me.lblP.Text = "%"
        '
        'GB5
        '
        Me.GB5.BackColor = System.Drawing.Color.Transparent
        Me.GB5.Controls.Add(Me.lblImport)
        Me.GB5.Controls.Add(Me.lblImportCnt)
        Me.GB5.Controls.Add(Me.LinkLabel1)
        Me.GB5.Controls.Add(Me.lblP)
        Me.GB5.Controls.Add(Me.cmdImport)
        Me.GB5.Controls.Add(Me.lblPercent)
        Me.GB5.Controls.Add(Me.lblSheet)
        Me.GB5.Controls.Add(Me.ProgressBar1)
        Me.GB5.Controls.Add(Me.txtFileName)
        Me.GB5.Controls.Add(Me.cmdBrowse)
        Me.GB5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GB5.Location = New System.Drawing.Point(337, 50)
        Me.GB5.Name = "GB5"
        Me.GB5.Size = New System.Drawing.Size(685, 106)
        Me.GB5.TabIndex = 136
        Me.GB5.TabStop = False
        Me.GB5.Text = "Browse for your Excel Sheet"
        '
        'lblImport
        '
        Me.lblImport.AutoSize = True
        Me.lblImport.BackColor = System.Drawing.Color.Transparent
        Me.lblImport.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblImport.ForeColor = System.Drawing.Color.Red
        Me.lblImport.Location = New System.Drawing.Point(29, 88)
        Me.lblImport.Name = "lblImport"
        Me.lblImport.Size = New System.Drawing.Size(194, 14)
        Me.lblImport.TabIndex = 142
        Me.lblImport.Text = " Record(s) has been imported"
        '
        'lblImportCnt
        '
        Me.lblImportCnt.AutoSize = True
        Me.lblImportCnt.BackColor = System.Drawing.Color.Transparent
        Me.lblImportCnt.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblImportCnt.ForeColor = System.Drawing.Color.Red
        Me.lblImportCnt.Location = New System.Drawing.Point(6, 88)
        Me.lblImportCnt.Name = "lblImportCnt"
        Me.lblImportCnt.Size = New System.Drawing.Size(29, 14)
        Me.lblImportCnt.TabIndex = 141
        Me.lblImportCnt.Text = "Cnt"
        '
        'LinkLabel1
        '
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel1.LinkColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LinkLabel1.Location = New System.Drawing.Point(469, 18)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(186, 13)
        Me.LinkLabel1.TabIndex = 140
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "Click Here for Excel Format"
        '
        'lblTempMsg
        '
        Me.lblTempMsg.AutoSize = True
        Me.lblTempMsg.BackColor = System.Drawing.Color.Transparent
        Me.lblTempMsg.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTempMsg.ForeColor = System.Drawing.Color.Navy
        Me.lblTempMsg.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.lblTempMsg.Location = New System.Drawing.Point(23, 195)
        Me.lblTempMsg.Name = "lblTempMsg"
        Me.lblTempMsg.Size = New System.Drawing.Size(128, 13)
        Me.lblTempMsg.TabIndex = 145
        Me.lblTempMsg.Text = "Template Message"
        '
        'lblExMsg
        '
        Me.lblExMsg.AutoSize = True
        Me.lblExMsg.BackColor = System.Drawing.Color.Transparent
        Me.lblExMsg.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblExMsg.ForeColor = System.Drawing.Color.Navy
        Me.lblExMsg.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.lblExMsg.Location = New System.Drawing.Point(23, 277)
        Me.lblExMsg.Name = "lblExMsg"
        Me.lblExMsg.Size = New System.Drawing.Size(123, 13)
        Me.lblExMsg.TabIndex = 146
        Me.lblExMsg.Text = "Example Message"
        '
        'cmdSend
        '
        Me.cmdSend.BackColor = System.Drawing.Color.Lavender
        Me.cmdSend.Font = New System.Drawing.Font("Times New Roman", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSend.ForeColor = System.Drawing.Color.Navy
        Me.cmdSend.Location = New System.Drawing.Point(643, 159)
        Me.cmdSend.Name = "cmdSend"
        Me.cmdSend.Size = New System.Drawing.Size(70, 25)
        Me.cmdSend.TabIndex = 147
        Me.cmdSend.Text = "Send"
        Me.cmdSend.UseVisualStyleBackColor = False
        '
        'lblMaxRecCnt
        '
        Me.lblMaxRecCnt.AutoSize = True
        Me.lblMaxRecCnt.BackColor = System.Drawing.Color.Transparent
        Me.lblMaxRecCnt.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMaxRecCnt.ForeColor = System.Drawing.Color.Teal
        Me.lblMaxRecCnt.Location = New System.Drawing.Point(450, 33)
        Me.lblMaxRecCnt.Name = "lblMaxRecCnt"
        Me.lblMaxRecCnt.Size = New System.Drawing.Size(295, 14)
        Me.lblMaxRecCnt.TabIndex = 148
        Me.lblMaxRecCnt.Text = "Maximum Number of Record to be Imported"
        '
        'SendWhatsApp
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1028, 746)
        Me.Controls.Add(Me.lblMaxRecCnt)
        Me.Controls.Add(Me.cmdSend)
        Me.Controls.Add(Me.lblExMsg)
        Me.Controls.Add(Me.lblTempMsg)
        Me.Controls.Add(Me.GB5)
        Me.Controls.Add(Me.GB2)
        Me.Controls.Add(Me.Label85)
        Me.Name = "SendWhatsApp"
        Me.Text = "WhatsApp"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.GB2.ResumeLayout(False)
        Me.GB2.PerformLayout()
        Me.GB5.ResumeLayout(False)
        Me.GB5.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label85 As System.Windows.Forms.Label
    Friend WithEvents GB2 As System.Windows.Forms.GroupBox
    Friend WithEvents cmbTemp As System.Windows.Forms.ComboBox
    Friend WithEvents lblTemp As System.Windows.Forms.Label
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents cmdBrowse As System.Windows.Forms.Button
    Friend WithEvents txtFileName As System.Windows.Forms.TextBox
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents lblSheet As System.Windows.Forms.Label
    Friend WithEvents lblPercent As System.Windows.Forms.Label
    Friend WithEvents cmdImport As System.Windows.Forms.Button
    Friend WithEvents lblP As System.Windows.Forms.Label
    Friend WithEvents GB5 As System.Windows.Forms.GroupBox
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents lblImport As System.Windows.Forms.Label
    Friend WithEvents lblImportCnt As System.Windows.Forms.Label
    Friend WithEvents lblTempMsg As System.Windows.Forms.Label
    Friend WithEvents lblExMsg As System.Windows.Forms.Label
    Friend WithEvents cmdSend As System.Windows.Forms.Button
    Friend WithEvents lblMaxRecCnt As System.Windows.Forms.Label
End Class
