' Drives the recipient-filter part of the SMS form and the choice of message template. Recipients
' are picked either by study centre, program and years, or by a chain of test dates, then test
' centres, then program codes. Each step clears the lists and panels that follow it, so the user
' has to redo every later step after changing an earlier one. Lookups share the form-level
' sqlCon1, cmd and dr, and the TDat and TCent filter strings. Template mode fills cmbTemp from the
' visible constant templates or from a stored procedure driven by the search box.
Imports System.Data.SqlClient
Imports SendWhatsAppDLL
Partial Public Class SendSMSTmp

    ''' <summary>
    ''' Continues only when study centre, program and years are all filled. And evaluates all three
    ''' tests, which is harmless here. GB10 is shown only in constant-template mode, the same as in
    ''' cmdProceed_Click.
    ''' </summary>
    Private Sub cmdSubmitYrs_Click(sender As Object, e As EventArgs) Handles cmdSubmitYrs.Click
        BCSearch = False
        If txtYrs.Text <> "" And cmbStCen.Text <> "" And cmbCPgm.Text <> "" Then
            If optTempConst.Checked = True Then
                GB10.Visible = True
            Else
                GB10.Visible = False
            End If
            GB6.Visible = True
        Else
            ' The button stays disabled until txtYrs_TextChanged turns it back on, so the user
            ' must edit the years before trying again.
            cmdSubmitYrs.Enabled = False
            MsgBox("Please fill all the above fields - Study Centre,Program,Years.")
        End If
    End Sub
    ''' <summary>
    ''' Clearing txtYrs here raises txtYrs_TextChanged whenever the box held text, which empties
    ''' lstBC and enables the years button again.
    ''' </summary>
    Private Sub cmbStCen_Click(sender As Object, e As EventArgs) Handles cmbStCen.Click
        ClearGB6()
        ClearGB10()
        chkBCAll.Checked = False
        cmbCPgm.Text = ""
        txtYrs.Text = ""
    End Sub
    ''' <summary>
    ''' Reloads the program list for the chosen study centre and clears the dependent batch list, so
    ''' stale programs from another centre cannot stay selectable.
    ''' </summary>
    Private Sub cmbStCen_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbStCen.SelectedIndexChanged
        cmbCPgm.Items.Clear()
        lstBC.Items.Clear()
        cmbSC.Text = ""
        cmdSubmit.Enabled = False
        ClearGB6()
        ClearGB10()
        If cmbStCen.Text <> "" Then
            ' From here on, errors in the lookup are skipped without a message. A failed query
            ' leaves cmbCPgm empty or only partly filled.
            On Error Resume Next
            sqlCon1.ConnectionString = Conn1
            cmd.CommandText = "select distinct Programs from SCPgmForSMSV where CStudyCentre=@StudyCentre"
            cmd.Parameters.Clear()
            ' The centre code is the text before the first hyphen. For "12-Main", IndexOf gives 2
            ' and Mid(text, 1, 2) gives "12". With no hyphen the length is -1, which raises an
            ' error that On Error Resume Next steps over.
            cmd.Parameters.AddWithValue("@StudyCentre", Mid(cmbStCen.Text, 1, cmbStCen.Text.IndexOf("-")))
            cmd.Connection = sqlCon1
            On Error Resume Next
            sqlCon1.Open()
            dr = cmd.ExecuteReader
            While dr.Read
                cmbCPgm.Items.Add(dr.Item(0))
            End While
            sqlCon1.Close()
        Else
        End If
    End Sub
    ''' <summary>
    ''' Entering the years box hides the later panels, so they come back only after the years are
    ''' submitted again.
    ''' </summary>
    Private Sub txtYrs_GotFocus(sender As Object, e As EventArgs) Handles txtYrs.GotFocus
        ClearGB6()
        ClearGB10()
        chkBCAll.Checked = False
    End Sub
    ''' <summary>
    ''' Any edit to the years makes the loaded batch list out of date, so the list is emptied and
    ''' final submission is blocked until it is rebuilt.
    ''' </summary>
    Private Sub txtYrs_TextChanged(sender As Object, e As EventArgs) Handles txtYrs.TextChanged
        lstBC.Items.Clear()
        cmdSubmit.Enabled = False
        cmdSubmitYrs.Enabled = True
    End Sub
    Private Sub cmbCPgm_Click(sender As Object, e As EventArgs) Handles cmbCPgm.Click
        lstBC.Items.Clear()
        cmbSC.Text = ""
        cmdSubmit.Enabled = False
        txtYrs.Text = ""
        ClearGB6()
        ClearGB10()
        chkBCAll.Checked = False
    End Sub
    Private Sub lstBC_GotFocus(sender As Object, e As EventArgs) Handles lstBC.GotFocus
        ClearGB6()
        ClearGB10()
    End Sub
    ''' <summary>
    ''' Switching the recipient key type hides GB7, GB8 and GB9. optENo and optMob do the same.
    ''' </summary>
    Private Sub optRNo_Click(sender As Object, e As EventArgs) Handles optRNo.Click
        GB7.Visible = False
        GB8.Visible = False
        GB9.Visible = False
    End Sub
    Private Sub optENo_Click(sender As Object, e As EventArgs) Handles optENo.Click
        GB7.Visible = False
        GB8.Visible = False
        GB9.Visible = False
    End Sub
    Private Sub optMob_Click(sender As Object, e As EventArgs) Handles optMob.Click
        GB7.Visible = False
        GB8.Visible = False
        GB9.Visible = False
    End Sub
    ''' <summary>
    ''' The test centres and program codes both depend on the chosen dates. Touching the date list
    ''' therefore empties both lists and allows only the next step, loading test centres.
    ''' </summary>
    Private Sub chkTD_Click(sender As Object, e As EventArgs) Handles chkTD.Click
        cmdProceedToTC.Enabled = True
        cmdProceedPC.Enabled = False
        chkTC.Items.Clear()
        chkPC.Items.Clear()
    End Sub
    Private Sub chkTD_SelectedIndexChanged(sender As Object, e As EventArgs) Handles chkTD.SelectedIndexChanged
        Clear()
    End Sub
    Private Sub cmdProceedToTC_Click(sender As Object, e As EventArgs) Handles cmdProceedToTC.Click
        Clear()
        chkTC.Items.Clear()
        chkTCAll.Enabled = True
        chkPCAll.Enabled = False
        ' Each checked date is formatted yyyy-MM-dd and joined with OR. Two dates give TestDate =
        ' 'd1' OR TestDate = 'd2', which the query wraps in parentheses so the ORs do not mix with
        ' the AND conditions that follow.
        If chkTD.CheckedItems.Count > 0 Then
            For i = 0 To chkTD.CheckedItems.Count - 1
                If i = 0 Then
                    TDat = " TestDate = '" & Format((chkTD.CheckedItems(i)), "yyyy-MM-dd") & "'"
                Else
                    TDat = TDat & " OR TestDate = '" & Format((chkTD.CheckedItems(i)), "yyyy-MM-dd") & "'"
                End If
            Next
            ' A new connection object replaces sqlCon1 for each lookup. The shared cmd is pointed
            ' at it just before it runs.
            sqlCon1 = New SqlConnection()
            sqlCon1.ConnectionString = Conn1
            sqlCon1.Open()
            ' Null and empty centre codes are filtered out, so every entry in chkTC is a real
            ' code.
            cmd.CommandText = "select Distinct TestCentreCode from schedules where (" & TDat & ") AND TestCentreCode IS NOT NULL AND TestCentreCode<>''"
            cmd.Connection = sqlCon1
            dr = cmd.ExecuteReader
            While dr.Read
                chkTC.Items.Add(dr.Item(0))
            End While
            sqlCon1.Close()
        Else
            MsgBox("Please select atleast one Test Date.")
            chkTD.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Builds the program-code query from the checked dates and centres. The two "all" boxes decide
    ''' which of the two filters appear in the query.
    ''' </summary>
    Private Sub cmdProceedPC_Click(sender As Object, e As EventArgs) Handles cmdProceedPC.Click
        chkPC.Items.Clear()
        chkPCAll.Enabled = True
        Clear()
        If chkTC.CheckedItems.Count > 0 Then
            sqlCon1 = New SqlConnection()
            sqlCon1.ConnectionString = Conn1
            sqlCon1.Open()
            ' The date filter is rebuilt from the current checks unless every date is chosen. In
            ' that case the query leaves out the date condition, and the old TDat value is never
            ' read.
            If chkTDAll.Checked = False Then
                For i = 0 To chkTD.CheckedItems.Count - 1
                    If i = 0 Then
                        TDat = " TestDate = '" & Format((chkTD.CheckedItems(i)), "yyyy-MM-dd") & "'"
                    Else
                        TDat = TDat & " OR TestDate = '" & Format((chkTD.CheckedItems(i)), "yyyy-MM-dd") & "'"
                    End If
                Next
            End If
            ' Centres are sent as numbered parameters. Three checked centres give TestCentreCode =
            ' @TestCentre0 OR @TestCentre1 OR @TestCentre2, each bound to its item. Clearing first
            ' stops earlier parameters from clashing with the new names.
            If chkTCAll.Checked = False Then
                cmd.Parameters.Clear()
                For i = 0 To chkTC.CheckedItems.Count - 1
                    If i = 0 Then
                        TCent = " TestCentreCode = @TestCentre" & i
                    Else
                        TCent = TCent & " OR TestCentreCode = @TestCentre" & i
                    End If
                    cmd.Parameters.AddWithValue("@TestCentre" & i, chkTC.CheckedItems(i))
                Next
            End If
            ' The four branches cover every combination of the two "all" boxes. Both checked means
            ' no filter, one checked keeps only the other filter, and neither checked ANDs both
            ' filters. Each filter stays in its own parentheses.
            If chkTDAll.Checked = True And chkTCAll.Checked = True Then
                cmd.CommandText = "select Distinct ProgramCode from schedules Where ProgramCode IS NOT NULL AND ProgramCode<>''"
            ElseIf chkTDAll.Checked = True And chkTCAll.Checked = False Then
                cmd.CommandText = "select Distinct ProgramCode from schedules where (" & TCent & ") AND ProgramCode IS NOT NULL AND ProgramCode<>''"
            ElseIf chkTDAll.Checked = False And chkTCAll.Checked = True Then
                cmd.CommandText = "select Distinct ProgramCode from schedules where (" & TDat & ") AND ProgramCode IS NOT NULL AND ProgramCode<>''"
            ElseIf chkTDAll.Checked = False And chkTCAll.Checked = False Then
                cmd.CommandText = "select Distinct ProgramCode from schedules where (" & TDat & ") AND (" & TCent & ") AND ProgramCode IS NOT NULL AND ProgramCode<>''"
            End If
            cmd.Connection = sqlCon1
            dr = cmd.ExecuteReader
            While dr.Read
                chkPC.Items.Add(dr.Item(0))
            End While
            sqlCon1.Close()
        Else
            MsgBox("Please select atleast one Test Centre.")
            chkTC.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Checking or unchecking "all dates" resets the later "all" boxes and disables them, and
    ''' empties both later lists. Only when every date is checked can the user go on to the centres.
    ''' </summary>
    Private Sub chkTDAll_CheckedChanged(sender As Object, e As EventArgs) Handles chkTDAll.CheckedChanged
        Clear()
        chkTCAll.Checked = False
        chkTCAll.Enabled = False
        chkPCAll.Checked = False
        chkPCAll.Enabled = False
        If chkTDAll.Checked = True Then
            For i = 0 To chkTD.Items.Count - 1
                chkTD.SetItemChecked(i, True)
            Next
            cmdProceedToTC.Enabled = True
            cmdProceedPC.Enabled = False
            chkTC.Items.Clear()
            chkPC.Items.Clear()
        Else
            For i = 0 To chkTD.Items.Count - 1
                chkTD.SetItemChecked(i, False)
            Next
            cmdProceedToTC.Enabled = False
            cmdProceedPC.Enabled = False
            chkTC.Items.Clear()
            chkPC.Items.Clear()
        End If
    End Sub
    ''' <summary>
    ''' Same pattern one level down: all centres are checked or unchecked, the program list is
    ''' emptied, and the program step is enabled only when all are checked.
    ''' </summary>
    Private Sub chkTCAll_CheckedChanged(sender As Object, e As EventArgs) Handles chkTCAll.CheckedChanged
        Clear()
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
    ''' Sets every program code to the state of the "all" box. No later list depends on it, so
    ''' nothing else is emptied.
    ''' </summary>
    Private Sub chkPCAll_CheckedChanged(sender As Object, e As EventArgs) Handles chkPCAll.CheckedChanged
        Clear()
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
    ''' Opens the sending panels only when at least one program code is checked. Otherwise the user
    ''' is sent back to the program list.
    ''' </summary>
    Private Sub cmdProceed_Click(sender As Object, e As EventArgs) Handles cmdProceed.Click
        If chkPC.CheckedItems.Count > 0 Then
            GB6.Visible = True
            If optTempConst.Checked = True Then
                GB10.Visible = True
            Else
                GB10.Visible = False
            End If
        Else
            MsgBox("Please select atleast one Program Code.")
            chkPC.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Checking a centre is enough to allow loading program codes, but changing the selection in
    ''' chkTC also runs Clear first.
    ''' </summary>
    Private Sub chkTC_Click(sender As Object, e As EventArgs) Handles chkTC.Click
        cmdProceedPC.Enabled = True
    End Sub
    Private Sub chkTC_SelectedIndexChanged(sender As Object, e As EventArgs) Handles chkTC.SelectedIndexChanged
        Clear()
        cmdProceedPC.Enabled = True
    End Sub
    Private Sub chkPC_SelectedIndexChanged(sender As Object, e As EventArgs) Handles chkPC.SelectedIndexChanged
        Clear()
    End Sub
    ''' <summary>
    ''' Opens the sample spreadsheet for the current message mode and key type by handing its
    ''' address to the shell. Template and text modes use one set of workbooks, and Excel mode uses
    ''' the Msg-prefixed set. If no key option is checked, nothing opens.
    ''' </summary>
    Private Sub LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        LinkLabel1.LinkVisited = True
        If optTemp.Checked = True Or optText.Checked = True Then
            If optRNo.Checked = True Then
                System.Diagnostics.Process.Start("https://www.institute.example/SMS_TEMPLATES/RNo.xls")
            End If
            If optENo.Checked = True Then
                System.Diagnostics.Process.Start("https://www.institute.example/SMS_TEMPLATES/ENo.xls")
            End If
            If optMob.Checked = True Then
                System.Diagnostics.Process.Start("https://www.institute.example/SMS_TEMPLATES/Mob.xls")
            End If
        End If
        If optExcel.Checked = True Then
            If optRNo.Checked = True Then
                System.Diagnostics.Process.Start("https://www.institute.example/SMS_TEMPLATES/MsgRNo.xls")
            End If
            If optENo.Checked = True Then
                System.Diagnostics.Process.Start("https://www.institute.example/SMS_TEMPLATES/MsgENo.xls")
            End If
            If optMob.Checked = True Then
                System.Diagnostics.Process.Start("https://www.institute.example/SMS_TEMPLATES/MsgMob.xls")
            End If
        End If
    End Sub
    ''' <summary>
    ''' Sets every entry in lstBC to match the "all" box after running Clear.
    ''' </summary>
    Private Sub chkBCAll_CheckedChanged(sender As Object, e As EventArgs) Handles chkBCAll.CheckedChanged
        Clear()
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
    Private Sub SendSMSTmp_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        ERPHOME.formback("ControlPanel", Me, e)
    End Sub
    ''' <summary>
    ''' Runs both when the option is checked and when it is unchecked. Every panel is reset first,
    ''' so leaving the mode also tidies the form.
    ''' </summary>
    Private Sub optTempConst_CheckedChanged(sender As Object, e As EventArgs) Handles optTempConst.CheckedChanged
        GB4.Visible = False
        GB5.Visible = False
        GB3.Visible = True
        GB7.Visible = False
        GB8.Visible = False
        GB9.Visible = False
        GB10.Visible = False
        lblOR.Visible = False
        ClearAll()
        If optTempConst.Checked = True Then
            cmbTemp.Items.Clear()
            sqlCon1 = New SqlConnection()
            sqlCon1.ConnectionString = Conn1
            sqlCon1.Open()
            ' Only templates flagged Visibility=1 are offered.
            st = "Select TempName from TemplatesConst Where Visibility=1"
            ds = New DataSet
            da = New SqlDataAdapter(st, sqlCon1)
            da.Fill(ds, "TemplatesConst")
            sqlCon1.Close()
            If ds.Tables.Item(0).Rows.Count > 0 Then
                For i As Integer = 0 To ds.Tables.Item(0).Rows.Count - 1
                    cmbTemp.Items.Add(ds.Tables.Item(0).Rows.Item(i).Item(0))
                Next
                ' In constant-template mode only the S-suffixed key options can be chosen, and the
                ' plain ones are locked.
                optRNo.Enabled = False
                optENo.Enabled = False
                optMob.Enabled = False
                optRNoS.Enabled = True
                optENoS.Enabled = True
                lblTemp.Visible = True
                cmbTemp.Visible = True
                GB3.Visible = False
                GB4.Visible = False
                GB5.Visible = False
                GB6.Visible = False
            Else
                ' The option is refused: unchecking it runs this handler again, which hides the
                ' template controls.
                MsgBox("Sorry, No template is available for visibility")
                optTempConst.Checked = False
            End If
        Else
            optRNo.Enabled = False
            optENo.Enabled = False
            optMob.Enabled = False
            optRNoS.Enabled = False
            optENoS.Enabled = False
            lblTemp.Visible = False
            cmbTemp.Visible = False
        End If
    End Sub
    Private Sub chkTCAll_Click(sender As Object, e As EventArgs) Handles chkTCAll.Click
        cmdProceedPC.Enabled = True
        chkPC.Items.Clear()
    End Sub
    ''' <summary>
    ''' Removes the "Search For" placeholder on entry. Text the user typed is left alone.
    ''' </summary>
    Private Sub txtSearch_GotFocus(sender As Object, e As EventArgs) Handles txtSearch.GotFocus
        If txtSearch.Text = "Search For" Then
            txtSearch.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' The template search runs when focus leaves the box, not while typing, and it also resets the
    ''' other panels.
    ''' </summary>
    Private Sub txtSearch_LostFocus(sender As Object, e As EventArgs) Handles txtSearch.LostFocus
        GB3.Visible = False
        GB7.Visible = False
        GB8.Visible = False
        GB9.Visible = False
        GB10.Visible = False
        lblOR.Visible = False
        lblTempMsg.Visible = False
        lblTempMsg.Text = ""
        ClearAll()
        If optTemp.Checked = True Then
            cmbTemp.Items.Clear()
            sqlCon1 = New SqlConnection()
            sqlCon1.ConnectionString = Conn1
            sqlCon1.Open()
            ' With search text, the procedure is called as a text batch with @Search bound to the
            ' box contents. With an empty box it is called with no argument.
            If txtSearch.Text <> "" Then
                st = "sp_SR_GetSMSTemplates @Search"
            Else
                st = "sp_SR_GetSMSTemplates "
            End If
            ds = New DataSet
            da = New SqlDataAdapter(st, sqlCon1)
            If txtSearch.Text <> "" Then
                da.SelectCommand.Parameters.AddWithValue("@Search", txtSearch.Text)
            End If
            da.Fill(ds, "TemplatesT")
            sqlCon1.Close()
            If ds.Tables.Item(0).Rows.Count > 0 Then
                For i As Integer = 0 To ds.Tables.Item(0).Rows.Count - 1
                    cmbTemp.Items.Add(ds.Tables.Item(0).Rows.Item(i).Item(0))
                Next
                ' Searched templates enable the plain key options and disable the S-suffixed ones,
                ' the reverse of constant-template mode.
                optRNo.Enabled = True
                optENo.Enabled = True
                optMob.Enabled = True
                optRNoS.Enabled = False
                optENoS.Enabled = False
                lblTemp.Visible = True
                cmbTemp.Visible = True
                GB4.Visible = False
                GB5.Visible = False
                GB6.Visible = False
            Else
                ' Nothing matched: the list stays empty and template mode stays on for another
                ' search.
                MsgBox("Sorry, No template is available for visibility")
            End If
        Else
            ' Outside template mode, every template control and key option is hidden or disabled.
            GB3.Visible = False
            optRNo.Enabled = False
            optENo.Enabled = False
            optMob.Enabled = False
            optRNoS.Enabled = False
            optENoS.Enabled = False
            lblTemp.Visible = False
            cmbTemp.Visible = False
        End If
    End Sub
    Private Sub txtSearch_TextChanged(sender As Object, e As EventArgs) Handles txtSearch.TextChanged

    End Sub
End Class
