' Handles the template and import part of the SMS form: choosing a template loads its text through
' the sp_SR_GetSMSTemplates_Msg stored procedure into ConstMsg and TemplateID, the recipient
' options set which hints and controls are shown, and cmdImport_Click reads Sheet1 of the chosen
' Excel file and inserts each row into TemplateSMS. State passes between the handlers through
' class fields. cmd is the SqlCommand whose parameter list AddSqlParam numbers. ConstMsg and c1 to
' c10 carry the template text and its values to GenerateConstMsg. Each imported row takes whatever
' TemplateID holds at that moment, which is set when a template is selected.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.IO.Path
Imports System
#Disable Warning BC42105 ' Function doesn't return a value on all code paths

Partial Public Class SendSMSTmp

    ''' <summary>
    ''' Each row the procedure returns overwrites ConstMsg and the label, so with several rows the
    ''' last one is kept. With no rows ConstMsg stays "" and no message box appears. Errors from the
    ''' query are caught and dropped.
    ''' </summary>
    Private Sub cmbTemp_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbTemp.SelectedIndexChanged
        If cmbTemp.Text <> "" Then
            GB3.Visible = True
            Dim TType As String
            ' Cleared first so that a template with no rows leaves nothing behind for the MsgBox
            ' test below or for GenerateConstMsg.
            ConstMsg = ""
            optRNoS.Checked = False
            optENoS.Checked = False
            GB6.Visible = False
            GB7.Visible = False
            GB8.Visible = False
            GB9.Visible = False
            GB10.Visible = False
            lblOR.Visible = False
            cmd = New SqlCommand
            sqlCon2 = New SqlClient.SqlConnection
            sqlCon2.ConnectionString = Conn1
            cmd = New SqlCommand("sp_SR_GetSMSTemplates_Msg", sqlCon2)
            cmd.CommandType = CommandType.StoredProcedure
            cmd.Parameters.AddWithValue("@TempName", cmbTemp.Text)
            Try
                sqlCon2.Open()
                dr = cmd.ExecuteReader()
                ConstCnt = 0
                ' TemplateID is the text after the first underscore, e.g. "Fees_12" gives "12".
                ' With no underscore IndexOf returns -1, so the whole name is kept.
                TemplateID = cmbTemp.Text.Substring(cmbTemp.Text.IndexOf("_") + 1)
                While dr.Read
                    ConstMsg = dr(0)
                    TType = dr(1)
                    ' A text longer than 160 characters is broken at that point, e.g. 200
                    ' characters show as 160 on one line and 40 on the next.
                    If dr(0).ToString.Length > 160 Then
                        lblTempMsg.Text = "Template Message: " & dr(0).ToString.Substring(0, 160) & vbCrLf & dr(0).ToString.Substring(160)
                    Else
                        lblTempMsg.Text = "Template Message: " & dr(0)
                    End If
                    lblTempMsg.Text = lblTempMsg.Text & vbCrLf & "SMS Type:" & TType
                    lblTempMsg.Text = lblTempMsg.Text & vbCrLf & "Note: Your complete message should not contain more than 160 Characters."

                End While
                If ConstMsg <> "" Then
                    MsgBox("Template Message: " + ConstMsg)
                End If
            Catch ex As Exception
            Finally
                sqlCon2.Close()
            End Try
            lblTempMsg.Visible = True
            ' Shown and moved even when the query failed, in which case the label still holds the
            ' text it had before.
            lblTempMsg.Location = New System.Drawing.Point(3, 270)
        Else
            GB3.Visible = False
            lblTempMsg.Visible = False
        End If
        ' Runs on every selection, an emptied one included. A constant template enables only
        ' optRNoS and optENoS, a plain one only optRNo, optENo and optMob.
        If optTempConst.Checked Then
            optRNo.Enabled = False
            optENo.Enabled = False
            optMob.Enabled = False
            optRNoS.Enabled = True
            optENoS.Enabled = True

        End If
        If optTemp.Checked Then
            optRNo.Enabled = True
            optENo.Enabled = True
            optMob.Enabled = True
            optRNoS.Enabled = False
            optENoS.Enabled = False

        End If
        sqlCon2.Close()
    End Sub

    Private Sub txtMsg_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMsg.KeyPress
        ' lblCnt holds the length before this key, so typing stops once the text has 160
        ' characters; Backspace still goes through. Only keystrokes are checked here.
        If Val(lblCnt.Text) > 159 And e.KeyChar <> ControlChars.Back Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtMsg_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMsg.TextChanged
        ' lblCnt is the value txtMsg_KeyPress compares with 159, so it has to follow every change
        ' of the text.
        lblCnt.Text = Len(txtMsg.Text)
    End Sub

    ''' <summary>
    ''' Both branches show the same dialog; with optExcel the user first confirms the Message
    ''' column. The dialog's result is not checked, so txtFileName takes whatever FileName holds
    ''' when the dialog closes.
    ''' </summary>
    Private Sub cmdBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBrowse.Click
        lblImport.Visible = False
        lblImportCnt.Visible = False
        If optExcel.Checked Then
            Dim intResult As Integer
            intResult = MsgBox("Please make sure that your Excel Sheet contains Message to be sent in the 'Message' Column.", MsgBoxStyle.OkCancel)
            ' Cancel leaves the file name unchanged.
            If intResult = vbOK Then
                With OpenFileDialog1
                    .Title = "Browsing for an Excel File"
                    .Filter = "All Excel Files|*.xls;*.xlsx"
                    .FilterIndex = 1
                    .InitialDirectory = "c:\"
                    .ShowDialog()
                End With
                txtFileName.Text = OpenFileDialog1.FileName
            Else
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
    ''' Resets the file name and the chk options, hides GB6 and empties cmbC1 to cmbC10 through
    ''' ClearGB10, so a new recipient choice starts with no file and no values. ClearGB6 does the
    ''' same but keeps the file name and GB10.
    ''' </summary>
    Private Sub Clear()
        txtFileName.Text = ""
        chkCM.Checked = False
        chkFM.Checked = False
        chkMM.Checked = False
        GB6.Visible = False
        ClearGB10()
    End Sub
    Private Sub ClearGB6()
        chkCM.Checked = False
        chkFM.Checked = False
        chkMM.Checked = False
        GB6.Visible = False
    End Sub
    Private Sub ClearGB10()
        GB10.Visible = False
        cmbC1.Text = ""
        cmbC2.Text = ""
        cmbC3.Text = ""
        cmbC4.Text = ""
        cmbC5.Text = ""
        cmbC6.Text = ""
        cmbC7.Text = ""
        cmbC8.Text = ""
        cmbC9.Text = ""
        cmbC10.Text = ""
    End Sub

    ''' <summary>
    ''' CheckedChanged also fires when the option is cleared, so this runs for the option left and
    ''' for the one chosen, and the optRNo.Checked test decides GB5. In text mode an empty txtMsg
    ''' ends the handler with a message before Clear runs.
    ''' </summary>
    Private Sub optRNo_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optRNo.CheckedChanged
        Invisible1()
        If optText.Checked = True Then
            If txtMsg.Text <> "" Then
                GB6.Visible = False
                GB7.Visible = True
                GB8.Visible = True
                lblOR.Visible = False
                lblSheet.Text = "Your Excel Sheet Name Should be Sheet1. RegistrationNo Column should not be empty and Message Column should be empty."
                Clear()
                If optRNo.Checked = True Then
                    GB5.Visible = True
                Else
                    GB5.Visible = False
                End If
            Else
                MsgBox("Text Message can not be empty.")
                txtMsg.Focus()
                Exit Sub
            End If
        Else
            optText.Checked = False
            lblSheet.Text = "Your Excel Sheet Name Should be Sheet1. RegistrationNo Column  should not be empty."
            Clear()
            If optRNo.Checked = True Then
                GB5.Visible = True
            Else
                GB5.Visible = False
            End If
        End If
        ' With optExcel the hint above is replaced, since the Message column then comes from the
        ' sheet. The empty-message exit above skips this step.
        If optExcel.Checked = True Then
            lblSheet.Text = "Your Excel Sheet Name Should be Sheet1. RegistrationNo And Message Columns should not be empty."
        End If
    End Sub

    ''' <summary>
    ''' Same flow as optRNo_CheckedChanged, for EnrolmentNo. GB7, GB8 and lblOR are hidden first
    ''' whichever branch follows.
    ''' </summary>
    Private Sub optENo_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optENo.CheckedChanged
        GB7.Visible = False
        GB8.Visible = False
        lblOR.Visible = False
        Invisible1()
        If optText.Checked = True Then
            If txtMsg.Text <> "" Then
                GB6.Visible = False
                GB7.Visible = True
                GB8.Visible = True
                lblSheet.Text = "Your Excel Sheet Name Should be Sheet1. EnrolmentNo Column should not be empty and Message Column Should be empty."
                Clear()
                If optENo.Checked = True Then
                    GB5.Visible = True
                Else
                    GB5.Visible = False
                End If
            Else
                MsgBox("Text Message can not be empty.")
                txtMsg.Focus()
                Exit Sub
            End If
        Else
            optText.Checked = False
            lblSheet.Text = "Your Excel Sheet Name Should be Sheet1. EnrolmentNo Column should not be empty."
            Clear()
            If optENo.Checked = True Then
                GB5.Visible = True
            Else
                GB5.Visible = False
            End If
        End If
        If optExcel.Checked = True Then
            lblSheet.Text = "Your Excel Sheet Name Should be Sheet1. EnrolmentNo And Message Columns should not be empty."
        End If
    End Sub

    ''' <summary>
    ''' Same flow, for MobileNo. Unlike the other two it has no Exit Sub on an empty message and no
    ''' optExcel hint.
    ''' </summary>
    Private Sub optMob_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optMob.CheckedChanged
        GB7.Visible = False
        GB8.Visible = False
        lblOR.Visible = False
        Invisible1()
        If optText.Checked = True Then
            If txtMsg.Text <> "" Then
                GB6.Visible = False
                GB7.Visible = True
                GB8.Visible = True
                lblSheet.Text = "Your Excel Sheet Name Should be Sheet1. MobileNo Column should not be empty and Message Column should be empty."
                Clear()
                If optMob.Checked = True Then
                    GB5.Visible = True
                Else
                    GB5.Visible = False
                    Invisible1()
                End If
            Else
                MsgBox("Text Message can not be empty.")
                txtMsg.Focus()
            End If
        Else
            optText.Checked = False
            lblSheet.Text = "Your Excel Sheet Name Should be Sheet1. MobileNo Column should not be empty."
            Clear()
            If optMob.Checked = True Then
                GB5.Visible = True
            Else
                GB5.Visible = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Inserts Sheet1 of the chosen file into TemplateSMS, one statement per row, over sqlCon1,
    ''' which is opened before any check. The import runs only with optRNo, optENo or optMob set.
    ''' GB6 is shown at the end on every path that reaches it.
    ''' </summary>
    Private Sub cmdImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImport.Click
        Dim ds As New DataSet
        Dim oleCon As New OleDbConnection
        Dim da As New OleDbDataAdapter
        Dim cmdbud As New OleDbCommandBuilder
        Dim oleCmd As New OleDbCommand
        Dim i As Integer
        Dim j As Integer = 0
        sqlCon1 = New SqlConnection
        sqlCon1.ConnectionString = Conn1
        sqlCon1.Open()
        cmd = New SqlCommand
        Dim UName As String = Login.UsernameTextBox.Text
        If optRNo.Checked = True Or optENo.Checked = True Or optMob.Checked = True Then
            Try
                If txtFileName.Text <> "" Then
                    Dim oleCon1 As New SqlConnection
                    ' Keeps the last path segment, e.g. "C:\data\list.xlsx" gives "list.xlsx",
                    ' which the provider choice below tests for ".xlsx".
                    Dim str1 As Array = Split(txtFileName.Text, "\")
                    For i = 0 To str1.Length - 1
                        If i = str1.Length - 1 Then
                            strFileName = str1(i)
                        End If
                    Next

                    ' Jet 4.0 reads only .xls and has no 64-bit build, so .xlsx files and machines
                    ' flagged as 64 use the ACE provider. HDR=YES treats the first row as column
                    ' headers, so it is not imported. ACE reads a .xls as Excel 8.0; Excel 12.0 Xml
                    ' is the .xlsx format.
                    If (InStr(strFileName, ".xlsx") > 0 Or MachineType = "64") Then
                        oleCon.ConnectionString = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & txtFileName.Text & ";Extended Properties=""" & If(InStr(strFileName, ".xlsx") > 0, "Excel 12.0 Xml", "Excel 8.0") & ";HDR=YES"";"
                    Else
                        oleCon.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & txtFileName.Text & ";Extended Properties=""Excel 8.0;HDR=Yes"";"
                    End If
                    oleCon.Open()
                    Try
                        ' The sheet must be named Sheet1. A failure here shows the message and
                        ' leaves, and the outer Finally still closes oleCon.
                        oleCmd = New OleDb.OleDbCommand("Select * from [sheet1$]", oleCon)
                        da.SelectCommand = oleCmd
                        ds.Clear()
                        da.Fill(ds, "sheet1")
                    Catch exm As Exception
                        MsgBox("exm: " + exm.Message)
                        Exit Sub
                    End Try

                    ProgressBar1.Visible = True
                    lblPercent.Visible = True
                    lblP.Visible = True
                    ProgressBar1.Minimum = 0
                    ' One bar step per data row read from the sheet.
                    ProgressBar1.Maximum = ds.Tables(0).Rows.Count
                    ProgressBar1.Value = 0

                    Sqlstr = ""
                    ' With optExcel, column index 13 is counted and the import stops if no row has
                    ' a value there, e.g. 3 rows with one message give j = 1 and go on. A sheet
                    ' with fewer than 14 columns never reaches index 13, so it stops as well.
                    If optExcel.Checked Then
                        If ds.Tables(0).Rows.Count > 0 Then
                            Dim q As Integer = 0
                            For q = 0 To ds.Tables(0).Rows.Count - 1
                                For k = 0 To ds.Tables(0).Columns.Count - 1
                                    If k = 13 Then 'the 14th column in excel must be 'Message'
                                        If Not IsDBNull(ds.Tables(0).Rows(q)(k)) Then
                                            j = j + 1
                                        End If
                                    End If
                                Next
                            Next
                        End If
                        If j = 0 Then
                            MsgBox("Sorry,Message column in your excel sheet Can not be empty.")
                            Exit Sub
                        End If
                    End If
                    ' Columns map by position onto the insert list: 0 RegNo, 1 Eno, 2 Mobile, 3 to
                    ' 12 Variable1 to Variable10, 13 Message, 14 Senton. Every column is bound, so
                    ' a 15-column sheet gives @p0 to @p14, and UName and TemplateID take @p15 and
                    ' @p16 to fill all 17 columns.
                    If ds.Tables(0).Rows.Count > 0 Then
                        For p = 0 To ds.Tables(0).Rows.Count - 1
                            For k = 0 To ds.Tables(0).Columns.Count - 1
                                ' A row is bound only if at least one of RegNo, Eno, Mobile or
                                ' Message has a value.
                                If IsDBNull(ds.Tables(0).Rows(p)(0)) And IsDBNull(ds.Tables(0).Rows(p)(1)) And IsDBNull(ds.Tables(0).Rows(p)(2)) And IsDBNull(ds.Tables(0).Rows(p)(13)) Then
                                Else
                                    ' Senton is sent as yyyy-MM-dd text, and an empty cell becomes
                                    ' 1900-01-01.
                                    If k = 14 Then
                                        If Not IsDBNull(ds.Tables(0).Rows(p)(k)) Then
                                            Sqlstr &= AddSqlParam(Format(ds.Tables(0).Rows(p)(k), "yyyy-MM-dd"))
                                        Else
                                            Dat = "1900-01-01"
                                            Dim DCheck As Date
                                            DCheck = DateTime.Parse(Dat)
                                            Sqlstr &= AddSqlParam(Format(DCheck, "yyyy-MM-dd"))
                                        End If
                                    Else
                                        ' Concatenating with "" turns an empty cell, which reads
                                        ' as DBNull, into an empty string.
                                        Sqlstr &= AddSqlParam("" & ds.Tables(0).Rows(p)(k))
                                    End If
                                End If
                            Next
                            ' A row with none of those cells, such as a blank row, bound nothing and
                            ' is left out.
                            If Sqlstr = "" Then Continue For

                            Sqlstr &= AddSqlParam(UName)
                            Sqlstr &= AddSqlParam(TemplateID)
                            ' Mid drops the comma AddSqlParam leaves after the last name, e.g.
                            ' "@p0,@p1," becomes "@p0,@p1".
                            Sqlstr = "Insert INTO TemplateSMS(RegNo,Eno,Mobile,Variable1,Variable2,Variable3,Variable4,Variable5,Variable6,Variable7,Variable8,Variable9,Variable10,Message,Senton,LogBy,TemplateID) Values(" & Mid(Sqlstr, 1, Len(Sqlstr) - 1) & ")"
                            cmd.CommandText = Sqlstr
                            cmd.Connection = sqlCon1
                            cmd.ExecuteNonQuery()
                            Sqlstr = ""
                            ' Clearing restarts AddSqlParam's numbering at @p0, so the next row's
                            ' statement binds only its own values.
                            cmd.Parameters.Clear()

                            ProgressBar1.Value = ProgressBar1.Value + 1
                            ' The percent is truncated, e.g. 3 of 8 rows gives Int(37.5) = 37 %.
                            ' Rows left out by Continue For do not advance the bar.
                            lblPercent.Text = Int((ProgressBar1.Value * 100) / ProgressBar1.Maximum) & " %"
                            lblPercent.Refresh()
                        Next
                        ' Shows the sheet's full row count, including rows left out above.
                        lblImportCnt.Text = ds.Tables(0).Rows.Count
                        ProgressBar1.Visible = False
                        lblPercent.Visible = False
                        lblP.Visible = False
                        lblImportCnt.Visible = True
                        lblImport.Visible = True
                        Visible1()
                    Else
                        Invisible1()
                        MsgBox("Sorry, No record is found in your Excel sheet.")
                    End If
                Else
                    Invisible1()
                    MsgBox("Please select an Excel File to be imported.")
                    Exit Sub
                End If

            Catch exc As Exception
                MsgBox("Exc:" + exc.Message)
            Finally
                oleCon.Close()
                oleCon.Dispose()

            End Try
        End If
        ' chkCM, chkFM and chkMM are enabled only for optRNo, optENo, optRNoS or optENoS, and GB6
        ' is shown either way.
        If optRNo.Checked Or optENo.Checked Or optRNoS.Checked Or optENoS.Checked Then

            chkCM.Enabled = True
            chkFM.Enabled = True
            chkMM.Enabled = True
            GB6.Visible = True
        Else
            chkCM.Enabled = False
            chkFM.Enabled = False
            chkMM.Enabled = False
            GB6.Visible = True
        End If
    End Sub

    Private Function AddSqlParam(ByVal value As String) As String
        Dim parName As String = "@p" & cmd.Parameters.Count
        If value Is Nothing Then value = ""
        cmd.Parameters.AddWithValue(parName, value)
        Return parName & ","
    End Function

    ''' <summary>
    ''' Checks cmbC1 to cmbC10 in order and stops at the first enabled one left empty, focusing it
    ''' and setting IsConstNull. Disabled ones are skipped. IsConstNull ends False only when every
    ''' enabled one has text, so callers read it after the call.
    ''' </summary>
    Private Sub CheckConstantValues()
        If (cmbC1.Enabled = True And cmbC1.Text = "") Then
            MsgBox("Enter a value for Constant-1")
            cmbC1.Focus()
            IsConstNull = True
            Exit Sub
        Else
            IsConstNull = False
        End If
        If (cmbC2.Enabled = True And cmbC2.Text = "") Then
            MsgBox("Enter a value for Constant-2")
            cmbC2.Focus()
            IsConstNull = True
            Exit Sub
        Else
            IsConstNull = False
        End If
        If (cmbC3.Enabled = True And cmbC3.Text = "") Then
            MsgBox("Enter a value for Constant-3")
            cmbC3.Focus()
            IsConstNull = True
            Exit Sub
        Else
            IsConstNull = False
        End If
        If (cmbC4.Enabled = True And cmbC4.Text = "") Then
            MsgBox("Enter a value for Constant-4")
            cmbC4.Focus()
            IsConstNull = True
            Exit Sub
        Else
            IsConstNull = False
        End If
        If (cmbC5.Enabled = True And cmbC5.Text = "") Then
            MsgBox("Enter a value for Constant-5")
            cmbC5.Focus()
            IsConstNull = True
            Exit Sub
        Else
            IsConstNull = False
        End If
        If (cmbC6.Enabled = True And cmbC6.Text = "") Then
            MsgBox("Enter a value for Constant-6")
            cmbC6.Focus()
            IsConstNull = True
            Exit Sub
        Else
            IsConstNull = False
        End If
        If (cmbC7.Enabled = True And cmbC7.Text = "") Then
            MsgBox("Enter a value for Constant-7")
            cmbC7.Focus()
            IsConstNull = True
            Exit Sub
        Else
            IsConstNull = False
        End If
        If (cmbC8.Enabled = True And cmbC8.Text = "") Then
            MsgBox("Enter a value for Constant-8")
            cmbC8.Focus()
            IsConstNull = True
            Exit Sub
        Else
            IsConstNull = False
        End If
        If (cmbC9.Enabled = True And cmbC9.Text = "") Then
            MsgBox("Enter a value for Constant-9")
            cmbC9.Focus()
            IsConstNull = True
            Exit Sub
        Else
            IsConstNull = False
        End If
        If (cmbC10.Enabled = True And cmbC10.Text = "") Then
            MsgBox("Enter a value for Constant-10")
            cmbC10.Focus()
            IsConstNull = True
            Exit Sub
        Else
            IsConstNull = False
        End If
    End Sub
    ''' <summary>
    ''' Replaces each placeholder, in lower and upper case, with its constant, e.g. "Fee due C2"
    ''' with c2 = "500" gives "Fee due 500". c10 goes first, so that "c1" does not take the start
    ''' of "c10".
    ''' </summary>
    Private Sub GenerateConstMsg()
        ' Replace is literal and case-sensitive, so a placeholder inside a longer word is also
        ' replaced, e.g. "Doc1" becomes "Do" followed by c1's value. A value that itself contains
        ' a later placeholder such as "c2" is changed again by the later steps.
        ConstMsg = Replace(ConstMsg, "c10", c10)
        ConstMsg = Replace(ConstMsg, "C10", c10)
        ConstMsg = Replace(ConstMsg, "c1", c1)
        ConstMsg = Replace(ConstMsg, "C1", c1)
        ConstMsg = Replace(ConstMsg, "c2", c2)
        ConstMsg = Replace(ConstMsg, "C2", c2)
        ConstMsg = Replace(ConstMsg, "c3", c3)
        ConstMsg = Replace(ConstMsg, "C3", c3)
        ConstMsg = Replace(ConstMsg, "c4", c4)
        ConstMsg = Replace(ConstMsg, "C4", c4)
        ConstMsg = Replace(ConstMsg, "c5", c5)
        ConstMsg = Replace(ConstMsg, "C5", c5)
        ConstMsg = Replace(ConstMsg, "c6", c6)
        ConstMsg = Replace(ConstMsg, "C6", c6)
        ConstMsg = Replace(ConstMsg, "c7", c7)
        ConstMsg = Replace(ConstMsg, "C7", c7)
        ConstMsg = Replace(ConstMsg, "c8", c8)
        ConstMsg = Replace(ConstMsg, "C8", c8)
        ConstMsg = Replace(ConstMsg, "c9", c9)
        ConstMsg = Replace(ConstMsg, "C9", c9)
    End Sub
End Class
