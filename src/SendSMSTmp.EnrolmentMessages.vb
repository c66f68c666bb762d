' Turns one SMS template into a message for each selected enrolment and queues it for the chosen
' mobile numbers. GenerateENoMsg picks enrolment numbers by study centre and batch codes, or by
' year, programme and study centre. For each one, it looks up the batch code, student ID, three
' mobile numbers and name on the connection it opened. Placeholders c1 to c10 are filled first
' from the student fields picked in the cmbC combos, then from fixed values. After the first
' message is confirmed, each row goes to a stored procedure, and SqlText escapes quotes in the
' credit inserts.
Imports System.Data.SqlClient

Partial Public Class SendSMSTmp

#Region " Generate ENo Sep Message"
    ''' <summary>
    ''' ConstMsgP is the template text, whose placeholders c1 to c10 may be written in either case.
    ''' NoOfEnabledCmbbox is compared with the strings "1" to "10" and sets how many combo slots are
    ''' checked for a student field. c1 to c10 are fixed texts for any placeholder still left after
    ''' that. The method reads its filters straight from the form's controls. It has no return
    ''' value: its results are the queued rows, the credit rows, the running SMSCnt total and the
    ''' message boxes it shows.
    ''' </summary>
    Private Sub GenerateENoMsg(ByVal ConstMsgP, ByVal NoOfEnabledCmbbox, ByVal c1, ByVal c2, ByVal c3, ByVal c4, ByVal c5, ByVal c6, ByVal c7, ByVal c8, ByVal c9, ByVal c10)
        ' A fresh connection is opened on each call. Every adapter and each insert command in this
        ' method runs on it, and it is closed at the end of the normal path.
        sqlCon2 = New SqlConnection
        sqlCon2.ConnectionString = Conn1 : sqlCon2.Open()
        ' BCSearch picks the query text here and the matching parameters further down, so both
        ' branches must use the same placeholder names.
        If BCSearch = True Then 'for 1 or more batch codes of selected study centre
            If chkBCAll.Checked = False Then
                ' Numbers the placeholders from 1 in CheckedItems order. For example, two ticked
                ' codes give "BatchCode=@BC1 OR BatchCode=@BC2". The counter i is reused later as
                ' the row index, which is fine because the clause is complete before that loop
                ' starts.
                i = 1
                For Each Items In lstBC.CheckedItems
                    If i = 1 Then
                        BC = "BatchCode=@BC" & i
                    Else
                        BC = BC & " OR " & "BatchCode=@BC" & i
                    End If
                    i += 1
                Next
                ' The parentheses keep the centre filter over every batch code. Without them, AND
                ' binds tighter than OR, so "BatchCode=@BC1 OR BatchCode=@BC2 AND CStudy=@CStudy"
                ' would limit only the second code to the centre. The column order ENo, BatchCode
                ' matters because rows are later read by index 0 and 1.
                stt = "Select ENo,BatchCode from BatchAssociation Where (" & BC & ") AND CStudy=@CStudy AND ENo IS NOT NULL and IsNull(ENo,'')!=''"
            Else
                ' With "all batches" ticked there is no batch filter, so every enrolment of the
                ' centre is returned. The IsNull test drops both NULL and empty enrolment numbers.
                stt = "Select ENo,BatchCode from BatchAssociation Where CStudy=@CStudy AND ENo IS NOT NULL and IsNull(ENo,'')!=''"
            End If
        Else 'Else for Year,program and studycentre
            ' All three filters are required in this mode. If any is blank, the method shows a
            ' message and leaves before any query runs.
            If txtYrs.Text <> "" And cmbCPgm.Text <> "" And cmbStCen.Text <> "" Then
                ' The LIKE pattern goes in @Yrs. This query returns only one column, so code later
                ' on must not read column 1 for these rows.
                stt = "select EnrollmentNo from enrollments where enrollmentno like @Yrs and cstudycentre=@StCen and cprogram=@CPgm and EnrollmentNo IS NOT NULL   And IsNull(EnrollmentNo,'')!=''"
            Else
                MsgBox("Please check your Studycentre,Program and Years.All are mandatory.") : Exit Sub
            End If
        End If
        dss = New DataSet
        ' The adapter takes whichever text stt now holds. The parameters added next must match the
        ' placeholders in that text by name.
        daa = New SqlDataAdapter(stt, sqlCon2)
        If BCSearch = True Then
            ' Mid takes the text before the first hyphen. For example, "SC01-North" has its hyphen
            ' at index 4, so Mid(text, 1, 4) gives "SC01". The combo text needs a hyphen: without
            ' one, IndexOf returns -1 and Mid raises an ArgumentException for the negative length.
            daa.SelectCommand.Parameters.AddWithValue("@CStudy", Mid(cmbSC.Text, 1, cmbSC.Text.IndexOf("-")))
            If chkBCAll.Checked = False Then
                ' This counter also starts at 1 and walks CheckedItems in the same order as the
                ' clause builder. That way @BC1 binds the first ticked code, @BC2 the second, and
                ' so on.
                Dim n As Integer = 1
                For Each BCItem As Object In lstBC.CheckedItems
                    daa.SelectCommand.Parameters.AddWithValue("@BC" & n, CStr(BCItem))
                    n += 1
                Next
            End If
        Else
            ' Each underscore in a LIKE pattern matches exactly one character. With txtYrs "22",
            ' the pattern "______22%" matches enrolment numbers whose seventh and eighth
            ' characters are "22", followed by anything.
            daa.SelectCommand.Parameters.AddWithValue("@Yrs", "______" & txtYrs.Text & "%")
            ' The study centre and programme use the same before-the-hyphen rule as @CStudy, so
            ' their combo texts also need a hyphen.
            daa.SelectCommand.Parameters.AddWithValue("@StCen", Mid(cmbStCen.Text, 1, cmbStCen.Text.IndexOf("-")))
            daa.SelectCommand.Parameters.AddWithValue("@CPgm", Mid(cmbCPgm.Text, 1, cmbCPgm.Text.IndexOf("-")))
        End If
        ' "BatchAssociation" is only the DataTable label in both modes. The code below reads
        ' Tables(0), whichever query produced it.
        daa.Fill(dss, "BatchAssociation")
        If dss.Tables(0).Rows.Count > 0 Then
            ' MsgCNT set to 1 means the first message still needs the user's confirmation. The
            ' send branch sets it to 0 once that is done.
            MsgCNT = 1
            ProgressBar2.Minimum = 0
            ' One bar unit per enrolment row. For example, 40 rows give a range of 0 to 40.
            ProgressBar2.Maximum = dss.Tables(0).Rows.Count
            ProgressBar2.Value = 1
            For i = 0 To dss.Tables(0).Rows.Count - 1
                ' The template is copied again on every row. Each row's substitutions work on this
                ' fresh copy, so values from the previous enrolment never carry over.
                msg = ConstMsgP
                ENo = dss.Tables(0).Rows(i)(0)
                ' This tests the three text fields, not BCSearch. In year mode the test always
                ' passes, because the same fields were required earlier, so the column-1 read
                ' below happens only in batch mode. In batch mode it also takes the lookup path
                ' whenever those fields happen to be filled.
                If txtYrs.Text <> "" And cmbCPgm.Text <> "" And cmbStCen.Text <> "" Then
                    ' Takes the first non-empty batch code recorded for the enrolment. If there
                    ' are several, the first row returned is used; if there are none, BatCode
                    ' becomes "".
                    stBC = "Select  BatchCode from BatchAssociation Where ENo=@ENo And IsNull(BatchCode,'')!=''"
                    dsBC = New DataSet
                    daBC = New SqlDataAdapter(stBC, sqlCon2)
                    daBC.SelectCommand.Parameters.AddWithValue("@ENo", ENo)
                    daBC.Fill(dsBC, "Enrollments")
                    If dsBC.Tables(0).Rows.Count > 0 Then
                        BatCode = dsBC.Tables(0).Rows(0)(0)
                    Else
                        BatCode = ""
                    End If
                Else
                    BatCode = dss.Tables(0).Rows(i)(1)
                End If
                ' Looks up the student ID for the enrolment number. If no Enrollments row matches,
                ' the mobile numbers are cleared below, so nothing is queued for this enrolment.
                stt1 = "Select SID from Enrollments Where EnrollmentNo=@ENo  And IsNull(EnrollmentNo,'')!='' "
                dss1 = New DataSet
                daa1 = New SqlDataAdapter(stt1, sqlCon2)
                daa1.SelectCommand.Parameters.AddWithValue("@ENo", ENo)
                daa1.Fill(dss1, "Enrollments")
                If dss1.Tables(0).Rows.Count > 0 Then
                    StudID = dss1.Tables(0).Rows(0)(0)
                    ' stt is reused here for the student lookup. The four columns are read back by
                    ' position: 0 is the candidate mobile, 1 the father's, 2 the mother's and 3
                    ' the name.
                    stt = "Select CandidateMobile,FatherMobile,MotherMobile,CandidateName from StudentID where StudID=@StudID And IsNull(StudID,'')!='' "
                    ds = New DataSet
                    da = New SqlDataAdapter(stt, sqlCon2)
                    da.SelectCommand.Parameters.AddWithValue("@StudID", StudID)
                    da.Fill(ds, "StudentID")
                    If ds.Tables(0).Rows.Count > 0 Then
                        ' DBNull is turned into "" so that the later Len tests and the Replace
                        ' calls always work on strings.
                        If IsDBNull(ds.Tables(0).Rows(0)(0)) = False Then
                            CMob = ds.Tables(0).Rows(0)(0)
                        Else
                            CMob = ""
                        End If
                        If IsDBNull(ds.Tables(0).Rows(0)(1)) = False Then
                            FMob = ds.Tables(0).Rows(0)(1)
                        Else
                            FMob = ""
                        End If
                        If IsDBNull(ds.Tables(0).Rows(0)(2)) = False Then
                            MMob = ds.Tables(0).Rows(0)(2)
                        Else
                            MMob = ""
                        End If
                        If IsDBNull(ds.Tables(0).Rows(0)(3)) = False Then
                            StudentName = ds.Tables(0).Rows(0)(3)
                        Else
                            StudentName = ""
                        End If
                    Else
                        ' No StudentID row means all three numbers are empty. None of them can
                        ' pass the length-10 test below, so this enrolment sends nothing.
                        CMob = "" : FMob = "" : MMob = ""
                    End If
                Else
                    ' Same outcome when the enrolment number has no SID: the numbers are emptied
                    ' and no message is queued for this row.
                    CMob = "" : FMob = "" : MMob = "" : StudentName = ""
                End If
                'For three or more '?1' in the SMS Content 
                Select Case NoOfEnabledCmbbox
                    ' Each case handles slots 1 to N, where N is the case value. A slot whose
                    ' combo reads "Student Name", "Enrolment No" or "BatchCode" gets that field.
                    ' For example, with template "Dear c1" and cmbC1 "Student Name", msg becomes
                    ' "Dear " plus the name. Replace is case-sensitive by default, so "c1" and
                    ' "C1" each need a call. Other values of NoOfEnabledCmbbox match no case and
                    ' leave only the fixed values.
                    Case "1"
                        If cmbC1.Text = "Student Name" Then
                            msg = Replace(msg, "c1", StudentName) : msg = Replace(msg, "C1", StudentName)
                        End If
                        If cmbC1.Text = "Enrolment No" Then
                            msg = Replace(msg, "c1", ENo) : msg = Replace(msg, "C1", ENo)
                        End If
                        If cmbC1.Text = "BatchCode" Then
                            msg = Replace(msg, "c1", BatCode) : msg = Replace(msg, "C1", BatCode)
                        End If
                    ' Adds slot 2 to the slot-1 checks. With template "c1 has no. c2" and combos
                    ' "Student Name" and "Enrolment No", both placeholders come from the row's
                    ' fields.
                    Case "2"
                        If cmbC1.Text = "Student Name" Then
                            msg = Replace(msg, "c1", StudentName) : msg = Replace(msg, "C1", StudentName)
                        End If
                        If cmbC1.Text = "Enrolment No" Then
                            msg = Replace(msg, "c1", ENo) : msg = Replace(msg, "C1", ENo)
                        End If
                        If cmbC1.Text = "BatchCode" Then
                            msg = Replace(msg, "c1", BatCode) : msg = Replace(msg, "C1", BatCode)
                        End If
                        If cmbC2.Text = "Student Name" Then
                            msg = Replace(msg, "c2", StudentName) : msg = Replace(msg, "C2", StudentName)
                        End If
                        If cmbC2.Text = "Enrolment No" Then
                            msg = Replace(msg, "c2", ENo) : msg = Replace(msg, "C2", ENo)
                        End If
                        If cmbC2.Text = "BatchCode" Then
                            msg = Replace(msg, "c2", BatCode) : msg = Replace(msg, "C2", BatCode)
                        End If
                    ' Slots 1 to 3. A combo holds a single text, so at most one of the three tests
                    ' per slot can match.
                    Case "3"
                        If cmbC1.Text = "Student Name" Then
                            msg = Replace(msg, "c1", StudentName) : msg = Replace(msg, "C1", StudentName)
                        End If
                        If cmbC1.Text = "Enrolment No" Then
                            msg = Replace(msg, "c1", ENo) : msg = Replace(msg, "C1", ENo)
                        End If
                        If cmbC1.Text = "BatchCode" Then
                            msg = Replace(msg, "c1", BatCode) : msg = Replace(msg, "C1", BatCode)
                        End If
                        If cmbC2.Text = "Student Name" Then
                            msg = Replace(msg, "c2", StudentName) : msg = Replace(msg, "C2", StudentName)
                        End If
                        If cmbC2.Text = "Enrolment No" Then
                            msg = Replace(msg, "c2", ENo) : msg = Replace(msg, "C2", ENo)
                        End If
                        If cmbC2.Text = "BatchCode" Then
                            msg = Replace(msg, "c2", BatCode) : msg = Replace(msg, "C2", BatCode)
                        End If
                        If cmbC3.Text = "Student Name" Then
                            msg = Replace(msg, "c3", StudentName) : msg = Replace(msg, "C3", StudentName)
                        End If
                        If cmbC3.Text = "Enrolment No" Then
                            msg = Replace(msg, "c3", ENo) : msg = Replace(msg, "C3", ENo)
                        End If
                        If cmbC3.Text = "BatchCode" Then
                            msg = Replace(msg, "c3", BatCode) : msg = Replace(msg, "C3", BatCode)
                        End If
                    ' Slots 1 to 4. Each test replaces only its own slot's placeholder, so a slot
                    ' whose combo shows something else is left for the fixed values.
                    Case "4"
                        If cmbC1.Text = "Student Name" Then
                            msg = Replace(msg, "c1", StudentName) : msg = Replace(msg, "C1", StudentName)
                        End If
                        If cmbC1.Text = "Enrolment No" Then
                            msg = Replace(msg, "c1", ENo) : msg = Replace(msg, "C1", ENo)
                        End If
                        If cmbC1.Text = "BatchCode" Then
                            msg = Replace(msg, "c1", BatCode) : msg = Replace(msg, "C1", BatCode)
                        End If
                        If cmbC2.Text = "Student Name" Then
                            msg = Replace(msg, "c2", StudentName) : msg = Replace(msg, "C2", StudentName)
                        End If
                        If cmbC2.Text = "Enrolment No" Then
                            msg = Replace(msg, "c2", ENo) : msg = Replace(msg, "C2", ENo)
                        End If
                        If cmbC2.Text = "BatchCode" Then
                            msg = Replace(msg, "c2", BatCode) : msg = Replace(msg, "C2", BatCode)
                        End If
                        If cmbC3.Text = "Student Name" Then
                            msg = Replace(msg, "c3", StudentName) : msg = Replace(msg, "C3", StudentName)
                        End If
                        If cmbC3.Text = "Enrolment No" Then
                            msg = Replace(msg, "c3", ENo) : msg = Replace(msg, "C3", ENo)
                        End If
                        If cmbC3.Text = "BatchCode" Then
                            msg = Replace(msg, "c3", BatCode) : msg = Replace(msg, "C3", BatCode)
                        End If
                        If cmbC4.Text = "Student Name" Then
                            msg = Replace(msg, "c4", StudentName) : msg = Replace(msg, "C4", StudentName)
                        End If
                        If cmbC4.Text = "Enrolment No" Then
                            msg = Replace(msg, "c4", ENo) : msg = Replace(msg, "C4", ENo)
                        End If
                        If cmbC4.Text = "BatchCode" Then
                            msg = Replace(msg, "c4", BatCode) : msg = Replace(msg, "C4", BatCode)
                        End If
                    ' Slots 1 to 5, checked in slot order.
                    Case "5"
                        If cmbC1.Text = "Student Name" Then
                            msg = Replace(msg, "c1", StudentName) : msg = Replace(msg, "C1", StudentName)
                        End If
                        If cmbC1.Text = "Enrolment No" Then
                            msg = Replace(msg, "c1", ENo) : msg = Replace(msg, "C1", ENo)
                        End If
                        If cmbC1.Text = "BatchCode" Then
                            msg = Replace(msg, "c1", BatCode) : msg = Replace(msg, "C1", BatCode)
                        End If
                        If cmbC2.Text = "Student Name" Then
                            msg = Replace(msg, "c2", StudentName) : msg = Replace(msg, "C2", StudentName)
                        End If
                        If cmbC2.Text = "Enrolment No" Then
                            msg = Replace(msg, "c2", ENo) : msg = Replace(msg, "C2", ENo)
                        End If
                        If cmbC2.Text = "BatchCode" Then
                            msg = Replace(msg, "c2", BatCode) : msg = Replace(msg, "C2", BatCode)
                        End If
                        If cmbC3.Text = "Student Name" Then
                            msg = Replace(msg, "c3", StudentName) : msg = Replace(msg, "C3", StudentName)
                        End If
                        If cmbC3.Text = "Enrolment No" Then
                            msg = Replace(msg, "c3", ENo) : msg = Replace(msg, "C3", ENo)
                        End If
                        If cmbC3.Text = "BatchCode" Then
                            msg = Replace(msg, "c3", BatCode) : msg = Replace(msg, "C3", BatCode)
                        End If
                        If cmbC4.Text = "Student Name" Then
                            msg = Replace(msg, "c4", StudentName) : msg = Replace(msg, "C4", StudentName)
                        End If
                        If cmbC4.Text = "Enrolment No" Then
                            msg = Replace(msg, "c4", ENo) : msg = Replace(msg, "C4", ENo)
                        End If
                        If cmbC4.Text = "BatchCode" Then
                            msg = Replace(msg, "c4", BatCode) : msg = Replace(msg, "C4", BatCode)
                        End If
                        If cmbC5.Text = "Student Name" Then
                            msg = Replace(msg, "c5", StudentName) : msg = Replace(msg, "C5", StudentName)
                        End If
                        If cmbC5.Text = "Enrolment No" Then
                            msg = Replace(msg, "c5", ENo) : msg = Replace(msg, "C5", ENo)
                        End If
                        If cmbC5.Text = "BatchCode" Then
                            msg = Replace(msg, "c5", BatCode) : msg = Replace(msg, "C5", BatCode)
                        End If
                    ' Here the BatchCode tests for slots 4 to 6 come after the name and enrolment
                    ' tests. Order between slots matters only if an inserted value itself contains
                    ' placeholder text such as "c5".
                    Case "6"
                        If cmbC1.Text = "Student Name" Then
                            msg = Replace(msg, "c1", StudentName) : msg = Replace(msg, "C1", StudentName)
                        End If
                        If cmbC1.Text = "Enrolment No" Then
                            msg = Replace(msg, "c1", ENo) : msg = Replace(msg, "C1", ENo)
                        End If
                        If cmbC1.Text = "BatchCode" Then
                            msg = Replace(msg, "c1", BatCode) : msg = Replace(msg, "C1", BatCode)
                        End If
                        If cmbC2.Text = "Student Name" Then
                            msg = Replace(msg, "c2", StudentName) : msg = Replace(msg, "C2", StudentName)
                        End If
                        If cmbC2.Text = "Enrolment No" Then
                            msg = Replace(msg, "c2", ENo) : msg = Replace(msg, "C2", ENo)
                        End If
                        If cmbC2.Text = "BatchCode" Then
                            msg = Replace(msg, "c2", BatCode) : msg = Replace(msg, "C2", BatCode)
                        End If
                        If cmbC3.Text = "Student Name" Then
                            msg = Replace(msg, "c3", StudentName) : msg = Replace(msg, "C3", StudentName)
                        End If
                        If cmbC3.Text = "Enrolment No" Then
                            msg = Replace(msg, "c3", ENo) : msg = Replace(msg, "C3", ENo)
                        End If
                        If cmbC3.Text = "BatchCode" Then
                            msg = Replace(msg, "c3", BatCode) : msg = Replace(msg, "C3", BatCode)
                        End If
                        If cmbC4.Text = "Student Name" Then
                            msg = Replace(msg, "c4", StudentName) : msg = Replace(msg, "C4", StudentName)
                        End If
                        If cmbC4.Text = "Enrolment No" Then
                            msg = Replace(msg, "c4", ENo) : msg = Replace(msg, "C4", ENo)
                        End If
                        If cmbC5.Text = "Student Name" Then
                            msg = Replace(msg, "c5", StudentName) : msg = Replace(msg, "C5", StudentName)
                        End If
                        If cmbC5.Text = "Enrolment No" Then
                            msg = Replace(msg, "c5", ENo) : msg = Replace(msg, "C5", ENo)
                        End If
                        If cmbC4.Text = "BatchCode" Then
                            msg = Replace(msg, "c4", BatCode) : msg = Replace(msg, "C4", BatCode)
                        End If
                        If cmbC5.Text = "BatchCode" Then
                            msg = Replace(msg, "c5", BatCode) : msg = Replace(msg, "C5", BatCode)
                        End If
                        If cmbC6.Text = "BatchCode" Then
                            msg = Replace(msg, "c6", BatCode) : msg = Replace(msg, "C6", BatCode)
                        End If
                        If cmbC6.Text = "Student Name" Then
                            msg = Replace(msg, "c6", StudentName) : msg = Replace(msg, "C6", StudentName)
                        End If
                        If cmbC6.Text = "Enrolment No" Then
                            msg = Replace(msg, "c6", ENo) : msg = Replace(msg, "C6", ENo)
                        End If
                    ' Slots 1 to 7. The name and enrolment tests run first, then the BatchCode
                    ' tests, starting from slot 3.
                    Case "7"
                        If cmbC1.Text = "Student Name" Then
                            msg = Replace(msg, "c1", StudentName) : msg = Replace(msg, "C1", StudentName)
                        End If
                        If cmbC1.Text = "Enrolment No" Then
                            msg = Replace(msg, "c1", ENo) : msg = Replace(msg, "C1", ENo)
                        End If
                        If cmbC1.Text = "BatchCode" Then
                            msg = Replace(msg, "c1", BatCode) : msg = Replace(msg, "C1", BatCode)
                        End If
                        If cmbC2.Text = "Student Name" Then
                            msg = Replace(msg, "c2", StudentName) : msg = Replace(msg, "C2", StudentName)
                        End If
                        If cmbC2.Text = "Enrolment No" Then
                            msg = Replace(msg, "c2", ENo) : msg = Replace(msg, "C2", ENo)
                        End If
                        If cmbC2.Text = "BatchCode" Then
                            msg = Replace(msg, "c2", BatCode) : msg = Replace(msg, "C2", BatCode)
                        End If
                        If cmbC3.Text = "Student Name" Then
                            msg = Replace(msg, "c3", StudentName) : msg = Replace(msg, "C3", StudentName)
                        End If
                        If cmbC3.Text = "Enrolment No" Then
                            msg = Replace(msg, "c3", ENo) : msg = Replace(msg, "C3", ENo)
                        End If
                        If cmbC4.Text = "Student Name" Then
                            msg = Replace(msg, "c4", StudentName) : msg = Replace(msg, "C4", StudentName)
                        End If
                        If cmbC4.Text = "Enrolment No" Then
                            msg = Replace(msg, "c4", ENo) : msg = Replace(msg, "C4", ENo)
                        End If
                        If cmbC5.Text = "Student Name" Then
                            msg = Replace(msg, "c5", StudentName) : msg = Replace(msg, "C5", StudentName)
                        End If
                        If cmbC5.Text = "Enrolment No" Then
                            msg = Replace(msg, "c5", ENo) : msg = Replace(msg, "C5", ENo)
                        End If
                        If cmbC6.Text = "Student Name" Then
                            msg = Replace(msg, "c6", StudentName) : msg = Replace(msg, "C6", StudentName)
                        End If
                        If cmbC6.Text = "Enrolment No" Then
                            msg = Replace(msg, "c6", ENo) : msg = Replace(msg, "C6", ENo)
                        End If
                        If cmbC7.Text = "Student Name" Then
                            msg = Replace(msg, "c7", StudentName) : msg = Replace(msg, "C7", StudentName)
                        End If
                        If cmbC7.Text = "Enrolment No" Then
                            msg = Replace(msg, "c7", ENo) : msg = Replace(msg, "C7", ENo)
                        End If
                        If cmbC3.Text = "BatchCode" Then
                            msg = Replace(msg, "c3", BatCode) : msg = Replace(msg, "C3", BatCode)
                        End If
                        If cmbC4.Text = "BatchCode" Then
                            msg = Replace(msg, "c4", BatCode) : msg = Replace(msg, "C4", BatCode)
                        End If
                        If cmbC5.Text = "BatchCode" Then
                            msg = Replace(msg, "c5", BatCode) : msg = Replace(msg, "C5", BatCode)
                        End If
                        If cmbC6.Text = "BatchCode" Then
                            msg = Replace(msg, "c6", BatCode) : msg = Replace(msg, "C6", BatCode)
                        End If
                        If cmbC7.Text = "BatchCode" Then
                            msg = Replace(msg, "c7", BatCode) : msg = Replace(msg, "C7", BatCode)
                        End If
                    ' Slots 1 to 8, with the same grouping as case 7: name and enrolment tests
                    ' first, then BatchCode tests.
                    Case "8"
                        If cmbC1.Text = "Student Name" Then
                            msg = Replace(msg, "c1", StudentName) : msg = Replace(msg, "C1", StudentName)
                        End If
                        If cmbC1.Text = "Enrolment No" Then
                            msg = Replace(msg, "c1", ENo) : msg = Replace(msg, "C1", ENo)
                        End If
                        If cmbC1.Text = "BatchCode" Then
                            msg = Replace(msg, "c1", BatCode) : msg = Replace(msg, "C1", BatCode)
                        End If
                        If cmbC2.Text = "Student Name" Then
                            msg = Replace(msg, "c2", StudentName) : msg = Replace(msg, "C2", StudentName)
                        End If
                        If cmbC2.Text = "Enrolment No" Then
                            msg = Replace(msg, "c2", ENo) : msg = Replace(msg, "C2", ENo)
                        End If
                        If cmbC2.Text = "BatchCode" Then
                            msg = Replace(msg, "c2", BatCode) : msg = Replace(msg, "C2", BatCode)
                        End If
                        If cmbC3.Text = "Student Name" Then
                            msg = Replace(msg, "c3", StudentName) : msg = Replace(msg, "C3", StudentName)
                        End If
                        If cmbC3.Text = "Enrolment No" Then
                            msg = Replace(msg, "c3", ENo) : msg = Replace(msg, "C3", ENo)
                        End If
                        If cmbC4.Text = "Student Name" Then
                            msg = Replace(msg, "c4", StudentName) : msg = Replace(msg, "C4", StudentName)
                        End If
                        If cmbC4.Text = "Enrolment No" Then
                            msg = Replace(msg, "c4", ENo) : msg = Replace(msg, "C4", ENo)
                        End If
                        If cmbC5.Text = "Student Name" Then
                            msg = Replace(msg, "c5", StudentName) : msg = Replace(msg, "C5", StudentName)
                        End If
                        If cmbC5.Text = "Enrolment No" Then
                            msg = Replace(msg, "c5", ENo) : msg = Replace(msg, "C5", ENo)
                        End If
                        If cmbC6.Text = "Student Name" Then
                            msg = Replace(msg, "c6", StudentName) : msg = Replace(msg, "C6", StudentName)
                        End If
                        If cmbC6.Text = "Enrolment No" Then
                            msg = Replace(msg, "c6", ENo) : msg = Replace(msg, "C6", ENo)
                        End If
                        If cmbC7.Text = "Student Name" Then
                            msg = Replace(msg, "c7", StudentName) : msg = Replace(msg, "C7", StudentName)
                        End If
                        If cmbC7.Text = "Enrolment No" Then
                            msg = Replace(msg, "c7", ENo) : msg = Replace(msg, "C7", ENo)
                        End If
                        If cmbC8.Text = "Student Name" Then
                            msg = Replace(msg, "c8", StudentName) : msg = Replace(msg, "C8", StudentName)
                        End If
                        If cmbC8.Text = "Enrolment No" Then
                            msg = Replace(msg, "c8", ENo) : msg = Replace(msg, "C8", ENo)
                        End If
                        If cmbC3.Text = "BatchCode" Then
                            msg = Replace(msg, "c3", BatCode) : msg = Replace(msg, "C3", BatCode)
                        End If
                        If cmbC4.Text = "BatchCode" Then
                            msg = Replace(msg, "c4", BatCode) : msg = Replace(msg, "C4", BatCode)
                        End If
                        If cmbC5.Text = "BatchCode" Then
                            msg = Replace(msg, "c5", BatCode) : msg = Replace(msg, "C5", BatCode)
                        End If
                        If cmbC6.Text = "BatchCode" Then
                            msg = Replace(msg, "c6", BatCode) : msg = Replace(msg, "C6", BatCode)
                        End If
                        If cmbC7.Text = "BatchCode" Then
                            msg = Replace(msg, "c7", BatCode) : msg = Replace(msg, "C7", BatCode)
                        End If
                        If cmbC8.Text = "BatchCode" Then
                            msg = Replace(msg, "c8", BatCode) : msg = Replace(msg, "C8", BatCode)
                        End If
                    ' Slots 1 to 9, with the same grouping as cases 7 and 8.
                    Case "9"
                        If cmbC1.Text = "Student Name" Then
                            msg = Replace(msg, "c1", StudentName) : msg = Replace(msg, "C1", StudentName)
                        End If
                        If cmbC1.Text = "Enrolment No" Then
                            msg = Replace(msg, "c1", ENo) : msg = Replace(msg, "C1", ENo)
                        End If
                        If cmbC1.Text = "BatchCode" Then
                            msg = Replace(msg, "c1", BatCode) : msg = Replace(msg, "C1", BatCode)
                        End If
                        If cmbC2.Text = "Student Name" Then
                            msg = Replace(msg, "c2", StudentName) : msg = Replace(msg, "C2", StudentName)
                        End If
                        If cmbC2.Text = "Enrolment No" Then
                            msg = Replace(msg, "c2", ENo) : msg = Replace(msg, "C2", ENo)
                        End If
                        If cmbC2.Text = "BatchCode" Then
                            msg = Replace(msg, "c2", BatCode) : msg = Replace(msg, "C2", BatCode)
                        End If
                        If cmbC3.Text = "Student Name" Then
                            msg = Replace(msg, "c3", StudentName) : msg = Replace(msg, "C3", StudentName)
                        End If
                        If cmbC3.Text = "Enrolment No" Then
                            msg = Replace(msg, "c3", ENo) : msg = Replace(msg, "C3", ENo)
                        End If
                        If cmbC4.Text = "Student Name" Then
                            msg = Replace(msg, "c4", StudentName) : msg = Replace(msg, "C4", StudentName)
                        End If
                        If cmbC4.Text = "Enrolment No" Then
                            msg = Replace(msg, "c4", ENo) : msg = Replace(msg, "C4", ENo)
                        End If
                        If cmbC5.Text = "Student Name" Then
                            msg = Replace(msg, "c5", StudentName) : msg = Replace(msg, "C5", StudentName)
                        End If
                        If cmbC5.Text = "Enrolment No" Then
                            msg = Replace(msg, "c5", ENo) : msg = Replace(msg, "C5", ENo)
                        End If
                        If cmbC6.Text = "Student Name" Then
                            msg = Replace(msg, "c6", StudentName) : msg = Replace(msg, "C6", StudentName)
                        End If
                        If cmbC6.Text = "Enrolment No" Then
                            msg = Replace(msg, "c6", ENo) : msg = Replace(msg, "C6", ENo)
                        End If
                        If cmbC7.Text = "Student Name" Then
                            msg = Replace(msg, "c7", StudentName) : msg = Replace(msg, "C7", StudentName)
                        End If
                        If cmbC7.Text = "Enrolment No" Then
                            msg = Replace(msg, "c7", ENo) : msg = Replace(msg, "C7", ENo)
                        End If
                        If cmbC8.Text = "Student Name" Then
                            msg = Replace(msg, "c8", StudentName) : msg = Replace(msg, "C8", StudentName)
                        End If
                        If cmbC8.Text = "Enrolment No" Then
                            msg = Replace(msg, "c8", ENo) : msg = Replace(msg, "C8", ENo)
                        End If
                        If cmbC9.Text = "Student Name" Then
                            msg = Replace(msg, "c9", StudentName) : msg = Replace(msg, "C9", StudentName)
                        End If
                        If cmbC9.Text = "Enrolment No" Then
                            msg = Replace(msg, "c9", ENo) : msg = Replace(msg, "C9", ENo)
                        End If
                        If cmbC3.Text = "BatchCode" Then
                            msg = Replace(msg, "c3", BatCode) : msg = Replace(msg, "C3", BatCode)
                        End If
                        If cmbC4.Text = "BatchCode" Then
                            msg = Replace(msg, "c4", BatCode) : msg = Replace(msg, "C4", BatCode)
                        End If
                        If cmbC5.Text = "BatchCode" Then
                            msg = Replace(msg, "c5", BatCode) : msg = Replace(msg, "C5", BatCode)
                        End If
                        If cmbC6.Text = "BatchCode" Then
                            msg = Replace(msg, "c6", BatCode) : msg = Replace(msg, "C6", BatCode)
                        End If
                        If cmbC7.Text = "BatchCode" Then
                            msg = Replace(msg, "c7", BatCode) : msg = Replace(msg, "C7", BatCode)
                        End If
                        If cmbC8.Text = "BatchCode" Then
                            msg = Replace(msg, "c8", BatCode) : msg = Replace(msg, "C8", BatCode)
                        End If
                        If cmbC9.Text = "BatchCode" Then
                            msg = Replace(msg, "c9", BatCode) : msg = Replace(msg, "C9", BatCode)
                        End If
                    Case "10"
                        ' c10 is filled first, from its field or else its fixed value, so that the
                        ' "c1" replacements below do not take the start of "c10".
                        If cmbC10.Text = "Student Name" Then
                            msg = Replace(msg, "c10", StudentName) : msg = Replace(msg, "C10", StudentName)
                        End If
                        If cmbC10.Text = "Enrolment No" Then
                            msg = Replace(msg, "c10", ENo) : msg = Replace(msg, "C10", ENo)
                        End If
                        If cmbC10.Text = "BatchCode" Then
                            msg = Replace(msg, "c10", BatCode) : msg = Replace(msg, "C10", BatCode)
                        End If
                        ' Whatever c10 the combo did not fill takes the fixed c10 here. As a
                        ' result, no c10 text reaches the c1 replacements below, and the later
                        ' fixed-value c10 step finds nothing in this case.
                        msg = Replace(msg, "c10", c10) : msg = Replace(msg, "C10", c10)
                        If cmbC1.Text = "Student Name" Then
                            msg = Replace(msg, "c1", StudentName) : msg = Replace(msg, "C1", StudentName)
                        End If
                        If cmbC1.Text = "Enrolment No" Then
                            msg = Replace(msg, "c1", ENo) : msg = Replace(msg, "C1", ENo)
                        End If
                        If cmbC2.Text = "Student Name" Then
                            msg = Replace(msg, "c2", StudentName) : msg = Replace(msg, "C2", StudentName)
                        End If
                        If cmbC2.Text = "Enrolment No" Then
                            msg = Replace(msg, "c2", ENo) : msg = Replace(msg, "C2", ENo)
                        End If
                        If cmbC3.Text = "Student Name" Then
                            msg = Replace(msg, "c3", StudentName) : msg = Replace(msg, "C3", StudentName)
                        End If
                        If cmbC3.Text = "Enrolment No" Then
                            msg = Replace(msg, "c3", ENo) : msg = Replace(msg, "C3", ENo)
                        End If
                        If cmbC4.Text = "Student Name" Then
                            msg = Replace(msg, "c4", StudentName) : msg = Replace(msg, "C4", StudentName)
                        End If
                        If cmbC4.Text = "Enrolment No" Then
                            msg = Replace(msg, "c4", ENo) : msg = Replace(msg, "C4", ENo)
                        End If
                        If cmbC5.Text = "Student Name" Then
                            msg = Replace(msg, "c5", StudentName) : msg = Replace(msg, "C5", StudentName)
                        End If
                        If cmbC5.Text = "Enrolment No" Then
                            msg = Replace(msg, "c5", ENo) : msg = Replace(msg, "C5", ENo)
                        End If
                        If cmbC6.Text = "Student Name" Then
                            msg = Replace(msg, "c6", StudentName) : msg = Replace(msg, "C6", StudentName)
                        End If
                        If cmbC6.Text = "Enrolment No" Then
                            msg = Replace(msg, "c6", ENo) : msg = Replace(msg, "C6", ENo)
                        End If
                        If cmbC7.Text = "Student Name" Then
                            msg = Replace(msg, "c7", StudentName) : msg = Replace(msg, "C7", StudentName)
                        End If
                        If cmbC7.Text = "Enrolment No" Then
                            msg = Replace(msg, "c7", ENo) : msg = Replace(msg, "C7", ENo)
                        End If
                        If cmbC8.Text = "Student Name" Then
                            msg = Replace(msg, "c8", StudentName) : msg = Replace(msg, "C8", StudentName)
                        End If
                        If cmbC8.Text = "Enrolment No" Then
                            msg = Replace(msg, "c8", ENo) : msg = Replace(msg, "C8", ENo)
                        End If
                        If cmbC9.Text = "Student Name" Then
                            msg = Replace(msg, "c9", StudentName) : msg = Replace(msg, "C9", StudentName)
                        End If
                        If cmbC9.Text = "Enrolment No" Then
                            msg = Replace(msg, "c9", ENo) : msg = Replace(msg, "C9", ENo)
                        End If
                        ' The BatchCode tests for slots 1 to 9 run after the name and enrolment
                        ' tests. Since a slot's combo holds one text, a slot already filled above
                        ' cannot also match here.
                        If cmbC1.Text = "BatchCode" Then
                            msg = Replace(msg, "c1", BatCode) : msg = Replace(msg, "C1", BatCode)
                        End If
                        If cmbC2.Text = "BatchCode" Then
                            msg = Replace(msg, "c2", BatCode) : msg = Replace(msg, "C2", BatCode)
                        End If
                        If cmbC3.Text = "BatchCode" Then
                            msg = Replace(msg, "c3", BatCode) : msg = Replace(msg, "C3", BatCode)
                        End If
                        If cmbC4.Text = "BatchCode" Then
                            msg = Replace(msg, "c4", BatCode) : msg = Replace(msg, "C4", BatCode)
                        End If
                        If cmbC5.Text = "BatchCode" Then
                            msg = Replace(msg, "c5", BatCode) : msg = Replace(msg, "C5", BatCode)
                        End If
                        If cmbC6.Text = "BatchCode" Then
                            msg = Replace(msg, "c6", BatCode) : msg = Replace(msg, "C6", BatCode)
                        End If
                        If cmbC7.Text = "BatchCode" Then
                            msg = Replace(msg, "c7", BatCode) : msg = Replace(msg, "C7", BatCode)
                        End If
                        If cmbC8.Text = "BatchCode" Then
                            msg = Replace(msg, "c8", BatCode) : msg = Replace(msg, "C8", BatCode)
                        End If
                        If cmbC9.Text = "BatchCode" Then
                            msg = Replace(msg, "c9", BatCode) : msg = Replace(msg, "C9", BatCode)
                        End If
                End Select
                'End For three or more '?1' in the SMS Content
                MsgType = "CONES"
                'For changing c1 by user defined values in script
                ' c10 goes before c1, so that "c1" does not take the start of "c10".
                msg = Replace(msg, "c10", c10) : msg = Replace(msg, "C10", c10)
                ' Fixed values only reach placeholders still in msg, which are the slots whose
                ' combo did not pick a field. For example, with "Dear c1, fee due c2", cmbC1
                ' "Student Name", cmbC2 blank and c2 "500", the result is "Dear <name>, fee due
                ' 500".
                msg = Replace(msg, "c1", c1) : msg = Replace(msg, "C1", c1)
                msg = Replace(msg, "c2", c2) : msg = Replace(msg, "C2", c2)
                msg = Replace(msg, "c3", c3) : msg = Replace(msg, "C3", c3)
                msg = Replace(msg, "c4", c4) : msg = Replace(msg, "C4", c4)
                msg = Replace(msg, "c5", c5) : msg = Replace(msg, "C5", c5)
                msg = Replace(msg, "c6", c6) : msg = Replace(msg, "C6", c6)
                msg = Replace(msg, "c7", c7) : msg = Replace(msg, "C7", c7)
                msg = Replace(msg, "c8", c8) : msg = Replace(msg, "C8", c8)
                msg = Replace(msg, "c9", c9) : msg = Replace(msg, "C9", c9)


                ' The preview appears only while MsgCNT is 1, which is the first row. MsgBox
                ' returns MsgBoxResult.Yes (6) or No (7), and that value replaces the 1.
                If MsgCNT = 1 Then
                    MsgCNT = MsgBox("Your Message: " & msg & vbCrLf & "If this SMS Content is correct then click 'Yes' Button else 'No' Button", MsgBoxStyle.YesNo)
                End If
                ' Sending goes ahead on Yes for the first row, or on 0, which marks a later row
                ' after the preview was accepted. Any other value takes the leave branch.
                If MsgCNT = vbYes Or MsgCNT = 0 Then
                    ProgressBar2.Visible = True
                    cmd = New SqlCommand
                    ' The candidate number is used only when its checkbox is ticked and the number
                    ' is exactly 10 characters long. For example, a 9-digit or 11-character entry
                    ' is skipped without a message.
                    If chkCM.Checked = True And CMob <> "" And Len(CMob) = 10 Then
                        ' The command is created with sqlCon1, but its Connection is set to
                        ' sqlCon2 before it runs, so the insert uses the connection this method
                        ' opened.
                        cmd = New SqlCommand("sp_SR_InsertSendSMS_TemplateSMS", sqlCon1)
                        cmd.CommandType = CommandType.StoredProcedure
                        cmd.Parameters.AddWithValue("@msgtype", MsgType)
                        cmd.Parameters.AddWithValue("@mobileno", CMob)
                        cmd.Parameters.AddWithValue("@smsmsg", msg)
                        ' The send time is passed as a text in "yyyy-MM-dd HH:mm:ss" form, not as
                        ' a DateTime value.
                        cmd.Parameters.AddWithValue("@sourcedate", Format(Now, "yyyy-MM-dd HH:mm:ss"))
                        cmd.Parameters.AddWithValue("@TemplateID", TemplateID)
                        cmd.Connection = sqlCon2
                        cmd.ExecuteNonQuery()
                        ' SMSCnt counts queued numbers, not enrolments. One enrolment with all
                        ' three numbers valid and ticked adds 3.
                        SMSCnt = SMSCnt + 1
                        ' Writes one credit row of -1 per queued number, with the mobile number as
                        ' the remark. The statement is built by concatenation, so SqlText doubles
                        ' any single quotes in the centre code, user name and number first.
                        m1.tempsql("Insert into smscredits(centrecode,credits,pdate,creditby,remark) values('" & SqlText(DEFAULTRCCODE) & "',-1,getdate(),'" & SqlText(uname) & "','" & SqlText(CMob) & "')", "tr")
                    End If
                    ' Same steps for the father's number. The same msg text is sent, so all three
                    ' recipients of one enrolment get identical content.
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
                        m1.tempsql("Insert into smscredits(centrecode,credits,pdate,creditby,remark) values('" & SqlText(DEFAULTRCCODE) & "',-1,getdate(),'" & SqlText(uname) & "','" & SqlText(FMob) & "')", "tr")
                    End If
                    ' Same steps for the mother's number, with its own checkbox and length-10
                    ' test.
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
                        m1.tempsql("Insert into smscredits(centrecode,credits,pdate,creditby,remark) values('" & SqlText(DEFAULTRCCODE) & "',-1,getdate(),'" & SqlText(uname) & "','" & SqlText(MMob) & "')", "tr")
                    End If
                    ' PerformStep advances the bar by its Step property once per enrolment,
                    ' whether or not any number was queued.
                    ProgressBar2.PerformStep()
                    ' Setting 0 means no further previews. Every later row goes straight to the
                    ' send branch through the test above.
                    MsgCNT = 0
                Else
                    ' This branch runs only when the first message is declined, since later rows
                    ' never show the preview. So nothing has been queued when the method leaves,
                    ' and the summary box and ClearAllObj are skipped.
                    ProgressBar2.Visible = False
                    Exit Sub
                End If
            Next
            ProgressBar2.Visible = False
            ' Reports the running total of queued numbers after the last row.
            MsgBox(SMSCnt & " message(s) has been sent.")
            ' ClearAllObj is reached only after a run in which rows were found and the preview was
            ' accepted.
            ClearAllObj()
        Else
            ' Nothing matched. The wording depends on which mode chose the enrolments, so the user
            ' knows which filters to widen.
            If BCSearch = True Then
                MsgBox("Sorry,No enrollments are available in batchassociation for the selected Study Centre and batchcode(s).")
            Else
                MsgBox("Sorry,No enrollments are available in Enrollments table for your selected parameters.")
            End If
        End If
        ' Closes the connection opened at the start, after the send loop or the no-rows message.
        sqlCon2.Close()
    End Sub
#End Region

    ''' <summary>
    ''' Prepares a value for a single-quoted SQL literal by doubling each single quote. For example,
    ''' O'Brien becomes O''Brien, which SQL Server reads back as O'Brien.
    ''' </summary>
    Private Function SqlText(ByVal value As Object) As String
        ' Nothing and DBNull both give "", so callers always receive a string to concatenate.
        If value Is Nothing OrElse IsDBNull(value) Then Return ""
        Return Replace(CStr(value), "'", "''")
    End Function

End Class
