<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SendSMSCorporate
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
        Me.Label85 = New System.Windows.Forms.Label
        Me.gbLink = New System.Windows.Forms.GroupBox
        Me.optENo = New System.Windows.Forms.RadioButton
        Me.optENoS = New System.Windows.Forms.RadioButton
        Me.optRNo = New System.Windows.Forms.RadioButton
        Me.optRNoS = New System.Windows.Forms.RadioButton
        Me.txtMsg = New System.Windows.Forms.TextBox
        Me.lblCount = New System.Windows.Forms.Label
        Me.lblCnt = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.cmdSendSMS = New System.Windows.Forms.Button
        Me.dtScheduledOn = New System.Windows.Forms.DateTimePicker
        Me.Label1 = New System.Windows.Forms.Label
        Me.gbEnoBatchwiseSearch = New System.Windows.Forms.GroupBox
        Me.chkBCAll = New System.Windows.Forms.CheckBox
        Me.cmdENoSubmit = New System.Windows.Forms.Button
        Me.lstBC = New System.Windows.Forms.CheckedListBox
        Me.cmbSC = New System.Windows.Forms.ComboBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.lblSC = New System.Windows.Forms.Label
        Me.lblCP = New System.Windows.Forms.Label
        Me.lblYr = New System.Windows.Forms.Label
        Me.cmbStCen = New System.Windows.Forms.ComboBox
        Me.gbEnrSearch = New System.Windows.Forms.GroupBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.chkCurrentEnoStudents = New System.Windows.Forms.CheckBox
        Me.chkAlumni = New System.Windows.Forms.CheckBox
        Me.txtYrs = New System.Windows.Forms.TextBox
        Me.cmdENoSubmitYrs = New System.Windows.Forms.Button
        Me.cmbCPgm = New System.Windows.Forms.ComboBox
        Me.lblOR = New System.Windows.Forms.Label
        Me.gbRegNoSearch = New System.Windows.Forms.GroupBox
        Me.chkControlCentres = New System.Windows.Forms.CheckBox
        Me.lblTotalSC = New System.Windows.Forms.Label
        Me.chkSCAll = New System.Windows.Forms.CheckBox
        Me.cmdProceedToTC = New System.Windows.Forms.Button
        Me.Label4 = New System.Windows.Forms.Label
        Me.chkSC = New System.Windows.Forms.CheckedListBox
        Me.lblTotalPC = New System.Windows.Forms.Label
        Me.lblTotalTC = New System.Windows.Forms.Label
        Me.lblTotalTD = New System.Windows.Forms.Label
        Me.chkNA = New System.Windows.Forms.CheckBox
        Me.chkNS = New System.Windows.Forms.CheckBox
        Me.chkSNJ = New System.Windows.Forms.CheckBox
        Me.chkPCAll = New System.Windows.Forms.CheckBox
        Me.chkTCAll = New System.Windows.Forms.CheckBox
        Me.chkTDAll = New System.Windows.Forms.CheckBox
        Me.cmdProceedPC = New System.Windows.Forms.Button
        Me.cmdProceedToSC = New System.Windows.Forms.Button
        Me.lblPC = New System.Windows.Forms.Label
        Me.lblTC = New System.Windows.Forms.Label
        Me.chkPC = New System.Windows.Forms.CheckedListBox
        Me.chkTC = New System.Windows.Forms.CheckedListBox
        Me.cmdProceed = New System.Windows.Forms.Button
        Me.chkTD = New System.Windows.Forms.CheckedListBox
        Me.lblTD = New System.Windows.Forms.Label
        Me.ProgressBar2 = New System.Windows.Forms.ProgressBar
        Me.gbBrowse = New System.Windows.Forms.GroupBox
        Me.lblImport = New System.Windows.Forms.Label
        Me.lblImportCnt = New System.Windows.Forms.Label
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel
        Me.cmdImport = New System.Windows.Forms.Button
        Me.lblPercent = New System.Windows.Forms.Label
        Me.lblSheet = New System.Windows.Forms.Label
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.txtFileName = New System.Windows.Forms.TextBox
        Me.cmdBrowse = New System.Windows.Forms.Button
        Me.gbMsg = New System.Windows.Forms.GroupBox
        Me.chkTransactional = New System.Windows.Forms.CheckBox
        Me.cmdGo = New System.Windows.Forms.Button
        Me.chkPromotional = New System.Windows.Forms.CheckBox
        Me.lblMsgType = New System.Windows.Forms.Label
        Me.txtCC = New System.Windows.Forms.TextBox
        Me.lblCC = New System.Windows.Forms.Label
        Me.gbMobNos = New System.Windows.Forms.GroupBox
        Me.gbLink.SuspendLayout()
        Me.gbEnoBatchwiseSearch.SuspendLayout()
        Me.gbEnrSearch.SuspendLayout()
        Me.gbRegNoSearch.SuspendLayout()
        Me.gbBrowse.SuspendLayout()
        Me.gbMsg.SuspendLayout()
        Me.gbMobNos.SuspendLayout()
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
        Me.Label85.Size = New System.Drawing.Size(1115, 19)
        Me.Label85.TabIndex = 131
        Me.Label85.Text = "S E N D    S M S   C O R P O R A T E"
        Me.Label85.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'gbLink
        '
        Me.gbLink.BackColor = System.Drawing.Color.Transparent
        Me.gbLink.Controls.Add(Me.optENo)
        Me.gbLink.Controls.Add(Me.optENoS)
        Me.gbLink.Controls.Add(Me.optRNo)
        Me.gbLink.Controls.Add(Me.optRNoS)
        Me.gbLink.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbLink.Location = New System.Drawing.Point(8, 34)
        Me.gbLink.Name = "gbLink"
        Me.gbLink.Size = New System.Drawing.Size(274, 138)
        Me.gbLink.TabIndex = 134
        Me.gbLink.TabStop = False
        Me.gbLink.Text = "Link To"
        '
        'optENo
        '
        Me.optENo.AutoSize = True
        Me.optENo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optENo.ForeColor = System.Drawing.Color.Blue
        Me.optENo.Location = New System.Drawing.Point(20, 96)
        Me.optENo.Name = "optENo"
        Me.optENo.Size = New System.Drawing.Size(236, 19)
        Me.optENo.TabIndex = 155
        Me.optENo.TabStop = True
        Me.optENo.Text = "Enrolment Numbers in Excel File"
        Me.optENo.UseVisualStyleBackColor = True
        '
        'optENoS
        '
        Me.optENoS.AutoSize = True
        Me.optENoS.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optENoS.ForeColor = System.Drawing.Color.Blue
        Me.optENoS.Location = New System.Drawing.Point(21, 46)
        Me.optENoS.Name = "optENoS"
        Me.optENoS.Size = New System.Drawing.Size(195, 19)
        Me.optENoS.TabIndex = 4
        Me.optENoS.TabStop = True
        Me.optENoS.Text = "Enrolment Number Search"
        Me.optENoS.UseVisualStyleBackColor = True
        '
        'optRNo
        '
        Me.optRNo.AutoSize = True
        Me.optRNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optRNo.ForeColor = System.Drawing.Color.Blue
        Me.optRNo.Location = New System.Drawing.Point(20, 71)
        Me.optRNo.Name = "optRNo"
        Me.optRNo.Size = New System.Drawing.Size(248, 19)
        Me.optRNo.TabIndex = 154
        Me.optRNo.TabStop = True
        Me.optRNo.Text = "Registration Numbers in Excel File"
        Me.optRNo.UseVisualStyleBackColor = True
        '
        'optRNoS
        '
        Me.optRNoS.AutoSize = True
        Me.optRNoS.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optRNoS.ForeColor = System.Drawing.Color.Blue
        Me.optRNoS.Location = New System.Drawing.Point(21, 21)
        Me.optRNoS.Name = "optRNoS"
        Me.optRNoS.Size = New System.Drawing.Size(207, 19)
        Me.optRNoS.TabIndex = 3
        Me.optRNoS.TabStop = True
        Me.optRNoS.Text = "Registration Number Search"
        Me.optRNoS.UseVisualStyleBackColor = True
        '
        'txtMsg
        '
        Me.txtMsg.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMsg.ForeColor = System.Drawing.Color.Navy
        Me.txtMsg.Location = New System.Drawing.Point(3, 35)
        Me.txtMsg.MaxLength = 451
        Me.txtMsg.Multiline = True
        Me.txtMsg.Name = "txtMsg"
        Me.txtMsg.Size = New System.Drawing.Size(1006, 68)
        Me.txtMsg.TabIndex = 79
        '
        'lblCount
        '
        Me.lblCount.AutoSize = True
        Me.lblCount.BackColor = System.Drawing.Color.Transparent
        Me.lblCount.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCount.ForeColor = System.Drawing.Color.Red
        Me.lblCount.Location = New System.Drawing.Point(6, 115)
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
        Me.lblCnt.Location = New System.Drawing.Point(163, 115)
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
        Me.Label3.Location = New System.Drawing.Point(0, 21)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(389, 13)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Type your Message  in the below text box (Max.450 Chars)"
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
        Me.cmdSendSMS.Location = New System.Drawing.Point(505, 11)
        Me.cmdSendSMS.Name = "cmdSendSMS"
        Me.cmdSendSMS.Size = New System.Drawing.Size(89, 29)
        Me.cmdSendSMS.TabIndex = 137
        Me.cmdSendSMS.Text = "Send SMS"
        Me.cmdSendSMS.UseVisualStyleBackColor = False
        '
        'dtScheduledOn
        '
        Me.dtScheduledOn.CustomFormat = "dd-MM-yyyy HH:mm"
        Me.dtScheduledOn.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtScheduledOn.Location = New System.Drawing.Point(757, 109)
        Me.dtScheduledOn.Name = "dtScheduledOn"
        Me.dtScheduledOn.Size = New System.Drawing.Size(161, 22)
        Me.dtScheduledOn.TabIndex = 155
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Red
        Me.Label1.Location = New System.Drawing.Point(652, 110)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(99, 16)
        Me.Label1.TabIndex = 154
        Me.Label1.Text = "Scheduled On"
        '
        'gbEnoBatchwiseSearch
        '
        Me.gbEnoBatchwiseSearch.BackColor = System.Drawing.Color.Transparent
        Me.gbEnoBatchwiseSearch.Controls.Add(Me.chkBCAll)
        Me.gbEnoBatchwiseSearch.Controls.Add(Me.cmdENoSubmit)
        Me.gbEnoBatchwiseSearch.Controls.Add(Me.lstBC)
        Me.gbEnoBatchwiseSearch.Controls.Add(Me.cmbSC)
        Me.gbEnoBatchwiseSearch.Controls.Add(Me.Label5)
        Me.gbEnoBatchwiseSearch.Controls.Add(Me.Label6)
        Me.gbEnoBatchwiseSearch.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbEnoBatchwiseSearch.Location = New System.Drawing.Point(274, 6)
        Me.gbEnoBatchwiseSearch.Name = "gbEnoBatchwiseSearch"
        Me.gbEnoBatchwiseSearch.Size = New System.Drawing.Size(209, 242)
        Me.gbEnoBatchwiseSearch.TabIndex = 140
        Me.gbEnoBatchwiseSearch.TabStop = False
        Me.gbEnoBatchwiseSearch.Text = "Enrolment Batchwise Search"
        '
        'chkBCAll
        '
        Me.chkBCAll.AutoSize = True
        Me.chkBCAll.ForeColor = System.Drawing.Color.Maroon
        Me.chkBCAll.Location = New System.Drawing.Point(6, 201)
        Me.chkBCAll.Name = "chkBCAll"
        Me.chkBCAll.Size = New System.Drawing.Size(42, 19)
        Me.chkBCAll.TabIndex = 149
        Me.chkBCAll.Text = "All"
        Me.chkBCAll.UseVisualStyleBackColor = True
        '
        'cmdENoSubmit
        '
        Me.cmdENoSubmit.BackColor = System.Drawing.Color.Lavender
        Me.cmdENoSubmit.Font = New System.Drawing.Font("Times New Roman", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdENoSubmit.ForeColor = System.Drawing.Color.Navy
        Me.cmdENoSubmit.Location = New System.Drawing.Point(82, 193)
        Me.cmdENoSubmit.Name = "cmdENoSubmit"
        Me.cmdENoSubmit.Size = New System.Drawing.Size(74, 27)
        Me.cmdENoSubmit.TabIndex = 141
        Me.cmdENoSubmit.Text = "Submit"
        Me.cmdENoSubmit.UseVisualStyleBackColor = False
        '
        'lstBC
        '
        Me.lstBC.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstBC.FormattingEnabled = True
        Me.lstBC.Location = New System.Drawing.Point(0, 68)
        Me.lstBC.MultiColumn = True
        Me.lstBC.Name = "lstBC"
        Me.lstBC.Size = New System.Drawing.Size(205, 124)
        Me.lstBC.TabIndex = 84
        '
        'cmbSC
        '
        Me.cmbSC.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbSC.FormattingEnabled = True
        Me.cmbSC.Location = New System.Drawing.Point(82, 24)
        Me.cmbSC.Name = "cmbSC"
        Me.cmbSC.Size = New System.Drawing.Size(123, 21)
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
        Me.cmbStCen.Size = New System.Drawing.Size(132, 21)
        Me.cmbStCen.TabIndex = 83
        '
        'gbEnrSearch
        '
        Me.gbEnrSearch.BackColor = System.Drawing.Color.Transparent
        Me.gbEnrSearch.Controls.Add(Me.Label2)
        Me.gbEnrSearch.Controls.Add(Me.chkCurrentEnoStudents)
        Me.gbEnrSearch.Controls.Add(Me.chkAlumni)
        Me.gbEnrSearch.Controls.Add(Me.txtYrs)
        Me.gbEnrSearch.Controls.Add(Me.cmdENoSubmitYrs)
        Me.gbEnrSearch.Controls.Add(Me.cmbCPgm)
        Me.gbEnrSearch.Controls.Add(Me.cmbStCen)
        Me.gbEnrSearch.Controls.Add(Me.lblYr)
        Me.gbEnrSearch.Controls.Add(Me.lblCP)
        Me.gbEnrSearch.Controls.Add(Me.gbEnoBatchwiseSearch)
        Me.gbEnrSearch.Controls.Add(Me.lblOR)
        Me.gbEnrSearch.Controls.Add(Me.lblSC)
        Me.gbEnrSearch.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbEnrSearch.Location = New System.Drawing.Point(8, 330)
        Me.gbEnrSearch.Name = "gbEnrSearch"
        Me.gbEnrSearch.Size = New System.Drawing.Size(482, 254)
        Me.gbEnrSearch.TabIndex = 139
        Me.gbEnrSearch.TabStop = False
        Me.gbEnrSearch.Text = "Enrolment Search"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Red
        Me.Label2.Location = New System.Drawing.Point(93, 125)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(33, 18)
        Me.Label2.TabIndex = 155
        Me.Label2.Text = "OR"
        '
        'chkCurrentEnoStudents
        '
        Me.chkCurrentEnoStudents.AutoSize = True
        Me.chkCurrentEnoStudents.ForeColor = System.Drawing.Color.Maroon
        Me.chkCurrentEnoStudents.Location = New System.Drawing.Point(6, 173)
        Me.chkCurrentEnoStudents.Name = "chkCurrentEnoStudents"
        Me.chkCurrentEnoStudents.Size = New System.Drawing.Size(191, 19)
        Me.chkCurrentEnoStudents.TabIndex = 154
        Me.chkCurrentEnoStudents.Text = "Current Enrolled Students"
        Me.chkCurrentEnoStudents.UseVisualStyleBackColor = True
        '
        'chkAlumni
        '
        Me.chkAlumni.AutoSize = True
        Me.chkAlumni.ForeColor = System.Drawing.Color.Maroon
        Me.chkAlumni.Location = New System.Drawing.Point(198, 220)
        Me.chkAlumni.Name = "chkAlumni"
        Me.chkAlumni.Size = New System.Drawing.Size(70, 19)
        Me.chkAlumni.TabIndex = 153
        Me.chkAlumni.Text = "Alumni"
        Me.chkAlumni.UseVisualStyleBackColor = True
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
        'cmdENoSubmitYrs
        '
        Me.cmdENoSubmitYrs.BackColor = System.Drawing.Color.Lavender
        Me.cmdENoSubmitYrs.Font = New System.Drawing.Font("Times New Roman", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdENoSubmitYrs.ForeColor = System.Drawing.Color.Navy
        Me.cmdENoSubmitYrs.Location = New System.Drawing.Point(34, 215)
        Me.cmdENoSubmitYrs.Name = "cmdENoSubmitYrs"
        Me.cmdENoSubmitYrs.Size = New System.Drawing.Size(74, 27)
        Me.cmdENoSubmitYrs.TabIndex = 143
        Me.cmdENoSubmitYrs.Text = "Submit"
        Me.cmdENoSubmitYrs.UseVisualStyleBackColor = False
        '
        'cmbCPgm
        '
        Me.cmbCPgm.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbCPgm.FormattingEnabled = True
        Me.cmbCPgm.Location = New System.Drawing.Point(96, 54)
        Me.cmbCPgm.Name = "cmbCPgm"
        Me.cmbCPgm.Size = New System.Drawing.Size(132, 21)
        Me.cmbCPgm.TabIndex = 141
        '
        'lblOR
        '
        Me.lblOR.AutoSize = True
        Me.lblOR.BackColor = System.Drawing.Color.Transparent
        Me.lblOR.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOR.ForeColor = System.Drawing.Color.Red
        Me.lblOR.Location = New System.Drawing.Point(235, 85)
        Me.lblOR.Name = "lblOR"
        Me.lblOR.Size = New System.Drawing.Size(33, 18)
        Me.lblOR.TabIndex = 141
        Me.lblOR.Text = "OR"
        '
        'gbRegNoSearch
        '
        Me.gbRegNoSearch.BackColor = System.Drawing.Color.Transparent
        Me.gbRegNoSearch.Controls.Add(Me.chkControlCentres)
        Me.gbRegNoSearch.Controls.Add(Me.lblTotalSC)
        Me.gbRegNoSearch.Controls.Add(Me.chkSCAll)
        Me.gbRegNoSearch.Controls.Add(Me.cmdProceedToTC)
        Me.gbRegNoSearch.Controls.Add(Me.Label4)
        Me.gbRegNoSearch.Controls.Add(Me.chkSC)
        Me.gbRegNoSearch.Controls.Add(Me.lblTotalPC)
        Me.gbRegNoSearch.Controls.Add(Me.lblTotalTC)
        Me.gbRegNoSearch.Controls.Add(Me.lblTotalTD)
        Me.gbRegNoSearch.Controls.Add(Me.chkNA)
        Me.gbRegNoSearch.Controls.Add(Me.chkNS)
        Me.gbRegNoSearch.Controls.Add(Me.chkSNJ)
        Me.gbRegNoSearch.Controls.Add(Me.chkPCAll)
        Me.gbRegNoSearch.Controls.Add(Me.chkTCAll)
        Me.gbRegNoSearch.Controls.Add(Me.chkTDAll)
        Me.gbRegNoSearch.Controls.Add(Me.cmdProceedPC)
        Me.gbRegNoSearch.Controls.Add(Me.cmdProceedToSC)
        Me.gbRegNoSearch.Controls.Add(Me.lblPC)
        Me.gbRegNoSearch.Controls.Add(Me.lblTC)
        Me.gbRegNoSearch.Controls.Add(Me.chkPC)
        Me.gbRegNoSearch.Controls.Add(Me.chkTC)
        Me.gbRegNoSearch.Controls.Add(Me.cmdProceed)
        Me.gbRegNoSearch.Controls.Add(Me.chkTD)
        Me.gbRegNoSearch.Controls.Add(Me.lblTD)
        Me.gbRegNoSearch.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbRegNoSearch.Location = New System.Drawing.Point(497, 330)
        Me.gbRegNoSearch.Name = "gbRegNoSearch"
        Me.gbRegNoSearch.Size = New System.Drawing.Size(605, 263)
        Me.gbRegNoSearch.TabIndex = 142
        Me.gbRegNoSearch.TabStop = False
        Me.gbRegNoSearch.Text = "Registration Number Search"
        '
        'chkControlCentres
        '
        Me.chkControlCentres.AutoSize = True
        Me.chkControlCentres.ForeColor = System.Drawing.Color.Green
        Me.chkControlCentres.Location = New System.Drawing.Point(161, 204)
        Me.chkControlCentres.Name = "chkControlCentres"
        Me.chkControlCentres.Size = New System.Drawing.Size(125, 19)
        Me.chkControlCentres.TabIndex = 162
        Me.chkControlCentres.Text = "Control Centres"
        Me.chkControlCentres.UseVisualStyleBackColor = True
        '
        'lblTotalSC
        '
        Me.lblTotalSC.AutoSize = True
        Me.lblTotalSC.Location = New System.Drawing.Point(200, 186)
        Me.lblTotalSC.Name = "lblTotalSC"
        Me.lblTotalSC.Size = New System.Drawing.Size(57, 15)
        Me.lblTotalSC.TabIndex = 161
        Me.lblTotalSC.Text = "TotalSC"
        '
        'chkSCAll
        '
        Me.chkSCAll.AutoSize = True
        Me.chkSCAll.ForeColor = System.Drawing.Color.Maroon
        Me.chkSCAll.Location = New System.Drawing.Point(161, 184)
        Me.chkSCAll.Name = "chkSCAll"
        Me.chkSCAll.Size = New System.Drawing.Size(42, 19)
        Me.chkSCAll.TabIndex = 160
        Me.chkSCAll.Text = "All"
        Me.chkSCAll.UseVisualStyleBackColor = True
        '
        'cmdProceedToTC
        '
        Me.cmdProceedToTC.BackColor = System.Drawing.Color.Lavender
        Me.cmdProceedToTC.Font = New System.Drawing.Font("Rockwell Condensed", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdProceedToTC.ForeColor = System.Drawing.Color.Navy
        Me.cmdProceedToTC.Location = New System.Drawing.Point(270, 38)
        Me.cmdProceedToTC.Name = "cmdProceedToTC"
        Me.cmdProceedToTC.Size = New System.Drawing.Size(23, 139)
        Me.cmdProceedToTC.TabIndex = 159
        Me.cmdProceedToTC.Text = ">"
        Me.cmdProceedToTC.UseVisualStyleBackColor = False
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(161, 19)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(92, 16)
        Me.Label4.TabIndex = 158
        Me.Label4.Text = "Study Centre"
        '
        'chkSC
        '
        Me.chkSC.ColumnWidth = 40
        Me.chkSC.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSC.FormattingEnabled = True
        Me.chkSC.Location = New System.Drawing.Point(161, 38)
        Me.chkSC.MultiColumn = True
        Me.chkSC.Name = "chkSC"
        Me.chkSC.Size = New System.Drawing.Size(110, 139)
        Me.chkSC.TabIndex = 157
        '
        'lblTotalPC
        '
        Me.lblTotalPC.AutoSize = True
        Me.lblTotalPC.Location = New System.Drawing.Point(463, 184)
        Me.lblTotalPC.Name = "lblTotalPC"
        Me.lblTotalPC.Size = New System.Drawing.Size(57, 15)
        Me.lblTotalPC.TabIndex = 156
        Me.lblTotalPC.Text = "TotalPC"
        '
        'lblTotalTC
        '
        Me.lblTotalTC.AutoSize = True
        Me.lblTotalTC.Location = New System.Drawing.Point(342, 183)
        Me.lblTotalTC.Name = "lblTotalTC"
        Me.lblTotalTC.Size = New System.Drawing.Size(56, 15)
        Me.lblTotalTC.TabIndex = 155
        Me.lblTotalTC.Text = "TotalTC"
        '
        'lblTotalTD
        '
        Me.lblTotalTD.AutoSize = True
        Me.lblTotalTD.Location = New System.Drawing.Point(48, 184)
        Me.lblTotalTD.Name = "lblTotalTD"
        Me.lblTotalTD.Size = New System.Drawing.Size(57, 15)
        Me.lblTotalTD.TabIndex = 154
        Me.lblTotalTD.Text = "TotalTD"
        '
        'chkNA
        '
        Me.chkNA.AutoSize = True
        Me.chkNA.ForeColor = System.Drawing.Color.Maroon
        Me.chkNA.Location = New System.Drawing.Point(66, 235)
        Me.chkNA.Name = "chkNA"
        Me.chkNA.Size = New System.Drawing.Size(113, 19)
        Me.chkNA.TabIndex = 153
        Me.chkNA.Text = "Not Appeared"
        Me.chkNA.UseVisualStyleBackColor = True
        '
        'chkNS
        '
        Me.chkNS.AutoSize = True
        Me.chkNS.ForeColor = System.Drawing.Color.Maroon
        Me.chkNS.Location = New System.Drawing.Point(185, 235)
        Me.chkNS.Name = "chkNS"
        Me.chkNS.Size = New System.Drawing.Size(108, 19)
        Me.chkNS.TabIndex = 152
        Me.chkNS.Text = "Not Selected"
        Me.chkNS.UseVisualStyleBackColor = True
        '
        'chkSNJ
        '
        Me.chkSNJ.AutoSize = True
        Me.chkSNJ.ForeColor = System.Drawing.Color.Maroon
        Me.chkSNJ.Location = New System.Drawing.Point(5, 235)
        Me.chkSNJ.Name = "chkSNJ"
        Me.chkSNJ.Size = New System.Drawing.Size(52, 19)
        Me.chkSNJ.TabIndex = 151
        Me.chkSNJ.Text = "SNJ"
        Me.chkSNJ.UseVisualStyleBackColor = True
        '
        'chkPCAll
        '
        Me.chkPCAll.AutoSize = True
        Me.chkPCAll.ForeColor = System.Drawing.Color.Maroon
        Me.chkPCAll.Location = New System.Drawing.Point(424, 182)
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
        Me.chkTCAll.Location = New System.Drawing.Point(297, 182)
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
        Me.chkTDAll.Location = New System.Drawing.Point(0, 183)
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
        Me.cmdProceedPC.Location = New System.Drawing.Point(403, 38)
        Me.cmdProceedPC.Name = "cmdProceedPC"
        Me.cmdProceedPC.Size = New System.Drawing.Size(23, 139)
        Me.cmdProceedPC.TabIndex = 147
        Me.cmdProceedPC.Text = ">"
        Me.cmdProceedPC.UseVisualStyleBackColor = False
        '
        'cmdProceedToSC
        '
        Me.cmdProceedToSC.BackColor = System.Drawing.Color.Lavender
        Me.cmdProceedToSC.Font = New System.Drawing.Font("Rockwell Condensed", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdProceedToSC.ForeColor = System.Drawing.Color.Navy
        Me.cmdProceedToSC.Location = New System.Drawing.Point(142, 38)
        Me.cmdProceedToSC.Name = "cmdProceedToSC"
        Me.cmdProceedToSC.Size = New System.Drawing.Size(23, 139)
        Me.cmdProceedToSC.TabIndex = 146
        Me.cmdProceedToSC.Text = ">"
        Me.cmdProceedToSC.UseVisualStyleBackColor = False
        '
        'lblPC
        '
        Me.lblPC.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPC.ForeColor = System.Drawing.Color.Blue
        Me.lblPC.Location = New System.Drawing.Point(425, 20)
        Me.lblPC.Name = "lblPC"
        Me.lblPC.Size = New System.Drawing.Size(89, 16)
        Me.lblPC.TabIndex = 145
        Me.lblPC.Text = "Program Code"
        '
        'lblTC
        '
        Me.lblTC.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTC.ForeColor = System.Drawing.Color.Blue
        Me.lblTC.Location = New System.Drawing.Point(306, 19)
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
        Me.chkPC.Location = New System.Drawing.Point(424, 38)
        Me.chkPC.MultiColumn = True
        Me.chkPC.Name = "chkPC"
        Me.chkPC.Size = New System.Drawing.Size(105, 139)
        Me.chkPC.TabIndex = 143
        '
        'chkTC
        '
        Me.chkTC.ColumnWidth = 40
        Me.chkTC.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkTC.FormattingEnabled = True
        Me.chkTC.Location = New System.Drawing.Point(294, 38)
        Me.chkTC.MultiColumn = True
        Me.chkTC.Name = "chkTC"
        Me.chkTC.Size = New System.Drawing.Size(110, 139)
        Me.chkTC.TabIndex = 142
        '
        'cmdProceed
        '
        Me.cmdProceed.BackColor = System.Drawing.Color.Lavender
        Me.cmdProceed.Font = New System.Drawing.Font("Times New Roman", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdProceed.ForeColor = System.Drawing.Color.Navy
        Me.cmdProceed.Location = New System.Drawing.Point(428, 227)
        Me.cmdProceed.Name = "cmdProceed"
        Me.cmdProceed.Size = New System.Drawing.Size(92, 27)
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
        Me.chkTD.Size = New System.Drawing.Size(145, 139)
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
        'ProgressBar2
        '
        Me.ProgressBar2.Location = New System.Drawing.Point(26, 712)
        Me.ProgressBar2.Name = "ProgressBar2"
        Me.ProgressBar2.Size = New System.Drawing.Size(1076, 22)
        Me.ProgressBar2.Step = 1
        Me.ProgressBar2.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.ProgressBar2.TabIndex = 143
        '
        'gbBrowse
        '
        Me.gbBrowse.BackColor = System.Drawing.Color.Transparent
        Me.gbBrowse.Controls.Add(Me.lblImport)
        Me.gbBrowse.Controls.Add(Me.lblImportCnt)
        Me.gbBrowse.Controls.Add(Me.LinkLabel1)
        Me.gbBrowse.Controls.Add(Me.cmdImport)
        Me.gbBrowse.Controls.Add(Me.lblPercent)
        Me.gbBrowse.Controls.Add(Me.lblSheet)
        Me.gbBrowse.Controls.Add(Me.ProgressBar1)
        Me.gbBrowse.Controls.Add(Me.txtFileName)
        Me.gbBrowse.Controls.Add(Me.cmdBrowse)
        Me.gbBrowse.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbBrowse.Location = New System.Drawing.Point(288, 34)
        Me.gbBrowse.Name = "gbBrowse"
        Me.gbBrowse.Size = New System.Drawing.Size(808, 138)
        Me.gbBrowse.TabIndex = 144
        Me.gbBrowse.TabStop = False
        Me.gbBrowse.Text = "Browse for your Excel Sheet"
        '
        'lblImport
        '
        Me.lblImport.AutoSize = True
        Me.lblImport.BackColor = System.Drawing.Color.Transparent
        Me.lblImport.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblImport.ForeColor = System.Drawing.Color.Red
        Me.lblImport.Location = New System.Drawing.Point(45, 102)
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
        Me.lblImportCnt.Location = New System.Drawing.Point(12, 102)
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
        Me.LinkLabel1.Location = New System.Drawing.Point(525, 27)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(186, 13)
        Me.LinkLabel1.TabIndex = 140
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "Click Here for Excel Format"
        '
        'cmdImport
        '
        Me.cmdImport.BackColor = System.Drawing.Color.Lavender
        Me.cmdImport.Font = New System.Drawing.Font("Times New Roman", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdImport.ForeColor = System.Drawing.Color.Navy
        Me.cmdImport.Location = New System.Drawing.Point(644, 46)
        Me.cmdImport.Name = "cmdImport"
        Me.cmdImport.Size = New System.Drawing.Size(70, 29)
        Me.cmdImport.TabIndex = 82
        Me.cmdImport.Text = "Import"
        Me.cmdImport.UseVisualStyleBackColor = False
        '
        'lblPercent
        '
        Me.lblPercent.AutoSize = True
        Me.lblPercent.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPercent.ForeColor = System.Drawing.Color.Maroon
        Me.lblPercent.Location = New System.Drawing.Point(647, 86)
        Me.lblPercent.Name = "lblPercent"
        Me.lblPercent.Size = New System.Drawing.Size(40, 13)
        Me.lblPercent.TabIndex = 138
        Me.lblPercent.Text = "Perce"
        '
        'lblSheet
        '
        Me.lblSheet.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSheet.ForeColor = System.Drawing.Color.Maroon
        Me.lblSheet.Location = New System.Drawing.Point(6, 21)
        Me.lblSheet.Name = "lblSheet"
        Me.lblSheet.Size = New System.Drawing.Size(647, 26)
        Me.lblSheet.TabIndex = 81
        Me.lblSheet.Text = "Your Excel Sheet Name Should be ""Sheet1"""
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(11, 81)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(630, 18)
        Me.ProgressBar1.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.ProgressBar1.TabIndex = 137
        '
        'txtFileName
        '
        Me.txtFileName.BackColor = System.Drawing.Color.White
        Me.txtFileName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFileName.Location = New System.Drawing.Point(9, 50)
        Me.txtFileName.Name = "txtFileName"
        Me.txtFileName.Size = New System.Drawing.Size(546, 21)
        Me.txtFileName.TabIndex = 10
        '
        'cmdBrowse
        '
        Me.cmdBrowse.BackColor = System.Drawing.Color.Lavender
        Me.cmdBrowse.Font = New System.Drawing.Font("Times New Roman", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBrowse.ForeColor = System.Drawing.Color.Navy
        Me.cmdBrowse.Location = New System.Drawing.Point(561, 46)
        Me.cmdBrowse.Name = "cmdBrowse"
        Me.cmdBrowse.Size = New System.Drawing.Size(70, 29)
        Me.cmdBrowse.TabIndex = 9
        Me.cmdBrowse.Text = "Browse"
        Me.cmdBrowse.UseVisualStyleBackColor = False
        '
        'gbMsg
        '
        Me.gbMsg.BackColor = System.Drawing.Color.Transparent
        Me.gbMsg.Controls.Add(Me.dtScheduledOn)
        Me.gbMsg.Controls.Add(Me.Label1)
        Me.gbMsg.Controls.Add(Me.chkTransactional)
        Me.gbMsg.Controls.Add(Me.cmdGo)
        Me.gbMsg.Controls.Add(Me.chkPromotional)
        Me.gbMsg.Controls.Add(Me.txtMsg)
        Me.gbMsg.Controls.Add(Me.lblMsgType)
        Me.gbMsg.Controls.Add(Me.Label3)
        Me.gbMsg.Controls.Add(Me.lblCnt)
        Me.gbMsg.Controls.Add(Me.lblCount)
        Me.gbMsg.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbMsg.Location = New System.Drawing.Point(8, 178)
        Me.gbMsg.Name = "gbMsg"
        Me.gbMsg.Size = New System.Drawing.Size(1088, 146)
        Me.gbMsg.TabIndex = 156
        Me.gbMsg.TabStop = False
        Me.gbMsg.Text = "Message"
        '
        'chkTransactional
        '
        Me.chkTransactional.AutoSize = True
        Me.chkTransactional.ForeColor = System.Drawing.Color.Maroon
        Me.chkTransactional.Location = New System.Drawing.Point(511, 108)
        Me.chkTransactional.Name = "chkTransactional"
        Me.chkTransactional.Size = New System.Drawing.Size(122, 20)
        Me.chkTransactional.TabIndex = 158
        Me.chkTransactional.Text = "Transactional"
        Me.chkTransactional.UseVisualStyleBackColor = True
        '
        'cmdGo
        '
        Me.cmdGo.BackColor = System.Drawing.Color.Lavender
        Me.cmdGo.Font = New System.Drawing.Font("Times New Roman", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdGo.ForeColor = System.Drawing.Color.Navy
        Me.cmdGo.Location = New System.Drawing.Point(924, 106)
        Me.cmdGo.Name = "cmdGo"
        Me.cmdGo.Size = New System.Drawing.Size(80, 29)
        Me.cmdGo.TabIndex = 143
        Me.cmdGo.Text = "Go"
        Me.cmdGo.UseVisualStyleBackColor = False
        '
        'chkPromotional
        '
        Me.chkPromotional.AutoSize = True
        Me.chkPromotional.ForeColor = System.Drawing.Color.Maroon
        Me.chkPromotional.Location = New System.Drawing.Point(395, 108)
        Me.chkPromotional.Name = "chkPromotional"
        Me.chkPromotional.Size = New System.Drawing.Size(110, 20)
        Me.chkPromotional.TabIndex = 157
        Me.chkPromotional.Text = "Promotional"
        Me.chkPromotional.UseVisualStyleBackColor = True
        '
        'lblMsgType
        '
        Me.lblMsgType.AutoSize = True
        Me.lblMsgType.BackColor = System.Drawing.Color.Transparent
        Me.lblMsgType.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMsgType.ForeColor = System.Drawing.Color.Red
        Me.lblMsgType.Location = New System.Drawing.Point(295, 108)
        Me.lblMsgType.Name = "lblMsgType"
        Me.lblMsgType.Size = New System.Drawing.Size(107, 16)
        Me.lblMsgType.TabIndex = 156
        Me.lblMsgType.Text = "Message Type "
        '
        'txtCC
        '
        Me.txtCC.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.txtCC.Enabled = False
        Me.txtCC.Location = New System.Drawing.Point(868, 749)
        Me.txtCC.Name = "txtCC"
        Me.txtCC.ReadOnly = True
        Me.txtCC.Size = New System.Drawing.Size(228, 20)
        Me.txtCC.TabIndex = 157
        '
        'lblCC
        '
        Me.lblCC.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCC.ForeColor = System.Drawing.Color.Blue
        Me.lblCC.Location = New System.Drawing.Point(738, 747)
        Me.lblCC.Name = "lblCC"
        Me.lblCC.Size = New System.Drawing.Size(128, 23)
        Me.lblCC.TabIndex = 158
        Me.lblCC.Text = "Controlling Centres"
        Me.lblCC.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'gbMobNos
        '
        Me.gbMobNos.BackColor = System.Drawing.Color.Transparent
        Me.gbMobNos.Controls.Add(Me.cmdSendSMS)
        Me.gbMobNos.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbMobNos.Location = New System.Drawing.Point(11, 608)
        Me.gbMobNos.Name = "gbMobNos"
        Me.gbMobNos.Size = New System.Drawing.Size(1088, 56)
        Me.gbMobNos.TabIndex = 138
        Me.gbMobNos.TabStop = False
        Me.gbMobNos.Text = "Send SMS"
        '
        'SendSMSCorporate
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1115, 791)
        Me.Controls.Add(Me.txtCC)
        Me.Controls.Add(Me.lblCC)
        Me.Controls.Add(Me.gbMsg)
        Me.Controls.Add(Me.gbBrowse)
        Me.Controls.Add(Me.ProgressBar2)
        Me.Controls.Add(Me.gbRegNoSearch)
        Me.Controls.Add(Me.gbEnrSearch)
        Me.Controls.Add(Me.gbMobNos)
        Me.Controls.Add(Me.gbLink)
        Me.Controls.Add(Me.Label85)
        Me.Name = "SendSMSCorporate"
        Me.Text = "Send SMS Corporate"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.gbLink.ResumeLayout(False)
        Me.gbLink.PerformLayout()
        Me.gbEnoBatchwiseSearch.ResumeLayout(False)
        Me.gbEnoBatchwiseSearch.PerformLayout()
        Me.gbEnrSearch.ResumeLayout(False)
        Me.gbEnrSearch.PerformLayout()
        Me.gbRegNoSearch.ResumeLayout(False)
        Me.gbRegNoSearch.PerformLayout()
        Me.gbBrowse.ResumeLayout(False)
        Me.gbBrowse.PerformLayout()
        Me.gbMsg.ResumeLayout(False)
        Me.gbMsg.PerformLayout()
        Me.gbMobNos.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label85 As System.Windows.Forms.Label
    Friend WithEvents gbLink As System.Windows.Forms.GroupBox
    Friend WithEvents optENoS As System.Windows.Forms.RadioButton
    Friend WithEvents optRNoS As System.Windows.Forms.RadioButton
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblCount As System.Windows.Forms.Label
    Friend WithEvents lblCnt As System.Windows.Forms.Label
    Friend WithEvents txtMsg As System.Windows.Forms.TextBox
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents cmdSendSMS As System.Windows.Forms.Button
    Friend WithEvents gbEnoBatchwiseSearch As System.Windows.Forms.GroupBox
    Friend WithEvents cmbSC As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lstBC As System.Windows.Forms.CheckedListBox
    Friend WithEvents cmdENoSubmit As System.Windows.Forms.Button
    Friend WithEvents lblSC As System.Windows.Forms.Label
    Friend WithEvents lblCP As System.Windows.Forms.Label
    Friend WithEvents lblYr As System.Windows.Forms.Label
    Friend WithEvents cmbStCen As System.Windows.Forms.ComboBox
    Friend WithEvents gbEnrSearch As System.Windows.Forms.GroupBox
    Friend WithEvents cmbCPgm As System.Windows.Forms.ComboBox
    Friend WithEvents cmdENoSubmitYrs As System.Windows.Forms.Button
    Friend WithEvents lblOR As System.Windows.Forms.Label
    Friend WithEvents txtYrs As System.Windows.Forms.TextBox
    Friend WithEvents gbRegNoSearch As System.Windows.Forms.GroupBox
    Friend WithEvents cmdProceed As System.Windows.Forms.Button
    Friend WithEvents chkTD As System.Windows.Forms.CheckedListBox
    Friend WithEvents lblTD As System.Windows.Forms.Label
    Friend WithEvents chkPC As System.Windows.Forms.CheckedListBox
    Friend WithEvents chkTC As System.Windows.Forms.CheckedListBox
    Friend WithEvents lblTC As System.Windows.Forms.Label
    Friend WithEvents lblPC As System.Windows.Forms.Label
    Friend WithEvents cmdProceedToSC As System.Windows.Forms.Button
    Friend WithEvents cmdProceedPC As System.Windows.Forms.Button
    Friend WithEvents chkPCAll As System.Windows.Forms.CheckBox
    Friend WithEvents chkTCAll As System.Windows.Forms.CheckBox
    Friend WithEvents chkTDAll As System.Windows.Forms.CheckBox
    Friend WithEvents ProgressBar2 As System.Windows.Forms.ProgressBar
    Friend WithEvents chkBCAll As System.Windows.Forms.CheckBox
    Friend WithEvents chkSNJ As System.Windows.Forms.CheckBox
    Friend WithEvents chkAlumni As System.Windows.Forms.CheckBox
    Friend WithEvents chkNS As System.Windows.Forms.CheckBox
    Friend WithEvents chkNA As System.Windows.Forms.CheckBox
    Friend WithEvents optENo As System.Windows.Forms.RadioButton
    Friend WithEvents optRNo As System.Windows.Forms.RadioButton
    Friend WithEvents gbBrowse As System.Windows.Forms.GroupBox
    Friend WithEvents lblImport As System.Windows.Forms.Label
    Friend WithEvents lblImportCnt As System.Windows.Forms.Label
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents cmdImport As System.Windows.Forms.Button
    Friend WithEvents lblPercent As System.Windows.Forms.Label
    Friend WithEvents lblSheet As System.Windows.Forms.Label
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents txtFileName As System.Windows.Forms.TextBox
    Friend WithEvents cmdBrowse As System.Windows.Forms.Button
    Friend WithEvents gbMsg As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents dtScheduledOn As System.Windows.Forms.DateTimePicker
    Friend WithEvents cmdGo As System.Windows.Forms.Button
    Friend WithEvents txtCC As System.Windows.Forms.TextBox
    Friend WithEvents lblCC As System.Windows.Forms.Label
    Friend WithEvents lblTotalTC As System.Windows.Forms.Label
    Friend WithEvents lblTotalTD As System.Windows.Forms.Label
    Friend WithEvents lblTotalPC As System.Windows.Forms.Label
    Friend WithEvents chkTransactional As System.Windows.Forms.CheckBox
    Friend WithEvents chkPromotional As System.Windows.Forms.CheckBox
    Friend WithEvents lblMsgType As System.Windows.Forms.Label
    Friend WithEvents gbMobNos As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents chkCurrentEnoStudents As System.Windows.Forms.CheckBox
    Friend WithEvents cmdProceedToTC As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents chkSC As System.Windows.Forms.CheckedListBox
    Friend WithEvents lblTotalSC As System.Windows.Forms.Label
    Friend WithEvents chkSCAll As System.Windows.Forms.CheckBox
    Friend WithEvents chkControlCentres As System.Windows.Forms.CheckBox
End Class
