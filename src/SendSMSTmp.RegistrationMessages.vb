' Builds a query on the Registration table from the test date, Preference1 and test centre filters
' picked in three checked lists, then turns one message template into a personal SMS for each
' matching row. For each row, placeholders c1 to c10 (lower or upper case) are first filled with
' the student's name or registration number, as chosen in combo boxes cmbC1 to cmbC10. Any
' placeholder still left is then filled with the fixed value passed for that slot. Only the first
' finished message is shown for Yes/No confirmation: No stops before anything is sent, and Yes
' sends that row and every later one without asking again. Each SMS goes to a stored procedure and
' writes a one-credit debit to smscredits. Working values such as the query text, current message,
' mobile numbers and counters are not declared in this method, so they are shared with the rest of
' the form and keep their values between calls.
Imports System.Data.SqlClient
Partial Public Class SendSMSTmp

    ''' <summary>
    ''' ConstMsgP is the template, NoOfEnabledCmbbox says how many combo-driven slots apply, and c1
    ''' to c10 are the fixed fallback values for each slot. The parameters have no declared type, so
    ''' they arrive as Object and are converted where they are compared or inserted into text.
    ''' </summary>
    Private Sub GenerateRNoMsg(ConstMsgP, NoOfEnabledCmbbox, c1, c2, c3, c4, c5, c6, c7, c8, c9, c10)
        ' This connection serves the row query and also every stored procedure call below, because
        ' each command's Connection is switched to sqlCon2 before it runs.
        sqlCon2 = New SqlConnection
        sqlCon2.ConnectionString = Conn1
        sqlCon2.Open()
        ' Reset on every call so that a date filter built in an earlier run is not reused.
        TDat = ""
        ' When "all dates" is ticked, no date clause is built and the query chosen below leaves
        ' TestDate out entirely.
        If chkTDAll.Checked = False Then
            For i = 0 To chkTD.CheckedItems.Count - 1 Step 1
                If i = 0 Then
                    ' Dates are written as yyyy-MM-dd text, so the SQL literal has the same shape
                    ' whatever the machine's regional date format is.
                    TDat = " TestDate = '" & Format(chkTD.CheckedItems(i), "yyyy-MM-dd") & "'"
                Else
                    ' Later dates are joined with OR. Two checked items A and B give " TestDate =
                    ' 'A' OR TestDate = 'B'", which the query wraps in parentheses.
                    TDat = TDat & " OR TestDate = '" & Format(chkTD.CheckedItems(i), "yyyy-MM-dd") & "'"
                End If
            Next
        End If
        ' Reset per call, as with the date filter, so that no earlier preference list leaks into
        ' this query.
        TPc = ""
        If chkPCAll.Checked = False Then
            For i = 0 To chkPC.CheckedItems.Count - 1 Step 1
                If i = 0 Then
                    ' Doubling each single quote keeps a value that contains an apostrophe inside
                    ' its SQL string literal.
                    TPc = " Preference1 = '" & Replace(CStr(chkPC.CheckedItems(i)), "'", "''") & "'"
                Else
                    ' Same OR chaining as the dates: each extra checked preference adds " OR
                    ' Preference1 = '...'".
                    TPc = TPc & " OR Preference1 = '" & Replace(CStr(chkPC.CheckedItems(i)), "'", "''") & "'"
                End If
            Next
        End If
        ' Reset per call, like the other two filter strings.
        TCent = ""
        If chkTCAll.Checked = False Then
            For i = 0 To chkTC.CheckedItems.Count - 1 Step 1
                If i = 0 Then
                    ' Centre names are quote-doubled like preferences before they go into the
                    ' literal.
                    TCent = " TestCentre = '" & Replace(CStr(chkTC.CheckedItems(i)), "'", "''") & "'"
                Else
                    TCent = TCent & " OR TestCentre = '" & Replace(CStr(chkTC.CheckedItems(i)), "'", "''") & "'"
                End If
            Next
        End If
        ' The eight branches cover every on/off combination of the three "All" boxes. Each ticked
        ' "All" drops its clause. Every branch keeps IsNull(RegNo,'')!='' so rows whose RegNo is
        ' null or empty never come back, and every branch sorts by candidateMobile.
        If chkTDAll.Checked = False And chkTCAll.Checked = False And chkPCAll.Checked = False Then
            ' With dates A and B, centre X and preference P, this gives "where ( TestDate = 'A' OR
            ' TestDate = 'B') AND ( TestCentre = 'X') AND ( Preference1 = 'P') And ...". The
            ' parentheses keep each OR chain as one condition, so the ANDs apply to the whole
            ' chain.
            stt = "Select RegNo,SID from Registration where (" & TDat & ") AND (" & TCent & ") AND (" & TPc & ") And IsNull(RegNo,'')!=''  order by candidateMobile Asc"
        ElseIf chkTDAll.Checked = True And chkTCAll.Checked = False And chkPCAll.Checked = False Then
            stt = "Select RegNo,SID from Registration where  (" & TCent & ") AND (" & TPc & ") And IsNull(RegNo,'')!=''  order by candidateMobile Asc"
        ElseIf chkTDAll.Checked = False And chkTCAll.Checked = True And chkPCAll.Checked = False Then
            stt = "Select RegNo,SID from Registration where (" & TDat & ")  AND (" & TPc & ") And IsNull(RegNo,'')!=''  order by candidateMobile Asc"
        ElseIf chkTDAll.Checked = False And chkTCAll.Checked = False And chkPCAll.Checked = True Then
            stt = "Select RegNo,SID from Registration where (" & TDat & ") AND (" & TCent & ") And IsNull(RegNo,'')!=''  order by candidateMobile Asc"
        ElseIf chkTDAll.Checked = True And chkTCAll.Checked = True And chkPCAll.Checked = False Then
            stt = "Select RegNo,SID from Registration where  (" & TPc & ") And IsNull(RegNo,'')!=''  order by candidateMobile Asc"
        ElseIf chkTDAll.Checked = False And chkTCAll.Checked = True And chkPCAll.Checked = True Then
            stt = "Select RegNo,SID from Registration where  (" & TDat & ") And IsNull(RegNo,'')!=''  order by candidateMobile Asc"
        ElseIf chkTDAll.Checked = True And chkTCAll.Checked = False And chkPCAll.Checked = True Then
            stt = "Select RegNo,SID from Registration where  (" & TCent & ") And IsNull(RegNo,'')!=''  order by candidateMobile Asc"
        ElseIf chkTDAll.Checked = True And chkTCAll.Checked = True And chkPCAll.Checked = True Then
            ' All three "All" boxes ticked: only the registration-number condition remains, so
            ' every registered row is selected.
            stt = "Select RegNo,SID from Registration Where   IsNull(RegNo,'')!=''  order by candidateMobile Asc"
        End If
        ' A new DataSet per call discards earlier results. The single table filled here is both
        ' "Registration" and Tables(0) below.
        ds = New DataSet
        da = New SqlDataAdapter(stt, sqlCon2)
        da.Fill(ds, "Registration")
        ' An empty result skips all message building and goes to the "no record" message at the
        ' end.
        If ds.Tables(0).Rows.Count > 0 Then
            ' MsgCNT = 1 marks that the confirmation prompt has not been shown yet. After the
            ' first confirmed row it is set to 0, and the prompt is never shown again in this run.
            MsgCNT = 1
            ProgressBar2.Minimum = 0
            ' The bar's range is the row count, so it advances one step per confirmed row.
            ProgressBar2.Maximum = ds.Tables(0).Rows.Count
            ProgressBar2.Value = 1
            For i = 0 To ds.Tables(0).Rows.Count - 1
                ' msg is rebuilt from the untouched template for every row, because the
                ' replacements below overwrite it in place.
                msg = ConstMsgP
                If ds.Tables(0).Rows.Count > 0 Then
                    ' Column 0 is RegNo and column 1 is SID, following the order of the SELECT
                    ' list. Reordering that list would swap these two values.
                    If (Not IsDBNull(ds.Tables(0).Rows(i)(0))) Then
                        ' RNo holds the value used wherever a slot's combo reads "Registration
                        ' No".
                        RNo = ds.Tables(0).Rows(i)(0)
                    Else
                        RNo = ""
                    End If
                    If (Not IsDBNull(ds.Tables(0).Rows(i)(1))) Then
                        ' Only the student ID is passed on. The name and the mobile numbers used
                        ' later for this row are not read from this row's columns in this method.
                        StudID = ds.Tables(0).Rows(i)(1)
                        GetContactDetails(StudID)
                    Else
                        ' With no SID the three mobiles are emptied, so every length check below
                        ' fails and this row sends nothing. The first-row confirmation still
                        ' appears for it.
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
                ' NoOfEnabledCmbbox is matched against the strings "1" to "10". Case N handles
                ' slots 1 to N. For each slot, a combo reading "Student Name" puts StudentName in
                ' place of cK/CK, "Registration No" puts RNo, and any other text leaves the
                ' placeholder for the fixed-value pass. VB's Replace compares case-sensitively by
                ' default, so each slot is replaced twice. A value outside 1 to 10 matches no
                ' case, and only fixed values are applied.
                Select Case NoOfEnabledCmbbox
                    ' Only slot 1 is driven by its combo. Placeholders c2 to c10 are left for the
                    ' fixed values.
                    Case "1"
                        ' A template "Hi C1" with cmbC1 reading "Student Name" becomes "Hi "
                        ' followed by StudentName.
                        If cmbC1.Text = "Student Name" Then
                            msg = Replace(msg, "c1", StudentName)
                            msg = Replace(msg, "C1", StudentName)
                        End If
                        ' The two tests on a combo are independent, but a combo shows one text, so
                        ' at most one of them replaces the slot.
                        If cmbC1.Text = "Registration No" Then
                            msg = Replace(msg, "c1", RNo)
                            msg = Replace(msg, "C1", RNo)
                        End If
                    ' Slots 1 and 2 are combo-driven. Each later case repeats the checks of the
                    ' one before it and adds the next slot.
                    Case "2"
                        If cmbC1.Text = "Student Name" Then
                            msg = Replace(msg, "c1", StudentName)
                            msg = Replace(msg, "C1", StudentName)
                        End If
                        If cmbC1.Text = "Registration No" Then
                            msg = Replace(msg, "c1", RNo)
                            msg = Replace(msg, "C1", RNo)
                        End If
                        ' Slot 2 follows the same rule as slot 1, read from cmbC2.
                        If cmbC2.Text = "Student Name" Then
                            msg = Replace(msg, "c2", StudentName)
                            msg = Replace(msg, "C2", StudentName)
                        End If
                        If cmbC2.Text = "Registration No" Then
                            msg = Replace(msg, "c2", RNo)
                            msg = Replace(msg, "C2", RNo)
                        End If
                    ' Three combo-driven slots. Slot 1 is replaced before slot 2, and so on, in
                    ' every case.
                    Case "3"
                        If cmbC1.Text = "Student Name" Then
                            msg = Replace(msg, "c1", StudentName)
                            msg = Replace(msg, "C1", StudentName)
                        End If
                        If cmbC1.Text = "Registration No" Then
                            msg = Replace(msg, "c1", RNo)
                            msg = Replace(msg, "C1", RNo)
                        End If
                        If cmbC2.Text = "Student Name" Then
                            msg = Replace(msg, "c2", StudentName)
                            msg = Replace(msg, "C2", StudentName)
                        End If
                        If cmbC2.Text = "Registration No" Then
                            msg = Replace(msg, "c2", RNo)
                            msg = Replace(msg, "C2", RNo)
                        End If
                        If cmbC3.Text = "Student Name" Then
                            msg = Replace(msg, "c3", StudentName)
                            msg = Replace(msg, "C3", StudentName)
                        End If
                        If cmbC3.Text = "Registration No" Then
                            msg = Replace(msg, "c3", RNo)
                            msg = Replace(msg, "C3", RNo)
                        End If
                    ' Four combo-driven slots. Slots 5 to 10 still wait for their fixed values.
                    Case "4"
                        If cmbC1.Text = "Student Name" Then
                            msg = Replace(msg, "c1", StudentName)
                            msg = Replace(msg, "C1", StudentName)
                        End If
                        If cmbC1.Text = "Registration No" Then
                            msg = Replace(msg, "c1", RNo)
                            msg = Replace(msg, "C1", RNo)
                        End If
                        If cmbC2.Text = "Student Name" Then
                            msg = Replace(msg, "c2", StudentName)
                            msg = Replace(msg, "C2", StudentName)
                        End If
                        If cmbC2.Text = "Registration No" Then
                            msg = Replace(msg, "c2", RNo)
                            msg = Replace(msg, "C2", RNo)
                        End If
                        If cmbC3.Text = "Student Name" Then
                            msg = Replace(msg, "c3", StudentName)
                            msg = Replace(msg, "C3", StudentName)
                        End If
                        If cmbC3.Text = "Registration No" Then
                            msg = Replace(msg, "c3", RNo)
                            msg = Replace(msg, "C3", RNo)
                        End If
                        If cmbC4.Text = "Student Name" Then
                            msg = Replace(msg, "c4", StudentName)
                            msg = Replace(msg, "C4", StudentName)
                        End If
                        If cmbC4.Text = "Registration No" Then
                            msg = Replace(msg, "c4", RNo)
                            msg = Replace(msg, "C4", RNo)
                        End If
                    ' Five combo-driven slots, checked in order 1 to 5.
                    Case "5"
                        If cmbC1.Text = "Student Name" Then
                            msg = Replace(msg, "c1", StudentName)
                            msg = Replace(msg, "C1", StudentName)
                        End If
                        If cmbC1.Text = "Registration No" Then
                            msg = Replace(msg, "c1", RNo)
                            msg = Replace(msg, "C1", RNo)
                        End If
                        If cmbC2.Text = "Student Name" Then
                            msg = Replace(msg, "c2", StudentName)
                            msg = Replace(msg, "C2", StudentName)
                        End If
                        If cmbC2.Text = "Registration No" Then
                            msg = Replace(msg, "c2", RNo)
                            msg = Replace(msg, "C2", RNo)
                        End If
                        If cmbC3.Text = "Student Name" Then
                            msg = Replace(msg, "c3", StudentName)
                            msg = Replace(msg, "C3", StudentName)
                        End If
                        If cmbC3.Text = "Registration No" Then
                            msg = Replace(msg, "c3", RNo)
                            msg = Replace(msg, "C3", RNo)
                        End If
                        If cmbC4.Text = "Student Name" Then
                            msg = Replace(msg, "c4", StudentName)
                            msg = Replace(msg, "C4", StudentName)
                        End If
                        If cmbC4.Text = "Registration No" Then
                            msg = Replace(msg, "c4", RNo)
                            msg = Replace(msg, "C4", RNo)
                        End If
                        If cmbC5.Text = "Student Name" Then
                            msg = Replace(msg, "c5", StudentName)
                            msg = Replace(msg, "C5", StudentName)
                        End If
                        If cmbC5.Text = "Registration No" Then
                            msg = Replace(msg, "c5", RNo)
                            msg = Replace(msg, "C5", RNo)
                        End If
                    ' Six combo-driven slots, checked in order 1 to 6.
                    Case "6"
                        If cmbC1.Text = "Student Name" Then
                            msg = Replace(msg, "c1", StudentName)
                            msg = Replace(msg, "C1", StudentName)
                        End If
                        If cmbC1.Text = "Registration No" Then
                            msg = Replace(msg, "c1", RNo)
                            msg = Replace(msg, "C1", RNo)
                        End If
                        If cmbC2.Text = "Student Name" Then
                            msg = Replace(msg, "c2", StudentName)
                            msg = Replace(msg, "C2", StudentName)
                        End If
                        If cmbC2.Text = "Registration No" Then
                            msg = Replace(msg, "c2", RNo)
                            msg = Replace(msg, "C2", RNo)
                        End If
                        If cmbC3.Text = "Student Name" Then
                            msg = Replace(msg, "c3", StudentName)
                            msg = Replace(msg, "C3", StudentName)
                        End If
                        If cmbC3.Text = "Registration No" Then
                            msg = Replace(msg, "c3", RNo)
                            msg = Replace(msg, "C3", RNo)
                        End If
                        If cmbC4.Text = "Student Name" Then
                            msg = Replace(msg, "c4", StudentName)
                            msg = Replace(msg, "C4", StudentName)
                        End If
                        If cmbC4.Text = "Registration No" Then
                            msg = Replace(msg, "c4", RNo)
                            msg = Replace(msg, "C4", RNo)
                        End If
                        If cmbC5.Text = "Student Name" Then
                            msg = Replace(msg, "c5", StudentName)
                            msg = Replace(msg, "C5", StudentName)
                        End If
                        If cmbC5.Text = "Registration No" Then
                            msg = Replace(msg, "c5", RNo)
                            msg = Replace(msg, "C5", RNo)
                        End If
                        If cmbC6.Text = "Student Name" Then
                            msg = Replace(msg, "c6", StudentName)
                            msg = Replace(msg, "C6", StudentName)
                        End If
                        If cmbC6.Text = "Registration No" Then
                            msg = Replace(msg, "c6", RNo)
                            msg = Replace(msg, "C6", RNo)
                        End If
                    ' Seven combo-driven slots, checked in order 1 to 7.
                    Case "7"
                        If cmbC1.Text = "Student Name" Then
                            msg = Replace(msg, "c1", StudentName)
                            msg = Replace(msg, "C1", StudentName)
                        End If
                        If cmbC1.Text = "Registration No" Then
                            msg = Replace(msg, "c1", RNo)
                            msg = Replace(msg, "C1", RNo)
                        End If
                        If cmbC2.Text = "Student Name" Then
                            msg = Replace(msg, "c2", StudentName)
                            msg = Replace(msg, "C2", StudentName)
                        End If
                        If cmbC2.Text = "Registration No" Then
                            msg = Replace(msg, "c2", RNo)
                            msg = Replace(msg, "C2", RNo)
                        End If
                        If cmbC3.Text = "Student Name" Then
                            msg = Replace(msg, "c3", StudentName)
                            msg = Replace(msg, "C3", StudentName)
                        End If
                        If cmbC3.Text = "Registration No" Then
                            msg = Replace(msg, "c3", RNo)
                            msg = Replace(msg, "C3", RNo)
                        End If
                        If cmbC4.Text = "Student Name" Then
                            msg = Replace(msg, "c4", StudentName)
                            msg = Replace(msg, "C4", StudentName)
                        End If
                        If cmbC4.Text = "Registration No" Then
                            msg = Replace(msg, "c4", RNo)
                            msg = Replace(msg, "C4", RNo)
                        End If
                        If cmbC5.Text = "Student Name" Then
                            msg = Replace(msg, "c5", StudentName)
                            msg = Replace(msg, "C5", StudentName)
                        End If
                        If cmbC5.Text = "Registration No" Then
                            msg = Replace(msg, "c5", RNo)
                            msg = Replace(msg, "C5", RNo)
                        End If
                        If cmbC6.Text = "Student Name" Then
                            msg = Replace(msg, "c6", StudentName)
                            msg = Replace(msg, "C6", StudentName)
                        End If
                        If cmbC6.Text = "Registration No" Then
                            msg = Replace(msg, "c6", RNo)
                            msg = Replace(msg, "C6", RNo)
                        End If
                        If cmbC7.Text = "Student Name" Then
                            msg = Replace(msg, "c7", StudentName)
                            msg = Replace(msg, "C7", StudentName)
                        End If
                        If cmbC7.Text = "Registration No" Then
                            msg = Replace(msg, "c7", RNo)
                            msg = Replace(msg, "C7", RNo)
                        End If
                    ' Eight combo-driven slots, checked in order 1 to 8.
                    Case "8"
                        If cmbC1.Text = "Student Name" Then
                            msg = Replace(msg, "c1", StudentName)
                            msg = Replace(msg, "C1", StudentName)
                        End If
                        If cmbC1.Text = "Registration No" Then
                            msg = Replace(msg, "c1", RNo)
                            msg = Replace(msg, "C1", RNo)
                        End If
                        If cmbC2.Text = "Student Name" Then
                            msg = Replace(msg, "c2", StudentName)
                            msg = Replace(msg, "C2", StudentName)
                        End If
                        If cmbC2.Text = "Registration No" Then
                            msg = Replace(msg, "c2", RNo)
                            msg = Replace(msg, "C2", RNo)
                        End If
                        If cmbC3.Text = "Student Name" Then
                            msg = Replace(msg, "c3", StudentName)
                            msg = Replace(msg, "C3", StudentName)
                        End If
                        If cmbC3.Text = "Registration No" Then
                            msg = Replace(msg, "c3", RNo)
                            msg = Replace(msg, "C3", RNo)
                        End If
                        If cmbC4.Text = "Student Name" Then
                            msg = Replace(msg, "c4", StudentName)
                            msg = Replace(msg, "C4", StudentName)
                        End If
                        If cmbC4.Text = "Registration No" Then
                            msg = Replace(msg, "c4", RNo)
                            msg = Replace(msg, "C4", RNo)
                        End If
                        If cmbC5.Text = "Student Name" Then
                            msg = Replace(msg, "c5", StudentName)
                            msg = Replace(msg, "C5", StudentName)
                        End If
                        If cmbC5.Text = "Registration No" Then
                            msg = Replace(msg, "c5", RNo)
                            msg = Replace(msg, "C5", RNo)
                        End If
                        If cmbC6.Text = "Student Name" Then
                            msg = Replace(msg, "c6", StudentName)
                            msg = Replace(msg, "C6", StudentName)
                        End If
                        If cmbC6.Text = "Registration No" Then
                            msg = Replace(msg, "c6", RNo)
                            msg = Replace(msg, "C6", RNo)
                        End If
                        If cmbC7.Text = "Student Name" Then
                            msg = Replace(msg, "c7", StudentName)
                            msg = Replace(msg, "C7", StudentName)
                        End If
                        If cmbC7.Text = "Registration No" Then
                            msg = Replace(msg, "c7", RNo)
                            msg = Replace(msg, "C7", RNo)
                        End If
                        If cmbC8.Text = "Student Name" Then
                            msg = Replace(msg, "c8", StudentName)
                            msg = Replace(msg, "C8", StudentName)
                        End If
                        If cmbC8.Text = "Registration No" Then
                            msg = Replace(msg, "c8", RNo)
                            msg = Replace(msg, "C8", RNo)
                        End If
                    ' Nine combo-driven slots. c10 is not combo-driven here and gets only its
                    ' fixed value later.
                    Case "9"
                        If cmbC1.Text = "Student Name" Then
                            msg = Replace(msg, "c1", StudentName)
                            msg = Replace(msg, "C1", StudentName)
                        End If
                        If cmbC1.Text = "Registration No" Then
                            msg = Replace(msg, "c1", RNo)
                            msg = Replace(msg, "C1", RNo)
                        End If
                        If cmbC2.Text = "Student Name" Then
                            msg = Replace(msg, "c2", StudentName)
                            msg = Replace(msg, "C2", StudentName)
                        End If
                        If cmbC2.Text = "Registration No" Then
                            msg = Replace(msg, "c2", RNo)
                            msg = Replace(msg, "C2", RNo)
                        End If
                        If cmbC3.Text = "Student Name" Then
                            msg = Replace(msg, "c3", StudentName)
                            msg = Replace(msg, "C3", StudentName)
                        End If
                        If cmbC3.Text = "Registration No" Then
                            msg = Replace(msg, "c3", RNo)
                            msg = Replace(msg, "C3", RNo)
                        End If
                        If cmbC4.Text = "Student Name" Then
                            msg = Replace(msg, "c4", StudentName)
                            msg = Replace(msg, "C4", StudentName)
                        End If
                        If cmbC4.Text = "Registration No" Then
                            msg = Replace(msg, "c4", RNo)
                            msg = Replace(msg, "C4", RNo)
                        End If
                        If cmbC5.Text = "Student Name" Then
                            msg = Replace(msg, "c5", StudentName)
                            msg = Replace(msg, "C5", StudentName)
                        End If
                        If cmbC5.Text = "Registration No" Then
                            msg = Replace(msg, "c5", RNo)
                            msg = Replace(msg, "C5", RNo)
                        End If
                        If cmbC6.Text = "Student Name" Then
                            msg = Replace(msg, "c6", StudentName)
                            msg = Replace(msg, "C6", StudentName)
                        End If
                        If cmbC6.Text = "Registration No" Then
                            msg = Replace(msg, "c6", RNo)
                            msg = Replace(msg, "C6", RNo)
                        End If
                        If cmbC7.Text = "Student Name" Then
                            msg = Replace(msg, "c7", StudentName)
                            msg = Replace(msg, "C7", StudentName)
                        End If
                        If cmbC7.Text = "Registration No" Then
                            msg = Replace(msg, "c7", RNo)
                            msg = Replace(msg, "C7", RNo)
                        End If
                        If cmbC8.Text = "Student Name" Then
                            msg = Replace(msg, "c8", StudentName)
                            msg = Replace(msg, "C8", StudentName)
                        End If
                        If cmbC8.Text = "Registration No" Then
                            msg = Replace(msg, "c8", RNo)
                            msg = Replace(msg, "C8", RNo)
                        End If
                        If cmbC9.Text = "Student Name" Then
                            msg = Replace(msg, "c9", StudentName)
                            msg = Replace(msg, "C9", StudentName)
                        End If
                        If cmbC9.Text = "Registration No" Then
                            msg = Replace(msg, "c9", RNo)
                            msg = Replace(msg, "C9", RNo)
                        End If
                    ' Ten slots. Unlike cases 1 to 9, this case also applies a fixed value (for
                    ' c10) inside the case.
                    Case "10"
                        ' c10 is filled first, from its field or else its fixed value, so that the
                        ' "c1" replacements below do not take the start of "c10".
                        If cmbC10.Text = "Student Name" Then
                            msg = Replace(msg, "c10", StudentName)
                            msg = Replace(msg, "C10", StudentName)
                        End If
                        If cmbC10.Text = "Registration No" Then
                            msg = Replace(msg, "c10", RNo)
                            msg = Replace(msg, "C10", RNo)
                        End If
                        ' This runs whatever cmbC10 shows. A template "Ref c10" with cmbC10
                        ' reading "Registration No" has already become "Ref " plus RNo, so this
                        ' line finds nothing. If cmbC10 shows other text, this line inserts the
                        ' fixed c10.
                        msg = Replace(msg, "c10", c10)
                        msg = Replace(msg, "C10", c10)
                        If cmbC1.Text = "Student Name" Then
                            msg = Replace(msg, "c1", StudentName)
                            msg = Replace(msg, "C1", StudentName)
                        End If
                        If cmbC1.Text = "Registration No" Then
                            msg = Replace(msg, "c1", RNo)
                            msg = Replace(msg, "C1", RNo)
                        End If
                        If cmbC2.Text = "Student Name" Then
                            msg = Replace(msg, "c2", StudentName)
                            msg = Replace(msg, "C2", StudentName)
                        End If
                        If cmbC2.Text = "Registration No" Then
                            msg = Replace(msg, "c2", RNo)
                            msg = Replace(msg, "C2", RNo)
                        End If
                        If cmbC3.Text = "Student Name" Then
                            msg = Replace(msg, "c3", StudentName)
                            msg = Replace(msg, "C3", StudentName)
                        End If
                        If cmbC3.Text = "Registration No" Then
                            msg = Replace(msg, "c3", RNo)
                            msg = Replace(msg, "C3", RNo)
                        End If
                        If cmbC4.Text = "Student Name" Then
                            msg = Replace(msg, "c4", StudentName)
                            msg = Replace(msg, "C4", StudentName)
                        End If
                        If cmbC4.Text = "Registration No" Then
                            msg = Replace(msg, "c4", RNo)
                            msg = Replace(msg, "C4", RNo)
                        End If
                        If cmbC5.Text = "Student Name" Then
                            msg = Replace(msg, "c5", StudentName)
                            msg = Replace(msg, "C5", StudentName)
                        End If
                        If cmbC5.Text = "Registration No" Then
                            msg = Replace(msg, "c5", RNo)
                            msg = Replace(msg, "C5", RNo)
                        End If
                        If cmbC6.Text = "Student Name" Then
                            msg = Replace(msg, "c6", StudentName)
                            msg = Replace(msg, "C6", StudentName)
                        End If
                        If cmbC6.Text = "Registration No" Then
                            msg = Replace(msg, "c6", RNo)
                            msg = Replace(msg, "C6", RNo)
                        End If
                        If cmbC7.Text = "Student Name" Then
                            msg = Replace(msg, "c7", StudentName)
                            msg = Replace(msg, "C7", StudentName)
                        End If
                        If cmbC7.Text = "Registration No" Then
                            msg = Replace(msg, "c7", RNo)
                            msg = Replace(msg, "C7", RNo)
                        End If
                        If cmbC8.Text = "Student Name" Then
                            msg = Replace(msg, "c8", StudentName)
                            msg = Replace(msg, "C8", StudentName)
                        End If
                        If cmbC8.Text = "Registration No" Then
                            msg = Replace(msg, "c8", RNo)
                            msg = Replace(msg, "C8", RNo)
                        End If
                        If cmbC9.Text = "Student Name" Then
                            msg = Replace(msg, "c9", StudentName)
                            msg = Replace(msg, "C9", StudentName)
                        End If
                        If cmbC9.Text = "Registration No" Then
                            msg = Replace(msg, "c9", RNo)
                            msg = Replace(msg, "C9", RNo)
                        End If
                End Select
                MsgType = "CONES"
                ' These run after the per-student substitutions. A placeholder already filled with
                ' a name or registration number is gone by now, so the fixed value for that slot
                ' has nothing to replace. Only placeholders still left in the text receive c1 to
                ' c10. c10 goes first, so that "c1" does not take the start of "c10".
                msg = Replace(msg, "c10", c10)
                msg = Replace(msg, "C10", c10)
                ' Example: template "C1 paid c3" with NoOfEnabledCmbbox "1" and cmbC1 reading
                ' "Student Name" already reads name + " paid c3", so here only c3 changes, to the
                ' fixed c3.
                msg = Replace(msg, "c1", c1)
                msg = Replace(msg, "C1", c1)
                msg = Replace(msg, "c2", c2)
                msg = Replace(msg, "C2", c2)
                msg = Replace(msg, "c3", c3)
                msg = Replace(msg, "C3", c3)
                msg = Replace(msg, "c4", c4)
                msg = Replace(msg, "C4", c4)
                msg = Replace(msg, "c5", c5)
                msg = Replace(msg, "C5", c5)
                msg = Replace(msg, "c6", c6)
                msg = Replace(msg, "C6", c6)
                msg = Replace(msg, "c7", c7)
                msg = Replace(msg, "C7", c7)
                msg = Replace(msg, "c8", c8)
                msg = Replace(msg, "C8", c8)
                msg = Replace(msg, "c9", c9)
                msg = Replace(msg, "C9", c9)
                ' This is the value passed as @msgtype for every SMS built in this loop.
                MsgType = "CONRS"
                ' The prompt appears only while MsgCNT is still 1, which is the first row. MsgBox
                ' returns vbYes (6) or vbNo (7), and that answer replaces the 1.
                If MsgCNT = 1 Then
                    MsgCNT = MsgBox("Your Message: " & msg & vbNewLine & "If this SMS Content is correct then click 'Yes' Button else 'No' Button", vbYesNo)
                End If
                If MsgCNT = vbYes Or MsgCNT = 0 Then
                    ' The bar becomes visible only once the first message is confirmed.
                    ProgressBar2.Visible = True
                    cmd = New SqlCommand
                    ' CMob is used only when chkCM is ticked and the value is exactly 10
                    ' characters, so an 11-character value with a leading 0 is skipped. VB's And
                    ' evaluates all three tests every time. With strings this costs nothing extra.
                    If chkCM.Checked = True And CMob <> "" And Len(CMob) = 10 Then
                        cmd = New SqlCommand("sp_SR_InsertSendSMS_TemplateSMS", sqlCon1)
                        cmd.CommandType = CommandType.StoredProcedure
                        cmd.Parameters.AddWithValue("@msgtype", MsgType)
                        cmd.Parameters.AddWithValue("@mobileno", CMob)
                        cmd.Parameters.AddWithValue("@smsmsg", msg)
                        ' The source time is the client's local clock as 24-hour yyyy-MM-dd
                        ' HH:mm:ss text, taken separately for each number.
                        cmd.Parameters.AddWithValue("@sourcedate", Format(Now, "yyyy-MM-dd HH:mm:ss"))
                        ' TemplateID is not a parameter of this method, so every SMS in the run
                        ' carries the same value.
                        cmd.Parameters.AddWithValue("@TemplateID", TemplateID)
                        cmd.Connection = sqlCon2
                        ' One row per mobile number goes through the stored procedure, so a
                        ' student with three valid numbers produces three calls with the same msg.
                        cmd.ExecuteNonQuery()
                        ' SMSCnt counts numbers sent, not rows. It is only incremented in this
                        ' method, so the total reported at the end includes whatever value it held
                        ' on entry.
                        SMSCnt += 1
                        ' Each SMS is matched by one smscredits row with credits -1. pdate comes
                        ' from the server's getdate() rather than the client clock, creditby is
                        ' uname, and remark is the mobile number. Each value is quote-doubled
                        ' before going into the literal.
                        tempsql("Insert into smscredits(centrecode,credits,pdate,creditby,remark) values('" & Replace(DEFAULTRCCODE, "'", "''") & "',-1,getdate(),'" & Replace(uname, "'", "''") & "','" & Replace(CMob, "'", "''") & "')", "tr")
                    End If
                    ' This second number is checked independently of the first, with its own
                    ' checkbox chkFM and the same 10-character rule.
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
                        SMSCnt += 1
                        ' Debits one credit for this number, in the same form as the CMob debit.
                        tempsql("Insert into smscredits(centrecode,credits,pdate,creditby,remark) values('" & Replace(DEFAULTRCCODE, "'", "''") & "',-1,getdate(),'" & Replace(uname, "'", "''") & "','" & Replace(FMob, "'", "''") & "')", "tr")
                    End If
                    ' This third number is checked independently as well, through chkMM and the
                    ' same length rule.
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
                        SMSCnt += 1
                        ' Debits one credit for this number, in the same form as the others.
                        tempsql("Insert into smscredits(centrecode,credits,pdate,creditby,remark) values('" & Replace(DEFAULTRCCODE, "'", "''") & "',-1,getdate(),'" & Replace(uname, "'", "''") & "','" & Replace(MMob, "'", "''") & "')", "tr")
                    End If
                    ' The bar steps once per confirmed row, including rows where no number
                    ' qualified.
                    ProgressBar2.PerformStep()
                    MsgCNT = 0
                Else
                    ' A No answer can only come from the first row's prompt, so the method returns
                    ' before any SMS or credit row has been written.
                    ProgressBar2.Visible = False
                    Exit Sub
                End If
            Next
            ' The loop ends only after every selected row has been processed.
            ProgressBar2.Visible = False
            ' Reports the running total of SMSCnt, counted per mobile number.
            MsgBox(SMSCnt & " message(s) has been sent.")
            sqlCon2.Close()
            ' ClearAllObj is called only after a completed send run, not after a No answer or an
            ' empty result.
            ClearAllObj()
        Else
            ' No row matched the chosen filters with a non-empty RegNo, so nothing is built or
            ' sent.
            MsgBox("Sorry,No record is found for your request parameters.")
            Exit Sub
        End If
        sqlCon2.Close()
    End Sub

End Class
