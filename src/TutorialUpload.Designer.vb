<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TutorialUpload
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TutorialUpload))
        Me.lblUpload = New System.Windows.Forms.Label()
        Me.cmbModule = New System.Windows.Forms.ComboBox()
        Me.lblModule = New System.Windows.Forms.Label()
        Me.lblTopic = New System.Windows.Forms.Label()
        Me.txtTopic = New System.Windows.Forms.TextBox()
        Me.txtKeyword = New System.Windows.Forms.TextBox()
        Me.lblKeyword = New System.Windows.Forms.Label()
        Me.txtYTL = New System.Windows.Forms.TextBox()
        Me.lblYTL = New System.Windows.Forms.Label()
        Me.cmdBrowse = New System.Windows.Forms.Button()
        Me.txtFile = New System.Windows.Forms.TextBox()
        Me.lblPdf = New System.Windows.Forms.Label()
        Me.cmdUpload = New System.Windows.Forms.Button()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.txtVideoFile = New System.Windows.Forms.TextBox()
        Me.lblVideo = New System.Windows.Forms.Label()
        Me.VideoBrowse = New System.Windows.Forms.Button()
        Me.OpenFileDialog2 = New System.Windows.Forms.OpenFileDialog()
        Me.lblNote = New System.Windows.Forms.Label()
        Me.lblAst = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.PB1 = New System.Windows.Forms.PictureBox()
        CType(Me.PB1, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.lblUpload.Size = New System.Drawing.Size(737, 60)
        Me.lblUpload.TabIndex = 3
        Me.lblUpload.Text = "T U T O R I A L   U P L O A D"
        Me.lblUpload.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmbModule
        '
        Me.cmbModule.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbModule.ForeColor = System.Drawing.Color.MediumBlue
        Me.cmbModule.FormattingEnabled = True
        Me.cmbModule.Location = New System.Drawing.Point(145, 63)
        Me.cmbModule.Name = "cmbModule"
        Me.cmbModule.Size = New System.Drawing.Size(586, 23)
        Me.cmbModule.TabIndex = 1
        '
        'lblModule
        '
        Me.lblModule.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblModule.ForeColor = System.Drawing.Color.Blue
        Me.lblModule.Location = New System.Drawing.Point(12, 67)
        Me.lblModule.Name = "lblModule"
        Me.lblModule.Size = New System.Drawing.Size(114, 19)
        Me.lblModule.TabIndex = 89
        Me.lblModule.Text = "Select your Module"
        Me.lblModule.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTopic
        '
        Me.lblTopic.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTopic.ForeColor = System.Drawing.Color.Blue
        Me.lblTopic.Location = New System.Drawing.Point(12, 89)
        Me.lblTopic.Name = "lblTopic"
        Me.lblTopic.Size = New System.Drawing.Size(114, 19)
        Me.lblTopic.TabIndex = 91
        Me.lblTopic.Text = "Enter Your Topic"
        Me.lblTopic.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtTopic
        '
        Me.txtTopic.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtTopic.Location = New System.Drawing.Point(145, 87)
        Me.txtTopic.Name = "txtTopic"
        Me.txtTopic.Size = New System.Drawing.Size(586, 20)
        Me.txtTopic.TabIndex = 2
        '
        'txtKeyword
        '
        Me.txtKeyword.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtKeyword.Location = New System.Drawing.Point(145, 108)
        Me.txtKeyword.Name = "txtKeyword"
        Me.txtKeyword.Size = New System.Drawing.Size(586, 20)
        Me.txtKeyword.TabIndex = 3
        '
        'lblKeyword
        '
        Me.lblKeyword.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblKeyword.ForeColor = System.Drawing.Color.Blue
        Me.lblKeyword.Location = New System.Drawing.Point(-3, 110)
        Me.lblKeyword.Name = "lblKeyword"
        Me.lblKeyword.Size = New System.Drawing.Size(129, 19)
        Me.lblKeyword.TabIndex = 93
        Me.lblKeyword.Text = "Enter Your Keywords"
        Me.lblKeyword.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtYTL
        '
        Me.txtYTL.Location = New System.Drawing.Point(145, 129)
        Me.txtYTL.Name = "txtYTL"
        Me.txtYTL.Size = New System.Drawing.Size(586, 20)
        Me.txtYTL.TabIndex = 4
        '
        'lblYTL
        '
        Me.lblYTL.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblYTL.ForeColor = System.Drawing.Color.Blue
        Me.lblYTL.Location = New System.Drawing.Point(-8, 128)
        Me.lblYTL.Name = "lblYTL"
        Me.lblYTL.Size = New System.Drawing.Size(137, 20)
        Me.lblYTL.TabIndex = 95
        Me.lblYTL.Text = "Enter You Tube Link"
        Me.lblYTL.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmdBrowse
        '
        Me.cmdBrowse.BackColor = System.Drawing.Color.White
        Me.cmdBrowse.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdBrowse.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBrowse.ForeColor = System.Drawing.Color.Navy
        Me.cmdBrowse.Location = New System.Drawing.Point(614, 171)
        Me.cmdBrowse.Name = "cmdBrowse"
        Me.cmdBrowse.Size = New System.Drawing.Size(117, 22)
        Me.cmdBrowse.TabIndex = 117
        Me.cmdBrowse.Text = "&Browse for PDF"
        Me.cmdBrowse.UseVisualStyleBackColor = False
        '
        'txtFile
        '
        Me.txtFile.BackColor = System.Drawing.Color.White
        Me.txtFile.Enabled = False
        Me.txtFile.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFile.Location = New System.Drawing.Point(145, 171)
        Me.txtFile.Name = "txtFile"
        Me.txtFile.Size = New System.Drawing.Size(463, 21)
        Me.txtFile.TabIndex = 5
        '
        'lblPdf
        '
        Me.lblPdf.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPdf.ForeColor = System.Drawing.Color.Blue
        Me.lblPdf.Location = New System.Drawing.Point(12, 170)
        Me.lblPdf.Name = "lblPdf"
        Me.lblPdf.Size = New System.Drawing.Size(114, 19)
        Me.lblPdf.TabIndex = 118
        Me.lblPdf.Text = "Select your PDF file"
        Me.lblPdf.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmdUpload
        '
        Me.cmdUpload.BackColor = System.Drawing.Color.White
        Me.cmdUpload.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdUpload.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdUpload.ForeColor = System.Drawing.Color.Navy
        Me.cmdUpload.Location = New System.Drawing.Point(371, 224)
        Me.cmdUpload.Name = "cmdUpload"
        Me.cmdUpload.Size = New System.Drawing.Size(74, 27)
        Me.cmdUpload.TabIndex = 6
        Me.cmdUpload.Text = "&Upload"
        Me.cmdUpload.UseVisualStyleBackColor = False
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'txtVideoFile
        '
        Me.txtVideoFile.BackColor = System.Drawing.Color.White
        Me.txtVideoFile.Enabled = False
        Me.txtVideoFile.Location = New System.Drawing.Point(145, 150)
        Me.txtVideoFile.Name = "txtVideoFile"
        Me.txtVideoFile.Size = New System.Drawing.Size(463, 20)
        Me.txtVideoFile.TabIndex = 119
        '
        'lblVideo
        '
        Me.lblVideo.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVideo.ForeColor = System.Drawing.Color.Blue
        Me.lblVideo.Location = New System.Drawing.Point(2, 149)
        Me.lblVideo.Name = "lblVideo"
        Me.lblVideo.Size = New System.Drawing.Size(127, 21)
        Me.lblVideo.TabIndex = 120
        Me.lblVideo.Text = "Select Your Video File"
        Me.lblVideo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'VideoBrowse
        '
        Me.VideoBrowse.BackColor = System.Drawing.Color.White
        Me.VideoBrowse.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.VideoBrowse.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VideoBrowse.ForeColor = System.Drawing.Color.Navy
        Me.VideoBrowse.Location = New System.Drawing.Point(614, 150)
        Me.VideoBrowse.Name = "VideoBrowse"
        Me.VideoBrowse.Size = New System.Drawing.Size(117, 22)
        Me.VideoBrowse.TabIndex = 121
        Me.VideoBrowse.Text = "&Browse For Video"
        Me.VideoBrowse.UseVisualStyleBackColor = False
        '
        'OpenFileDialog2
        '
        Me.OpenFileDialog2.FileName = "OpenFileDialog2"
        '
        'lblNote
        '
        Me.lblNote.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNote.ForeColor = System.Drawing.Color.Maroon
        Me.lblNote.Location = New System.Drawing.Point(129, 202)
        Me.lblNote.Name = "lblNote"
        Me.lblNote.Size = New System.Drawing.Size(602, 19)
        Me.lblNote.TabIndex = 122
        Me.lblNote.Text = "Please keep both Video and PDF files to be uploaded  into a same folder (If you w" & _
    "ant to upload both Video and PDF files)."
        '
        'lblAst
        '
        Me.lblAst.AutoSize = True
        Me.lblAst.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAst.ForeColor = System.Drawing.Color.Red
        Me.lblAst.Location = New System.Drawing.Point(126, 68)
        Me.lblAst.Name = "lblAst"
        Me.lblAst.Size = New System.Drawing.Size(13, 15)
        Me.lblAst.TabIndex = 123
        Me.lblAst.Text = "*"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Red
        Me.Label1.Location = New System.Drawing.Point(126, 90)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(13, 15)
        Me.Label1.TabIndex = 124
        Me.Label1.Text = "*"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Red
        Me.Label2.Location = New System.Drawing.Point(126, 111)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(13, 15)
        Me.Label2.TabIndex = 125
        Me.Label2.Text = "*"
        '
        'PB1
        '
        Me.PB1.Image = CType(resources.GetObject("PB1.Image"), System.Drawing.Image)
        Me.PB1.Location = New System.Drawing.Point(340, 63)
        Me.PB1.Name = "PB1"
        Me.PB1.Size = New System.Drawing.Size(105, 109)
        Me.PB1.TabIndex = 127
        Me.PB1.TabStop = False
        '
        'TutorialUpload
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(737, 258)
        Me.Controls.Add(Me.PB1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblAst)
        Me.Controls.Add(Me.lblNote)
        Me.Controls.Add(Me.VideoBrowse)
        Me.Controls.Add(Me.txtVideoFile)
        Me.Controls.Add(Me.lblVideo)
        Me.Controls.Add(Me.cmdUpload)
        Me.Controls.Add(Me.lblPdf)
        Me.Controls.Add(Me.cmdBrowse)
        Me.Controls.Add(Me.txtFile)
        Me.Controls.Add(Me.txtYTL)
        Me.Controls.Add(Me.lblYTL)
        Me.Controls.Add(Me.txtKeyword)
        Me.Controls.Add(Me.lblKeyword)
        Me.Controls.Add(Me.txtTopic)
        Me.Controls.Add(Me.lblTopic)
        Me.Controls.Add(Me.cmbModule)
        Me.Controls.Add(Me.lblModule)
        Me.Controls.Add(Me.lblUpload)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "TutorialUpload"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "TutorialUpload"
        CType(Me.PB1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblUpload As System.Windows.Forms.Label
    Friend WithEvents cmbModule As System.Windows.Forms.ComboBox
    Friend WithEvents lblModule As System.Windows.Forms.Label
    Friend WithEvents lblTopic As System.Windows.Forms.Label
    Friend WithEvents txtTopic As System.Windows.Forms.TextBox
    Friend WithEvents txtKeyword As System.Windows.Forms.TextBox
    Friend WithEvents lblKeyword As System.Windows.Forms.Label
    Friend WithEvents txtYTL As System.Windows.Forms.TextBox
    Friend WithEvents lblYTL As System.Windows.Forms.Label
    Friend WithEvents cmdBrowse As System.Windows.Forms.Button
    Friend WithEvents txtFile As System.Windows.Forms.TextBox
    Friend WithEvents lblPdf As System.Windows.Forms.Label
    Friend WithEvents cmdUpload As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents txtVideoFile As System.Windows.Forms.TextBox
    Friend WithEvents lblVideo As System.Windows.Forms.Label
    Friend WithEvents VideoBrowse As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog2 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents lblNote As System.Windows.Forms.Label
    Friend WithEvents lblAst As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents PB1 As System.Windows.Forms.PictureBox
End Class
