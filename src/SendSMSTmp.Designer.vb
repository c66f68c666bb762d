Partial Class SendSMSTmp
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label85 = New System.Windows.Forms.Label()
        Me.GB2 = New System.Windows.Forms.GroupBox()
        Me.txtSearch = New System.Windows.Forms.TextBox()
        Me.lblPreTemp = New System.Windows.Forms.Label()
        Me.optTempConst = New System.Windows.Forms.RadioButton()
        Me.cmbTemp = New System.Windows.Forms.ComboBox()
        Me.lblTemp = New System.Windows.Forms.Label()
        Me.optText = New System.Windows.Forms.RadioButton()
        Me.optExcel = New System.Windows.Forms.RadioButton()
        Me.optTemp = New System.Windows.Forms.RadioButton()
        Me.GB3 = New System.Windows.Forms.GroupBox()
        Me.optENoS = New System.Windows.Forms.RadioButton()
        Me.optRNoS = New System.Windows.Forms.RadioButton()
        Me.optMob = New System.Windows.Forms.RadioButton()
        Me.optENo = New System.Windows.Forms.RadioButton()
        Me.optRNo = New System.Windows.Forms.RadioButton()
        Me.GB4 = New System.Windows.Forms.GroupBox()
        Me.txtMsg = New System.Windows.Forms.TextBox()
        Me.lblCount = New System.Windows.Forms.Label()
        Me.lblCnt = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.cmdSendSMS = New System.Windows.Forms.Button()
        Me.GB6 = New System.Windows.Forms.GroupBox()
        Me.chkMM = New System.Windows.Forms.CheckBox()
        Me.chkFM = New System.Windows.Forms.CheckBox()
        Me.chkCM = New System.Windows.Forms.CheckBox()
        Me.GB8 = New System.Windows.Forms.GroupBox()
        Me.chkBCAll = New System.Windows.Forms.CheckBox()
        Me.cmdSubmit = New System.Windows.Forms.Button()
        Me.lstBC = New System.Windows.Forms.CheckedListBox()
        Me.cmbSC = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lblSC = New System.Windows.Forms.Label()
        Me.lblCP = New System.Windows.Forms.Label()
        Me.lblYr = New System.Windows.Forms.Label()
        Me.cmbStCen = New System.Windows.Forms.ComboBox()
        Me.GB7 = New System.Windows.Forms.GroupBox()
        Me.txtYrs = New System.Windows.Forms.TextBox()
        Me.cmdSubmitYrs = New System.Windows.Forms.Button()
        Me.cmbCPgm = New System.Windows.Forms.ComboBox()
        Me.lblOR = New System.Windows.Forms.Label()
        Me.GB9 = New System.Windows.Forms.GroupBox()
        Me.chkPCAll = New System.Windows.Forms.CheckBox()
        Me.chkTCAll = New System.Windows.Forms.CheckBox()
        Me.chkTDAll = New System.Windows.Forms.CheckBox()
        Me.cmdProceedPC = New System.Windows.Forms.Button()
        Me.cmdProceedToTC = New System.Windows.Forms.Button()
        Me.lblPC = New System.Windows.Forms.Label()
        Me.lblTC = New System.Windows.Forms.Label()
        Me.chkPC = New System.Windows.Forms.CheckedListBox()
        Me.chkTC = New System.Windows.Forms.CheckedListBox()
        Me.cmdProceed = New System.Windows.Forms.Button()
        Me.chkTD = New System.Windows.Forms.CheckedListBox()
        Me.lblTD = New System.Windows.Forms.Label()
        Me.cmdBrowse = New System.Windows.Forms.Button()
        Me.txtFileName = New System.Windows.Forms.TextBox()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.lblSheet = New System.Windows.Forms.Label()
        Me.lblPercent = New System.Windows.Forms.Label()
        Me.cmdImport = New System.Windows.Forms.Button()
        Me.lblP = New System.Windows.Forms.Label()
        Me.GB5 = New System.Windows.Forms.GroupBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblImport = New System.Windows.Forms.Label()
        Me.lblImportCnt = New System.Windows.Forms.Label()
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.ProgressBar2 = New System.Windows.Forms.ProgressBar()
        Me.lblTempMsg = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.tcr = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.tuser = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.tcentre = New System.Windows.Forms.TextBox()
        Me.GB1 = New System.Windows.Forms.GroupBox()
        Me.txtCC = New System.Windows.Forms.TextBox()
        Me.lblCC = New System.Windows.Forms.Label()
        Me.GB10 = New System.Windows.Forms.GroupBox()
        Me.cmbC10 = New System.Windows.Forms.ComboBox()
        Me.lblC10 = New System.Windows.Forms.Label()
        Me.cmbC9 = New System.Windows.Forms.ComboBox()
        Me.lblC9 = New System.Windows.Forms.Label()
        Me.cmbC8 = New System.Windows.Forms.ComboBox()
        Me.lblC8 = New System.Windows.Forms.Label()
        Me.cmbC7 = New System.Windows.Forms.ComboBox()
        Me.lblC7 = New System.Windows.Forms.Label()
        Me.cmbC6 = New System.Windows.Forms.ComboBox()
        Me.lblC6 = New System.Windows.Forms.Label()
        Me.cmbC5 = New System.Windows.Forms.ComboBox()
        Me.lblC5 = New System.Windows.Forms.Label()
        Me.cmbC4 = New System.Windows.Forms.ComboBox()
        Me.lblC4 = New System.Windows.Forms.Label()
        Me.cmbC3 = New System.Windows.Forms.ComboBox()
        Me.lblC3 = New System.Windows.Forms.Label()
        Me.cmbC2 = New System.Windows.Forms.ComboBox()
        Me.lblC2 = New System.Windows.Forms.Label()
        Me.cmbC1 = New System.Windows.Forms.ComboBox()
        Me.lblC1 = New System.Windows.Forms.Label()
        Me.GB2.SuspendLayout()
        Me.GB3.SuspendLayout()
        Me.GB4.SuspendLayout()
        Me.GB6.SuspendLayout()
        Me.GB8.SuspendLayout()
        Me.GB7.SuspendLayout()
        Me.GB9.SuspendLayout()
        Me.GB5.SuspendLayout()
        Me.GB1.SuspendLayout()
        Me.GB10.SuspendLayout()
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
        Me.Label85.Text = "S E N D    S M S"
        Me.Label85.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GB2
        '
        Me.GB2.BackColor = System.Drawing.Color.Transparent
        Me.GB2.Controls.Add(Me.txtSearch)
        Me.GB2.Controls.Add(Me.lblPreTemp)
        Me.GB2.Controls.Add(Me.optTempConst)
        Me.GB2.Controls.Add(Me.cmbTemp)
        Me.GB2.Controls.Add(Me.lblTemp)
        Me.GB2.Controls.Add(Me.optText)
        Me.GB2.Controls.Add(Me.optExcel)
        Me.GB2.Controls.Add(Me.optTemp)
        Me.GB2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GB2.Location = New System.Drawing.Point(5, 50)
        Me.GB2.Name = "GB2"
        Me.GB2.Size = New System.Drawing.Size(276, 176)
        Me.GB2.TabIndex = 133
        Me.GB2.TabStop = False
        Me.GB2.Text = "Type Of Message"
        '
        'txtSearch
        '
        Me.txtSearch.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.txtSearch.Location = New System.Drawing.Point(7, 119)
        Me.txtSearch.Name = "txtSearch"
        Me.txtSearch.Size = New System.Drawing.Size(263, 22)
        Me.txtSearch.TabIndex = 139
        Me.txtSearch.Text = "Search For"
        '
        'lblPreTemp
        '
        Me.lblPreTemp.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPreTemp.ForeColor = System.Drawing.Color.Blue
        Me.lblPreTemp.Location = New System.Drawing.Point(7, 18)
        Me.lblPreTemp.Name = "lblPreTemp"
        Me.lblPreTemp.Size = New System.Drawing.Size(201, 17)
        Me.lblPreTemp.TabIndex = 138
        Me.lblPreTemp.Text = " Pre-defined Templates"
        '
        'optTempConst
        '
        Me.optTempConst.AutoSize = True
        Me.optTempConst.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optTempConst.ForeColor = System.Drawing.Color.Navy
        Me.optTempConst.Location = New System.Drawing.Point(137, 39)
        Me.optTempConst.Name = "optTempConst"
        Me.optTempConst.Size = New System.Drawing.Size(81, 17)
        Me.optTempConst.TabIndex = 137
        Me.optTempConst.TabStop = True
        Me.optTempConst.Text = "Constants"
        Me.optTempConst.UseVisualStyleBackColor = True
        Me.optTempConst.Visible = False
        '
        'cmbTemp
        '
        Me.cmbTemp.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTemp.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbTemp.FormattingEnabled = True
        Me.cmbTemp.Location = New System.Drawing.Point(6, 142)
        Me.cmbTemp.MaxDropDownItems = 15
        Me.cmbTemp.Name = "cmbTemp"
        Me.cmbTemp.Size = New System.Drawing.Size(270, 21)
        Me.cmbTemp.TabIndex = 140
        '
        'lblTemp
        '
        Me.lblTemp.AutoSize = True
        Me.lblTemp.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTemp.ForeColor = System.Drawing.Color.Maroon
        Me.lblTemp.Location = New System.Drawing.Point(7, 105)
        Me.lblTemp.Name = "lblTemp"
        Me.lblTemp.Size = New System.Drawing.Size(187, 13)
        Me.lblTemp.TabIndex = 3
        Me.lblTemp.Text = "Select your Template Name"
        '
        'optText
        '
        Me.optText.AutoSize = True
        Me.optText.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optText.ForeColor = System.Drawing.Color.Blue
        Me.optText.Location = New System.Drawing.Point(7, 85)
        Me.optText.Name = "optText"
        Me.optText.Size = New System.Drawing.Size(104, 17)
        Me.optText.TabIndex = 2
        Me.optText.TabStop = True
        Me.optText.Text = "Text Message"
        Me.optText.UseVisualStyleBackColor = True
        Me.optText.Visible = False
        '
        'optExcel
        '
        Me.optExcel.AutoSize = True
        Me.optExcel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optExcel.ForeColor = System.Drawing.Color.Blue
        Me.optExcel.Location = New System.Drawing.Point(7, 62)
        Me.optExcel.Name = "optExcel"
        Me.optExcel.Size = New System.Drawing.Size(165, 17)
        Me.optExcel.TabIndex = 1
        Me.optExcel.TabStop = True
        Me.optExcel.Text = "Message From Excel File"
        Me.optExcel.UseVisualStyleBackColor = True
        Me.optExcel.Visible = False
        '
        'optTemp
        '
        Me.optTemp.AutoSize = True
        Me.optTemp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optTemp.ForeColor = System.Drawing.Color.MidnightBlue
        Me.optTemp.Location = New System.Drawing.Point(54, 39)
        Me.optTemp.Name = "optTemp"
        Me.optTemp.Size = New System.Drawing.Size(77, 17)
        Me.optTemp.TabIndex = 0
        Me.optTemp.TabStop = True
        Me.optTemp.Text = "Variables"
        Me.optTemp.UseVisualStyleBackColor = True
        '
        'GB3
        '
        Me.GB3.BackColor = System.Drawing.Color.Transparent
        Me.GB3.Controls.Add(Me.optENoS)
        Me.GB3.Controls.Add(Me.optRNoS)
        Me.GB3.Controls.Add(Me.optMob)
        Me.GB3.Controls.Add(Me.optENo)
        Me.GB3.Controls.Add(Me.optRNo)
        Me.GB3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GB3.Location = New System.Drawing.Point(281, 50)
        Me.GB3.Name = "GB3"
        Me.GB3.Size = New System.Drawing.Size(250, 176)
        Me.GB3.TabIndex = 134
        Me.GB3.TabStop = False
        Me.GB3.Text = "Link To"
        '
        'optENoS
        '
        Me.optENoS.AutoSize = True
        Me.optENoS.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optENoS.ForeColor = System.Drawing.Color.Blue
        Me.optENoS.Location = New System.Drawing.Point(6, 122)
        Me.optENoS.Name = "optENoS"
        Me.optENoS.Size = New System.Drawing.Size(195, 19)
        Me.optENoS.TabIndex = 4
        Me.optENoS.TabStop = True
        Me.optENoS.Text = "Enrolment Number Search"
        Me.optENoS.UseVisualStyleBackColor = True
        '
        'optRNoS
        '
        Me.optRNoS.AutoSize = True
        Me.optRNoS.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optRNoS.ForeColor = System.Drawing.Color.Blue
        Me.optRNoS.Location = New System.Drawing.Point(6, 97)
        Me.optRNoS.Name = "optRNoS"
        Me.optRNoS.Size = New System.Drawing.Size(207, 19)
        Me.optRNoS.TabIndex = 3
        Me.optRNoS.TabStop = True
        Me.optRNoS.Text = "Registration Number Search"
        Me.optRNoS.UseVisualStyleBackColor = True
        '
        'optMob
        '
        Me.optMob.AutoSize = True
        Me.optMob.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optMob.ForeColor = System.Drawing.Color.Blue
        Me.optMob.Location = New System.Drawing.Point(6, 73)
        Me.optMob.Name = "optMob"
        Me.optMob.Size = New System.Drawing.Size(214, 19)
        Me.optMob.TabIndex = 2
        Me.optMob.TabStop = True
        Me.optMob.Text = "Mobile Numbers in Excel File"
        Me.optMob.UseVisualStyleBackColor = True
        '
        'optENo
        '
        Me.optENo.AutoSize = True
        Me.optENo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optENo.ForeColor = System.Drawing.Color.Blue
        Me.optENo.Location = New System.Drawing.Point(6, 48)
        Me.optENo.Name = "optENo"
        Me.optENo.Size = New System.Drawing.Size(236, 19)
        Me.optENo.TabIndex = 1
        Me.optENo.TabStop = True
        Me.optENo.Text = "Enrolment Numbers in Excel File"
        Me.optENo.UseVisualStyleBackColor = True
        '
        'optRNo
        '
        Me.optRNo.AutoSize = True
        Me.optRNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optRNo.ForeColor = System.Drawing.Color.Blue
        Me.optRNo.Location = New System.Drawing.Point(6, 23)
        Me.optRNo.Name = "optRNo"
        Me.optRNo.Size = New System.Drawing.Size(248, 19)
        Me.optRNo.TabIndex = 0
        Me.optRNo.TabStop = True
        Me.optRNo.Text = "Registration Numbers in Excel File"
        Me.optRNo.UseVisualStyleBackColor = True
        '
        'GB4
        '
        Me.GB4.BackColor = System.Drawing.Color.Transparent
        Me.GB4.Controls.Add(Me.txtMsg)
        Me.GB4.Controls.Add(Me.lblCount)
        Me.GB4.Controls.Add(Me.lblCnt)
        Me.GB4.Controls.Add(Me.Label3)
        Me.GB4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GB4.Location = New System.Drawing.Point(5, 232)
        Me.GB4.Name = "GB4"
        Me.GB4.Size = New System.Drawing.Size(1017, 73)
        Me.GB4.TabIndex = 135
        Me.GB4.TabStop = False
        Me.GB4.Text = "Your Message"
        '
        'txtMsg
        '
        Me.txtMsg.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMsg.ForeColor = System.Drawing.Color.Navy
        Me.txtMsg.Location = New System.Drawing.Point(10, 32)
        Me.txtMsg.Multiline = True
        Me.txtMsg.Name = "txtMsg"
        Me.txtMsg.Size = New System.Drawing.Size(784, 35)
        Me.txtMsg.TabIndex = 79
        '
        'lblCount
        '
        Me.lblCount.AutoSize = True
        Me.lblCount.BackColor = System.Drawing.Color.Transparent
        Me.lblCount.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCount.ForeColor = System.Drawing.Color.Red
        Me.lblCount.Location = New System.Drawing.Point(800, 32)
        Me.lblCount.Name = "lblCount"
        Me.lblCount.Size = New System.Drawing.Size(210, 13)
        Me.lblCount.TabIndex = 78
        Me.lblCount.Text = "Total Number of characters entered"
        '
        'lblCnt
        '
        Me.lblCnt.AutoSize = True
        Me.lblCnt.BackColor = System.Drawing.Color.Transparent
        Me.lblCnt.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCnt.ForeColor = System.Drawing.Color.Red
        Me.lblCnt.Location = New System.Drawing.Point(890, 54)
        Me.lblCnt.Name = "lblCnt"
        Me.lblCnt.Size = New System.Drawing.Size(28, 13)
        Me.lblCnt.TabIndex = 77
        Me.lblCnt.Text = "Cnt"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Maroon
        Me.Label3.Location = New System.Drawing.Point(7, 18)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(630, 13)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Type your Message  in the below text box (Should not exceed 160 Characters includi" & _
    "ng space)  "
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'cmdSendSMS
        '
        Me.cmdSendSMS.BackColor = System.Drawing.Color.Lavender
        Me.cmdSendSMS.Font = New System.Drawing.Font("Times New Roman", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSendSMS.ForeColor = System.Drawing.Color.Navy
        Me.cmdSendSMS.Location = New System.Drawing.Point(908, 12)
        Me.cmdSendSMS.Name = "cmdSendSMS"
        Me.cmdSendSMS.Size = New System.Drawing.Size(89, 29)
        Me.cmdSendSMS.TabIndex = 137
        Me.cmdSendSMS.Text = "Send SMS"
        Me.cmdSendSMS.UseVisualStyleBackColor = False
        '
        'GB6
        '
        Me.GB6.BackColor = System.Drawing.Color.Transparent
        Me.GB6.Controls.Add(Me.chkMM)
        Me.GB6.Controls.Add(Me.cmdSendSMS)
        Me.GB6.Controls.Add(Me.chkFM)
        Me.GB6.Controls.Add(Me.chkCM)
        Me.GB6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GB6.Location = New System.Drawing.Point(5, 593)
        Me.GB6.Name = "GB6"
        Me.GB6.Size = New System.Drawing.Size(1011, 46)
        Me.GB6.TabIndex = 138
        Me.GB6.TabStop = False
        Me.GB6.Text = "Mobile Nos Selection"
        '
        'chkMM
        '
        Me.chkMM.AutoSize = True
        Me.chkMM.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkMM.ForeColor = System.Drawing.Color.Blue
        Me.chkMM.Location = New System.Drawing.Point(650, 20)
        Me.chkMM.Name = "chkMM"
        Me.chkMM.Size = New System.Drawing.Size(117, 17)
        Me.chkMM.TabIndex = 141
        Me.chkMM.Text = "Mother Mobile"
        Me.chkMM.UseVisualStyleBackColor = True
        '
        'chkFM
        '
        Me.chkFM.AutoSize = True
        Me.chkFM.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkFM.ForeColor = System.Drawing.Color.Blue
        Me.chkFM.Location = New System.Drawing.Point(447, 20)
        Me.chkFM.Name = "chkFM"
        Me.chkFM.Size = New System.Drawing.Size(115, 17)
        Me.chkFM.TabIndex = 140
        Me.chkFM.Text = "Father Mobile"
        Me.chkFM.UseVisualStyleBackColor = True
        '
        'chkCM
        '
        Me.chkCM.AutoSize = True
        Me.chkCM.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkCM.ForeColor = System.Drawing.Color.Blue
        Me.chkCM.Location = New System.Drawing.Point(227, 20)
        Me.chkCM.Name = "chkCM"
        Me.chkCM.Size = New System.Drawing.Size(137, 17)
        Me.chkCM.TabIndex = 139
        Me.chkCM.Text = "Candidate Mobile"
        Me.chkCM.UseVisualStyleBackColor = True
        '
        'GB8
        '
        Me.GB8.BackColor = System.Drawing.Color.Transparent
        Me.GB8.Controls.Add(Me.chkBCAll)
        Me.GB8.Controls.Add(Me.cmdSubmit)
        Me.GB8.Controls.Add(Me.lstBC)
        Me.GB8.Controls.Add(Me.cmbSC)
        Me.GB8.Controls.Add(Me.Label5)
        Me.GB8.Controls.Add(Me.Label6)
        Me.GB8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GB8.Location = New System.Drawing.Point(294, 311)
        Me.GB8.Name = "GB8"
        Me.GB8.Size = New System.Drawing.Size(237, 208)
        Me.GB8.TabIndex = 140
        Me.GB8.TabStop = False
        Me.GB8.Text = "Enrolment Search"
        '
        'chkBCAll
        '
        Me.chkBCAll.AutoSize = True
        Me.chkBCAll.ForeColor = System.Drawing.Color.Maroon
        Me.chkBCAll.Location = New System.Drawing.Point(9, 183)
        Me.chkBCAll.Name = "chkBCAll"
        Me.chkBCAll.Size = New System.Drawing.Size(42, 19)
        Me.chkBCAll.TabIndex = 149
        Me.chkBCAll.Text = "All"
        Me.chkBCAll.UseVisualStyleBackColor = True
        '
        'cmdSubmit
        '
        Me.cmdSubmit.BackColor = System.Drawing.Color.Lavender
        Me.cmdSubmit.Font = New System.Drawing.Font("Times New Roman", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSubmit.ForeColor = System.Drawing.Color.Navy
        Me.cmdSubmit.Location = New System.Drawing.Point(79, 178)
        Me.cmdSubmit.Name = "cmdSubmit"
        Me.cmdSubmit.Size = New System.Drawing.Size(74, 27)
        Me.cmdSubmit.TabIndex = 141
        Me.cmdSubmit.Text = "Submit"
        Me.cmdSubmit.UseVisualStyleBackColor = False
        '
        'lstBC
        '
        Me.lstBC.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstBC.FormattingEnabled = True
        Me.lstBC.Location = New System.Drawing.Point(0, 68)
        Me.lstBC.MultiColumn = True
        Me.lstBC.Name = "lstBC"
        Me.lstBC.Size = New System.Drawing.Size(237, 109)
        Me.lstBC.TabIndex = 84
        '
        'cmbSC
        '
        Me.cmbSC.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbSC.FormattingEnabled = True
        Me.cmbSC.Location = New System.Drawing.Point(82, 24)
        Me.cmbSC.Name = "cmbSC"
        Me.cmbSC.Size = New System.Drawing.Size(152, 21)
        Me.cmbSC.TabIndex = 83
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(6, 50)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(134, 23)
        Me.Label5.TabIndex = 81
        Me.Label5.Text = "BatchCode Search"
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Blue
        Me.Label6.Location = New System.Drawing.Point(3, 27)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(134, 16)
        Me.Label6.TabIndex = 80
        Me.Label6.Text = "Study Centre"
        '
        'lblSC
        '
        Me.lblSC.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSC.ForeColor = System.Drawing.Color.Blue
        Me.lblSC.Location = New System.Drawing.Point(9, 27)
        Me.lblSC.Name = "lblSC"
        Me.lblSC.Size = New System.Drawing.Size(81, 23)
        Me.lblSC.TabIndex = 80
        Me.lblSC.Text = "Study Centre"
        '
        'lblCP
        '
        Me.lblCP.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCP.ForeColor = System.Drawing.Color.Blue
        Me.lblCP.Location = New System.Drawing.Point(9, 57)
        Me.lblCP.Name = "lblCP"
        Me.lblCP.Size = New System.Drawing.Size(81, 19)
        Me.lblCP.TabIndex = 81
        Me.lblCP.Text = "CProgram"
        '
        'lblYr
        '
        Me.lblYr.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblYr.ForeColor = System.Drawing.Color.Blue
        Me.lblYr.Location = New System.Drawing.Point(6, 85)
        Me.lblYr.Name = "lblYr"
        Me.lblYr.Size = New System.Drawing.Size(92, 18)
        Me.lblYr.TabIndex = 82
        Me.lblYr.Text = "Years (3digits)"
        '
        'cmbStCen
        '
        Me.cmbStCen.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbStCen.FormattingEnabled = True
        Me.cmbStCen.Location = New System.Drawing.Point(96, 27)
        Me.cmbStCen.Name = "cmbStCen"
        Me.cmbStCen.Size = New System.Drawing.Size(150, 21)
        Me.cmbStCen.TabIndex = 83
        '
        'GB7
        '
        Me.GB7.BackColor = System.Drawing.Color.Transparent
        Me.GB7.Controls.Add(Me.txtYrs)
        Me.GB7.Controls.Add(Me.cmdSubmitYrs)
        Me.GB7.Controls.Add(Me.cmbCPgm)
        Me.GB7.Controls.Add(Me.cmbStCen)
        Me.GB7.Controls.Add(Me.lblYr)
        Me.GB7.Controls.Add(Me.lblCP)
        Me.GB7.Controls.Add(Me.lblSC)
        Me.GB7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GB7.Location = New System.Drawing.Point(5, 311)
        Me.GB7.Name = "GB7"
        Me.GB7.Size = New System.Drawing.Size(254, 208)
        Me.GB7.TabIndex = 139
        Me.GB7.TabStop = False
        Me.GB7.Text = "Enrolment Search"
        '
        'txtYrs
        '
        Me.txtYrs.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtYrs.Location = New System.Drawing.Point(96, 80)
        Me.txtYrs.MaxLength = 3
        Me.txtYrs.Name = "txtYrs"
        Me.txtYrs.Size = New System.Drawing.Size(38, 21)
        Me.txtYrs.TabIndex = 144
        '
        'cmdSubmitYrs
        '
        Me.cmdSubmitYrs.BackColor = System.Drawing.Color.Lavender
        Me.cmdSubmitYrs.Font = New System.Drawing.Font("Times New Roman", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSubmitYrs.ForeColor = System.Drawing.Color.Navy
        Me.cmdSubmitYrs.Location = New System.Drawing.Point(75, 175)
        Me.cmdSubmitYrs.Name = "cmdSubmitYrs"
        Me.cmdSubmitYrs.Size = New System.Drawing.Size(74, 27)
        Me.cmdSubmitYrs.TabIndex = 143
        Me.cmdSubmitYrs.Text = "Submit"
        Me.cmdSubmitYrs.UseVisualStyleBackColor = False
        '
        'cmbCPgm
        '
        Me.cmbCPgm.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbCPgm.FormattingEnabled = True
        Me.cmbCPgm.Location = New System.Drawing.Point(96, 54)
        Me.cmbCPgm.Name = "cmbCPgm"
        Me.cmbCPgm.Size = New System.Drawing.Size(150, 21)
        Me.cmbCPgm.TabIndex = 141
        '
        'lblOR
        '
        Me.lblOR.AutoSize = True
        Me.lblOR.BackColor = System.Drawing.Color.Transparent
        Me.lblOR.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOR.ForeColor = System.Drawing.Color.Red
        Me.lblOR.Location = New System.Drawing.Point(260, 387)
        Me.lblOR.Name = "lblOR"
        Me.lblOR.Size = New System.Drawing.Size(33, 18)
        Me.lblOR.TabIndex = 141
        Me.lblOR.Text = "OR"
        '
        'GB9
        '
        Me.GB9.BackColor = System.Drawing.Color.Transparent
        Me.GB9.Controls.Add(Me.chkPCAll)
        Me.GB9.Controls.Add(Me.chkTCAll)
        Me.GB9.Controls.Add(Me.chkTDAll)
        Me.GB9.Controls.Add(Me.cmdProceedPC)
        Me.GB9.Controls.Add(Me.cmdProceedToTC)
        Me.GB9.Controls.Add(Me.lblPC)
        Me.GB9.Controls.Add(Me.lblTC)
        Me.GB9.Controls.Add(Me.chkPC)
        Me.GB9.Controls.Add(Me.chkTC)
        Me.GB9.Controls.Add(Me.cmdProceed)
        Me.GB9.Controls.Add(Me.chkTD)
        Me.GB9.Controls.Add(Me.lblTD)
        Me.GB9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GB9.Location = New System.Drawing.Point(537, 311)
        Me.GB9.Name = "GB9"
        Me.GB9.Size = New System.Drawing.Size(485, 208)
        Me.GB9.TabIndex = 142
        Me.GB9.TabStop = False
        Me.GB9.Text = "Registration Number Search"
        '
        'chkPCAll
        '
        Me.chkPCAll.AutoSize = True
        Me.chkPCAll.ForeColor = System.Drawing.Color.Maroon
        Me.chkPCAll.Location = New System.Drawing.Point(361, 183)
        Me.chkPCAll.Name = "chkPCAll"
        Me.chkPCAll.Size = New System.Drawing.Size(42, 19)
        Me.chkPCAll.TabIndex = 150
        Me.chkPCAll.Text = "All"
        Me.chkPCAll.UseVisualStyleBackColor = True
        '
        'chkTCAll
        '
        Me.chkTCAll.AutoSize = True
        Me.chkTCAll.ForeColor = System.Drawing.Color.Maroon
        Me.chkTCAll.Location = New System.Drawing.Point(213, 183)
        Me.chkTCAll.Name = "chkTCAll"
        Me.chkTCAll.Size = New System.Drawing.Size(42, 19)
        Me.chkTCAll.TabIndex = 149
        Me.chkTCAll.Text = "All"
        Me.chkTCAll.UseVisualStyleBackColor = True
        '
        'chkTDAll
        '
        Me.chkTDAll.AutoSize = True
        Me.chkTDAll.ForeColor = System.Drawing.Color.Maroon
        Me.chkTDAll.Location = New System.Drawing.Point(6, 183)
        Me.chkTDAll.Name = "chkTDAll"
        Me.chkTDAll.Size = New System.Drawing.Size(42, 19)
        Me.chkTDAll.TabIndex = 148
        Me.chkTDAll.Text = "All"
        Me.chkTDAll.UseVisualStyleBackColor = True
        '
        'cmdProceedPC
        '
        Me.cmdProceedPC.BackColor = System.Drawing.Color.Lavender
        Me.cmdProceedPC.Font = New System.Drawing.Font("Rockwell Condensed", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdProceedPC.ForeColor = System.Drawing.Color.Navy
        Me.cmdProceedPC.Location = New System.Drawing.Point(330, 38)
        Me.cmdProceedPC.Name = "cmdProceedPC"
        Me.cmdProceedPC.Size = New System.Drawing.Size(23, 139)
        Me.cmdProceedPC.TabIndex = 147
        Me.cmdProceedPC.Text = ">"
        Me.cmdProceedPC.UseVisualStyleBackColor = False
        '
        'cmdProceedToTC
        '
        Me.cmdProceedToTC.BackColor = System.Drawing.Color.Lavender
        Me.cmdProceedToTC.Font = New System.Drawing.Font("Rockwell Condensed", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdProceedToTC.ForeColor = System.Drawing.Color.Navy
        Me.cmdProceedToTC.Location = New System.Drawing.Point(177, 38)
        Me.cmdProceedToTC.Name = "cmdProceedToTC"
        Me.cmdProceedToTC.Size = New System.Drawing.Size(23, 139)
        Me.cmdProceedToTC.TabIndex = 146
        Me.cmdProceedToTC.Text = ">"
        Me.cmdProceedToTC.UseVisualStyleBackColor = False
        '
        'lblPC
        '
        Me.lblPC.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPC.ForeColor = System.Drawing.Color.Blue
        Me.lblPC.Location = New System.Drawing.Point(376, 17)
        Me.lblPC.Name = "lblPC"
        Me.lblPC.Size = New System.Drawing.Size(89, 16)
        Me.lblPC.TabIndex = 145
        Me.lblPC.Text = "Program Code"
        '
        'lblTC
        '
        Me.lblTC.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTC.ForeColor = System.Drawing.Color.Blue
        Me.lblTC.Location = New System.Drawing.Point(224, 19)
        Me.lblTC.Name = "lblTC"
        Me.lblTC.Size = New System.Drawing.Size(80, 16)
        Me.lblTC.TabIndex = 144
        Me.lblTC.Text = "Test Centre"
        '
        'chkPC
        '
        Me.chkPC.ColumnWidth = 50
        Me.chkPC.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkPC.FormattingEnabled = True
        Me.chkPC.Location = New System.Drawing.Point(355, 38)
        Me.chkPC.MultiColumn = True
        Me.chkPC.Name = "chkPC"
        Me.chkPC.Size = New System.Drawing.Size(124, 139)
        Me.chkPC.TabIndex = 143
        '
        'chkTC
        '
        Me.chkTC.ColumnWidth = 40
        Me.chkTC.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkTC.FormattingEnabled = True
        Me.chkTC.Location = New System.Drawing.Point(203, 38)
        Me.chkTC.MultiColumn = True
        Me.chkTC.Name = "chkTC"
        Me.chkTC.Size = New System.Drawing.Size(124, 139)
        Me.chkTC.TabIndex = 142
        '
        'cmdProceed
        '
        Me.cmdProceed.BackColor = System.Drawing.Color.Lavender
        Me.cmdProceed.Font = New System.Drawing.Font("Times New Roman", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdProceed.ForeColor = System.Drawing.Color.Navy
        Me.cmdProceed.Location = New System.Drawing.Point(409, 178)
        Me.cmdProceed.Name = "cmdProceed"
        Me.cmdProceed.Size = New System.Drawing.Size(70, 27)
        Me.cmdProceed.TabIndex = 141
        Me.cmdProceed.Text = "Proceed"
        Me.cmdProceed.UseVisualStyleBackColor = False
        '
        'chkTD
        '
        Me.chkTD.ColumnWidth = 80
        Me.chkTD.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkTD.FormattingEnabled = True
        Me.chkTD.Location = New System.Drawing.Point(0, 38)
        Me.chkTD.MultiColumn = True
        Me.chkTD.Name = "chkTD"
        Me.chkTD.Size = New System.Drawing.Size(175, 139)
        Me.chkTD.TabIndex = 84
        '
        'lblTD
        '
        Me.lblTD.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTD.ForeColor = System.Drawing.Color.Blue
        Me.lblTD.Location = New System.Drawing.Point(46, 20)
        Me.lblTD.Name = "lblTD"
        Me.lblTD.Size = New System.Drawing.Size(85, 16)
        Me.lblTD.TabIndex = 80
        Me.lblTD.Text = "Test Date"
        '
        'cmdBrowse
        '
        Me.cmdBrowse.BackColor = System.Drawing.Color.Lavender
        Me.cmdBrowse.Font = New System.Drawing.Font("Times New Roman", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBrowse.ForeColor = System.Drawing.Color.Navy
        Me.cmdBrowse.Location = New System.Drawing.Point(333, 63)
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
        Me.txtFileName.Location = New System.Drawing.Point(8, 67)
        Me.txtFileName.Name = "txtFileName"
        Me.txtFileName.Size = New System.Drawing.Size(319, 21)
        Me.txtFileName.TabIndex = 10
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(6, 100)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(431, 18)
        Me.ProgressBar1.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.ProgressBar1.TabIndex = 137
        '
        'lblSheet
        '
        Me.lblSheet.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSheet.ForeColor = System.Drawing.Color.Maroon
        Me.lblSheet.Location = New System.Drawing.Point(6, 21)
        Me.lblSheet.Name = "lblSheet"
        Me.lblSheet.Size = New System.Drawing.Size(473, 39)
        Me.lblSheet.TabIndex = 81
        Me.lblSheet.Text = "Your Excel Sheet Name Should be ""Sheet1"""
        '
        'lblPercent
        '
        Me.lblPercent.AutoSize = True
        Me.lblPercent.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPercent.ForeColor = System.Drawing.Color.Maroon
        Me.lblPercent.Location = New System.Drawing.Point(439, 103)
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
        Me.cmdImport.Location = New System.Drawing.Point(409, 63)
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
        Me.lblP.Location = New System.Drawing.Point(469, 103)
        Me.lblP.Name = "lblP"
        Me.lblP.Size = New System.Drawing.Size(16, 13)
        Me.lblP.TabIndex = 139
        Me.lblP.Text = "%"
        '
        'GB5
        '
        Me.GB5.BackColor = System.Drawing.Color.Transparent
        Me.GB5.Controls.Add(Me.Label4)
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
        Me.GB5.Location = New System.Drawing.Point(537, 50)
        Me.GB5.Name = "GB5"
        Me.GB5.Size = New System.Drawing.Size(485, 176)
        Me.GB5.TabIndex = 136
        Me.GB5.TabStop = False
        Me.GB5.Text = "Browse for your Excel Sheet"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Maroon
        Me.Label4.Location = New System.Drawing.Point(6, 142)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(351, 13)
        Me.Label4.TabIndex = 143
        Me.Label4.Text = "Note: Each variable should not exceed 30 characters"
        '
        'lblImport
        '
        Me.lblImport.AutoSize = True
        Me.lblImport.BackColor = System.Drawing.Color.Transparent
        Me.lblImport.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblImport.ForeColor = System.Drawing.Color.Red
        Me.lblImport.Location = New System.Drawing.Point(41, 128)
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
        Me.lblImportCnt.Location = New System.Drawing.Point(8, 128)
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
        Me.LinkLabel1.Location = New System.Drawing.Point(288, 47)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(186, 13)
        Me.LinkLabel1.TabIndex = 140
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "Click Here for Excel Format"
        '
        'ProgressBar2
        '
        Me.ProgressBar2.Location = New System.Drawing.Point(11, 645)
        Me.ProgressBar2.Name = "ProgressBar2"
        Me.ProgressBar2.Size = New System.Drawing.Size(1005, 22)
        Me.ProgressBar2.Step = 1
        Me.ProgressBar2.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.ProgressBar2.TabIndex = 143
        '
        'lblTempMsg
        '
        Me.lblTempMsg.AutoSize = True
        Me.lblTempMsg.BackColor = System.Drawing.Color.Transparent
        Me.lblTempMsg.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTempMsg.ForeColor = System.Drawing.Color.Navy
        Me.lblTempMsg.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.lblTempMsg.Location = New System.Drawing.Point(5, 670)
        Me.lblTempMsg.Name = "lblTempMsg"
        Me.lblTempMsg.Size = New System.Drawing.Size(128, 13)
        Me.lblTempMsg.TabIndex = 144
        Me.lblTempMsg.Text = "Template Message"
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Blue
        Me.Label9.Location = New System.Drawing.Point(77, 7)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(149, 23)
        Me.Label9.TabIndex = 68
        Me.Label9.Text = "Total Credits available"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tcr
        '
        Me.tcr.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.tcr.Location = New System.Drawing.Point(232, 9)
        Me.tcr.Name = "tcr"
        Me.tcr.ReadOnly = True
        Me.tcr.Size = New System.Drawing.Size(69, 20)
        Me.tcr.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(305, 7)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(40, 23)
        Me.Label1.TabIndex = 78
        Me.Label1.Text = "User"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tuser
        '
        Me.tuser.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.tuser.Enabled = False
        Me.tuser.Location = New System.Drawing.Point(351, 9)
        Me.tuser.Name = "tuser"
        Me.tuser.ReadOnly = True
        Me.tuser.Size = New System.Drawing.Size(88, 20)
        Me.tuser.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(444, 8)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(92, 23)
        Me.Label2.TabIndex = 80
        Me.Label2.Text = "Credit Centre"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tcentre
        '
        Me.tcentre.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.tcentre.Location = New System.Drawing.Point(537, 9)
        Me.tcentre.Name = "tcentre"
        Me.tcentre.ReadOnly = True
        Me.tcentre.Size = New System.Drawing.Size(69, 20)
        Me.tcentre.TabIndex = 4
        '
        'GB1
        '
        Me.GB1.BackColor = System.Drawing.Color.Transparent
        Me.GB1.Controls.Add(Me.txtCC)
        Me.GB1.Controls.Add(Me.lblCC)
        Me.GB1.Controls.Add(Me.tcentre)
        Me.GB1.Controls.Add(Me.Label2)
        Me.GB1.Controls.Add(Me.tuser)
        Me.GB1.Controls.Add(Me.Label1)
        Me.GB1.Controls.Add(Me.tcr)
        Me.GB1.Controls.Add(Me.Label9)
        Me.GB1.Dock = System.Windows.Forms.DockStyle.Top
        Me.GB1.Location = New System.Drawing.Point(0, 19)
        Me.GB1.Name = "GB1"
        Me.GB1.Size = New System.Drawing.Size(1028, 30)
        Me.GB1.TabIndex = 132
        Me.GB1.TabStop = False
        '
        'txtCC
        '
        Me.txtCC.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.txtCC.Enabled = False
        Me.txtCC.Location = New System.Drawing.Point(739, 10)
        Me.txtCC.Name = "txtCC"
        Me.txtCC.ReadOnly = True
        Me.txtCC.Size = New System.Drawing.Size(228, 20)
        Me.txtCC.TabIndex = 81
        '
        'lblCC
        '
        Me.lblCC.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCC.ForeColor = System.Drawing.Color.Blue
        Me.lblCC.Location = New System.Drawing.Point(609, 8)
        Me.lblCC.Name = "lblCC"
        Me.lblCC.Size = New System.Drawing.Size(128, 23)
        Me.lblCC.TabIndex = 82
        Me.lblCC.Text = "Controlling Centres"
        Me.lblCC.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GB10
        '
        Me.GB10.BackColor = System.Drawing.Color.Transparent
        Me.GB10.Controls.Add(Me.cmbC10)
        Me.GB10.Controls.Add(Me.lblC10)
        Me.GB10.Controls.Add(Me.cmbC9)
        Me.GB10.Controls.Add(Me.lblC9)
        Me.GB10.Controls.Add(Me.cmbC8)
        Me.GB10.Controls.Add(Me.lblC8)
        Me.GB10.Controls.Add(Me.cmbC7)
        Me.GB10.Controls.Add(Me.lblC7)
        Me.GB10.Controls.Add(Me.cmbC6)
        Me.GB10.Controls.Add(Me.lblC6)
        Me.GB10.Controls.Add(Me.cmbC5)
        Me.GB10.Controls.Add(Me.lblC5)
        Me.GB10.Controls.Add(Me.cmbC4)
        Me.GB10.Controls.Add(Me.lblC4)
        Me.GB10.Controls.Add(Me.cmbC3)
        Me.GB10.Controls.Add(Me.lblC3)
        Me.GB10.Controls.Add(Me.cmbC2)
        Me.GB10.Controls.Add(Me.lblC2)
        Me.GB10.Controls.Add(Me.cmbC1)
        Me.GB10.Controls.Add(Me.lblC1)
        Me.GB10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GB10.Location = New System.Drawing.Point(4, 525)
        Me.GB10.Name = "GB10"
        Me.GB10.Size = New System.Drawing.Size(1017, 62)
        Me.GB10.TabIndex = 145
        Me.GB10.TabStop = False
        Me.GB10.Text = "Select Constants"
        '
        'cmbC10
        '
        Me.cmbC10.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbC10.FormattingEnabled = True
        Me.cmbC10.Items.AddRange(New Object() {"Candidate Name"})
        Me.cmbC10.Location = New System.Drawing.Point(911, 34)
        Me.cmbC10.MaxDropDownItems = 15
        Me.cmbC10.Name = "cmbC10"
        Me.cmbC10.Size = New System.Drawing.Size(103, 21)
        Me.cmbC10.TabIndex = 155
        '
        'lblC10
        '
        Me.lblC10.AutoSize = True
        Me.lblC10.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblC10.ForeColor = System.Drawing.Color.Maroon
        Me.lblC10.Location = New System.Drawing.Point(928, 18)
        Me.lblC10.Name = "lblC10"
        Me.lblC10.Size = New System.Drawing.Size(59, 13)
        Me.lblC10.TabIndex = 154
        Me.lblC10.Text = "Const10"
        '
        'cmbC9
        '
        Me.cmbC9.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbC9.FormattingEnabled = True
        Me.cmbC9.Items.AddRange(New Object() {"Candidate Name"})
        Me.cmbC9.Location = New System.Drawing.Point(811, 34)
        Me.cmbC9.MaxDropDownItems = 15
        Me.cmbC9.Name = "cmbC9"
        Me.cmbC9.Size = New System.Drawing.Size(103, 21)
        Me.cmbC9.TabIndex = 153
        '
        'lblC9
        '
        Me.lblC9.AutoSize = True
        Me.lblC9.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblC9.ForeColor = System.Drawing.Color.Maroon
        Me.lblC9.Location = New System.Drawing.Point(834, 18)
        Me.lblC9.Name = "lblC9"
        Me.lblC9.Size = New System.Drawing.Size(51, 13)
        Me.lblC9.TabIndex = 152
        Me.lblC9.Text = "Const9"
        '
        'cmbC8
        '
        Me.cmbC8.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbC8.FormattingEnabled = True
        Me.cmbC8.Items.AddRange(New Object() {"Candidate Name"})
        Me.cmbC8.Location = New System.Drawing.Point(712, 34)
        Me.cmbC8.MaxDropDownItems = 15
        Me.cmbC8.Name = "cmbC8"
        Me.cmbC8.Size = New System.Drawing.Size(103, 21)
        Me.cmbC8.TabIndex = 151
        '
        'lblC8
        '
        Me.lblC8.AutoSize = True
        Me.lblC8.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblC8.ForeColor = System.Drawing.Color.Maroon
        Me.lblC8.Location = New System.Drawing.Point(732, 18)
        Me.lblC8.Name = "lblC8"
        Me.lblC8.Size = New System.Drawing.Size(51, 13)
        Me.lblC8.TabIndex = 150
        Me.lblC8.Text = "Const8"
        '
        'cmbC7
        '
        Me.cmbC7.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbC7.FormattingEnabled = True
        Me.cmbC7.Items.AddRange(New Object() {"Candidate Name"})
        Me.cmbC7.Location = New System.Drawing.Point(613, 34)
        Me.cmbC7.MaxDropDownItems = 15
        Me.cmbC7.Name = "cmbC7"
        Me.cmbC7.Size = New System.Drawing.Size(103, 21)
        Me.cmbC7.TabIndex = 149
        '
        'lblC7
        '
        Me.lblC7.AutoSize = True
        Me.lblC7.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblC7.ForeColor = System.Drawing.Color.Maroon
        Me.lblC7.Location = New System.Drawing.Point(636, 18)
        Me.lblC7.Name = "lblC7"
        Me.lblC7.Size = New System.Drawing.Size(51, 13)
        Me.lblC7.TabIndex = 148
        Me.lblC7.Text = "Const7"
        '
        'cmbC6
        '
        Me.cmbC6.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbC6.FormattingEnabled = True
        Me.cmbC6.Items.AddRange(New Object() {"Candidate Name"})
        Me.cmbC6.Location = New System.Drawing.Point(514, 34)
        Me.cmbC6.MaxDropDownItems = 15
        Me.cmbC6.Name = "cmbC6"
        Me.cmbC6.Size = New System.Drawing.Size(103, 21)
        Me.cmbC6.TabIndex = 147
        '
        'lblC6
        '
        Me.lblC6.AutoSize = True
        Me.lblC6.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblC6.ForeColor = System.Drawing.Color.Maroon
        Me.lblC6.Location = New System.Drawing.Point(540, 18)
        Me.lblC6.Name = "lblC6"
        Me.lblC6.Size = New System.Drawing.Size(51, 13)
        Me.lblC6.TabIndex = 146
        Me.lblC6.Text = "Const6"
        '
        'cmbC5
        '
        Me.cmbC5.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbC5.FormattingEnabled = True
        Me.cmbC5.Items.AddRange(New Object() {"Candidate Name"})
        Me.cmbC5.Location = New System.Drawing.Point(414, 34)
        Me.cmbC5.MaxDropDownItems = 15
        Me.cmbC5.Name = "cmbC5"
        Me.cmbC5.Size = New System.Drawing.Size(103, 21)
        Me.cmbC5.TabIndex = 145
        '
        'lblC5
        '
        Me.lblC5.AutoSize = True
        Me.lblC5.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblC5.ForeColor = System.Drawing.Color.Maroon
        Me.lblC5.Location = New System.Drawing.Point(440, 18)
        Me.lblC5.Name = "lblC5"
        Me.lblC5.Size = New System.Drawing.Size(51, 13)
        Me.lblC5.TabIndex = 144
        Me.lblC5.Text = "Const5"
        '
        'cmbC4
        '
        Me.cmbC4.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbC4.FormattingEnabled = True
        Me.cmbC4.Items.AddRange(New Object() {"Candidate Name"})
        Me.cmbC4.Location = New System.Drawing.Point(311, 34)
        Me.cmbC4.MaxDropDownItems = 15
        Me.cmbC4.Name = "cmbC4"
        Me.cmbC4.Size = New System.Drawing.Size(103, 21)
        Me.cmbC4.TabIndex = 143
        '
        'lblC4
        '
        Me.lblC4.AutoSize = True
        Me.lblC4.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblC4.ForeColor = System.Drawing.Color.Maroon
        Me.lblC4.Location = New System.Drawing.Point(337, 18)
        Me.lblC4.Name = "lblC4"
        Me.lblC4.Size = New System.Drawing.Size(51, 13)
        Me.lblC4.TabIndex = 142
        Me.lblC4.Text = "Const4"
        '
        'cmbC3
        '
        Me.cmbC3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbC3.FormattingEnabled = True
        Me.cmbC3.Items.AddRange(New Object() {"Candidate Name"})
        Me.cmbC3.Location = New System.Drawing.Point(206, 34)
        Me.cmbC3.MaxDropDownItems = 15
        Me.cmbC3.Name = "cmbC3"
        Me.cmbC3.Size = New System.Drawing.Size(106, 21)
        Me.cmbC3.TabIndex = 141
        '
        'lblC3
        '
        Me.lblC3.AutoSize = True
        Me.lblC3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblC3.ForeColor = System.Drawing.Color.Maroon
        Me.lblC3.Location = New System.Drawing.Point(237, 18)
        Me.lblC3.Name = "lblC3"
        Me.lblC3.Size = New System.Drawing.Size(51, 13)
        Me.lblC3.TabIndex = 140
        Me.lblC3.Text = "Const3"
        '
        'cmbC2
        '
        Me.cmbC2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbC2.FormattingEnabled = True
        Me.cmbC2.Items.AddRange(New Object() {"Candidate Name"})
        Me.cmbC2.Location = New System.Drawing.Point(106, 34)
        Me.cmbC2.MaxDropDownItems = 15
        Me.cmbC2.Name = "cmbC2"
        Me.cmbC2.Size = New System.Drawing.Size(103, 21)
        Me.cmbC2.TabIndex = 139
        '
        'lblC2
        '
        Me.lblC2.AutoSize = True
        Me.lblC2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblC2.ForeColor = System.Drawing.Color.Maroon
        Me.lblC2.Location = New System.Drawing.Point(134, 18)
        Me.lblC2.Name = "lblC2"
        Me.lblC2.Size = New System.Drawing.Size(51, 13)
        Me.lblC2.TabIndex = 138
        Me.lblC2.Text = "Const2"
        '
        'cmbC1
        '
        Me.cmbC1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbC1.FormattingEnabled = True
        Me.cmbC1.Items.AddRange(New Object() {"Candidate Name"})
        Me.cmbC1.Location = New System.Drawing.Point(4, 34)
        Me.cmbC1.MaxDropDownItems = 15
        Me.cmbC1.Name = "cmbC1"
        Me.cmbC1.Size = New System.Drawing.Size(106, 21)
        Me.cmbC1.TabIndex = 137
        '
        'lblC1
        '
        Me.lblC1.AutoSize = True
        Me.lblC1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblC1.ForeColor = System.Drawing.Color.Maroon
        Me.lblC1.Location = New System.Drawing.Point(29, 18)
        Me.lblC1.Name = "lblC1"
        Me.lblC1.Size = New System.Drawing.Size(51, 13)
        Me.lblC1.TabIndex = 3
        Me.lblC1.Text = "Const1"
        '
        'SendSMSTmp
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1028, 746)
        Me.Controls.Add(Me.GB10)
        Me.Controls.Add(Me.lblTempMsg)
        Me.Controls.Add(Me.ProgressBar2)
        Me.Controls.Add(Me.GB9)
        Me.Controls.Add(Me.lblOR)
        Me.Controls.Add(Me.GB8)
        Me.Controls.Add(Me.GB7)
        Me.Controls.Add(Me.GB6)
        Me.Controls.Add(Me.GB5)
        Me.Controls.Add(Me.GB4)
        Me.Controls.Add(Me.GB3)
        Me.Controls.Add(Me.GB2)
        Me.Controls.Add(Me.GB1)
        Me.Controls.Add(Me.Label85)
        Me.Name = "SendSMSTmp"
        Me.Text = "Send SMS"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.GB2.ResumeLayout(False)
        Me.GB2.PerformLayout()
        Me.GB3.ResumeLayout(False)
        Me.GB3.PerformLayout()
        Me.GB4.ResumeLayout(False)
        Me.GB4.PerformLayout()
        Me.GB6.ResumeLayout(False)
        Me.GB6.PerformLayout()
        Me.GB8.ResumeLayout(False)
        Me.GB8.PerformLayout()
        Me.GB7.ResumeLayout(False)
        Me.GB7.PerformLayout()
        Me.GB9.ResumeLayout(False)
        Me.GB9.PerformLayout()
        Me.GB5.ResumeLayout(False)
        Me.GB5.PerformLayout()
        Me.GB1.ResumeLayout(False)
        Me.GB1.PerformLayout()
        Me.GB10.ResumeLayout(False)
        Me.GB10.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
