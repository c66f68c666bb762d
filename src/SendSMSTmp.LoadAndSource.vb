Imports System.Data.Sql
Imports System.Data.SqlClient

Partial Public Class SendSMSTmp

    Dim resultTemp As Integer
    Dim message, DistinctMobile, DistinctC1, DistinctC2 As String
    Dim AutoSMS As Integer
    ''' <summary>
    ''' The Load handler declares its own local finalSQL, so the query it builds never reaches this
    ''' field.
    ''' </summary>
    Dim finalSQL As String
    ''' <summary>
    ''' Unchecks all five key options before calling Clear, so each source handler (template, Excel,
    ''' text) starts with no key chosen.
    ''' </summary>
    Private Sub ClearAll()
        optRNo.Checked = False : optENo.Checked = False : optMob.Checked = False
        optRNoS.Checked = False : optENoS.Checked = False
        Clear()
    End Sub
    ''' <summary>
    ''' Rebuilds the ten column combos from scratch, and also blanks their Text so no earlier
    ''' selection survives. Every combo gets "Student Name". optRNoS adds "Registration No", and
    ''' optENoS adds "Enrolment No" and "BatchCode". For example, with only optENoS checked each
    ''' combo lists three entries; if both options were checked it would list four.
    ''' </summary>
    Private Sub FillCombo()
        cmbC1.Items.Clear() : cmbC2.Items.Clear() : cmbC3.Items.Clear() : cmbC4.Items.Clear()
        cmbC5.Items.Clear() : cmbC6.Items.Clear() : cmbC7.Items.Clear() : cmbC8.Items.Clear()
        cmbC9.Items.Clear() : cmbC10.Items.Clear()
        cmbC1.Text = "" : cmbC2.Text = "" : cmbC3.Text = "" : cmbC4.Text = "" : cmbC5.Text = ""
        cmbC6.Text = "" : cmbC7.Text = "" : cmbC8.Text = "" : cmbC9.Text = "" : cmbC10.Text = ""
        cmbC1.Items.Add("Student Name") : cmbC2.Items.Add("Student Name") : cmbC3.Items.Add("Student Name") : cmbC4.Items.Add("Student Name")
        cmbC5.Items.Add("Student Name") : cmbC6.Items.Add("Student Name") : cmbC7.Items.Add("Student Name") : cmbC8.Items.Add("Student Name")
        cmbC9.Items.Add("Student Name") : cmbC10.Items.Add("Student Name")
        If optRNoS.Checked = True Then
            cmbC1.Items.Add("Registration No") : cmbC2.Items.Add("Registration No") : cmbC3.Items.Add("Registration No") : cmbC4.Items.Add("Registration No")
            cmbC5.Items.Add("Registration No") : cmbC6.Items.Add("Registration No") : cmbC7.Items.Add("Registration No") : cmbC8.Items.Add("Registration No")
            cmbC9.Items.Add("Registration No") : cmbC10.Items.Add("Registration No")
        End If
        If optENoS.Checked = True Then
            cmbC1.Items.Add("Enrolment No") : cmbC2.Items.Add("Enrolment No") : cmbC3.Items.Add("Enrolment No") : cmbC4.Items.Add("Enrolment No")
            cmbC5.Items.Add("Enrolment No") : cmbC6.Items.Add("Enrolment No") : cmbC7.Items.Add("Enrolment No") : cmbC8.Items.Add("Enrolment No")
            cmbC9.Items.Add("Enrolment No") : cmbC10.Items.Add("Enrolment No")
            cmbC1.Items.Add("BatchCode") : cmbC2.Items.Add("BatchCode") : cmbC3.Items.Add("BatchCode") : cmbC4.Items.Add("BatchCode")
            cmbC5.Items.Add("BatchCode") : cmbC6.Items.Add("BatchCode") : cmbC7.Items.Add("BatchCode") : cmbC8.Items.Add("BatchCode")
            cmbC9.Items.Add("BatchCode") : cmbC10.Items.Add("BatchCode")
        End If
    End Sub
    ''' <summary>
    ''' Switching to template mode hides the Excel and result group boxes, clears all key choices
    ''' and then loads the template names.
    ''' </summary>
    Private Sub optTemp_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optTemp.CheckedChanged
        GB3.Visible = False : GB7.Visible = False : GB8.Visible = False : GB9.Visible = False
        GB10.Visible = False : lblOR.Visible = False : lblTempMsg.Visible = False : lblTempMsg.Text = ""
        ClearAll()
        If optTemp.Checked = True Then
            cmbTemp.Items.Clear() : txtSearch.Text = "" : txtSearch.Visible = True
            sqlCon1 = New SqlConnection
            sqlCon1.ConnectionString = Conn1
            sqlCon1.Open()
            ' The adapter runs this text as its command; a batch made only of a procedure name
            ' executes that procedure.
            st = "sp_SR_GetSMSTemplates"
            ds = New DataSet
            da = New SqlDataAdapter(st, sqlCon1)
            da.Fill(ds, "TemplatesT")
            ' The connection is closed right after Fill; the DataSet keeps the rows, so the loop
            ' below reads them without a live connection.
            sqlCon1.Close()
            If ds.Tables(0).Rows.Count > 0 Then
                Dim i3 As Integer
                For i3 = 0 To ds.Tables(0).Rows.Count - 1
                    ' Only the first column of each returned row becomes a combo entry.
                    cmbTemp.Items.Add(ds.Tables(0).Rows(i3).Item(0))
                Next
                ' Template mode enables only the three recipient-key options; the two column-key
                ' options stay disabled and the other source group boxes are hidden.
                optRNo.Enabled = True : optENo.Enabled = True : optMob.Enabled = True
                optRNoS.Enabled = False : optENoS.Enabled = False
                lblTemp.Visible = True : cmbTemp.Visible = True : GB4.Visible = False : GB5.Visible = False : GB6.Visible = False
            Else
                ' Template mode is refused: unchecking the option runs this handler again, which
                ' disables the key options and hides the template list.
                MsgBox("Sorry, No template is available for visibility") : optTemp.Checked = False
            End If
        Else
            ' When the option is unchecked, every key option is disabled, so no key can be picked
            ' until a source is chosen again.
            GB3.Visible = False
            optRNo.Enabled = False : optENo.Enabled = False : optMob.Enabled = False
            optRNoS.Enabled = False : optENoS.Enabled = False : lblTemp.Visible = False : cmbTemp.Visible = False
        End If
    End Sub
    ''' <summary>
    ''' Excel mode shows GB3 but keeps GB4 hidden and the column-key options disabled, unlike text
    ''' mode.
    ''' </summary>
    Private Sub optExcel_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optExcel.CheckedChanged
        GB7.Visible = False : GB8.Visible = False : GB9.Visible = False : GB10.Visible = False : lblOR.Visible = False : lblTempMsg.Visible = False
        ClearAll() : GB4.Visible = False
        If optExcel.Checked = True Then
            optRNo.Enabled = True : optENo.Enabled = True : optMob.Enabled = True
            optRNoS.Enabled = False : optENoS.Enabled = False
            lblTemp.Visible = False : cmbTemp.Visible = False : GB3.Visible = True : GB5.Visible = False : GB6.Visible = False
        Else
            optRNo.Enabled = False : optENo.Enabled = False : optMob.Enabled = False
            optRNoS.Enabled = False : optENoS.Enabled = False : lblTemp.Visible = False : cmbTemp.Visible = False
        End If
    End Sub
    ''' <summary>
    ''' Of the three source handlers, only this one enables optRNoS and optENoS, whose state
    ''' FillCombo reads, and it also shows GB4.
    ''' </summary>
    Private Sub optText_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optText.CheckedChanged
        GB7.Visible = False : GB8.Visible = False : GB9.Visible = False : GB10.Visible = False : lblOR.Visible = False : lblTempMsg.Visible = False
        ClearAll() : txtMsg.Text = ""
        If optText.Checked = True Then
            optRNo.Enabled = True : optENo.Enabled = True : optMob.Enabled = True
            optRNoS.Enabled = True : optENoS.Enabled = True : lblTemp.Visible = False : cmbTemp.Visible = False : GB3.Visible = True : GB4.Visible = True : GB5.Visible = False : GB6.Visible = False
        Else
            optRNo.Enabled = False : optENo.Enabled = False : optMob.Enabled = False
            optRNoS.Enabled = False : optENoS.Enabled = False : lblTemp.Visible = False : cmbTemp.Visible = False
        End If
    End Sub
    ''' <summary>
    ''' Invisible1 and Visible1 always toggle the import label and its count together; Load starts
    ''' with both hidden.
    ''' </summary>
    Private Sub Invisible1()
        lblImport.Visible = False : lblImportCnt.Visible = False
    End Sub
    Private Sub Visible1()
        lblImport.Visible = True : lblImportCnt.Visible = True
    End Sub
    ''' <summary>
    ''' Load hides every panel and checks the user's SMS rights. It fills both centre combos from
    ''' the allowed centres and then shows the available credits. Either check can queue the form to
    ''' close.
    ''' </summary>
    Private Sub SendSMSTmp_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim centreList, centreCodes() As String
        Dim centreFilter As String = ""
        Dim finalSQL As String
        Dim dtr1 As SqlDataReader
        ' MachineType reflects the operating system's bitness, not that of the running process.
        If Environment.Is64BitOperatingSystem = True Then
            MachineType = "64"
        Else
            MachineType = "32"
        End If
        lblTemp.Visible = False : cmbTemp.Visible = False : txtSearch.Visible = False : txtSearch.Text = "Search For"
        GB3.Visible = False : GB4.Visible = False : GB5.Visible = False : GB6.Visible = False : GB7.Visible = False : GB8.Visible = False
        GB9.Visible = False : GB10.Visible = False : ProgressBar2.Visible = False : ProgressBar1.Visible = False : lblPercent.Visible = False : lblP.Visible = False
        cmdSubmitYrs.Enabled = False : cmdSubmit.Enabled = False : lblOR.Visible = False : lblTempMsg.Visible = False
        lblImportCnt.Visible = False : lblImport.Visible = False
        ' The first five characters of the login name are the userid here, so a name shorter than
        ' five characters makes Substring throw. The third column of the matching row holds the
        ' centre list.
        m1.tempsql("Select * from security where userid='" & Replace(Login.UsernameTextBox.Text.Substring(0, 5), "'", "''") & "' and rights='SMS'", "scentre")
        If dsMaster2.Tables("scentre").Rows.Count > 0 Then
            txtCC.Text = dsMaster2.Tables("scentre").Rows(0).Item(2)
            ' "*" selects every centre except the five codes excluded below. Otherwise the comma
            ' list becomes an OR chain; for example, "01,02" gives studycentrecode='01' OR
            ' studycentrecode='02'.
            If txtCC.Text <> "*" Then
                centreList = txtCC.Text
                centreCodes = centreList.Split(",")
                ' Split returns at least one element, so the first pass always starts the filter
                ' and each later pass appends with OR.
                For x = 0 To UBound(centreCodes)
                    If x = 0 Then
                        centreFilter = "studycentrecode='" & Replace(centreCodes(x), "'", "''") & "'"
                    Else
                        centreFilter = centreFilter & " OR studycentrecode='" & Replace(centreCodes(x), "'", "''") & "'"
                    End If
                Next
                finalSQL = "select studycentrecode+'-'+ShortName As CentCode from studycentres where (" & centreFilter & ")"
            Else
                finalSQL = "select studycentrecode+'-'+ShortName As CentCode from studycentres where (studycentrecode<>'00' and studycentrecode<>'06'and studycentrecode<>'08' and studycentrecode<>'09' and studycentrecode<>'99')"
            End If
            ' Centres come from the erp_db setting, a different connection string from Conn1,
            ' which the template list uses.
            myConnect = New SqlConnection(My.Settings.erp_db)
            com1 = New SqlCommand(finalSQL, myConnect)
            myConnect.Open()
            dtr1 = com1.ExecuteReader
            If dtr1.HasRows Then
                While dtr1.Read
                    ' Each "code-shortname" string goes into both cmbStCen and cmbSC, so the two
                    ' lists hold the same entries in query order.
                    cmbStCen.Items.Add(dtr1.Item(0).ToString.Trim)
                    cmbSC.Items.Add(dtr1.Item(0).ToString.Trim)
                End While
            End If
            myConnect.Close()
        Else
            ' BeginInvoke queues Close to run after Load returns, and Exit Sub skips the rest of
            ' the setup.
            MsgBox("Sorry, you are not having enough rights to send SMS.") : Me.BeginInvoke(New MethodInvoker(AddressOf Me.Close))
            Exit Sub
        End If
        ERPHOME.setobjects(sender, CP_Forecolor, "ControlPanel")
        ' Change_Resolution receives True only when the form width differs from 1024.
        If Me.Width <> 1024 Then
            Change_Resolution(Me, True)
        Else
            Change_Resolution(Me, False)
        End If
        Invisible1()
        '------- Bring the Available Credits-----------
        m1.tempsql("Select sum(credits) from smscredits where centrecode='" & Replace(DEFAULTRCCODE, "'", "''") & "'", "sma1")
        ' When no credit rows match, SUM yields NULL; Val of its text is then 0, so the check
        ' below treats it as no credits.
        tcr.Text = dsMaster2.Tables("sma1").Rows(0).Item(0).ToString
        tuser.Text = uname
        tcentre.Text = DEFAULTRCCODE
        ' Val reads the leading number, so "12.5" passes as 12.5. Logins starting with "14044"
        ' skip this check. There is no Exit Sub here, so the remaining lines still run before the
        ' queued close.
        If Val(Trim(tcr.Text)) <= 0 And Login.UsernameTextBox.Text.Substring(0, 5) <> "14044" Then
            MsgBox("Sorry! No credits available. Please contact Ixretor Team.") : Me.BeginInvoke(New MethodInvoker(AddressOf Me.Close))
        End If
        lblCnt.Text = "0"

        ' For that login prefix, the user box shows the prefix itself in place of uname.
        If Login.UsernameTextBox.Text.Substring(0, 5) = "14044" Then
            tuser.Text = "14044"
        End If
    End Sub
End Class
