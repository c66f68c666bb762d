' Schedules corporate SMS messages in two stages: stored procedures first stage the recipients,
' then cmdSendSMS moves the staged batch to delivery. Recipients come from one of four modes. An
' Excel list of registration or enrollment numbers is inserted row by row into SendSMSCorpTmp and
' then processed by sp_SMSCorp_Excel. A registration search narrows test dates to study centres,
' test centres and program codes. An enrollment search works by study centre, with program and
' years or with batch codes. Every staging call sends the message text, sender, scheduled time and
' Promotional or Transactional type, and a "Yes" or "Success" reply shows the mobile-number panel.
' Handlers pass selections to each other through shared fields such as TDat, SCent, TCent and TPc,
' and the registration search buttons must be used in order because each list is filled from the
' selections made before it.
Imports System.Data.SqlClient
Imports System.Data.OleDb
Public Class SendSMSCorporate
    ''' <summary>
    ''' Shared connection for the stored-procedure handlers; each handler that uses it first
    ''' replaces it with a new SqlConnection on Conn1.
    ''' </summary>
    Dim sqlCon1 As New SqlClient.SqlConnection
    Dim sqlCon2 As New SqlClient.SqlConnection
    Dim sqlCon3 As New SqlClient.SqlConnection
    Dim da3 As SqlClient.SqlDataAdapter
    Dim ds3 As DataSet
    Dim da As SqlClient.SqlDataAdapter
    Dim ds As DataSet
    ''' <summary>
    ''' Reader shared by the Proceed handlers that fill the study-centre, test-centre and
    ''' program-code lists; LoadCentreCodes uses its own local reader.
    ''' </summary>
    Dim dr As SqlClient.SqlDataReader
    Dim daa As SqlClient.SqlDataAdapter
    Dim dss As DataSet
    Dim daa1 As SqlClient.SqlDataAdapter
    Dim dss1 As DataSet
    Dim da1 As SqlClient.SqlDataAdapter
    Dim ds1 As DataSet
    Dim dds As DataSet
    Dim dda As SqlClient.SqlDataAdapter
    Dim daBC As SqlClient.SqlDataAdapter
    Dim dsBC As DataSet
    Dim BCSearch As Boolean
    ''' <summary>
    ''' Shared command; each handler that uses it builds a new command into it first, and the Excel
    ''' import reuses one command for every row's INSERT.
    ''' </summary>
    Dim cmd As SqlClient.SqlCommand
    ''' <summary>
    ''' Holds the parameter list and then the INSERT text for one Excel row; it is reset to empty
    ''' after every row.
    ''' </summary>
    Dim Sqlstr As String
    ''' <summary>
    ''' Last path segment of the chosen workbook, used only to choose the OLE DB provider.
    ''' </summary>
    Dim strFileName As String
    Dim stt As String
    Dim stt1 As String
    Dim StudentName, BatCode, stBC, Dat As String
    Dim msg, MsgType, BC As String
    Dim Items As String
    Dim RNo, ENo, Mob, CMob, FMob, MMob As String
    Dim st As String
    Dim chkVar As Integer
    Dim x, i, SMSCnt, ConstCnt, MsgCNT As Integer
    ''' <summary>
    ''' Comma-joined text of the checked test dates, test centres, study centres and program codes,
    ''' shared by the registration search handlers; after cmdProceedPC, TDat and TCent may hold
    ''' "All" instead.
    ''' </summary>
    Dim TDat, TCent, TSc, TPc As String
    Dim BatchCodes As String
    ''' <summary>
    ''' Comma-joined checked study centres, built by cmdProceedToTC for the test-centre query.
    ''' </summary>
    Dim SCent As String
    Dim IsConstNull As Boolean
    Dim StudID As String
    Dim v1, v2, v3, v4, v5, v6, v7, v8, v9, v10 As String
    Dim c1, c2, c3, c4, c5, c6, c7, c8, c9, c10 As String
    Dim ConstMsg, ConstMsgP As String
    Dim cst1, cst2, cst3, cst4, cst5, cst6, cst7, cst8, cst9, cst10 As Boolean
    ''' <summary>
    ''' Connection string from the erp_db setting; LoadCentreCodes reads the same setting directly,
    ''' and only MoveMsgFromSendSMSCorpTmpToSendSMSCorp uses GlobalCls.ConStr instead.
    ''' </summary>
    Dim Conn1 As String = My.Settings.erp_db
    Dim myConnect As New SqlClient.SqlConnection
    Dim com1 As New SqlClient.SqlCommand
    ''' <summary>
    ''' "64" or "32", set at load from the operating system's bitness and read by cmdImport when it
    ''' chooses the Excel provider.
    ''' </summary>
    Dim MachineType As String
    Dim Logby As String
    Dim ENrBatchCode() As String
    ''' <summary>
    ''' Checked-item counts captured by cmdProceed; RegNoTestDateOnly adds a filter parameter only
    ''' for lists whose count is above zero.
    ''' </summary>
    Dim CntTD, CntSC, CntTC, CntPC As Long
    ''' <summary>
    ''' Result table of the last staging call; the text in row 0, column 0 decides whether sending
    ''' is enabled.
    ''' </summary>
    Dim dt As New DataTable
    ''' <summary>
    ''' "Registration" or "Enrollment", depending on the Excel mode; it is written with each
    ''' imported row.
    ''' </summary>
    Dim ReceiverType As String

    ''' <summary>
    ''' Reads the length that TextChanged writes into lblCnt, so once the box holds 160 characters
    ''' every further typed character is discarded; Val turns the label text into a number for the
    ''' comparison.
    ''' </summary>
    Private Sub txtMsg_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMsg.KeyPress
        If Val(lblCnt.Text) > 159 Then
            e.Handled = True 'stops the entry of any other character
        End If
    End Sub

    ''' <summary>
    ''' Keeps lblCnt equal to the current character count; the KeyPress limit reads this label, so
    ''' the two must stay in step.
    ''' </summary>
    Private Sub txtMsg_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMsg.TextChanged
        lblCnt.Text = Len(txtMsg.Text)
    End Sub
    Private Sub GetContactDetails(ByVal SID As Object)
    End Sub
    Private Sub GenerateRNoMsg(ByVal ConstMsgP As Object, ByVal NoOfEnabledCmbbox As Object, ByVal c1 As Object, ByVal c2 As Object, ByVal c3 As Object, ByVal c4 As Object, ByVal c5 As Object, ByVal c6 As Object, ByVal c7 As Object, ByVal c8 As Object, ByVal c9 As Object, ByVal c10 As Object)

    End Sub
    Private Sub optENo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        gbEnrSearch.Visible = False
        gbEnoBatchwiseSearch.Visible = False

        gbRegNoSearch.Visible = False

    End Sub

    Private Sub optMob_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        gbEnrSearch.Visible = False
        gbEnoBatchwiseSearch.Visible = False
        gbRegNoSearch.Visible = False

    End Sub

    ''' <summary>
    ''' A new date selection invalidates the test centres and program codes loaded for the old
    ''' dates. Both lists are cleared, and the program-code step stays disabled until the centres
    ''' are loaded again.
    ''' </summary>
    Private Sub chkTD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkTD.Click
        cmdProceedToSC.Enabled = True
        cmdProceedPC.Enabled = False
        chkTC.Items.Clear()
        chkPC.Items.Clear()
    End Sub

    ''' <summary>
    ''' Third step of the registration search: loads program codes into chkPC for the checked test
    ''' dates and test centres. It requires at least one checked test centre.
    ''' </summary>
    Private Sub cmdProceedPC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdProceedPC.Click
        chkPC.Items.Clear()
        chkPCAll.Enabled = True
        If chkTC.CheckedItems.Count > 0 Then
            sqlCon1 = New SqlConnection
            sqlCon1.ConnectionString = Conn1
            sqlCon1.Open()


            ' When chkTDAll is ticked, the literal "All" is sent instead of the list; for example,
            ' dates A and B checked without the All box give "A,B".
            If chkTDAll.Checked = False Then
                For i = 0 To chkTD.CheckedItems.Count - 1
                    If i = 0 Then
                        TDat = chkTD.CheckedItems(i)
                    Else
                        TDat = TDat & "," & chkTD.CheckedItems(i)
                    End If
                Next
            Else
                TDat = "All"
            End If
            If chkTCAll.Checked = False Then
                For i = 0 To chkTC.CheckedItems.Count - 1
                    If i = 0 Then
                        TCent = chkTC.CheckedItems(i)
                    Else
                        TCent = TCent & "," & chkTC.CheckedItems(i)
                    End If
                Next
            Else
                TCent = "All"
            End If

            cmd.Connection = sqlCon1
            ' sp_SMSCorp_RNoGetProgramCodes returns one code per row in its first column, and each
            ' code becomes a chkPC item.
            cmd = New SqlClient.SqlCommand("sp_SMSCorp_RNoGetProgramCodes", sqlCon1)
            cmd.CommandType = CommandType.StoredProcedure
            cmd.Parameters.AddWithValue("@TestDate", TDat)
            cmd.Parameters.AddWithValue("@TC", TCent)
            dr = cmd.ExecuteReader

            Do While dr.Read

                chkPC.Items.Add(dr(0))

            Loop
            sqlCon1.Close()

            ' Shows how many program codes were loaded, so an empty result is visible as "Tot: 0".
            lblTotalPC.Text = "Tot: " & chkPC.Items.Count.ToString

        Else
            MsgBox("Please select atleast one Test Centre.")
            chkTC.Focus()

        End If

    End Sub

    ''' <summary>
    ''' Changing All dates resets every All box further down and disables them, since their lists
    ''' will be reloaded from the new dates. Checking it ticks every date and enables the
    ''' study-centre step; clearing it unticks every date and disables both proceed buttons. In both
    ''' cases the test-centre and program lists are emptied.
    ''' </summary>
    Private Sub chkTDAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkTDAll.CheckedChanged
        chkSCAll.Checked = False
        chkSCAll.Enabled = False
        chkTCAll.Checked = False
        chkTCAll.Enabled = False
        chkPCAll.Checked = False
        chkPCAll.Enabled = False
        If chkTDAll.Checked = True Then
            For i = 0 To chkTD.Items.Count - 1
                chkTD.SetItemChecked(i, True)
            Next
            cmdProceedToSC.Enabled = True
            cmdProceedPC.Enabled = False
            chkTC.Items.Clear()
            chkPC.Items.Clear()
        Else
            For i = 0 To chkTD.Items.Count - 1
                chkTD.SetItemChecked(i, False)
            Next
            cmdProceedToSC.Enabled = False
            cmdProceedPC.Enabled = False
            chkTC.Items.Clear()
            chkPC.Items.Clear()
        End If
    End Sub

    ''' <summary>
    ''' Same pattern one level down: ticks or clears every test centre, empties the program codes
    ''' and disables chkPCAll until cmdProceedPC reloads them. Only the checked state enables
    ''' cmdProceedPC.
    ''' </summary>
    Private Sub chkTCAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkTCAll.CheckedChanged
        chkPCAll.Checked = False
        chkPCAll.Enabled = False
        If chkTCAll.Checked = True Then
            For i = 0 To chkTC.Items.Count - 1
                chkTC.SetItemChecked(i, True)
            Next
            cmdProceedPC.Enabled = True
            chkPC.Items.Clear()
        Else
            For i = 0 To chkTC.Items.Count - 1
                chkTC.SetItemChecked(i, False)
            Next
            cmdProceedPC.Enabled = False
            chkPC.Items.Clear()
        End If
    End Sub

    ''' <summary>
    ''' Ticks or clears every loaded program code; it has no effect while chkPC is empty.
    ''' </summary>
    Private Sub chkPCAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPCAll.CheckedChanged
        If chkPCAll.Checked = True Then
            For i = 0 To chkPC.Items.Count - 1
                chkPC.SetItemChecked(i, True)
            Next
        Else
            For i = 0 To chkPC.Items.Count - 1
                chkPC.SetItemChecked(i, False)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Final step of the registration search: records how many items are checked in each of the
    ''' four lists, then stages messages through RegNoTestDateOnly. Only a test date is required;
    ''' lists with nothing checked leave their filters off.
    ''' </summary>
    Private Sub cmdProceed_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdProceed.Click
        CntTD = chkTD.CheckedItems.Count
        CntSC = chkSC.CheckedItems.Count
        CntTC = chkTC.CheckedItems.Count
        CntPC = chkPC.CheckedItems.Count

        If CntTD > 0 Then
            RegNoTestDateOnly(CntTD, CntTC, CntPC, CntSC)
        Else
            MsgBox("Please select atleast one TestDate.")
            chkPC.Focus()

        End If
    End Sub
    Private Function RegNoTestDateOnly(ByVal CntTD As Object, ByVal CntTC As Object, ByVal CntPC As Object, ByVal CntSC As Object)

        ' TCent and TPc start empty; like TSc, each is sent only when its count is above zero, so
        ' a value left from an earlier search is not passed.
        TCent = ""
        TPc = ""


        If CntTD > 0 Then

            For i = 0 To chkTD.CheckedItems.Count - 1
                If i = 0 Then
                    TDat = chkTD.CheckedItems(i)
                Else
                    TDat = TDat & "," & chkTD.CheckedItems(i)
                End If
            Next
        End If
        If CntTC > 0 Then
            For i = 0 To chkTC.CheckedItems.Count - 1
                If i = 0 Then
                    TCent = chkTC.CheckedItems(i)
                Else
                    TCent = TCent & "," & chkTC.CheckedItems(i)
                End If
            Next
        End If

        If CntPC > 0 Then
            For i = 0 To chkPC.CheckedItems.Count - 1
                If i = 0 Then
                    TPc = chkPC.CheckedItems(i)
                Else
                    TPc = TPc & "," & chkPC.CheckedItems(i)
                End If
            Next
        End If
        If CntSC > 0 Then
            For i = 0 To chkSC.CheckedItems.Count - 1
                If i = 0 Then
                    TSc = chkSC.CheckedItems(i)
                Else
                    TSc = TSc & "," & chkSC.CheckedItems(i)
                End If
            Next
        End If

        sqlCon1 = New SqlConnection
        sqlCon1.ConnectionString = Conn1
        cmd = New SqlClient.SqlCommand("sp_SMSCorp_Regno", sqlCon1)
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Parameters.AddWithValue("@TestDate", TDat)
        If CntSC > 0 Then
            cmd.Parameters.AddWithValue("@StudyCentre", TSc)
        End If

        If CntTC > 0 Then
            cmd.Parameters.AddWithValue("@TestCentre", TCent)
        End If
        If CntPC > 0 Then
            cmd.Parameters.AddWithValue("@ProgCode", TPc)
        End If
        ' Message, sender and schedule are always sent. The type is "Promotional" only when that
        ' box is ticked and "Transactional" otherwise, so an unticked pair is still sent as
        ' Transactional.
        cmd.Parameters.AddWithValue("@SMSMSg", txtMsg.Text)
        cmd.Parameters.AddWithValue("@MsgSentBy", Logby)
        cmd.Parameters.AddWithValue("@ScheduledOn", dtScheduledOn.Value)
        If chkPromotional.Checked = True Then
            cmd.Parameters.AddWithValue("@SMSType", "Promotional")
        Else
            cmd.Parameters.AddWithValue("@SMSType", "Transactional")
        End If
        ' The SNJ, NA and NS boxes each add a "Y" flag only when ticked; an unticked box leaves
        ' its parameter off entirely.
        If chkSNJ.Checked = True Then
            cmd.Parameters.AddWithValue("@SNJ", "Y")
        End If
        If chkNA.Checked = True Then
            cmd.Parameters.AddWithValue("@NA", "Y")
        End If
        If chkNS.Checked = True Then
            cmd.Parameters.AddWithValue("@NS", "Y")
        End If

        Try
            sqlCon1.Open()
            dt = New DataTable
            da = New SqlDataAdapter(cmd)
            ' Set on the same command object the adapter holds, so the 2000-second limit applies
            ' to the Fill below even though it is assigned after the adapter is created.
            cmd.CommandTimeout = 2000
            da.Fill(dt)
            ' Only the first cell of the first row is read. "Yes" enables cmdSendSMS and shows the
            ' mobile-number panel, and any other text disables sending. An empty result shows no
            ' message and leaves the buttons as they were.
            If dt.Rows.Count > 0 Then
                If dt.Rows(0).Item(0).ToString = "Yes" Then
                    cmdSendSMS.Enabled = True
                    MsgBox("Successfully Processed. Click SendSMS to send SMS on scheduled time.")
                    gbMobNos.Visible = True
                Else
                    gbMobNos.Visible = False
                    cmdSendSMS.Enabled = False
                    MsgBox("No SMS to be delivered")
                End If
            End If
        Catch ex As Exception
            MsgBox("Exc:" & ex.Message)
        Finally
            sqlCon1.Close()
            sqlCon1.Dispose()
            cmd.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Any click on the test-centre list enables the program-code step; cmdProceedPC still refuses
    ''' to run while nothing is checked.
    ''' </summary>
    Private Sub chkTC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkTC.Click
        cmdProceedPC.Enabled = True
    End Sub

    Private Sub chkTC_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkTC.SelectedIndexChanged
        cmdProceedPC.Enabled = True
    End Sub

    Private Sub chkPC_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPC.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Ticks or clears every batch code; when this box is checked, cmdENoSubmit sends "All" rather
    ''' than the list.
    ''' </summary>
    Private Sub chkBCAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkBCAll.CheckedChanged
        If chkBCAll.Checked = True Then
            For i = 0 To lstBC.Items.Count - 1
                lstBC.SetItemChecked(i, True)
            Next
        Else
            For i = 0 To lstBC.Items.Count - 1
                lstBC.SetItemChecked(i, False)
            Next
        End If
    End Sub

    ''' <summary>
    ''' On every paint, background drawing is handed to ERPHOME.formback with the "ControlPanel"
    ''' key.
    ''' </summary>
    Private Sub SendSMSCorporate_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        ERPHOME.formback("ControlPanel", Me, e)
    End Sub

    Private Sub chkTCAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkTCAll.Click
        cmdProceedPC.Enabled = True
        chkPC.Items.Clear()
    End Sub


    ''' <summary>
    ''' Hides the browse, message, search and mobile-number panels and the second progress bar; Load
    ''' shows the message panel again straight afterwards.
    ''' </summary>
    Private Sub HideAll()
        gbBrowse.Visible = False
        gbMsg.Visible = False
        gbEnrSearch.Visible = False
        gbRegNoSearch.Visible = False
        gbMobNos.Visible = False
        ProgressBar2.Visible = False
    End Sub
    ''' <summary>
    ''' MachineType and Logby are set here before any import or staging can run, and LoadCentreCodes
    ''' may close the form when the user has no centre codes.
    ''' </summary>
    Private Sub SendSMSCorporate_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim x As String = ""
        If Environment.Is64BitOperatingSystem Then
            MachineType = "64"
        Else
            MachineType = "32"
        End If

        HideAll()
        lblPercent.Visible = False
        ProgressBar1.Visible = False
        lblImportCnt.Visible = False

        lblImport.Visible = False
        ERPHOME.setobjects(sender, CP_Forecolor, "ControlPanel")
        ' Change_Resolution receives True unless the form is exactly 1024 pixels wide.
        If Not Me.Width = 1024 Then
            Change_Resolution(Me, True)
        Else
            Change_Resolution(Me, False)
        End If
        Logby = Login.UsernameTextBox.Text
        lblCnt.Text = "0"
        LoadCentreCodes()
        gbMsg.Visible = True
        ' The earliest schedulable time is two hours after the form loads; the picker accepts
        ' nothing earlier.
        dtScheduledOn.MinDate = DateTime.Now.AddHours(2)

    End Sub

    ''' <summary>
    ''' Fills both centre combo boxes from sp_SMSCorp_GetCentCode, keyed by the first five
    ''' characters of the login name. The name must be at least five characters long, because
    ''' Substring runs before the Try.
    ''' </summary>
    Private Sub LoadCentreCodes()
        Dim User As String = Login.UsernameTextBox.Text.Substring(0, 5)
        myConnect = New SqlClient.SqlConnection(My.Settings.erp_db)

        com1 = New SqlClient.SqlCommand("sp_SMSCorp_GetCentCode", myConnect)
        com1.CommandType = CommandType.StoredProcedure
        com1.Parameters.AddWithValue("@UserID", User)
        Dim dr As SqlClient.SqlDataReader
        Try
            myConnect.Open()
            dr = com1.ExecuteReader()
            If dr.HasRows Then
                Do While dr.Read
                    ' A row of "NA" empties both combos and warns, but later rows in the same
                    ' result are still added. A result with no rows closes the form.
                    If dr(0).ToString.Trim = "NA" Then
                        cmbStCen.Items.Clear()
                        cmbSC.Items.Clear()
                        MsgBox("Please check your security Rights")
                    Else
                        cmbStCen.Items.Add(dr(0).ToString.Trim)
                        cmbSC.Items.Add(dr(0).ToString.Trim)
                    End If

                Loop
            Else
                MsgBox("Sorry, No data is available.")
                ' Closing during Load ends the form; Exit Sub still passes through the Finally,
                ' which closes and disposes the connection.
                Me.Close()
                Exit Sub
            End If
        Catch ex As Exception
            MsgBox("Exc:" & ex.Message)
        Finally
            myConnect.Close()
            myConnect.Dispose()
            com1.Dispose()
        End Try
    End Sub


    ''' <summary>
    ''' In both Excel modes the user must first accept a one-column reminder (RegNo or
    ''' EnrollmentNo); Cancel there leaves txtFileName as it was. In the search modes the dialog
    ''' opens without the prompt. The dialog's FileName is copied whatever the dialog returns, so
    ''' cancelling the dialog itself copies its previous or empty name.
    ''' </summary>
    Private Sub cmdBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBrowse.Click

        lblImport.Visible = False
        lblImportCnt.Visible = False

        If optRNo.Checked = True Or optENo.Checked = True Then
            If optRNo.Checked = True Then
                Dim Answer As Integer
                Answer = MsgBox("Please make sure that your Excel Sheet contains only one column 'RegNo'.", MsgBoxStyle.OkCancel)
                If Answer = vbOK Then
                    With OpenFileDialog1
                        .Title = "Browsing for an Excel File"
                        .Filter = "All Excel Files|*.xls;*.xlsx"
                        .FilterIndex = 1
                        .InitialDirectory = "c:\"
                        .ShowDialog()
                    End With

                    txtFileName.Text = OpenFileDialog1.FileName
                Else
                    Exit Sub
                End If
            ElseIf optENo.Checked = True Then
                Dim Answer As Integer
                Answer = MsgBox("Please make sure that your Excel Sheet contains only one column 'EnrollmentNo'.", MsgBoxStyle.OkCancel)
                If Answer = vbOK Then
                    With OpenFileDialog1
                        .Title = "Browsing for an Excel File"
                        .Filter = "All Excel Files|*.xls;*.xlsx"
                        .FilterIndex = 1
                        .InitialDirectory = "c:\"
                        .ShowDialog()
                    End With

                    txtFileName.Text = OpenFileDialog1.FileName
                Else
                    Exit Sub
                End If
            End If
        Else
            With OpenFileDialog1
                .Title = "Browsing for an Excel File"
                .Filter = "All Excel Files|*.xls;*.xlsx"
                .FilterIndex = 1
                .InitialDirectory = "c:\"
                .ShowDialog()
            End With

            txtFileName.Text = OpenFileDialog1.FileName
        End If

    End Sub
    ''' <summary>
    ''' Runs on both checking and unchecking. It shows the browse panel and resets the file name,
    ''' message and other panels, so the message panel comes back only after an import accepts at
    ''' least one number.
    ''' </summary>
    Private Sub optRNo_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optRNo.CheckedChanged
        gbBrowse.Visible = True
        txtFileName.Text = ""
        txtMsg.Text = ""
        gbMobNos.Visible = False
        gbMsg.Visible = False
        gbEnrSearch.Visible = False
        gbRegNoSearch.Visible = False
    End Sub

    ''' <summary>
    ''' Opens the template workbook for the chosen Excel mode with the system's default handler;
    ''' nothing opens in the search modes.
    ''' </summary>
    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        LinkLabel1.LinkVisited = True
        If optRNo.Checked = True Then
            System.Diagnostics.Process.Start("https://templates.example/SMS_TEMPLATES/Corp/RegNo.xls")
        End If
        If optENo.Checked = True Then
            System.Diagnostics.Process.Start("https://templates.example/SMS_TEMPLATES/Corp/ENo.xls")

        End If
    End Sub
    ''' <summary>
    ''' Reads sheet1 of the chosen workbook and inserts each accepted number into SendSMSCorpTmp,
    ''' with the sender and receiver type, as one INSERT per row over sqlCon1. Nothing is staged
    ''' yet; cmdGo later calls MoveMsgFromSendSMSCorpTmpToSendSMSCorp to stage from these rows.
    ''' </summary>
    Private Sub cmdImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImport.Click

        Dim ds As New DataSet
        Dim cn As New OleDbConnection
        Dim da As New OleDbDataAdapter
        Dim cb As New OleDbCommandBuilder
        Dim cmdd As New OleDbCommand
        Dim cnt As Integer = 0
        Dim cntImport As Long
        sqlCon1 = New SqlConnection
        sqlCon1.ConnectionString = Conn1
        sqlCon1.Open()
        cmd = New SqlClient.SqlCommand()
        Logby = Login.UsernameTextBox.Text()
        If optRNo.Checked = True Or optENo.Checked = True Then
            Try
                If optRNo.Checked = True Then
                    ReceiverType = "Registration"
                ElseIf optENo.Checked = True Then
                    ReceiverType = "Enrollment"
                End If
                If txtFileName.Text <> "" Then
                    Dim sqlCon As SqlClient.SqlConnection
                    sqlCon = New SqlClient.SqlConnection
                    Dim data() As String
                    Dim l As Integer
                    ' Keeps the name after the last backslash; for example, C:\data\list.xlsx
                    ' gives list.xlsx.
                    data = Split(txtFileName.Text, "\")
                    For l = 0 To data.Length - 1
                        If l = data.Length - 1 Then
                            strFileName = data(l)
                        End If
                    Next
                    ' A .xlsx file, or any file on 64-bit Windows, goes through the ACE 12.0
                    ' provider. Jet 4.0 is used only for .xls on 32-bit Windows, since Jet reads
                    ' only the older format and has no 64-bit provider. HDR=YES makes the first
                    ' row the header, so the 'RegNo' or 'EnrollmentNo' heading is not imported as
                    ' a number. ACE reads a .xls as Excel 8.0; Excel 12.0 Xml is the .xlsx format.
                    If InStr(strFileName, ".xlsx") > 0 Or MachineType = "64" Then
                        cn.ConnectionString = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & txtFileName.Text & ";Extended Properties=""" & If(InStr(strFileName, ".xlsx") > 0, "Excel 12.0 Xml", "Excel 8.0") & ";HDR=YES"";"
                    Else
                        cn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & txtFileName.Text & ";Extended Properties=""Excel 8.0;HDR=Yes"";"
                    End If
                    cn.Open()
                    txtMsg.Text = ""

                    Try
                        ' The workbook needs a worksheet named sheet1. If it is missing, the error
                        ' is shown, and Exit Sub still runs the outer Finally that closes the
                        ' Excel connection.
                        cmdd = New OleDbCommand("Select * from [sheet1$]", cn)
                        da.SelectCommand = cmdd
                        ds.Clear()
                        da.Fill(ds, "sheet1")
                    Catch ex As Exception
                        MsgBox("exm: " & ex.Message)
                        Exit Sub
                    End Try

                    ProgressBar1.Visible = True
                    lblPercent.Visible = True
                    ProgressBar1.Minimum = 0
                    ' The bar advances one step per sheet row, whether or not the row yields a
                    ' number.
                    ProgressBar1.Maximum = ds.Tables(0).Rows.Count
                    ProgressBar1.Value = 0

                    Sqlstr = ""
                    If ds.Tables(0).Rows.Count > 0 Then

                        For i As Integer = 0 To ds.Tables(0).Rows.Count - 1
                            For j As Integer = 0 To ds.Tables(0).Columns.Count - 1
                                ' The null test checks the first cell for every column, so a row
                                ' whose first cell is empty is skipped as a whole.
                                If Not IsDBNull(ds.Tables(0).Rows(i).Item(0)) Then
                                    ' A cell is accepted only when its text is exactly 19
                                    ' characters in registration mode or 13 in enrollment mode;
                                    ' other cells are skipped without a message and are not
                                    ' counted.
                                    If optRNo.Checked = True And ds.Tables(0).Rows(i).Item(j).ToString.Length = 19 Then
                                        Sqlstr = Sqlstr & "@p" & j & ","
                                        cmd.Parameters.AddWithValue("@p" & j, ds.Tables(0).Rows(i).Item(j).ToString)
                                        cntImport = cntImport + 1
                                    ElseIf optENo.Checked = True And ds.Tables(0).Rows(i).Item(j).ToString.Length = 13 Then
                                        Sqlstr = Sqlstr & "@p" & j & ","
                                        cmd.Parameters.AddWithValue("@p" & j, ds.Tables(0).Rows(i).Item(j).ToString)
                                        cntImport = cntImport + 1
                                    End If

                                End If
                            Next


                            ' For a one-column sheet the text becomes Insert INTO
                            ' SendSMSCorpTmp(RegNo,MsgSentBy,ReceiverType)
                            ' Values(@p0,@MsgSentBy,@ReceiverType) once Mid drops the trailing
                            ' comma. Enrollment numbers also go into the RegNo column and are told
                            ' apart by ReceiverType. The three-column list matches only when one
                            ' cell per row is accepted, which is why Browse asks for a single
                            ' column.
                            If Sqlstr <> "" Then
                                Sqlstr = Sqlstr & "@MsgSentBy,"
                                cmd.Parameters.AddWithValue("@MsgSentBy", Logby)
                                Sqlstr = Sqlstr & "@ReceiverType,"
                                cmd.Parameters.AddWithValue("@ReceiverType", ReceiverType)
                                If optRNo.Checked = True Or optENo.Checked = True Then
                                    Sqlstr = "Insert INTO SendSMSCorpTmp(RegNo,MsgSentBy,ReceiverType) Values(" & Mid(Sqlstr, 1, Len(Sqlstr) - 1) & ")"
                                End If
                                cmd.CommandText = Sqlstr
                                cmd.Connection = sqlCon1
                                cmd.ExecuteNonQuery()
                                ' Parameters are cleared after each insert because the next row
                                ' reuses the same command and the same @p0 name.
                                cmd.Parameters.Clear()
                            End If
                            Sqlstr = ""
                            ProgressBar1.Value = ProgressBar1.Value + 1
                            ' Whole-number percentage; for example, row 3 of 8 gives Int(300 / 8)
                            ' = 37 %.
                            lblPercent.Text = Int((ProgressBar1.Value * 100) / ProgressBar1.Maximum) & " %"
                            lblPercent.Refresh()
                        Next
                        lblImportCnt.Text = cntImport.ToString

                        ProgressBar1.Visible = False
                        lblPercent.Visible = False
                        lblImportCnt.Visible = True
                        lblImport.Visible = True
                        gbMsg.Visible = True
                        ' The paired handlers of the two type boxes tick one box whenever the
                        ' other is cleared, so these two lines leave chkPromotional ticked if
                        ' either box was ticked before. Both end clear only when neither was
                        ' ticked.
                        chkPromotional.Checked = False
                        chkTransactional.Checked = False
                    Else
                        MsgBox("Sorry, No record is found in your Excel sheet.")
                    End If
                Else
                    MsgBox("Please select an Excel File to be imported.")
                    Exit Sub
                End If
            Catch ex As Exception
                MsgBox("Exc:" & ex.Message)

            Finally
                cn.Close()
                cn.Dispose()
            End Try
        End If

        ' cntImport counts accepted cells, which for a one-column sheet equals the rows inserted.
        ' A count of zero hides the message panel again in the Excel modes.
        If (cntImport > 0) Then
            lblImportCnt.Text = cntImport.ToString
            MsgBox(cntImport.ToString & " Number of records submitted.")
        Else
            If optRNo.Checked = True Then
                MsgBox("Please check your Excel contains only 19 digits Registration numbers")
                gbMsg.Visible = False
            ElseIf optENo.Checked = True Then
                MsgBox("Please check your Excel contains only 13 digits Enrollment numbers")
                gbMsg.Visible = False
            Else
                gbMsg.Visible = True
            End If
        End If
    End Sub


    Private Sub SendSMSENo(ByVal MSgType As String, ByVal ScheduledOn As Date)

    End Sub
    Private Sub ClearAllObj()

    End Sub
    ''' <summary>
    ''' Switching to registration search hides the browse and mobile panels and clears the file name
    ''' and message; the search panel appears only after cmdGo loads test dates.
    ''' </summary>
    Private Sub optRNoS_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optRNoS.CheckedChanged
        gbBrowse.Visible = False
        txtFileName.Text = ""
        txtMsg.Text = ""
        gbMobNos.Visible = False
        gbEnrSearch.Visible = False
    End Sub

    ''' <summary>
    ''' Enrollment search keeps the message panel visible so the text and type can be entered first;
    ''' cmdGo then shows the enrollment search panel.
    ''' </summary>
    Private Sub optENoS_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optENoS.CheckedChanged
        gbBrowse.Visible = False
        txtFileName.Text = ""
        txtMsg.Text = ""
        gbMsg.Visible = True
        gbMobNos.Visible = False
        gbRegNoSearch.Visible = False
    End Sub

    ''' <summary>
    ''' Same reset as the registration Excel option: it shows the browse panel and hides the message
    ''' panel until an import accepts numbers.
    ''' </summary>
    Private Sub optENo_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optENo.CheckedChanged
        gbBrowse.Visible = True
        txtFileName.Text = ""
        txtMsg.Text = ""
        gbMsg.Visible = False
        gbMobNos.Visible = False
        gbEnrSearch.Visible = False
        gbRegNoSearch.Visible = False
    End Sub

    ''' <summary>
    ''' Runs once the message is written. It needs text and a type, then asks the user to type YES,
    ''' in any letter case, into an input box. Any other answer stops here, including Cancel, which
    ''' returns an empty string. It then either opens the panel for the chosen search mode or stages
    ''' the imported Excel rows.
    ''' </summary>
    Private Sub cmdGo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGo.Click
        Dim dt1 As New DataTable
        If txtMsg.Text <> "" And (chkPromotional.Checked = True Or chkTransactional.Checked = True) Then
            Dim st As Object = InputBox("Are you sure to schedule this SMS on " & dtScheduledOn.Value.ToString, "Confirmation?")

            If st.ToString.ToUpper = "YES" Then
                If optENoS.Checked = True Then
                    gbEnrSearch.Visible = True
                    cmbStCen.Text = ""
                    cmbCPgm.Text = ""
                    txtYrs.Text = ""
                    cmbSC.Text = ""
                    lstBC.Items.Clear()
                ElseIf optRNoS.Checked = True Then
                    Clear_gbRegNoSearch()
                    ' Loads the selectable test dates. Each item is the first ten characters of
                    ' the returned value's text, and that exact text is later sent in @TestDate.
                    ' Clear_gbRegNoSearch empties the lists first, so repeated clicks do not
                    ' duplicate dates.
                    dt1 = GlobalCls.ProcedureTable("sp_SMSCorp_RNoGetTestdates")
                    If dt1.Rows.Count > 0 Then
                        For i As Integer = 0 To dt1.Rows.Count - 1
                            chkTD.Items.Add(dt1.Rows(i).Item(0).ToString.Substring(0, 10))
                        Next
                        gbRegNoSearch.Visible = True
                    End If
                    ' The count label updates even when no dates come back; in that case the panel
                    ' stays hidden.
                    lblTotalTD.Text = "Total: " & chkTD.Items.Count.ToString
                ElseIf optRNo.Checked = True Or optENo.Checked = True Then
                    If ((Not String.IsNullOrEmpty(txtMsg.Text)) And (chkTransactional.Checked = True Or chkPromotional.Checked = True)) Then
                        MoveMsgFromSendSMSCorpTmpToSendSMSCorp()
                    Else
                        MsgBox("Please enter your message and select your message type")
                    End If
                Else
                    MsgBox("Check your option (RegNo search / Enrollment Search")
                End If

            Else
                Exit Sub
            End If
        Else
            ' Both checks can fire in turn, so an empty message with no type shows two boxes.
            If txtMsg.Text = "" Then
                MsgBox("Enter your message content (Max 900 characters)")
                txtMsg.Focus()
            End If
            If chkPromotional.Checked = False And chkTransactional.Checked = False Then
                MsgBox("Select your maessage type")
                txtMsg.Focus()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Stages the rows imported into SendSMSCorpTmp through sp_SMSCorp_Excel. It passes the data
    ''' type matching the Excel mode, plus the message, sender, schedule and type.
    ''' </summary>
    Private Sub MoveMsgFromSendSMSCorpTmpToSendSMSCorp()
        Dim cmd As New SqlClient.SqlCommand
        Dim da As New SqlClient.SqlDataAdapter
        Dim dt As New DataTable
        Dim cn As New SqlClient.SqlConnection
        cn = New SqlClient.SqlConnection(GlobalCls.ConStr)
        cmd = New SqlClient.SqlCommand("sp_SMSCorp_Excel", cn)
        cmd.CommandType = CommandType.StoredProcedure
        cmd.CommandTimeout = 2000
        If optRNo.Checked = True Then
            cmd.Parameters.AddWithValue("@DataType", "Registration")
        End If
        If optENo.Checked = True Then
            cmd.Parameters.AddWithValue("@DataType", "Enrollment")
        End If
        cmd.Parameters.AddWithValue("@SMSMSg", txtMsg.Text)
        cmd.Parameters.AddWithValue("@MsgSentBy", Logby)
        cmd.Parameters.AddWithValue("@ScheduledOn", dtScheduledOn.Value)
        If chkPromotional.Checked = True Then
            cmd.Parameters.AddWithValue("@SMSType", "Promotional")
        Else
            cmd.Parameters.AddWithValue("@SMSType", "Transactional")
        End If
        Try
            cn.Open()
            da.SelectCommand = cmd
            da.Fill(dt)
            ' The reply text is tested for "Error", then "Sorry", then "Success", so a reply
            ' containing more than one of these words takes the first match. Only "Success" shows
            ' the mobile-number panel, a reply with none of the words hides it, and the Error and
            ' Sorry branches leave it as it was.
            If dt.Rows.Count > 0 Then
                If dt.Rows(0).Item(0).ToString.Contains("Error") Then
                    MsgBox("Sorry, Unable to send SMS. Please contact the ERP Team. ")
                ElseIf dt.Rows(0).Item(0).ToString.Contains("Sorry") Then
                    MsgBox("Unable to send SMS. " & dt.Rows(0).Item(0).ToString)
                ElseIf dt.Rows(0).Item(0).ToString.Contains("Success") Then
                    MsgBox("Successfully Processed. Click SendSMS button to send SMS on scheduled time.")
                    gbMobNos.Visible = True
                Else
                    gbMobNos.Visible = False
                End If
            End If
        Catch ex As Exception
            MsgBox("Exc: " & ex.Message)
        Finally
            cn.Close()
            cn.Dispose()
            cmd.Dispose()
        End Try

    End Sub
    ''' <summary>
    ''' Empties the date, test-centre and program lists so a new search starts from the date step.
    ''' </summary>
    Private Sub Clear_gbRegNoSearch()
        chkTD.Items.Clear()
        chkTC.Items.Clear()
        chkPC.Items.Clear()
    End Sub
    ''' <summary>
    ''' Picking a centre for the program-and-years search loads its program codes into cmbCPgm and
    ''' resets the batch side. The code is the text before the first hyphen: "AB12-Name" gives
    ''' IndexOf 4 and Mid(text, 1, 4) = "AB12". Text with no hyphen makes Mid's length negative,
    ''' which throws, and the Catch shows the error.
    ''' </summary>
    Private Sub cmbStCen_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbStCen.SelectedIndexChanged
        cmbCPgm.Items.Clear()
        lstBC.Items.Clear()
        cmbCPgm.Text = ""
        cmbSC.Text = ""
        ' The two centre boxes drive different submit buttons, so the batch submit is disabled
        ' while this path is in use.
        cmdENoSubmit.Enabled = False

        Dim SC, PC As String
        Dim DtSearch As New DataTable
        Try
            If cmbStCen.Text <> "" Then
                SC = Mid(cmbStCen.Text, 1, cmbStCen.Text.IndexOf("-"))
                Dim sqlParam1() As SqlClient.SqlParameter
                ReDim sqlParam1(1)
                sqlParam1(0) = New SqlClient.SqlParameter("@CentCode", SqlDbType.VarChar, 10)
                sqlParam1(0).Direction = ParameterDirection.Input
                sqlParam1(0).Value = SC

                sqlParam1(1) = New SqlClient.SqlParameter("@Type", SqlDbType.VarChar, 10)
                sqlParam1(1).Direction = ParameterDirection.Input
                sqlParam1(1).Value = "Programs"
                ' The same procedure serves both combos: @Type "Programs" returns program codes,
                ' and "BatchCode" returns batches.
                DtSearch = ERPHOME.getDataWith2Paramaters("sp_SMSCorp_getProgCodeBatchCode", sqlParam1)
                If DtSearch.Rows.Count > 0 Then
                    For i As Integer = 0 To DtSearch.Rows.Count - 1
                        cmbCPgm.Items.Add(DtSearch.Rows(i).Item(0).ToString)
                    Next
                End If
            Else
                MsgBox("Please select any one centrecode")
            End If
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Batch path: clears the program and years inputs, enables cmdENoSubmit and disables
    ''' cmdENoSubmitYrs. It then lists the centre's batch codes in lstBC, taking the code with the
    ''' same hyphen rule as cmbStCen.
    ''' </summary>
    Private Sub cmbSC_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbSC.SelectedIndexChanged
        cmbStCen.Text = ""
        cmbCPgm.Text = ""
        txtYrs.Text = ""
        cmdENoSubmitYrs.Enabled = False
        cmdENoSubmit.Enabled = True
        lstBC.Items.Clear()
        chkBCAll.Checked = False

        Dim SC As String
        Dim DtSearch As New DataTable

        Try
            If cmbSC.Text <> "" Then
                SC = Mid(cmbSC.Text, 1, cmbSC.Text.IndexOf("-"))
                Dim sqlParam1() As SqlClient.SqlParameter
                ReDim sqlParam1(1)
                sqlParam1(0) = New SqlClient.SqlParameter("@CentCode", SqlDbType.VarChar, 10)
                sqlParam1(0).Direction = ParameterDirection.Input
                sqlParam1(0).Value = SC

                sqlParam1(1) = New SqlClient.SqlParameter("@Type", SqlDbType.VarChar, 10)
                sqlParam1(1).Direction = ParameterDirection.Input
                sqlParam1(1).Value = "BatchCode"
                DtSearch = ERPHOME.getDataWith2Paramaters("sp_SMSCorp_getProgCodeBatchCode", sqlParam1)

                If DtSearch.Rows.Count > 0 Then
                    For i As Integer = 0 To DtSearch.Rows.Count - 1
                        lstBC.Items.Add(DtSearch.Rows(i).Item(0).ToString)
                    Next
                Else
                    ' An empty batch list is reported, but the submit button stays enabled;
                    ' submitting then sends no @BatchCode.
                    MsgBox("No batches are available in " & SC)
                End If

            Else
                MsgBox("Please select any one centrecode")
            End If
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Sends case "2" with the study-centre code and the batch selection. With nothing checked,
    ''' BatchCodes stays empty and the batch filter is left off; with chkBCAll ticked, the literal
    ''' "All" replaces the list.
    ''' </summary>
    Private Sub cmdENoSubmit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdENoSubmit.Click
        Dim CC As String
        Dim BCCnt As Long

        BCCnt = lstBC.Items.Count
        BatchCodes = ""


        If Not cmbSC.Text = "" Then
            If BCCnt > 0 And lstBC.CheckedItems.Count > 0 Then

                If chkBCAll.Checked = True Then
                    BatchCodes = "All"
                Else
                    For i = 0 To lstBC.CheckedItems.Count - 1
                        If i = 0 Then
                            BatchCodes = lstBC.CheckedItems(i)
                        Else
                            BatchCodes = BatchCodes & "," & lstBC.CheckedItems(i)

                        End If
                    Next
                End If
            End If
            ' This Substring is outside any Try, so the centre text must contain a hyphen.
            CC = cmbSC.Text.Substring(0, cmbSC.Text.IndexOf("-"))
            ENoSearch2("2", CC, BatchCodes)
        Else
            MsgBox("Please  select a study centre")
            cmbSC.Focus()
        End If
    End Sub
    Private Function ENoSearch2(ByVal Cases As Object, ByVal CC As Object, ByVal BC As Object)
        sqlCon1 = New SqlConnection
        sqlCon1.ConnectionString = Conn1
        cmd = New SqlClient.SqlCommand("sp_SMSCorp_ENo", sqlCon1)
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Parameters.AddWithValue("@Case", Cases)
        cmd.Parameters.AddWithValue("@StudyCentreCode", CC)
        If BatchCodes <> "" Then
            cmd.Parameters.AddWithValue("@BatchCode", BC)
        End If
        cmd.Parameters.AddWithValue("@SMSMSg", txtMsg.Text)
        cmd.Parameters.AddWithValue("@MsgSentBy", Logby)
        cmd.Parameters.AddWithValue("@ScheduledOn", dtScheduledOn.Value)
        If chkPromotional.Checked = True Then
            cmd.Parameters.AddWithValue("@SMSType", "Promotional")
        Else
            cmd.Parameters.AddWithValue("@SMSType", "Transactional")
        End If
        ' @Alumni "Y" is sent only when chkAlumni is ticked.
        If chkAlumni.Checked = True Then
            cmd.Parameters.AddWithValue("@Alumni", "Y")
        End If
        Try
            sqlCon1.Open()
            dt = New DataTable
            da = New SqlDataAdapter(cmd)
            da.Fill(dt)
            If dt.Rows.Count > 0 Then
                If dt.Rows(0).Item(0).ToString = "Yes" Then
                    cmdSendSMS.Enabled = True
                    MsgBox("Successfully Processed. Click SendSMS to send SMS on scheduled time.")
                    gbMobNos.Visible = True
                Else
                    gbMobNos.Visible = False
                    cmdSendSMS.Enabled = False
                    MsgBox("No SMS to be delivered")
                End If
            End If
        Catch ex As Exception
            MsgBox("Exc:" & ex.Message)
        Finally
            sqlCon1.Close()
            sqlCon1.Dispose()
            cmd.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' The two type boxes work as a pair: checking one clears the other, and clearing one checks
    ''' the other, so after either is first ticked exactly one stays ticked. Each change raises the
    ''' other box's handler once, which finds nothing left to change and stops.
    ''' </summary>
    Private Sub chkTransactional_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkTransactional.CheckedChanged
        If chkTransactional.Checked = True Then
            chkPromotional.Checked = False
        Else
            chkPromotional.Checked = True
        End If
    End Sub

    Private Sub chkPromotional_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkPromotional.CheckedChanged
        If chkPromotional.Checked = True Then
            chkTransactional.Checked = False
        Else
            chkTransactional.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' A new date selection hides the mobile panel left from an earlier staging and enables
    ''' cmdProceed.
    ''' </summary>
    Private Sub chkTD_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkTD.SelectedIndexChanged
        gbMobNos.Visible = False
        cmdProceed.Enabled = True
    End Sub

    ''' <summary>
    ''' Program-and-years path. With chkCurrentEnoStudents ticked it sends case "3" with no centre,
    ''' program or years. Otherwise it sends case "1" with the centre code before the hyphen, plus,
    ''' when given, the program code before its hyphen and the years text.
    ''' </summary>
    Private Sub cmdENoSubmitYrs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdENoSubmitYrs.Click
        Dim CC, PC, Yrs As String
        If chkCurrentEnoStudents.Checked = True Then
            Call ENoSearch1("3", "", "", "")
        Else
            If (cmbStCen.Text <> "") Then
                CC = cmbStCen.Text.Substring(0, cmbStCen.Text.IndexOf("-"))
                If cmbCPgm.Text <> "" Then
                    PC = cmbCPgm.Text.Substring(0, cmbCPgm.Text.IndexOf("-"))
                Else
                    PC = ""
                End If

                If txtYrs.Text <> "" Then
                    Yrs = txtYrs.Text
                Else
                    Yrs = ""
                End If

                Call ENoSearch1("1", CC, PC, Yrs)
            Else
                MsgBox("Please select your studycentre code")
            End If
        End If


    End Sub
    Private Function ENoSearch1(ByVal Cases As Object, ByVal CC As Object, ByVal PC As Object, ByVal Yrs As Object)
        sqlCon1 = New SqlConnection
        sqlCon1.ConnectionString = Conn1
        cmd = New SqlClient.SqlCommand("sp_SMSCorp_ENo", sqlCon1)
        cmd.CommandType = CommandType.StoredProcedure
        If Cases = "3" Then
            cmd.Parameters.AddWithValue("@Case", Cases)
        Else
            cmd.Parameters.AddWithValue("@Case", Cases)
            cmd.Parameters.AddWithValue("@StudyCentreCode", CC)
            If PC <> "" Then
                cmd.Parameters.AddWithValue("@ProgCode", PC)
            End If
            If Yrs <> "" Then
                cmd.Parameters.AddWithValue("@Yrs", Yrs)
            End If
            If chkAlumni.Checked = True Then
                cmd.Parameters.AddWithValue("@Alumni", "Y")
            End If

        End If
        cmd.Parameters.AddWithValue("@SMSMSg", txtMsg.Text)
        cmd.Parameters.AddWithValue("@MsgSentBy", Logby)
        cmd.Parameters.AddWithValue("@ScheduledOn", dtScheduledOn.Value)
        If chkPromotional.Checked = True Then
            cmd.Parameters.AddWithValue("@SMSType", "Promotional")
        Else
            cmd.Parameters.AddWithValue("@SMSType", "Transactional")
        End If

        Try
            sqlCon1.Open()
            dt = New DataTable
            da = New SqlDataAdapter(cmd)
            da.Fill(dt)
            If dt.Rows.Count > 0 Then
                ' Reply handling matches the other staging calls, except that the no-data message
                ' says no rows matched the requested parameters.
                If dt.Rows(0).Item(0).ToString = "Yes" Then
                    cmdSendSMS.Enabled = True
                    MsgBox("Successfully Processed. Click SendSMS to send SMS on scheduled time.")
                    gbMobNos.Visible = True
                Else
                    gbMobNos.Visible = False
                    cmdSendSMS.Enabled = False
                    MsgBox("No relevent data are found for your requested parameters. No SMS to be delivered")
                End If
            End If
        Catch ex As Exception
            MsgBox("Exc:" & ex.Message)
        Finally
            sqlCon1.Close()
            sqlCon1.Dispose()
            cmd.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Ticking current students clears the centre and program inputs because case "3" needs none of
    ''' them; unticking reloads the centre codes through LoadCentreCodes.
    ''' </summary>
    Private Sub chkCurrentEnoStudents_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCurrentEnoStudents.CheckedChanged
        If chkCurrentEnoStudents.Checked = True Then
            ClearEnos()
        Else
            LoadCentreCodes()
        End If
    End Sub
    Private Sub ClearEnos()
        cmbStCen.Items.Clear()
        cmbStCen.Text = ""

        cmbCPgm.Items.Clear()
        cmbCPgm.Text = ""

        txtYrs.Text = ""

    End Sub

    ''' <summary>
    ''' Ticks or clears every study centre and resets the test-centre and program levels below it,
    ''' emptying their lists and disabling their All boxes.
    ''' </summary>
    Private Sub chkSCAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSCAll.CheckedChanged
        chkTCAll.Checked = False
        chkTCAll.Enabled = False
        chkPCAll.Checked = False
        chkPCAll.Enabled = False
        If chkSCAll.Checked = True Then
            For i = 0 To chkSC.Items.Count - 1
                chkSC.SetItemChecked(i, True)
            Next
            cmdProceedToSC.Enabled = True
            cmdProceedPC.Enabled = False
            chkTC.Items.Clear()
            chkPC.Items.Clear()
        Else
            For i = 0 To chkSC.Items.Count - 1
                chkSC.SetItemChecked(i, False)
            Next
            cmdProceedToSC.Enabled = False
            cmdProceedPC.Enabled = False
            chkTC.Items.Clear()
            chkPC.Items.Clear()
        End If
    End Sub

    ''' <summary>
    ''' First step after picking dates: loads the study centres for the checked dates and resets
    ''' every later list and All box. A query error shows no message, and chkSC keeps whatever rows
    ''' were read before it.
    ''' </summary>
    Private Sub cmdProceedToSC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdProceedToSC.Click
        chkTC.Items.Clear()
        chkTCAll.Enabled = True

        chkPCAll.Enabled = False

        chkSC.Items.Clear()
        chkSCAll.Enabled = True
        chkPC.Items.Clear()
        chkPCAll.Enabled = False

        If chkTD.CheckedItems.Count > 0 Then
            ' TDat is rebuilt here from the checked dates and never holds "All"; for example,
            ' dates A and B give "A,B".
            For i = 0 To chkTD.CheckedItems.Count - 1
                If i = 0 Then
                    TDat = chkTD.CheckedItems(i)
                Else
                    TDat = TDat & "," & chkTD.CheckedItems(i)
                End If
            Next
            sqlCon1 = New SqlConnection
            sqlCon1.ConnectionString = Conn1
            cmd = New SqlClient.SqlCommand("sp_SMSCorp_RNoGetStudyCentres", sqlCon1)
            cmd.CommandType = CommandType.StoredProcedure
            cmd.Parameters.AddWithValue("@TestDate", TDat)

            Try
                sqlCon1.Open()
                dr = cmd.ExecuteReader
                Do While dr.Read
                    chkSC.Items.Add(dr(0))
                Loop
            Catch ex As Exception
            Finally
                sqlCon1.Close()
                sqlCon1.Dispose()
                cmd.Dispose()
                dr.Close()
            End Try
            lblTotalSC.Text = "Total: " & chkSC.Items.Count.ToString
        Else
            MsgBox("Please select atleast one Test Date.")
            chkTD.Focus()

        End If
    End Sub

    ''' <summary>
    ''' Second step: loads the test centres for the checked dates and study centres, restricted to
    ''' controlling centres when chkControlCentres is ticked. At least one study centre must be
    ''' checked.
    ''' </summary>
    Private Sub cmdProceedToTC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdProceedToTC.Click

        chkTC.Items.Clear()
        chkTCAll.Enabled = True

        chkPCAll.Enabled = False

        If chkSC.CheckedItems.Count > 0 Then

            sqlCon1 = New SqlConnection
            sqlCon1.ConnectionString = Conn1
            sqlCon1.Open()

            For i = 0 To chkTD.CheckedItems.Count - 1
                If i = 0 Then
                    TDat = chkTD.CheckedItems(i)
                Else
                    TDat = TDat & "," & chkTD.CheckedItems(i)
                End If
            Next
            For i = 0 To chkSC.CheckedItems.Count - 1
                If i = 0 Then
                    SCent = chkSC.CheckedItems(i)
                Else
                    SCent = SCent & "," & chkSC.CheckedItems(i)
                End If
            Next

            sqlCon1 = New SqlConnection
            sqlCon1.ConnectionString = Conn1
            cmd = New SqlClient.SqlCommand("sp_SMSCorp_RNoGetTestCentres", sqlCon1)
            cmd.CommandType = CommandType.StoredProcedure
            cmd.Parameters.AddWithValue("@TestDate", TDat)
            cmd.Parameters.AddWithValue("@Studycentre", SCent)
            ' @IsControllingCentre is sent as "Yes" only when the box is ticked; otherwise it is
            ' left off.
            If chkControlCentres.Checked = True Then
                cmd.Parameters.AddWithValue("@IsControllingCentre", "Yes")
            End If

            Try
                sqlCon1.Open()
                dr = cmd.ExecuteReader
                Do While dr.Read
                    chkTC.Items.Add(dr(0))
                Loop
            Catch ex As Exception
            Finally
                sqlCon1.Close()
                sqlCon1.Dispose()
                cmd.Dispose()
                dr.Close()
            End Try
            lblTotalTC.Text = "Total: " & chkTC.Items.Count.ToString
        Else
            MsgBox("Please select atleast one Study centre.")
            chkTD.Focus()

        End If

    End Sub

    ''' <summary>
    ''' Moves the staged messages to delivery through sp_MoveSendSMSCorp_To_Delivery, passing only
    ''' the sender name. A first cell of "NA" means there is nothing to deliver. Any other reply
    ''' counts as scheduled: in registration-search mode it resets the lists, and it disables
    ''' cmdProceed and this button until a search staging call answers "Yes" again.
    ''' </summary>
    Private Sub cmdSendSMS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSendSMS.Click
        Dim cmd As New SqlClient.SqlCommand
        Dim da As SqlClient.SqlDataAdapter
        Dim dt As DataTable
        Dim cn As New SqlClient.SqlConnection
        da = New SqlClient.SqlDataAdapter
        dt = New DataTable
        cn = New SqlClient.SqlConnection(Conn1)
        cmd = New SqlClient.SqlCommand("sp_MoveSendSMSCorp_To_Delivery", cn)
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Parameters.AddWithValue("@MsgSentBy", Logby)

        Try
            cn.Open()
            da = New SqlDataAdapter(cmd)
            da.Fill(dt)
            If dt.Rows.Count > 0 Then
                If dt.Rows(0).Item(0).ToString = "NA" Then
                    MsgBox("Sorry, No SMS to be delivered")
                Else
                    MsgBox("Successfully scheduled your SMS.")
                    If optRNoS.Checked = True Then
                        chkPC.Items.Clear()
                        chkTC.Items.Clear()
                        For i = 0 To chkTD.Items.Count - 1
                            chkTD.SetItemChecked(i, False)
                        Next
                    End If
                    cmdProceed.Enabled = False
                    cmdSendSMS.Enabled = False
                End If
            End If
        Catch ex As Exception
            MsgBox("Exc:" & ex.Message)
        Finally
            ' Runs after errors too; da and cn are assigned before the Try, so both have objects
            ' to dispose.
            cmd.Dispose()
            cn.Close()
            cn.Dispose()
            da.Dispose()
        End Try
    End Sub
End Class
