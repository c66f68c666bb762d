' Sends SMS messages to the mobile numbers of enrolled students and logs one credit deduction for
' each message sent. SendSMSENo validates the options and builds the message from either a
' constant template or the free text box. Templates that need per-student fields are handed to
' GenerateENoMsg instead. Otherwise it lists enrolment numbers, maps each one to a student ID and
' the candidate, father and mother mobiles, and inserts one stored-procedure call per ticked
' number. CMob, FMob, MMob and the connections are form-level fields, so GetContactDetails fills
' the same mobile fields, plus StudentName, through its own connection.
Imports System.Data.SqlClient

Partial Public Class SendSMSTmp

    ''' <summary>
    ''' Returns before any connection is opened when no recipient box is ticked, the constant values
    ''' are missing or the free text is empty.
    ''' </summary>
    Private Sub SendSMSENo()
        If chkCM.Checked = False And chkFM.Checked = False And chkMM.Checked = False Then
            MsgBox("Please select atleast one option(Candidate/Father/Mother Mobile)")
            Exit Sub
        End If
        ' A batch search with the All box clear needs a ticked batch, as Submit asks; an empty
        ' list would leave no batch filter for the query here and in GenerateENoMsg.
        If BCSearch = True And chkBCAll.Checked = False And lstBC.CheckedItems.Count = 0 Then MsgBox("Please select atleast one batchcode to proceed.") : Exit Sub
        'sms messages are created
        c1 = cmbC1.Text
        ' c1 to c10 keep the ten template slot choices so they can be passed to GenerateENoMsg
        ' unchanged.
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
            CheckConstantValues()
            If IsConstNull = True Then
                Exit Sub
            End If
            ' Only when none of the ten slots asks for Student Name, Enrolment No or BatchCode is
            ' the text the same for every student. In that case GenerateConstMsg builds it once
            ' and the loop below sends it. Otherwise GenerateENoMsg handles the whole send and
            ' this method ends.
            If (cmbC1.Text <> "Student Name" And cmbC1.Text <> "Enrolment No" And cmbC1.Text <> "BatchCode") And (cmbC2.Text <> "Student Name" And cmbC2.Text <> "Enrolment No" And cmbC2.Text <> "BatchCode") And (cmbC3.Text <> "Student Name" And cmbC3.Text <> "Enrolment No" And cmbC3.Text <> "BatchCode") And (cmbC4.Text <> "Student Name" And cmbC4.Text <> "Enrolment No" And cmbC4.Text <> "BatchCode") And (cmbC5.Text <> "Student Name" And cmbC5.Text <> "Enrolment No" And cmbC5.Text <> "BatchCode") And (cmbC6.Text <> "Student Name" And cmbC6.Text <> "Enrolment No" And cmbC6.Text <> "BatchCode") And (cmbC7.Text <> "Student Name" And cmbC7.Text <> "Enrolment No" And cmbC7.Text <> "BatchCode") And (cmbC8.Text <> "Student Name" And cmbC8.Text <> "Enrolment No" And cmbC8.Text <> "BatchCode") And (cmbC9.Text <> "Student Name" And cmbC9.Text <> "Enrolment No" And cmbC9.Text <> "BatchCode") And (cmbC10.Text <> "Student Name" And cmbC10.Text <> "Enrolment No" And cmbC10.Text <> "BatchCode") Then
                GenerateConstMsg()
            Else
                GenerateENoMsg(ConstMsgP, ConstCnt, c1, c2, c3, c4, c5, c6, c7, c8, c9, c10)
                Exit Sub
            End If
        Else
            ' Free text is sent exactly as typed; an empty box stops the send and returns focus to
            ' it.
            If txtMsg.Text <> "" Then
                msg = txtMsg.Text
            Else
                MsgBox("Please enter your text message.")
                txtMsg.Focus()
                Exit Sub
            End If
        End If

        ''send the sms
        sqlCon2 = New SqlConnection()
        ' sqlCon2 carries every query and insert below, and it stays open until the end of the
        ' method.
        sqlCon2.ConnectionString = Conn1
        sqlCon2.Open()
        Dim queryParams As New System.Collections.Generic.List(Of SqlParameter)
        If BCSearch = True Then
            If chkBCAll.Checked = False Then
                i = 1
                ' Each ticked batch gets its own numbered parameter joined by OR. Two batches give
                ' "BatchCode=@bc1 OR BatchCode=@bc2", and the parentheses in the query keep that
                ' OR from bypassing the CStudy condition.
                For Each Items In lstBC.CheckedItems
                    If i = 1 Then
                        BC = "BatchCode=@bc" & i
                    Else
                        BC = BC & " OR BatchCode=@bc" & i
                    End If
                    queryParams.Add(New SqlParameter("@bc" & i, Items))
                    i = i + 1
                Next
                stt = "Select ENo from BatchAssociation Where (" & BC & ") AND CStudy=@cstudy AND ENo IS NOT NULL And IsNull(ENo,'')!=''"
            Else
                stt = "Select ENo from BatchAssociation Where CStudy=@cstudy AND ENo IS NOT NULL And IsNull(ENo,'')!=''"
            End If
            ' The study-centre code is the text before the first hyphen. For "ABC-Main", IndexOf
            ' gives 3 and Mid(text,1,3) yields "ABC", so the combo text is expected to contain a
            ' hyphen.
            queryParams.Add(New SqlParameter("@cstudy", Mid(cmbSC.Text, 1, cmbSC.Text.IndexOf("-"))))
        Else
            If txtYrs.Text <> "" And cmbCPgm.Text <> "" And cmbStCen.Text <> "" Then
                ' The LIKE pattern skips any six characters and then requires the year text. With
                ' "21", a number such as "AB123421X" matches because "AB1234" fills the six
                ' underscores.
                stt = "select EnrollmentNo from enrollments where enrollmentno like '______' + @yrs + '%' and cstudycentre=@stcen and cprogram=@cpgm and EnrollmentNo IS NOT NULL   And IsNull(EnrollmentNo,'')!='' "
                queryParams.Add(New SqlParameter("@yrs", txtYrs.Text))
                queryParams.Add(New SqlParameter("@stcen", Mid(cmbStCen.Text, 1, cmbStCen.Text.IndexOf("-"))))
                queryParams.Add(New SqlParameter("@cpgm", Mid(cmbCPgm.Text, 1, cmbCPgm.Text.IndexOf("-"))))
            Else
                MsgBox("Please check your Studycentre,Program and Years.All are mandatory.")
                Exit Sub
            End If
        End If
        dss = New DataSet
        daa = New SqlDataAdapter(stt, sqlCon2)
        daa.SelectCommand.Parameters.AddRange(queryParams.ToArray())
        ' Either query lands in Tables(0) whatever table name is given, and column 0 holds the
        ' enrolment number.
        daa.Fill(dss, "BatchAssociation")
        If dss.Tables(0).Rows.Count > 0 Then
            ' MsgCNT starts at 1 to mark the first record, which triggers the one-time content
            ' confirmation.
            MsgCNT = 1
            ProgressBar2.Minimum = 0
            ProgressBar2.Maximum = dss.Tables(0).Rows.Count
            ProgressBar2.Value = 1
            For i = 0 To dss.Tables(0).Rows.Count - 1
                ENo = dss.Tables(0).Rows(i).Item(0)
                ' Each enrolment number is resolved in two steps: first to its SID in Enrollments,
                ' then to the mobiles held under that ID in StudentID.
                stt1 = "Select SID from Enrollments Where EnrollmentNo=@eno  And IsNull(EnrollmentNo,'')!='' "
                dss1 = New DataSet
                daa1 = New SqlDataAdapter(stt1, sqlCon2)
                daa1.SelectCommand.Parameters.AddWithValue("@eno", ENo)
                daa1.Fill(dss1, "Enrollments")
                If dss1.Tables(0).Rows.Count > 0 Then
                    StudID = dss1.Tables(0).Rows(0).Item(0)
                    stt = "Select CandidateMobile,FatherMobile,MotherMobile,CandidateName from StudentID where StudID=@studid  And IsNull(StudID,'')!='' "
                    ds = New DataSet
                    da = New SqlDataAdapter(stt, sqlCon2)
                    da.SelectCommand.Parameters.AddWithValue("@studid", StudID)
                    da.Fill(ds, "Registration")
                    If ds.Tables(0).Rows.Count > 0 Then
                        ' DBNull mobiles become "" so the length checks below can compare them as
                        ' strings.
                        If IsDBNull(ds.Tables(0).Rows(0).Item(0)) = False Then
                            CMob = ds.Tables(0).Rows(0).Item(0)
                        Else
                            CMob = ""
                        End If
                        If IsDBNull(ds.Tables(0).Rows(0).Item(1)) = False Then
                            FMob = ds.Tables(0).Rows(0).Item(1)
                        Else
                            FMob = ""
                        End If
                        If IsDBNull(ds.Tables(0).Rows(0).Item(2)) = False Then
                            MMob = ds.Tables(0).Rows(0).Item(2)
                        Else
                            MMob = ""
                        End If
                    Else
                        ' A missing enrolment or student row empties all three mobiles, so the
                        ' previous student's numbers are never reused for this one.
                        CMob = ""
                        FMob = ""
                        MMob = ""
                    End If
                Else
                    CMob = ""
                    FMob = ""
                    MMob = ""
                End If
                ' CONE marks the constant-template text and GENT marks free text; the type is
                ' passed with every insert.
                If optTempConst.Checked = True Then
                    MsgType = "CONE"
                    msg = ConstMsg
                Else
                    MsgType = "GENT"
                End If
                ' The content is confirmed only once, after the first record's lookup. MsgBox
                ' returns vbYes or vbNo, and MsgCNT is set to 0 after that pass, so later records
                ' go through the next check without asking.
                If MsgCNT = 1 Then
                    MsgCNT = MsgBox("Your Message: " + msg + vbCrLf + "If this SMS Content is correct then click 'Yes' Button else 'No' Button", vbYesNo)
                End If
                If MsgCNT = vbYes Or MsgCNT = 0 Then
                    ProgressBar2.Visible = True
                    cmd = New SqlCommand
                    ' A number is used only when its box is ticked and it is exactly ten
                    ' characters long; a 9- or 11-character number is skipped without notice.
                    If chkCM.Checked = True And CMob <> "" And Len(CMob) = 10 Then
                        cmd = New SqlCommand("sp_SR_InsertSendSMS_TemplateSMS", sqlCon1)
                        cmd.CommandType = CommandType.StoredProcedure
                        cmd.Parameters.AddWithValue("@msgtype", MsgType)
                        cmd.Parameters.AddWithValue("@mobileno", CMob)
                        cmd.Parameters.AddWithValue("@smsmsg", msg)
                        cmd.Parameters.AddWithValue("@sourcedate", Format(Now, "yyyy-MM-dd HH:mm:ss"))
                        cmd.Parameters.AddWithValue("@TemplateID", TemplateID)
                        ' The command is created on sqlCon1 but runs on sqlCon2, the connection
                        ' opened above.
                        cmd.Connection = sqlCon2
                        cmd.ExecuteNonQuery()
                        ' SMSCnt counts queued inserts, not delivered messages.
                        SMSCnt = SMSCnt + 1
                        ' Each queued SMS is matched by a -1 credit row for DEFAULTRCCODE, with
                        ' the user and the mobile number as the remark. Single quotes are doubled
                        ' because this statement is built as text.
                        tempsql("Insert into smscredits(centrecode,credits,pdate,creditby,remark) values('" + Replace(DEFAULTRCCODE, "'", "''") + "',-1,getdate(),'" & Replace(uname, "'", "''") & "','" & Replace(CMob, "'", "''") & "')", "tr")
                    End If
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
                        tempsql("Insert into smscredits(centrecode,credits,pdate,creditby,remark) values('" + Replace(DEFAULTRCCODE, "'", "''") + "',-1,getdate(),'" & Replace(uname, "'", "''") & "','" & Replace(FMob, "'", "''") & "')", "tr")
                    End If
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
                        tempsql("Insert into smscredits(centrecode,credits,pdate,creditby,remark) values('" + Replace(DEFAULTRCCODE, "'", "''") + "',-1,getdate(),'" & Replace(uname, "'", "''") & "','" & Replace(MMob, "'", "''") & "')", "tr")
                    End If
                    ' The bar advances once per enrolment, however many of its three numbers were
                    ' queued.
                    ProgressBar2.PerformStep()
                    ' Setting MsgCNT to 0 keeps the confirmation box from appearing again for
                    ' later records.
                    MsgCNT = 0
                Else
                    ' Answering No on the first record stops the run before anything is queued.
                    ProgressBar2.Visible = False
                    Exit Sub
                End If
            Next
            ProgressBar2.Visible = False
            ' The reported count is SMSCnt as it stands; this method adds to it but does not reset
            ' it.
            MsgBox(SMSCnt & " message(s) has been sent.")
            ClearAllObj()
        Else
            ' The empty-result message depends on whether the batch search or the centre, program
            ' and year search was used.
            If BCSearch = True Then
                MsgBox("Sorry,No enrollments are available in batchassociation for the selected Study Centre and batchcode(s).")
            Else
                MsgBox("Sorry,No enrollments are available in Enrollments.")
            End If
        End If
        sqlCon2.Close()
    End Sub

    ''' <summary>
    ''' Fills CMob, FMob, MMob and StudentName from the first returned row, turning DBNull into "".
    ''' When no row comes back, the four fields are emptied.
    ''' </summary>
    Private Sub GetContactDetails(ByVal SID As Object)
        ' A separate connection, sqlCon3, is opened and closed here, independent of sqlCon2.
        sqlCon3 = New SqlConnection()
        sqlCon3.ConnectionString = Conn1
        ' The procedure is named inside a text command, and the adapter binds @sid to it.
        stt1 = "sp_GetCandidateDetails @sid"

        ds3 = New DataSet
        da3 = New SqlDataAdapter(stt1, sqlCon3)
        ' Concatenating SID with "" sends it as a string parameter whatever its runtime type.
        da3.SelectCommand.Parameters.AddWithValue("@sid", "" & SID)
        sqlCon3.Open()
        da3.Fill(ds3, "ContactDetailsFromStudentID")
        ' Only the first returned row is read; the column order is mobile, father, mother, then
        ' name.
        If ds3.Tables(0).Rows.Count > 0 Then
            If IsDBNull(ds3.Tables(0).Rows(0).Item(0)) = False Then
                CMob = ds3.Tables(0).Rows(0).Item(0)
            Else
                CMob = ""
            End If
            If IsDBNull(ds3.Tables(0).Rows(0).Item(1)) = False Then
                FMob = ds3.Tables(0).Rows(0).Item(1)
            Else
                FMob = ""
            End If
            If IsDBNull(ds3.Tables(0).Rows(0).Item(2)) = False Then
                MMob = ds3.Tables(0).Rows(0).Item(2)
            Else
                MMob = ""
            End If
            If IsDBNull(ds3.Tables(0).Rows(0).Item(3)) = False Then
                StudentName = ds3.Tables(0).Rows(0).Item(3)
            Else
                StudentName = ""
            End If
        Else
            CMob = "" : FMob = "" : MMob = "" : StudentName = ""
        End If
        ' The connection is closed after the fields are set; ds3 keeps the filled rows.
        sqlCon3.Close()
    End Sub
End Class
