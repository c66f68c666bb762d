Imports QuaraVik

''' <summary>Utility > Send SMS > Centres (SendSMSTmp), opened behind the licence check as Login.logins leaves it.</summary>
Public Class SendSmsTests
    ' Five characters: the form reads the rights of the login's first five.
    Private ReadOnly user As String = "s" & Guid.NewGuid().ToString("N").Substring(0, 4)
    ''' <summary>
    ''' A fresh six-character centre code for every test, since xUnit builds a new instance per
    ''' test, so the credit rows a test adds and later sums belong to that test alone.
    ''' </summary>
    Private ReadOnly centre As String = "K" & Guid.NewGuid().ToString("N").Substring(0, 5)
    ''' <summary>
    ''' The placeholders v1, v2 and v3 take the first three variable columns of a sheet row, as the
    ''' queued texts in the send test show.
    ''' </summary>
    Private Const Fee As String = "Dear v1, fee Rs.v2 is due for v3."

    ''' <summary>The SMS right for the given centres, and the centre's credits (none for 0).</summary>
    Private Sub Given(ByVal centres As String, ByVal credits As Integer)
        ' Passing Nothing adds no rights row, so the form refuses to open; the other tests pass
        ' "*" as the centre list.
        If centres IsNot Nothing Then Db.Exec("insert into security values (@p0, 'SMS', @p1)", user, centres)
        ' Zero adds no credit row at all, which the no-credits case needs. A negative value is a
        ' debit: 100 and then -30 leave 70.
        If credits <> 0 Then Db.Exec("insert into smscredits values (@p0, @p1, now(), 'admin', 'opening')", centre, credits)
    End Sub

    ''' <summary>A visible template; its name as the list shows it.</summary>
    Private Function Template(ByVal name As String, ByVal text As String) As String
        ' The name gets the user appended so that templates from other tests never match a search.
        ' The returned text is the list entry: with user "sab12" and id 7 it is "Feesab12_7".
        ' Split("_"c)(1) later recovers the id, which works because neither the names nor the hex
        ' user contain an underscore.
        Return name & user & "_" & Db.Scalar("insert into templatest (tempname, tempmsg, smstype) values (@p0, @p1, 'GENT') returning templateid", name & user, text).ToString()
    End Function

    Private Function Open() As SendSMSTmp
        ' The globals must be set before Show, because the load fills tuser and tcentre from them
        ' (the first test checks this).
        uname = user : DEFAULTRCCODE = centre
        CN5 = QuaraVik.My.MySettings.Default.erp_azure : CN3 = CN5
        QuaraVik.My.MyProject.Forms.Login.UsernameTextBox.Text = user
        Dim f = QuaraVik.My.MyProject.Forms.SendSMSTmp
        ' Show runs the load, and Pump lets queued window messages finish before the caller
        ' asserts. Once the form has been closed, the default instance is a new form, which is
        ' what the reopen in the template test relies on.
        f.Show()
        QuaraVik.Tests.UI.Pump()
        Return f
    End Function

    ''' <summary>Opens the form, picks the template and imports the sheet as the given list kind.</summary>
    Private Function Imported(ByVal template As String, ByVal kind As String, ByVal file As String, Optional ByVal f As SendSMSTmp = Nothing) As SendSMSTmp
        ' When a form is passed in, the template picked earlier is kept, and only the list kind
        ' and the sheet change.
        If f Is Nothing Then
            f = Open()
            f.optTemp.Checked = True
            f.cmbTemp.SelectedItem = template
        End If
        ' kind is the name of a radio button inside GB3, such as optRNo, optENo or optMob; GB3
        ' only becomes visible once a template is chosen.
        CType(f.GB3.Controls(kind), RadioButton).Checked = True
        f.txtFileName.Text = QuaraVik.Tests.UI.DataFile(file)
        f.cmdImport.PerformClick()
        Return f
    End Function

    Private Shared Function Items(ByVal f As SendSMSTmp) As String()
        Return f.cmbTemp.Items.Cast(Of Object).Select(Function(i) i.ToString()).ToArray()
    End Function

    <Fact>
    Public Sub LoadShowsTheUsersCentresAndCredits()
        ' The third centre, c2 & "X", is absent from the user's list, so the centre combo must
        ' leave it out; each item shows as code-region.
        Dim c1 = "Q" & Guid.NewGuid().ToString("N").Substring(0, 4), c2 = "Q" & Guid.NewGuid().ToString("N").Substring(0, 4)
        Db.Exec("insert into studycentres values (@p0, 'North Centre', 'North'), (@p1, 'South Centre', 'South'), (@p2, 'Other', 'Other')", c1, c2, c2 & "X")
        Given(c1 & "," & c2, 100)
        ' No rights row is added here, only a debit, so the balance shown is 100 - 30 = 70.
        Given(Nothing, -30)
        Dim ui = QuaraVik.Tests.UI.Run(Sub(u)
                                           Dim f = Open()
                                           Assert.True(f.Visible)
                                           Assert.Equal({"70", user, centre, c1 & "," & c2}, {f.tcr.Text, f.tuser.Text, f.tcentre.Text, f.txtCC.Text})
                                           ' Both sides are sorted, so the order in which the
                                           ' combo lists the centres does not matter.
                                           Assert.Equal({c1 & "-North", c2 & "-South"}.OrderBy(Function(s) s), f.cmbStCen.Items.Cast(Of Object).Select(Function(i) i.ToString()).OrderBy(Function(s) s))
                                       End Sub)
        Assert.Empty(ui.Messages)
    End Sub

    <Fact>
    Public Sub LoadStopsWithoutTheSmsRightOrCredits()
        ' Each case is (centre list, credits, expected message). The first case lacks both the
        ' right and any credits, yet only the rights message appears, so the rights check comes
        ' before the credit check.
        For Each c In {(Nothing, 0, "Sorry, you are not having enough rights to send SMS."), ("*", 0, "Sorry! No credits available. Please contact Ixretor Team.")}
            Given(c.Item1, c.Item2)
            ' A refused load disposes the form, and exactly one message is expected per run.
            Dim ui = QuaraVik.Tests.UI.Run(Sub(u) Assert.True(Open().IsDisposed))
            Assert.Equal({c.Item3}, ui.Messages)
        Next
    End Sub

    <Fact>
    Public Sub TemplatesAreListedSearchedAndShown()
        Given("*", 100)
        Dim t1 = Template("Fee", Fee), t2 = Template("Exam", "Exam on v1")
        Dim ui = QuaraVik.Tests.UI.Run(Sub(u)
                                           Dim f = Open()
                                           f.optTemp.Checked = True
                                           Assert.Contains(t1, Items(f))
                                           Assert.Contains(t2, Items(f))
                                           ' The search is uppercase while the stored name starts
                                           ' "Fee", so the match must ignore case.
                                           f.txtSearch.Text = "FEE" & user
                                           ' OnLostFocus is protected and is invoked through
                                           ' reflection; this raises LostFocus, which runs the
                                           ' search, without any real focus change.
                                           GetType(Control).GetMethod("OnLostFocus", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f.txtSearch, {EventArgs.Empty})
                                           Assert.Equal({t1}, Items(f))
                                           Assert.False(f.GB3.Visible)
                                           ' Picking the template shows GB3 and the message label,
                                           ' and it also raises the "Template Message" prompt that
                                           ' comes first in the expected messages.
                                           f.cmbTemp.SelectedIndex = 0
                                           Assert.True(f.GB3.Visible)
                                           Assert.Equal("Template Message: " & Fee & vbCrLf & "SMS Type:GENT" & vbCrLf & "Note: Your complete message should not contain more than 160 Characters.", f.lblTempMsg.Text)
                                           ' A search that finds nothing is reported on the open screen; with no visible template the option is refused.
                                           f.txtSearch.Text = "none" & user
                                           GetType(Control).GetMethod("OnLostFocus", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f.txtSearch, {EventArgs.Empty})
                                           Assert.Empty(Items(f))
                                           f.Close()
                                           ' This update hides every template in the table, so the
                                           ' reopened form finds none to list.
                                           Db.Exec("update templatest set visibility = false")
                                           f = Open()
                                           f.optTemp.Checked = True
                                           ' Or evaluates both sides, so the option must be
                                           ' unchecked and the form must still be open.
                                           Assert.False(f.optTemp.Checked Or f.IsDisposed)
                                       End Sub)
        Assert.Equal({"Template Message: " & Fee, "Sorry, No template is available for visibility", "Sorry, No template is available for visibility"}, ui.Messages)
    End Sub

    <Fact>
    Public Sub ImportPutsTheSheetRowsInTemplateSmsAndTheLinkOpensTheSample()
        Given("*", 100)
        Dim t = Template("Fee", Fee)
        Dim opened As String() = Nothing
        Dim ui = QuaraVik.Tests.UI.Run(Sub(u)
                                           ' An empty sheet shows GB5 with the sheet rules and
                                           ' reports that no record was found.
                                           Dim f = Imported(t, "optRNo", "Empty.xlsx")
                                           Assert.True(f.GB5.Visible)
                                           Assert.Equal("Your Excel Sheet Name Should be Sheet1. RegistrationNo Column  should not be empty.", f.lblSheet.Text)
                                           ' An empty file name gives the select-a-file message
                                           ' and no import.
                                           f.txtFileName.Text = ""
                                           f.cmdImport.PerformClick()
                                           ' The same form and template are reused; only the sheet
                                           ' changes.
                                           Imported(t, "optRNo", "RNo.xlsx", f)
                                           ' The count is 2, one for each row of the sheet, and
                                           ' the send options appear afterwards.
                                           Assert.Equal("2", f.lblImportCnt.Text)
                                           Assert.True(f.lblImportCnt.Visible And f.GB6.Visible And f.chkCM.Enabled)
                                           opened = Browsed("https://www.institute.example/SMS_TEMPLATES/RNo.xls", f.LinkLabel1)
                                       End Sub)
        Assert.Equal({"Template Message: " & Fee, "Sorry, No record is found in your Excel sheet.", "Please select an Excel File to be imported."}, ui.Messages)
        ' The columns are joined with "|". For the first row that gives
        ' regno|eno|mobile|v1|v2|v3|v10|message|templateid, and a registration-number sheet leaves
        ' eno, mobile, v10 and message empty at import time.
        Dim rows = Db.Rows("select regno + '|' + eno + '|' + mobile + '|' + variable1 + '|' + variable2 + '|' + variable3 + '|' + variable10 + '|' + message + '|' + templateid, senton from templatesms where logby = @p0 order by regno", user)
        Assert.Equal({"QR1001|||Asha|5000|Term 1|||" & t.Split("_"c)(1), "QR1002|||Ravi|7500|Term 2|||" & t.Split("_"c)(1)}, rows.Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString()).ToArray())
        ' Every imported row keeps the senton value that marks it as not yet sent, the same value
        ' the pending-row queries below look for.
        Assert.All(rows.Rows.Cast(Of DataRow), Sub(r) Assert.Equal(New Date(1900, 1, 1), r(1)))
        Assert.Equal({"https://www.institute.example/SMS_TEMPLATES/RNo.xls"}, opened)
    End Sub

    ''' <summary>Clicks the link with a recorder of the address on PATH (Mono opens an address by running
    ''' it as a program found on PATH); the addresses opened.</summary>
    Friend Shared Function Browsed(ByVal address As String, ByVal link As LinkLabel) As String()
        ' A new folder per call, so recordings from different clicks cannot mix.
        Dim bin = IO.Path.Combine(IO.Path.GetTempPath(), "qv-browser-" & Guid.NewGuid().ToString("N"))
        ' The address contains slashes, so appending it to the folder gives nested directories
        ' that follow its segments; these are created before the script is written at the full
        ' path.
        IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(bin & "/" & address))
        ' The script appends $0, the path it was started as, to the "opened" file in the folder.
        IO.File.WriteAllText(bin & "/" & address, "#!/bin/sh" & vbLf & "echo ""$0"" >> """ & bin & "/opened""" & vbLf)
        ' WaitForExit makes sure the script is executable before the click can run it.
        Diagnostics.Process.Start("chmod", "+x """ & bin & "/" & address & """").WaitForExit()
        Dim path = Environment.GetEnvironmentVariable("PATH")
        Environment.SetEnvironmentVariable("PATH", bin & ":" & path)
        ' Finally restores PATH even if the click throws, so later tests see the original PATH.
        Try
            ' OnLinkClicked is protected; invoking it with the first link acts as a click by the
            ' user.
            GetType(LinkLabel).GetMethod("OnLinkClicked", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).
                Invoke(link, {New LinkLabelLinkClickedEventArgs(link.Links(0))})
        Finally
            Environment.SetEnvironmentVariable("PATH", path)
        End Try
        For i = 1 To 20
            ' The script runs in its own process, so this polls up to 20 times at 100 ms, about
            ' two seconds. Cutting bin plus one slash from each recorded $0 leaves the address as
            ' it was opened.
            If IO.File.Exists(bin & "/opened") Then Return IO.File.ReadAllLines(bin & "/opened").Select(Function(l) l.Substring(bin.Length + 1)).ToArray()
            Threading.Thread.Sleep(100)
        Next
        ' If nothing was recorded in time, the result is empty and the caller's assertion fails.
        Return {}
    End Function

    ''' <summary>Registrations QR1001/QR1002 and enrolments QE2001/QE2002 (the sheets' numbers) of students with mobile numbers.</summary>
    Private Sub Students()
        Dim s = "S" & user
        ' The sheets carry these fixed numbers, so rows left by earlier runs are deleted first to
        ' keep each number pointing at this test's students.
        Db.Exec({"delete from registration where regno in ('QR1001', 'QR1002')", "delete from enrollments where enrollmentno in ('QE2001', 'QE2002')"})
        Db.Exec("insert into registration (regno, sid) values ('QR1001', @p0), ('QR1002', @p1)", s & "1", s & "2")
        ' Enrolments QE2001 and QE2002 belong to the third and fourth student ids.
        Db.Exec("insert into enrollments values ('QE2001', 'QR2001', @p0), ('QE2002', 'QR2002', @p1)", s & "3", s & "4")
        ' The three numbers of each student are candidate, father and mother, in the order chkCM,
        ' chkFM and chkMM select them. The second student's father number has nine digits and the
        ' mother's is NULL.
        Db.Exec("insert into communication values (@p0, 'Asha', '9000000101', '9000000201', '9000000301'), (@p1, 'Ravi', '9000000102', '900000020', NULL)," &
                "(@p2, 'Meena', '9000000103', '9000000203', '9000000303'), (@p3, 'Kiran', '9000000104', '9000000204', '9000000304')", s & "1", s & "2", s & "3", s & "4")
    End Sub

    Private Function Queued(ByVal template As String) As String()
        ' The template id is taken from the list text, and each queued row comes back as "mobile
        ' message type", sorted by mobile.
        Return Db.Rows("select mobileno + ' ' + smsmsg + ' ' + msgtype from sendsms where templateid = @p0 order by mobileno", template.Split("_"c)(1)).
            Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString()).ToArray()
    End Function

    <Fact>
    Public Sub SendQueuesOneMessagePerMobileAndTakesACreditEach()
        Given("*", 100)
        Students()
        Dim t = Template("Fee", Fee)
        Dim credits As String = Nothing
        Dim ui = QuaraVik.Tests.UI.Run(Sub(u)
                                           ' This answers Yes to the confirmation, whose prompt
                                           ' starts with "Your Message:" and shows the first row's
                                           ' filled text.
                                           u.Answers("Your Message:") = "Yes"
                                           Dim f = Imported(t, "optRNo", "RNo.xlsx")
                                           f.chkCM.Checked = True : f.chkFM.Checked = True
                                           ' The first send queues the two candidate numbers plus
                                           ' the first student's father number, so it reports 3.
                                           f.cmdSendSMS.PerformClick()
                                           ' The enrolment sheet is imported into the same form
                                           ' and sent with chkMM checked; this second send reports
                                           ' two messages, one to each mother number.
                                           Imported(t, "optENo", "ENo.xls", f)
                                           f.chkMM.Checked = True
                                           f.cmdSendSMS.PerformClick()
                                           credits = f.tcr.Text
                                       End Sub)
        Dim confirm = vbCrLf & "If this SMS Content is correct then click 'Yes' Button else 'No' Button"
        Assert.Equal({"Template Message: " & Fee, "Your Message: Dear Asha, fee Rs.5000 is due for Term 1." & confirm, "3 message(s) has been sent.",
                      "Your Message: Dear Meena, fee Rs.6000 is due for Term 1." & confirm, "2 message(s) has been sent."}, ui.Messages)
        ' Ravi's father's number has 9 digits and is left out.
        Assert.Equal({"9000000101 Dear Asha, fee Rs.5000 is due for Term 1. GENT", "9000000102 Dear Ravi, fee Rs.7500 is due for Term 2. GENT",
                      "9000000201 Dear Asha, fee Rs.5000 is due for Term 1. GENT",
                      "9000000303 Dear Meena, fee Rs.6000 is due for Term 1. GENT", "9000000304 Dear Kiran, fee Rs.6500 is due for Term 2. GENT"}, Queued(t))
        ' Five messages were queued, one credit each: 100 - 5 = 95.
        Assert.Equal("95", credits)
        ' Each queued message writes a -1 credit row, booked by the user, with the mobile number
        ' as its remark.
        Assert.Equal({"9000000101", "9000000102", "9000000201", "9000000303", "9000000304"},
                     Db.Rows("select remark from smscredits where centrecode = @p0 and credits = -1 and creditby = @p1 order by remark", centre, user).Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString()).ToArray())
        ' Both imports left 4 rows in total, and all 4 got a send time within the last hour, so
        ' none kept the unsent marker.
        Assert.Equal(New Object() {4L, 4L}, Db.Rows("select count(*), count(*) filter (where senton > localtimestamp - interval '1 hour') from templatesms where logby = @p0", user).Rows(0).ItemArray)
    End Sub

    <Fact>
    Public Sub AnEnrolmentWithoutItsRowGoesToNoOtherStudent()
        Given("*", 100)
        Students()
        ' Without QE2002's enrolment row, that sheet row must not be sent to another student's
        ' numbers.
        Db.Exec("delete from enrollments where enrollmentno = 'QE2002'")
        Dim t = Template("Fee", Fee)
        QuaraVik.Tests.UI.Run(Sub(u)
                                  u.Answers("Your Message:") = "Yes"
                                  Dim f = Imported(t, "optENo", "ENo.xls")
                                  f.chkCM.Checked = True
                                  f.cmdSendSMS.PerformClick()
                              End Sub)
        Assert.Equal({"9000000103 Dear Meena, fee Rs.6000 is due for Term 1. GENT"}, Queued(t))
    End Sub

    <Fact>
    Public Sub ARowThatFailsMidRunStaysPending()
        Given("*", 100)
        Students()
        ' A NULL student id makes the second row fail after the first has already been queued.
        Db.Exec("update enrollments set sid = NULL where enrollmentno = 'QE2002'")
        Dim t = Template("Fee", Fee)
        Dim ui = QuaraVik.Tests.UI.Run(Sub(u)
                                           u.Answers("Your Message:") = "Yes"
                                           Dim f = Imported(t, "optENo", "ENo.xls")
                                           f.chkCM.Checked = True
                                           f.cmdSendSMS.PerformClick()
                                       End Sub)
        ' The failure ends the run with an "Exception:" message, but the first row's message stays
        ' queued.
        Assert.StartsWith("Exception: ", ui.Messages.Last())
        Assert.Equal({"9000000103 Dear Meena, fee Rs.6000 is due for Term 1. GENT"}, Queued(t))
        ' Only the failed row keeps the unsent marker, so it remains pending.
        Assert.Equal({"QE2002"}, Db.Rows("select eno from templatesms where logby = @p0 and senton = '1900-01-01'", user).Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString()).ToArray())
    End Sub

    <Fact>
    Public Sub NoAtTheConfirmationDeletesThePendingRowsAndQueuesNothing()
        Given("*", 100)
        Students()
        Dim t = Template("Fee", Fee)
        Dim ui = QuaraVik.Tests.UI.Run(Sub(u)
                                           Dim f = Imported(t, "optRNo", "RNo.xlsx")
                                           u.Answers("Your Message:") = "Yes"
                                           ' With no number type checked, the send is refused, and
                                           ' the two imported rows stay pending, as the next
                                           ' assert shows.
                                           f.cmdSendSMS.PerformClick()
                                           Assert.Equal(2L, Db.Scalar("select count(*) from templatesms where logby = @p0 and senton = '1900-01-01'", user))
                                           u.Answers("Your Message:") = "No"
                                           f.chkCM.Checked = True
                                           ' Answering No deletes the pending rows and hides GB6.
                                           f.cmdSendSMS.PerformClick()
                                           Assert.False(f.GB6.Visible)
                                       End Sub)
        ' The prompt texts are filtered out, leaving only the refusal and the correction notice.
        Assert.Equal({"Please select atleast one option(Candidate/Father/Mother Mobile)", "Please correct your sms content in the excel file / Template and again import"},
                     ui.Messages.Where(Function(m) Not m.StartsWith("Template Message") And Not m.StartsWith("Your Message")).ToArray())
        Assert.Empty(Queued(t))
        Assert.Equal(0L, Db.Scalar("select count(*) from templatesms where logby = @p0", user))
        ' Nothing was sent, so the single opening credit of 100 is untouched.
        Assert.Equal(100L, Db.Scalar("select sum(credits) from smscredits where centrecode = @p0", centre))
    End Sub

    <Fact>
    Public Sub VariablesAreFilledFromTheRow()
        Given("*", 100)
        ' v10 goes before v1; an empty v10 is dropped, another empty variable stays as written; V1 is filled too.
        ' The blank row between the sheet's two rows is left out.
        Dim t = Template("Var", "Dear V1, Rs.v2 for v3 (ref v10, v4)")
        QuaraVik.Tests.UI.Run(Sub(u)
                                  u.Answers("Your Message:") = "Yes"
                                  ' This sheet gives the mobile numbers directly, so no student
                                  ' rows are needed.
                                  Imported(t, "optMob", "Mob.xlsx").cmdSendSMS.PerformClick()
                              End Sub)
        ' Each ordering matters because the text v10 begins with v1. The first row's empty v10
        ' leaves "(ref , v4)", and the second row fills it with X9.
        Assert.Equal({"9876500001 Dear Asha, Rs.5000 for Term 1 (ref , v4) GENT", "9876500002 Dear Ravi, Rs.7500 for Term 2 (ref X9, v4) GENT"}, Queued(t))
    End Sub
End Class
