' Queues SMS messages for the pending rows of TemplateSMS that belong to the user in tuser. The
' send handler builds each message from a stored template, the typed text or an imported column.
' It finds the mobile numbers for each row, queues one message per valid number, writes a -1
' credit row for each, and stamps the row as sent. The other handlers switch the option panels and
' fill the test-date and batch-code lists for the selection screens. All handlers share form-level
' fields such as sqlCon1, cmd, ds, msg and the per-row number and variable fields, so values left
' by one row or handler are visible to the next.
Imports System.Data.SqlClient
Imports SendSMS_Transactional.SendSMS
Imports System.Net.Mail
Imports InstantSendSMSC
Imports InstantSendEmail

Partial Public Class SendSMSTmp

    Private Sub cmdSendSMS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSendSMS.Click
        ' Resets the numbers and the sent counter so nothing from an earlier click leaks into this
        ' run.
        Mob = "" : CMob = "" : FMob = "" : MMob = "" : SMSCnt = 0
        Try
            ' And binds tighter than Or, so this reads: either template option with a template
            ' chosen, or typed text, or Excel. With typed text or Excel selected, an empty
            ' template combo does not block the run.
            If (optTemp.Checked = True Or optTempConst.Checked = True) And cmbTemp.Text <> "" Or optText.Checked = True Or optExcel.Checked = True Then
                ' Each query picks rows still pending (SentOn null or the 1900-01-01 marker) that
                ' have the chosen key filled in. The matching key then drives how recipients are
                ' found below.
                If optRNo.Checked = True Then
                    Sqlstr = "Select RegNo,Eno,Mobile,Variable1,Variable2,Variable3,Variable4,Variable5,Variable6,Variable7,Variable8,Variable9,Variable10,Message from TemplateSMS where (RegNo IS NOT NULL) " & _
                    "  And IsNull(RegNo,'')!='' AND (senton='1900-01-01' or senton is null) And Logby=@LogBy"
                End If
                If optENo.Checked = True Then
                    Sqlstr = "Select RegNo,Eno,Mobile,Variable1,Variable2,Variable3,Variable4,Variable5,Variable6,Variable7,Variable8,Variable9,Variable10,Message from TemplateSMS where (ENo IS NOT NULL) " & _
                    "  And IsNull(ENo,'')!=''  AND (senton='1900-01-01' or senton is null) And Logby=@LogBy"
                End If
                If optMob.Checked = True Then
                    Sqlstr = "Select RegNo,Eno,Mobile,Variable1,Variable2,Variable3,Variable4,Variable5,Variable6,Variable7,Variable8,Variable9,Variable10,Message from TemplateSMS where (Mobile IS NOT NULL) " & _
                    "  And IsNull(Mobile,'')!=''  AND (senton='1900-01-01' or senton is null) And Logby=@LogBy"
                End If
                ' The selection-screen modes delegate to their own senders and leave before
                ' TemplateSMS is read.
                If optENoS.Checked = True Then
                    SendSMSENo() : Exit Sub
                ElseIf optRNoS.Checked = True Then
                    SendSMSRNo() : Exit Sub
                End If

                ds = New DataSet
                da = New SqlDataAdapter(Sqlstr, sqlCon1)
                da.SelectCommand.Parameters.AddWithValue("@LogBy", tuser.Text)
                da.Fill(ds, "TemplateSMS")
                If ds.Tables(0).Rows.Count > 0 Then
                    ' A value of 1 means the content prompt is still owed. The loop shows it for
                    ' the first row only.
                    MsgCNT = 1
                    With ProgressBar2
                        .Minimum = 0 : .Maximum = ds.Tables(0).Rows.Count : .Value = 1
                    End With

                    ' Rows are handled one at a time: resolve numbers, build text, queue, then
                    ' mark sent. A failure or stop partway leaves the later rows pending.
                    For x = 0 To ds.Tables(0).Rows.Count - 1
                        If optMob.Checked = True Then
                            Mob = ds.Tables(0).Rows(x)(2)
                        Else
                            ' Columns 0 and 1 are RegNo and Eno in the select order above. Column
                            ' 2 is Mobile.
                            RNo = ds.Tables(0).Rows(x)(0) : ENo = ds.Tables(0).Rows(x)(1)
                            If optRNo.Checked = True Then
                                stt = "Select SID from Registration where regno=@RegNo And IsNull(SID,'')!=''"
                                dss1 = New DataSet : daa1 = New SqlDataAdapter(stt, sqlCon1) : daa1.SelectCommand.Parameters.AddWithValue("@RegNo", RNo) : daa1.Fill(dss1, "TemplateSMS")
                                If dss1.Tables(0).Rows.Count > 0 Then StudID = dss1.Tables(0).Rows(0)(0) : stt = "Select   Mobileno,FatherMobileno,MotherMobileNo, Name as CandidateName from Communication where SID=@SID  And IsNull(SID,'')!=''"
                            End If
                            If optENo.Checked = True Then
                                ' Resolves the enrolment number to its registration number and
                                ' student ID. The registration number found here replaces the one
                                ' read from the row.
                                stt1 = "Select RegNo,SID from Enrollments Where EnrollmentNo=@ENo And IsNull(EnrollmentNo,'')!=''"
                                dss1 = New DataSet : daa1 = New SqlDataAdapter(stt1, sqlCon1) : daa1.SelectCommand.Parameters.AddWithValue("@ENo", ENo) : daa1.Fill(dss1, "TemplateSMS")
                                ' With no enrolment row the SID is empty, so this query finds no numbers.
                                stt = "Select  Mobileno,FatherMobileno,MotherMobileNo, Name as CandidateName from Communication where SID=@SID  And IsNull(SID,'')!=''"
                                If dss1.Tables(0).Rows.Count > 0 Then
                                    RNo = dss1.Tables(0).Rows(0)(0) : StudID = dss1.Tables(0).Rows(0)(1)
                                Else
                                    StudID = ""
                                End If
                            End If

                            dss = New DataSet : daa = New SqlDataAdapter(stt, sqlCon1)
                            ' Both parameters are supplied whichever query stt holds. The
                            ' Communication query uses only @SID.
                            daa.SelectCommand.Parameters.AddWithValue("@RegNo", RNo) : daa.SelectCommand.Parameters.AddWithValue("@SID", If(StudID, ""))
                            daa.Fill(dss, "TemplateSMS")
                            ' Only the first Communication row is used. Columns 0 to 2 are the
                            ' candidate, father and mother numbers, and a null becomes "" so the
                            ' length checks below simply skip it.
                            If dss.Tables(0).Rows.Count > 0 Then
                                If Not (IsDBNull(dss.Tables(0).Rows(0)(0))) Then
                                    CMob = dss.Tables(0).Rows(0)(0)
                                Else
                                    CMob = ""
                                End If
                                If Not (IsDBNull(dss.Tables(0).Rows(0)(1))) Then
                                    FMob = dss.Tables(0).Rows(0)(1)
                                Else
                                    FMob = ""
                                End If
                                If Not (IsDBNull(dss.Tables(0).Rows(0)(2))) Then
                                    MMob = dss.Tables(0).Rows(0)(2)
                                Else
                                    MMob = ""
                                End If
                            Else
                                CMob = "" : FMob = "" : MMob = ""
                            End If
                        End If

                        ' Columns 3 to 12 hold Variable1 to Variable10. Nulls become "" so the
                        ' replacements below treat them as absent.
                        If Not (IsDBNull(ds.Tables(0).Rows(x)(3))) Then
                            v1 = ds.Tables(0).Rows(x)(3)
                        Else
                            v1 = ""
                        End If
                        If Not (IsDBNull(ds.Tables(0).Rows(x)(4))) Then
                            v2 = ds.Tables(0).Rows(x)(4)
                        Else
                            v2 = ""
                        End If
                        If Not (IsDBNull(ds.Tables(0).Rows(x)(5))) Then
                            v3 = ds.Tables(0).Rows(x)(5)
                        Else
                            v3 = ""
                        End If
                        If Not (IsDBNull(ds.Tables(0).Rows(x)(6))) Then
                            v4 = ds.Tables(0).Rows(x)(6)
                        Else
                            v4 = ""
                        End If
                        If Not (IsDBNull(ds.Tables(0).Rows(x)(7))) Then
                            v5 = ds.Tables(0).Rows(x)(7)
                        Else
                            v5 = ""
                        End If
                        If Not (IsDBNull(ds.Tables(0).Rows(x)(8))) Then
                            v6 = ds.Tables(0).Rows(x)(8)
                        Else
                            v6 = ""
                        End If
                        If Not (IsDBNull(ds.Tables(0).Rows(x)(9))) Then
                            v7 = ds.Tables(0).Rows(x)(9)
                        Else
                            v7 = ""
                        End If
                        If Not (IsDBNull(ds.Tables(0).Rows(x)(10))) Then
                            v8 = ds.Tables(0).Rows(x)(10)
                        Else
                            v8 = ""
                        End If
                        If Not (IsDBNull(ds.Tables(0).Rows(x)(11))) Then
                            v9 = ds.Tables(0).Rows(x)(11)
                        Else
                            v9 = ""
                        End If
                        If Not (IsDBNull(ds.Tables(0).Rows(x)(12))) Then
                            v10 = ds.Tables(0).Rows(x)(12)
                        Else
                            v10 = ""
                        End If

                        If optExcel.Checked = True Then
                            ' In Excel mode the whole message comes from the imported Message
                            ' column (13), so no template is looked up.
                            If Not (IsDBNull(ds.Tables(0).Rows(x)(13))) Then
                                msg = ds.Tables(0).Rows(x)(13)
                            Else
                                msg = ""
                            End If
                        End If
                        If optTemp.Checked = True Then
                            st = "sp_SR_GetSMSType @TemplateID"
                            ' The stored procedure returns the template text in column 0 and its
                            ' message type in column 1. A Nothing TemplateID is sent as "".
                            ds1 = New DataSet : da1 = New SqlDataAdapter(st, sqlCon1) : da1.SelectCommand.Parameters.AddWithValue("@TemplateID", If(TemplateID, "")) : da1.Fill(ds1, "TemplatesT")
                            If ds1.Tables(0).Rows.Count > 0 Then
                                msg = ds1.Tables(0).Rows(0)(0).ToString()
                                ' This runs even when v10 is empty, so a lowercase v10 token is
                                ' removed. Otherwise the v1 step would later turn it into the v1
                                ' value followed by "0".
                                msg = msg.Replace("v10", v10)

                                ' v10 must be replaced before v1 because "v1" is a prefix of
                                ' "v10". For "Dear v1, fee v10" with v1 = Ravi and v10 = 500, this
                                ' order gives "Dear Ravi, fee 500"; the reverse order would give
                                ' "fee Ravi0". An empty value skips its step, so that placeholder
                                ' stays in the text.
                                If Not (String.IsNullOrEmpty(v10)) Then msg = msg.Replace("v10", v10) : msg = msg.Replace("V10", v10)
                                If Not (String.IsNullOrEmpty(v1)) Then msg = msg.Replace("v1", v1) : msg = msg.Replace("V1", v1)
                                If Not (String.IsNullOrEmpty(v2)) Then msg = msg.Replace("v2", v2) : msg = msg.Replace("V2", v2)
                                If Not (String.IsNullOrEmpty(v3)) Then msg = msg.Replace("v3", v3) : msg = msg.Replace("V3", v3)
                                If Not (String.IsNullOrEmpty(v4)) Then msg = msg.Replace("v4", v4) : msg = msg.Replace("V4", v4)
                                If Not (String.IsNullOrEmpty(v5)) Then msg = msg.Replace("v5", v5) : msg = msg.Replace("V5", v5)
                                If Not (String.IsNullOrEmpty(v6)) Then msg = msg.Replace("v6", v6) : msg = msg.Replace("V6", v6)
                                If Not (String.IsNullOrEmpty(v7)) Then msg = msg.Replace("v7", v7) : msg = msg.Replace("V7", v7)
                                If Not (String.IsNullOrEmpty(v8)) Then msg = msg.Replace("v8", v8) : msg = msg.Replace("V8", v8)
                                If Not (String.IsNullOrEmpty(v9)) Then msg = msg.Replace("v9", v9) : msg = msg.Replace("V9", v9)
                                MsgType = ds1.Tables(0).Rows(0)(1)
                            Else
                                ' A missing template stops the whole run. Rows already handled in
                                ' this loop stay marked sent.
                                MsgBox("Sorry, No Template Message is available for the Template: " & cmbTemp.Text & " and Process is stopped.") : Exit Sub
                            End If
                        End If

                        If optText.Checked = True Then
                            msg = txtMsg.Text
                        End If

                        cmd = New SqlClient.SqlCommand
                        ' Excel and typed text get fixed type codes. Template mode keeps the type
                        ' returned with the template.
                        If optExcel.Checked = True Then
                            MsgType = "GENE"
                        ElseIf optText.Checked = True Then
                            MsgType = "GENT"
                        End If

                        If MsgCNT = 1 Then
                            ' MsgBox returns vbYes or vbNo here. That answer replaces the 1, so
                            ' the check below sees it.
                            MsgCNT = MsgBox("Your Message: " & msg & vbCrLf & _
                               "If this SMS Content is correct then click 'Yes' Button else 'No' Button", MsgBoxStyle.YesNo)
                        End If

                        ' A zero means the first row was already confirmed. For three rows
                        ' answered Yes, row 0 prompts, is sent and sets MsgCNT to 0, and rows 1
                        ' and 2 pass without asking.
                        If MsgCNT = vbYes Or MsgCNT = 0 Then
                            ProgressBar2.Visible = True
                            If optRNo.Checked = True Or optENo.Checked = True Or optRNoS.Checked = True Or optENoS.Checked = True Then
                                ' This check runs inside the loop, so with no recipient box ticked
                                ' the run stops at the first row, after the content prompt.
                                If chkCM.Checked = False And chkFM.Checked = False And chkMM.Checked = False Then
                                    MsgBox("Please select atleast one option(Candidate/Father/Mother Mobile)") : Exit Sub
                                End If
                                ' A number is queued only if it is exactly 10 characters. For
                                ' example, 9876543210 passes, while a 13-character number with a
                                ' +91 prefix, or an empty one, is skipped silently.
                                If chkCM.Checked = True And CMob <> "" And Len(CMob) = 10 Then
                                    ' ExecuteNonQuery needs sqlCon1 already open, unlike
                                    ' SqlDataAdapter.Fill, which opens and closes a closed
                                    ' connection by itself.
                                    cmd = New SqlClient.SqlCommand("sp_SR_InsertSendSMS_TemplateSMS", sqlCon1)
                                    cmd.CommandType = CommandType.StoredProcedure
                                    cmd.Parameters.AddWithValue("@msgtype", MsgType)
                                    cmd.Parameters.AddWithValue("@mobileno", CMob)
                                    cmd.Parameters.AddWithValue("@smsmsg", msg)
                                    ' The queue time is passed as formatted text, not as a
                                    ' DateTime parameter.
                                    cmd.Parameters.AddWithValue("@sourcedate", Format(Now, "yyyy-MM-dd HH:mm:ss"))
                                    cmd.Parameters.AddWithValue("@TemplateID", TemplateID)
                                    cmd.CommandTimeout = 2000
                                    cmd.Connection = sqlCon1
                                    cmd.ExecuteNonQuery() : SMSCnt = SMSCnt + 1
                                    ' Every queued message adds a -1 credit row whose remark is
                                    ' the number. Values are concatenated into the insert, so each
                                    ' goes through SqlLiteral to double its quotes.
                                    m1.tempsql("Insert into smscredits(centrecode,credits,pdate,creditby,remark) values('" & SqlLiteral(DEFAULTRCCODE) & "',-1,getdate(),'" & SqlLiteral(uname) & "','" & SqlLiteral(CMob) & "')", "tr")
                                End If

                                If chkFM.Checked = True And FMob <> "" And Len(FMob) = 10 Then
                                    cmd = New SqlClient.SqlCommand("sp_SR_InsertSendSMS_TemplateSMS", sqlCon1)
                                    cmd.CommandType = CommandType.StoredProcedure
                                    cmd.Parameters.AddWithValue("@msgtype", MsgType)
                                    cmd.Parameters.AddWithValue("@mobileno", FMob)
                                    cmd.Parameters.AddWithValue("@smsmsg", msg)
                                    cmd.Parameters.AddWithValue("@sourcedate", Format(Now, "yyyy-MM-dd HH:mm:ss"))
                                    cmd.Parameters.AddWithValue("@TemplateID", TemplateID)
                                    cmd.CommandTimeout = 2000
                                    cmd.Connection = sqlCon1
                                    cmd.ExecuteNonQuery() : SMSCnt = SMSCnt + 1
                                    m1.tempsql("Insert into smscredits(centrecode,credits,pdate,creditby,remark) values('" & SqlLiteral(DEFAULTRCCODE) & "',-1,getdate(),'" & SqlLiteral(uname) & "','" & SqlLiteral(FMob) & "')", "tr")
                                End If

                                If chkMM.Checked = True And MMob <> "" And Len(MMob) = 10 Then
                                    cmd = New SqlClient.SqlCommand("sp_SR_InsertSendSMS_TemplateSMS", sqlCon1)
                                    cmd.CommandType = CommandType.StoredProcedure
                                    cmd.Parameters.AddWithValue("@msgtype", MsgType)
                                    cmd.Parameters.AddWithValue("@mobileno", MMob)
                                    cmd.Parameters.AddWithValue("@smsmsg", msg)
                                    cmd.Parameters.AddWithValue("@sourcedate", Format(Now, "yyyy-MM-dd HH:mm:ss"))
                                    cmd.Parameters.AddWithValue("@TemplateID", TemplateID)
                                    cmd.CommandTimeout = 2000
                                    cmd.Connection = sqlCon1
                                    cmd.ExecuteNonQuery() : SMSCnt = SMSCnt + 1
                                    m1.tempsql("Insert into smscredits(centrecode,credits,pdate,creditby,remark) values('" & SqlLiteral(DEFAULTRCCODE) & "',-1,getdate(),'" & SqlLiteral(uname) & "','" & SqlLiteral(MMob) & "')", "tr")
                                End If
                            Else
                                ' Mobile mode sends only to the number taken from the row itself.
                                If optMob.Enabled = True And Mob <> "" And Len(Mob) = 10 Then
                                    cmd = New SqlClient.SqlCommand("sp_SR_InsertSendSMS_TemplateSMS", sqlCon1)
                                    cmd.CommandType = CommandType.StoredProcedure
                                    cmd.Parameters.AddWithValue("@msgtype", MsgType)
                                    cmd.Parameters.AddWithValue("@mobileno", Mob)
                                    cmd.Parameters.AddWithValue("@smsmsg", msg)
                                    cmd.Parameters.AddWithValue("@sourcedate", Format(Now, "yyyy-MM-dd HH:mm:ss"))
                                    cmd.Parameters.AddWithValue("@TemplateID", TemplateID)
                                    cmd.CommandTimeout = 2000
                                    cmd.Connection = sqlCon1
                                    cmd.ExecuteNonQuery() : SMSCnt = SMSCnt + 1
                                    m1.tempsql("Insert into smscredits(centrecode,credits,pdate,creditby,remark) values('" & SqlLiteral(DEFAULTRCCODE) & "',-1,getdate(),'" & SqlLiteral(uname) & "','" & SqlLiteral(Mob) & "')", "tr")
                                End If
                            End If
                            cmd = New SqlClient.SqlCommand
                            ' Marks only this row as sent, found by its RegNo, Eno and Mobile cells, so
                            ' rows after a row that fails stay pending.
                            cmd.CommandText = "Update TemplateSMS Set SentOn='" & Format(Now, "yyyy-MM-dd HH:mm") & "' where (senton='1900-01-01' or senton is null) AND LogBy=@LogBy AND IsNull(RegNo,'')=@RegNo AND IsNull(Eno,'')=@Eno AND IsNull(Mobile,'')=@Mobile"
                            cmd.Parameters.AddWithValue("@LogBy", tuser.Text)
                            ' Prefixing with "" turns a DBNull cell into "", matching the
                            ' IsNull(..., '') comparisons in the where clause.
                            cmd.Parameters.AddWithValue("@RegNo", "" & ds.Tables(0).Rows(x)(0)) : cmd.Parameters.AddWithValue("@Eno", "" & ds.Tables(0).Rows(x)(1)) : cmd.Parameters.AddWithValue("@Mobile", "" & ds.Tables(0).Rows(x)(2))
                            cmd.Connection = sqlCon1 : cmd.ExecuteNonQuery()

                            ProgressBar2.PerformStep()
                            ' Clearing the flag keeps the content prompt from showing again for
                            ' the remaining rows.
                            MsgCNT = 0
                        Else
                            lblImport.Visible = False : lblImportCnt.Visible = False
                            cmd = New SqlClient.SqlCommand
                            ' On No, the user's rows stamped exactly 1900-01-01 are deleted so the
                            ' file can be imported again. Rows whose SentOn is null are not
                            ' matched by this delete.
                            cmd.CommandText = "Delete TemplateSMS where SentOn='1900-01-01' And LogBy=@LogBy"
                            cmd.Parameters.AddWithValue("@LogBy", tuser.Text)
                            cmd.Connection = sqlCon1 : cmd.ExecuteNonQuery()
                            MsgBox("Please correct your sms content in the excel file / Template and again import")
                            txtFileName.Text = "" : chkCM.Checked = False : chkMM.Checked = False : chkFM.Checked = False : GB6.Visible = False
                            ProgressBar2.Visible = False : Exit Sub
                        End If
                    Next

                    ' Recomputes the centre's balance as the sum of all credit rows. The total is
                    ' read back from table sma1 in dsMaster2.
                    m1.tempsql("Select sum(credits) from smscredits where centrecode='" & DEFAULTRCCODE & "'", "sma1")
                    tcr.Text = dsMaster2.Tables("sma1").Rows(0)(0).ToString()

                    ' Puts the logged-in user back in tuser, which is the LogBy filter for the
                    ' next run.
                    tuser.Text = uname : tcentre.Text = DEFAULTRCCODE
                    ' Val gives 0 for blank or non-numeric text, so a missing total also closes
                    ' the form. This check happens after all messages have been queued.
                    If Val(Trim(tcr.Text)) <= 0 Then MsgBox("Sorry! No credits available. Please contact Ixretor Team.") : Me.Close()
                    ProgressBar2.Visible = False
                    MsgBox(SMSCnt & " message(s) has been sent.") : ClearAllObj()
                End If
            End If
        Catch ex As Exception
            MsgBox("Exception: " + ex.Message)
        Finally
            ' cmd is a shared field, so this disposes whichever command was created last.
            cmd.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Unticks the recipient boxes and reloads the combo after a completed run.
    ''' </summary>
    Private Sub ClearAllObj()
        chkCM.Checked = False : chkFM.Checked = False : chkMM.Checked = False
        FillCombo()
    End Sub

    ''' <summary>
    ''' Makes text safe inside a quoted SQL literal: Nothing becomes "" and each quote is doubled,
    ''' so D'Souza becomes D''Souza.
    ''' </summary>
    Private Function SqlLiteral(ByVal value As String) As String
        Return If(value, "").Replace("'", "''")
    End Function

    ''' <summary>
    ''' Empties the three checked lists of the test-date panel and unticks their select-all boxes.
    ''' </summary>
    Private Sub ClearGB9()
        chkTD.Items.Clear()
        chkTC.Items.Clear() : chkPC.Items.Clear() : chkTDAll.Checked = False
        chkTCAll.Checked = False : chkPCAll.Checked = False
    End Sub

    ''' <summary>
    ''' CheckedChanged fires on both checking and unchecking, so the panel reset at the top runs
    ''' either way. The loading step only runs when the option becomes checked.
    ''' </summary>
    Private Sub optRNoS_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optRNoS.CheckedChanged
        ClearGB9()
        ClearGB10() : chkTDAll.Checked = False : chkTCAll.Checked = False : chkPCAll.Checked = False
        chkTCAll.Enabled = False : chkPCAll.Enabled = False : cmdProceedToTC.Enabled = False
        cmdProceedPC.Enabled = False : chkTC.Items.Clear() : chkPC.Items.Clear()
        If optRNoS.Checked = True Then
            ' Needs either typed text or the constant-template option before the test-date panel
            ' is shown.
            If txtMsg.Text <> "" Or optTempConst.Checked = True Then
                GB6.Visible = False : GB7.Visible = False : GB8.Visible = False : GB9.Visible = True : lblOR.Visible = False
                ' Opens a fresh connection into the shared sqlCon1 just for this read and closes
                ' it afterward.
                sqlCon1 = New SqlClient.SqlConnection : sqlCon1.ConnectionString = Conn1 : sqlCon1.Open()
                chkTD.Items.Clear()
                cmd = New SqlClient.SqlCommand
                ' Lists each test date once, newest first, for the user to tick.
                cmd.CommandText = "select distinct testdate from schedules where testdate is not null order by testdate desc"
                cmd.Connection = sqlCon1 : dr = cmd.ExecuteReader
                While dr.Read
                    chkTD.Items.Add(dr(0))
                End While : sqlCon1.Close()
            Else
                ' Setting Checked to False raises this handler again, which takes the reset-only
                ' path.
                MsgBox("Text Message can not be empty.") : txtMsg.Focus() : optRNoS.Checked = False : Exit Sub
            End If
        End If
        FillCombo()
    End Sub

    Private Sub optENoS_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optENoS.CheckedChanged
        lstBC.Items.Clear() : cmbSC.Text = "" : cmbStCen.Text = "" : cmbCPgm.Text = "" : cmdSubmit.Enabled = False : cmdSubmitYrs.Enabled = False : chkBCAll.Checked = False : chkBCAll.Enabled = False
        ' The Or lets this branch run even on unchecking while the constant-template option is
        ' selected.
        If optENoS.Checked = True Or optTempConst.Checked = True Then
            GB9.Visible = False
            If txtMsg.Text <> "" Or optTempConst.Checked = True Then
                ' Shows the batch-selection panels and clears the earlier centre, programme and
                ' year choices.
                GB6.Visible = False : GB7.Visible = True : GB8.Visible = True : lblOR.Visible = True : cmbStCen.Text = "" : cmbCPgm.Text = "" : txtYrs.Text = ""
            Else
                MsgBox("Text Message can not be empty.") : txtMsg.Focus() : optENoS.Checked = False : Exit Sub
            End If
        End If
        FillCombo()
    End Sub

    Private Sub cmbSC_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbSC.Click
        GB10.Visible = False
    End Sub

    Private Sub cmbSC_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbSC.GotFocus
        ClearGB6()
    End Sub

    ''' <summary>
    ''' A batch search needs at least one ticked batch code. BCSearch records that batches were
    ''' chosen.
    ''' </summary>
    Private Sub cmdSubmit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSubmit.Click
        If lstBC.CheckedItems.Count = 0 Then
            MsgBox("Please select atleast one batchcode to proceed.") : Exit Sub
        Else
            BCSearch = True
            GB6.Visible = True : GB10.Visible = True
            ' GB10, made visible just above, stays visible only for the constant-template option.
            If optTempConst.Checked = True Then
                GB10.Visible = True
            Else
                GB10.Visible = False
            End If
        End If
    End Sub

    Private Sub cmbSC_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSC.SelectedIndexChanged
        ' Changing the centre clears every dependent choice and list before the batches are
        ' reloaded.
        cmbStCen.Text = "" : cmbCPgm.Text = "" : txtYrs.Text = "" : cmdSubmitYrs.Enabled = False : ClearGB10() : ClearGB6() : lstBC.Items.Clear() : chkBCAll.Checked = False
        ' Takes the text before the first hyphen, so "C01-North" gives "C01". An entry with no
        ' hyphen (a centre listed without a short name) holds no code, so no batch is listed.
        If cmbSC.Text.IndexOf("-") < 0 Then Exit Sub
        ' IndexOf is zero-based, so it equals the length of the text before the hyphen. That
        ' length is what Mid needs as its count.
        Dim cStudy As String = Mid(cmbSC.Text, 1, cmbSC.Text.IndexOf("-"))
        ' Lists each batch code once, only for open associations (no EndDate) and non-empty codes.
        st = "Select distinct BatchCode from BatchAssociation where CStudy=@CStudy AND EndDate IS NULL and BatchCode<>'' AND BatchCode IS NOT NULL"
        ds = New DataSet : da = New SqlDataAdapter(st, sqlCon1) : da.SelectCommand.Parameters.AddWithValue("@CStudy", cStudy) : da.Fill(ds, "BatchAssociation")
        If ds.Tables(0).Rows.Count > 0 Then
            For i = 0 To ds.Tables(0).Rows.Count - 1
                lstBC.Items.Add(ds.Tables(0).Rows(i)(0))
            Next : cmdSubmit.Enabled = True : chkBCAll.Enabled = True
        Else
            MsgBox("Sorry,No BatchCodes are available for your centre:" + cmbSC.Text) : cmdSubmit.Enabled = False : chkBCAll.Enabled = False
        End If
        ' Leaves sqlCon1 closed. Handlers that run commands on it must open it first.
        sqlCon1.Close()
    End Sub
End Class
