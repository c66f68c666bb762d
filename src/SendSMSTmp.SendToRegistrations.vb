' Queues SMS messages for every registration that has a registration number and matches the ticked
' test dates, test centres and program codes. The text is either typed free text or a template
' built from constant values; templates that use Student Name or Registration No are passed to
' GenerateRNoMsg, and this method returns there. Otherwise the matching SIDs are read on sqlCon2
' and each is passed to GetContactDetails. After one Yes/No confirmation of the text, each ticked
' candidate, father or mother number that is exactly ten characters long goes to a stored
' procedure and is charged one credit in smscredits.
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Net.Mail
Imports System.Web
Imports System.Net.Mail.Attachment
Imports System.Net.Mail.AttachmentCollection
Imports System.Security.Cryptography
Imports CrystalDecisions.CrystalReports
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports InstantSendEmail.Email
Imports InstantSendSMSC.SingleSMS
Imports SendSMS_Transactional.SendSMS
Imports SendWhatsAppDLL.Whatsapp
Imports System.Net.Mime
Partial Public Class SendSMSTmp

    ''' <summary>
    ''' Every check up to the message text returns before sqlCon2 is opened, so leaving early at
    ''' that stage needs no cleanup.
    ''' </summary>
    Private Sub SendSMSRNo()
        If chkCM.Checked = False And chkFM.Checked = False And chkMM.Checked = False Then
            MsgBox("Please select atleast one option(Candidate/Father/Mother Mobile)")
            Exit Sub
        End If
        ' A list whose All box is clear needs a ticked item, as its Proceed button asks; an empty
        ' filter would leave empty brackets in the query here and in GenerateRNoMsg.
        If chkTDAll.Checked = False And chkTD.CheckedItems.Count = 0 Then MsgBox("Please select atleast one Test Date.") : Exit Sub
        If chkTCAll.Checked = False And chkTC.CheckedItems.Count = 0 Then MsgBox("Please select atleast one Test Centre.") : Exit Sub
        If chkPCAll.Checked = False And chkPC.CheckedItems.Count = 0 Then MsgBox("Please select atleast one Program Code.") : Exit Sub

        ' The ten column choices are copied into c1 to c10 before the branch, so GenerateRNoMsg
        ' receives them as arguments.
        c1 = cmbC1.Text
        c2 = cmbC2.Text
        c3 = cmbC3.Text
        c4 = cmbC4.Text
        c5 = cmbC5.Text
        c6 = cmbC6.Text
        c7 = cmbC7.Text
        c8 = cmbC8.Text
        c9 = cmbC9.Text
        c10 = cmbC10.Text

        If optTempConst.Checked = True Then

            ' Template mode ends here when IsConstNull is True after CheckConstantValues, before
            ' any message is generated.
            CheckConstantValues()
            If IsConstNull = True Then
                Exit Sub
            End If

            ' A per-student field makes the text differ for each student; for example, with cmbC3
            ' set to Student Name the Else branch calls GenerateRNoMsg and none of the code below
            ' runs.
            If cmbC1.Text <> "Student Name" And cmbC1.Text <> "Registration No" And _
               cmbC2.Text <> "Student Name" And cmbC2.Text <> "Registration No" And _
               cmbC3.Text <> "Student Name" And cmbC3.Text <> "Registration No" And _
               cmbC4.Text <> "Student Name" And cmbC4.Text <> "Registration No" And _
               cmbC5.Text <> "Student Name" And cmbC5.Text <> "Registration No" And _
               cmbC6.Text <> "Student Name" And cmbC6.Text <> "Registration No" And _
               cmbC7.Text <> "Student Name" And cmbC7.Text <> "Registration No" And _
               cmbC8.Text <> "Student Name" And cmbC8.Text <> "Registration No" And _
               cmbC9.Text <> "Student Name" And cmbC9.Text <> "Registration No" And _
               cmbC10.Text <> "Student Name" And cmbC10.Text <> "Registration No" Then
                ' Only constant values are used, so one text fits every student; inside the loop,
                ' msg is taken from ConstMsg.
                GenerateConstMsg()
            Else
                GenerateRNoMsg(ConstMsgP, ConstCnt, c1, c2, c3, c4, c5, c6, c7, c8, c9, c10)
                Exit Sub
            End If

        Else
            ' Free-text mode needs a non-empty box; the check is against the empty string only.
            If txtMsg.Text <> "" Then
                msg = txtMsg.Text
            Else
                MsgBox("Please enter your text message.")
                txtMsg.Focus()
                Exit Sub
            End If
        End If

        ' sqlCon2 is opened only after all validation passes. Both the SID query and every
        ' stored-procedure call below run on it.
        sqlCon2 = New SqlConnection
        sqlCon2.ConnectionString = Conn1
        sqlCon2.Open()

        ' Each filter is an OR chain over the ticked items. For example, two ticked dates give "
        ' TestDate = '…' OR TestDate = '…'", with each date written as yyyy-MM-dd.
        TDat = ""
        If chkTDAll.Checked = False Then
            For i = 0 To chkTD.CheckedItems.Count - 1
                If i = 0 Then
                    TDat = " TestDate = '" & Format(chkTD.CheckedItems(i), "yyyy-MM-dd") & "'"
                Else
                    TDat = TDat & " OR TestDate = '" & Format(chkTD.CheckedItems(i), "yyyy-MM-dd") & "'"
                End If
            Next
        End If

        TPc = ""
        If chkPCAll.Checked = False Then
            For i = 0 To chkPC.CheckedItems.Count - 1
                If i = 0 Then
                    ' Single quotes are doubled before the value goes into the SQL text, so a code
                    ' O'X becomes 'O''X'.
                    TPc = " Preference1 = '" & Replace(chkPC.CheckedItems(i) & "", "'", "''") & "'"
                Else
                    TPc = TPc & " OR Preference1 = '" & Replace(chkPC.CheckedItems(i) & "", "'", "''") & "'"
                End If
            Next
        End If

        TCent = ""
        If chkTCAll.Checked = False Then
            For i = 0 To chkTC.CheckedItems.Count - 1
                If i = 0 Then
                    TCent = " TestCentre = '" & Replace(chkTC.CheckedItems(i) & "", "'", "''") & "'"
                Else
                    TCent = TCent & " OR TestCentre = '" & Replace(chkTC.CheckedItems(i) & "", "'", "''") & "'"
                End If
            Next
        End If
        ' Exactly one of these eight blocks matches the three All boxes. A list whose All box is
        ' ticked is left out of the WHERE clause, and each OR chain is bracketed so its ORs do not
        ' merge with the ANDs.
        If chkTDAll.Checked = False And chkTCAll.Checked = False And chkPCAll.Checked = False Then
            stt = "Select SID from Registration where (" & TDat & ") AND (" & TCent & ") AND (" & TPc & ") And IsNull(RegNo,'')!='' order by candidateMobile Asc"
        End If
        If chkTDAll.Checked = True And chkTCAll.Checked = False And chkPCAll.Checked = False Then
            stt = "Select SID from Registration where  (" & TCent & ") AND (" & TPc & ") And IsNull(RegNo,'')!=''  order by candidateMobile Asc"
        End If
        If chkTDAll.Checked = False And chkTCAll.Checked = True And chkPCAll.Checked = False Then
            stt = "Select SID from Registration where (" & TDat & ")  AND (" & TPc & ") And IsNull(RegNo,'')!=''  order by candidateMobile Asc"
        End If
        If chkTDAll.Checked = False And chkTCAll.Checked = False And chkPCAll.Checked = True Then
            stt = "Select SID from Registration where (" & TDat & ") AND (" & TCent & ") And IsNull(RegNo,'')!=''  order by candidateMobile Asc"
        End If
        If chkTDAll.Checked = True And chkTCAll.Checked = True And chkPCAll.Checked = False Then
            stt = "Select SID from Registration where  (" & TPc & ") And IsNull(RegNo,'')!=''  order by candidateMobile Asc"
        End If
        If chkTDAll.Checked = False And chkTCAll.Checked = True And chkPCAll.Checked = True Then
            stt = "Select SID from Registration where  (" & TDat & ") And IsNull(RegNo,'')!=''  order by candidateMobile Asc"
        End If
        If chkTDAll.Checked = True And chkTCAll.Checked = False And chkPCAll.Checked = True Then
            stt = "Select SID from Registration where  (" & TCent & ") And IsNull(RegNo,'')!=''  order by candidateMobile Asc"
        End If

        If chkTDAll.Checked = True And chkTCAll.Checked = True And chkPCAll.Checked = True Then
            ' Every query keeps only rows with a non-empty RegNo and sorts by candidateMobile.
            stt = "Select SID from Registration Where  IsNull(RegNo,'')!=''  order by candidateMobile Asc"
        End If

        ds = New DataSet
        da = New SqlDataAdapter(stt, sqlCon2)
        da.Fill(ds, "Registration")

        If ds.Tables(0).Rows.Count > 0 Then
            ' MsgCNT = 1 marks the confirmation as still pending for the first row.
            MsgCNT = 1
            ProgressBar2.Minimum = 0
            ProgressBar2.Maximum = ds.Tables(0).Rows.Count
            ProgressBar2.Value = 1
            For i = 0 To ds.Tables(0).Rows.Count - 1
                If ds.Tables(0).Rows.Count > 0 Then
                    ' A null SID clears the three numbers, so numbers from the previous row are
                    ' not reused.
                    If Not IsDBNull(ds.Tables(0).Rows(i).Item(0)) = True Then
                        StudID = ds.Tables(0).Rows(i).Item(0)
                        GetContactDetails(StudID)
                    Else
                        StudID = ""
                        CMob = ""
                        FMob = ""
                        MMob = ""
                    End If
                Else
                    CMob = ""
                    FMob = ""
                    MMob = ""
                End If

                ' The message type recorded with each SMS depends on the mode: CONR for the
                ' template, GENT for free text.
                If optTempConst.Checked = True Then
                    MsgType = "CONR"
                    msg = ConstMsg
                Else
                    MsgType = "GENT"
                End If

                ' The prompt appears only once, on the first row. Yes stores vbYes (6). After each
                ' sent row MsgCNT is set to 0, so later rows pass the check below without asking.
                If MsgCNT = 1 Then
                    MsgCNT = MsgBox("Your Message: " & msg & vbNewLine & "If this SMS Content is correct then click 'Yes' Button else 'No' Button", MsgBoxStyle.YesNo)
                End If
                If MsgCNT = vbYes Or MsgCNT = 0 Then
                    ProgressBar2.Visible = True

                    cmd = New SqlCommand
                    ' A number is queued only when its box is ticked and its length is exactly 10.
                    ' An 11-character number such as one with a leading 0 is skipped.
                    If chkCM.Checked = True And CMob <> "" And Len(CMob) = 10 Then
                        cmd = New SqlCommand("sp_SR_InsertSendSMS_TemplateSMS", sqlCon1)
                        cmd.CommandType = CommandType.StoredProcedure
                        cmd.Parameters.AddWithValue("@msgtype", MsgType)
                        cmd.Parameters.AddWithValue("@mobileno", CMob)
                        cmd.Parameters.AddWithValue("@smsmsg", msg)
                        cmd.Parameters.AddWithValue("@sourcedate", Format(Now, "yyyy-MM-dd HH:mm:ss"))
                        cmd.Parameters.AddWithValue("@TemplateID", TemplateID)
                        ' The connection is replaced with sqlCon2, so the call runs on the
                        ' connection opened above, not on sqlCon1.
                        cmd.Connection = sqlCon2
                        cmd.ExecuteNonQuery()
                        ' Each queued SMS adds one to SMSCnt and writes a smscredits row of -1
                        ' with the mobile number as remark. A student with all three numbers
                        ' ticked and valid costs three credits.
                        SMSCnt = SMSCnt + 1
                        tempsql("Insert into smscredits(centrecode,credits,pdate,creditby,remark) values('" & Replace(DEFAULTRCCODE & "", "'", "''") & "',-1,getdate(),'" & Replace(uname & "", "'", "''") & "','" & Replace(CMob & "", "'", "''") & "')", "tr")
                    End If

                    ' The father number follows the same rule. If it equals the candidate number
                    ' and both boxes are ticked, it is queued twice.
                    If chkFM.Checked = True And FMob <> "" And Len(FMob) = 10 Then
                        cmd = New SqlCommand("sp_SR_InsertSendSMS_TemplateSMS", sqlCon1)
                        cmd.CommandType = CommandType.StoredProcedure
                        cmd.Parameters.AddWithValue("@msgtype", MsgType)
                        cmd.Parameters.AddWithValue("@mobileno", FMob)
                        cmd.Parameters.AddWithValue("@smsmsg", msg)
                        cmd.Parameters.AddWithValue("@sourcedate", Format(Now, "yyyy-MM-dd HH:mm:ss"))
                        cmd.Parameters.AddWithValue("@TemplateID", TemplateID)
                        cmd.Connection = sqlCon2
                        cmd.ExecuteNonQuery()
                        SMSCnt = SMSCnt + 1
                        tempsql("Insert into smscredits(centrecode,credits,pdate,creditby,remark) values('" & Replace(DEFAULTRCCODE & "", "'", "''") & "',-1,getdate(),'" & Replace(uname & "", "'", "''") & "','" & Replace(FMob & "", "'", "''") & "')", "tr")
                    End If

                    ' The mother number follows the same ticked-and-ten-characters rule.
                    If chkMM.Checked = True And MMob <> "" And Len(MMob) = 10 Then
                        cmd = New SqlCommand("sp_SR_InsertSendSMS_TemplateSMS", sqlCon1)
                        cmd.CommandType = CommandType.StoredProcedure
                        cmd.Parameters.AddWithValue("@msgtype", MsgType)
                        cmd.Parameters.AddWithValue("@mobileno", MMob)
                        cmd.Parameters.AddWithValue("@smsmsg", msg)
                        cmd.Parameters.AddWithValue("@sourcedate", Format(Now, "yyyy-MM-dd HH:mm:ss"))
                        cmd.Parameters.AddWithValue("@TemplateID", TemplateID)
                        cmd.Connection = sqlCon2
                        cmd.ExecuteNonQuery()
                        SMSCnt = SMSCnt + 1
                        tempsql("Insert into smscredits(centrecode,credits,pdate,creditby,remark) values('" & Replace(DEFAULTRCCODE & "", "'", "''") & "',-1,getdate(),'" & Replace(uname & "", "'", "''") & "','" & Replace(MMob & "", "'", "''") & "')", "tr")
                    End If
                    ProgressBar2.PerformStep()
                    MsgCNT = 0
                Else
                    ' Answering No stops the whole run at the first row, before any SMS is queued.
                    ProgressBar2.Visible = False
                    Exit Sub
                End If
            Next

            ProgressBar2.Visible = False
            ' The total shown is SMSCnt after the loop.
            MsgBox(SMSCnt & " message(s) has been sent.", MsgBoxStyle.OkOnly)
            sqlCon2.Close()
            ' ClearAllObj runs only after a completed send.
            ClearAllObj()


        Else
            ' No matching registration was found, so nothing is queued or charged.
            MsgBox("Sorry,No record is found for your request parameters.")
            Exit Sub
        End If
        sqlCon2.Close()

    End Sub
End Class
