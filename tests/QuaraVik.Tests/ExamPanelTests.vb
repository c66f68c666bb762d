Imports System.IO
Imports System.Reflection
Imports QuaraVik

''' <summary>
''' The Admission Tests panel, opened from the Control Panel. Data/results.xlsx holds three
''' candidates of 05 Mar 2024 (2024000003 without a name) in Sheet1 and a summary sheet named
''' after that date; Data/wrongheader.xls has "fullname" as its second column.
''' </summary>
Public Class ExamPanelTests
    ''' <summary>
    ''' Written the way ctest shows dates, "dd MMM yyyy", and matching the summary sheet's name in
    ''' the results workbook.
    ''' </summary>
    Private Const TestDay As String = "05 Mar 2024"

    ''' <summary>Control Panel > Admission Tests for a user with the ATP right.</summary>
    Private Shared Function OpenExamPanel() As exampanel
        Dim user = "ep" & Guid.NewGuid().ToString("N").Substring(0, 6)
        ' The same sign-in as the Control Panel tests, with only the ATP right that Admission
        ' Tests needs.
        Db.Exec("insert into security (userid, rights) values (@p0, 'ATP')", user)
        uname = user : user_level = "L3" : applicablecentres = "*"
        Dim forms = QuaraVik.My.MyProject.Forms
        forms.ControlPanel.Show()
        forms.ControlPanel.AdmissionTestsToolStripMenuItem.PerformClick()
        QuaraVik.Tests.UI.Pump()
        ' Returns the default exampanel instance even if its Load hid it, so callers can test
        ' Visible.
        Return forms.exampanel
    End Function

    ''' <summary>
    ''' Each row's cell in column c as a string. Convert.ToString turns Nothing into "", which is
    ''' what the grid's trailing empty row gives.
    ''' </summary>
    Private Shared Function Column(ByVal grid As DataGridView, ByVal c As Integer) As String()
        Return grid.Rows.Cast(Of DataGridViewRow).Select(Function(r) Convert.ToString(r.Cells(c).Value)).ToArray()
    End Function

    ''' <summary>
    ''' The yyyy-MM-dd form used for dates in the SQL values.
    ''' </summary>
    Private Shared Function Day(ByVal d As Date) As String
        Return d.ToString("yyyy-MM-dd")
    End Function

    <Fact>
    Public Sub LoadListsTheRecentTestDatesAndChecksTheCentralLink()
        Db.Exec("delete from schedules")
        ' Four schedules: 10, 3 and 60 days ago, and 5 days ahead.
        Db.Exec("insert into schedules values (@p0), (@p1), (@p2), (@p3)", Day(Today.AddDays(-10)), Day(Today.AddDays(-3)), Day(Today.AddDays(-60)), Day(Today.AddDays(5)))
        Dim ui = QuaraVik.Tests.UI.Run(Sub(u)
                                           Dim panel = OpenExamPanel()
                                           Assert.True(panel.Visible)
                                           ' Only the two recent past dates are listed, newest
                                           ' first. The 60-day-old and future dates are left out.
                                           Assert.Equal({Today.AddDays(-3).ToString("dd MMM yyyy"), Today.AddDays(-10).ToString("dd MMM yyyy")},
                                                        panel.ctest.Items.Cast(Of Object).Select(Function(i) i.ToString()).ToArray())
                                       End Sub)
        Assert.Empty(ui.Messages)
        ' Removing the linked-server row makes the panel's Load fail. Finally puts the row back
        ' even if the assertion throws, so later tests still find the link.
        Db.Exec("delete from master.sysservers where srvname = 'centraldb.example'")
        Try
            ui = QuaraVik.Tests.UI.Run(Sub(u) Assert.False(OpenExamPanel().Visible))
        Finally
            Db.Exec("insert into master.sysservers values (1, 'centraldb.example')")
        End Try
        Assert.Equal({"Central Server Link not found."}, ui.Messages)
    End Sub

    <Fact>
    Public Sub UploadMovesTheValidCandidatesThroughTheSevenSteps()
        Dim ui = QuaraVik.Tests.UI.Run(Sub(u)
                                           Dim panel = OpenExamPanel()
                                           u.Dialogs("Open") = QuaraVik.Tests.UI.ChooseFile(QuaraVik.Tests.UI.DataFile("results.xlsx"))
                                           panel.ctest.Text = TestDay
                                           ' Button4 uploads the chosen workbook. The grid's first
                                           ' row reports two candidates, because the one without a
                                           ' name is rejected.
                                           panel.Button4.PerformClick()
                                           Assert.Equal({"Total Candidates uploaded now", "2"}, {panel.DataGridView1(0, 0).Value, panel.DataGridView1(1, 0).Value})
                                           ' Button5 becomes visible after an upload that rejected
                                           ' rows.
                                           Assert.True(panel.Button5.Visible)
                                       End Sub)
        Assert.Empty(ui.Messages)
        Assert.Equal("2024000003 Name missing", Db.Scalar("select regno + ' ' + reason from errinvalid"))
        ' One row of six sub-query counts across the tables the upload fills.
        Dim counts = Db.Rows("select (select count(*) from solrenor_azure.testtest), " &
                             "(select string_agg(regno + ':' + scores, ',' order by regno) from testscores where testdate = '2024-03-05'), " &
                             "(select count(*) from testselections1 where admtestdate = '2024-03-05'), (select count(*) from testscholarships1 where admtestdate = '2024-03-05'), " &
                             "(select count(*) from testheadersandfooters where testdate = '2024-03-05'), (select count(*) from testresultlogincontrol where testdate = '2024-03-05')").Rows(0)
        ' Scores are comma-joined in regno order. There are two selections, but only one
        ' scholarship row.
        Assert.Equal({"2", "2024000001:78,64,71,2024000002:55,48,60", "2", "1", "2", "2"}, counts.ItemArray.Select(Function(v) v.ToString()).ToArray())
    End Sub

    <Fact>
    Public Sub UploadToTheSecondServerRefreshesTheDatesResults()
        ' Removing the day's scores first means the count afterwards comes only from this Button8
        ' upload.
        Db.Exec("delete from testscores where testdate = '2024-03-05'")
        Dim ui = QuaraVik.Tests.UI.Run(Sub(u)
                                           Dim panel = OpenExamPanel()
                                           u.Dialogs("Open") = QuaraVik.Tests.UI.ChooseFile(QuaraVik.Tests.UI.DataFile("results.xlsx"))
                                           panel.ctest.Text = "not a date"
                                           ' With an unparsable date, Button8 gives the prompt and
                                           ' uploads nothing; with the test day it moves the data.
                                           panel.Button8.PerformClick()
                                           panel.ctest.Text = TestDay
                                           panel.Button8.PerformClick()
                                       End Sub)
        Assert.Equal({"Please select the Test Date to publish.", "Completed Moving the Data to solrenor_azure."}, ui.Messages)
        Assert.Equal(2, Db.Scalar("select count(*)::int from testscores where testdate = '2024-03-05'"))
    End Sub

    <Fact>
    Public Sub AWorkbookWithAnotherHeaderIsListedAgainstTheRequiredOne()
        Dim ui = QuaraVik.Tests.UI.Run(Sub(u)
                                           Dim panel = OpenExamPanel()
                                           panel.ctest.Text = TestDay
                                           ' Picks a workbook, clears the status label and presses
                                           ' the given upload button. It then expects the
                                           ' header-order message and a grid showing the required
                                           ' header in column 0 and the found header in column 1.
                                           Dim check = Sub(file As String, upload As Button, required As String, present As String)
                                                           u.Dialogs("Open") = QuaraVik.Tests.UI.ChooseFile(QuaraVik.Tests.UI.DataFile(file))
                                                           panel.lblstatus.Text = ""
                                                           upload.PerformClick()
                                                           Assert.Equal("The Column name in Excel Sheet is not in the required order.", panel.lblstatus.Text)
                                                           Assert.Equal({required, ""}, Column(panel.DataGridView1, 0))
                                                           Assert.Equal({present, ""}, Column(panel.DataGridView1, 1))
                                                       End Sub
                                           ' The workbook has "fullname" where "name" is required.
                                           check("wrongheader.xls", panel.Button4, "name", "fullname")
                                           ' Wide.XLSX: the 45 required columns and one more, under an upper-case extension.
                                           check("Wide.XLSX", panel.Button4, "", "extra")
                                           ' Button8 applies the same header check as Button4.
                                           check("Wide.XLSX", panel.Button8, "", "extra")
                                       End Sub)
        Assert.Empty(ui.Messages)
    End Sub

    <Fact>
    Public Sub AWorkbookOpenElsewhereIsReported()
        Dim file = QuaraVik.Tests.UI.DataFile("wrongheader.xls")
        Dim ui = QuaraVik.Tests.UI.Run(Sub(u)
                                           Dim panel = OpenExamPanel()
                                           panel.ctest.Text = TestDay
                                           u.Dialogs("Open") = QuaraVik.Tests.UI.ChooseFile(file)
                                           ' FileShare.None holds an exclusive lock for the whole
                                           ' Using block, so all three buttons fail to read the
                                           ' workbook.
                                           Using IO.File.Open(file, FileMode.Open, FileAccess.ReadWrite, FileShare.None)
                                               panel.Button4.PerformClick()
                                               panel.Button8.PerformClick()
                                               panel.Button3.PerformClick()
                                           End Using
                                       End Sub)
        ' Button4 and Button8 report the same text with its leading space; Button3 reports that it
        ' cannot open the sheet.
        Assert.Equal({" Sheet Name should be Sheet1 or Excel file is opened.", " Sheet Name should be Sheet1 or Excel file is opened.", " Can not open the sheet."}, ui.Messages)
    End Sub

    <Fact>
    Public Sub CountsShowTheFiveTotalsOfTheTestDate()
        ' A random day within about eight years of the base date, plus a unique regno, keeps these
        ' rows apart from other tests' data.
        Dim d = New Date(1990, 1, 1).AddDays(New Random().Next(3000)), r = "C" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Db.Exec("delete from solrenor_azure.testtest")
        ' @p0 is the regno, @p1 the day, and @p2 a second regno used only for the second score
        ' row.
        Db.Exec({"delete from testheadersandfooters where testdate = @p1", "delete from testscores where testdate = @p1", "delete from testselections1 where admtestdate = @p1",
                 "insert into solrenor_azure.testtest (regno, testdate) values (@p0, @p1)", "insert into testheadersandfooters (regno, testdate) values (@p0, @p1)",
                 "insert into testscores (regno, testdate) values (@p0, @p1), (@p2, @p1)", "insert into testselections1 (regno, admtestdate) values (@p0, @p1)"}, r, Day(d), r & "x")
        QuaraVik.Tests.UI.Run(Sub(u)
                                  Dim panel = OpenExamPanel()
                                  panel.ctest.Text = "not a date"
                                  ' An unparsable date leaves the grid with no rows.
                                  panel.Button2.PerformClick()
                                  Assert.Equal(0, panel.DataGridView1.RowCount)
                                  panel.ctest.Text = d.ToString("dd MMM yyyy")
                                  panel.Button2.PerformClick()
                                  Assert.Equal({"Total Candidates", "Headers and Footers", "Scores", "Programs Offered", "Scholarships Offered"}, Column(panel.DataGridView1, 0))
                                  ' Scholarships are 0 because no scholarship row was inserted for
                                  ' the day.
                                  Assert.Equal({"1", "1", "2", "1", "0"}, Column(panel.DataGridView1, 1))
                              End Sub)
    End Sub

    <Fact>
    Public Sub SearchFindsTheRowsOfTheDatesSheet()
        Dim ui = QuaraVik.Tests.UI.Run(Sub(u)
                                           Dim panel = OpenExamPanel()
                                           ' strFilename is a private field. It is set through
                                           ' reflection so Button3 searches results.xlsx without
                                           ' the Open dialog.
                                           GetType(exampanel).GetField("strFilename", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(panel, QuaraVik.Tests.UI.DataFile("results.xlsx"))
                                           panel.ctest.Text = TestDay
                                           ' With empty search text all three rows of the day's
                                           ' sheet are shown.
                                           panel.Button3.PerformClick()
                                           Assert.Equal("Displaying 3 records.", panel.Label3.Text)
                                           ' With the current cell in column 1, the search returns
                                           ' the one row whose first column is the second
                                           ' candidate.
                                           panel.DataGridView1.CurrentCell = panel.DataGridView1(1, 0)
                                           panel.searchtext.Text = "ravi"
                                           panel.Button3.PerformClick()
                                           Assert.Equal("Displaying 1 records.", panel.Label3.Text)
                                           Assert.Equal({"2024000002"}, Column(panel.DataGridView1, 0))
                                           panel.searchtext.Text = ""
                                           ' A date with no matching sheet in the workbook gives
                                           ' the open-sheet message, the run's only message.
                                           panel.ctest.Text = "01 Jan 2024"
                                           panel.Button3.PerformClick()
                                       End Sub)
        Assert.Equal({" Can not open the sheet."}, ui.Messages)
    End Sub

    <Fact>
    Public Sub ErrorViewerCyclesThroughTheFourErrorTables()
        ' Only errinvalid and errscores get a row; the offers and schols tables stay empty.
        Db.Exec({"truncate errinvalid, errscores, erroffers, errschols", "insert into errinvalid values ('R9', 'Name missing')", "insert into errscores values ('R8', 'Scores missing')"})
        QuaraVik.Tests.UI.Run(Sub(u)
                                  Dim panel = OpenExamPanel()
                                  panel.Button5.Visible = True ' as an upload that rejected rows leaves it
                                  Dim shown As New List(Of String)
                                  For i = 1 To 4
                                      panel.Button5.PerformClick()
                                      ' Records the button's new caption together with either the
                                      ' label's message or the grid's first column.
                                      shown.Add(panel.Button5.Text & ": " & If(panel.Label3.Text <> "", panel.Label3.Text, String.Join(",", Column(panel.DataGridView1, 0))))
                                      ' Clearing the label lets the next click's empty-table
                                      ' message be told apart from a stale one.
                                      panel.Label3.Text = ""
                                  Next
                                  ' Each entry pairs the caption naming the next table with what
                                  ' the current table showed: R9, R8, then the empty offers and
                                  ' schols tables.
                                  Assert.Equal({"Check Invalid Scores: R9", "Check Invalid Offers: R8", "Check Invalid Schols: No Invalid Offers found.",
                                                "Check Invalid Data: No Invalid Schols found."}, shown)
                              End Sub)
    End Sub

    <Fact>
    Public Sub PublishQueuesOneMailAndOneSmsPerCandidate()
        Dim d = New Date(2000, 1, 1).AddDays(New Random().Next(3000)), r = "PQV2024"
        ' @p2 wraps the day in % for LIKE and @p3 is the regno prefix pattern. Earlier mails, SMS,
        ' headers, registrations and login rows for these are cleared first.
        Db.Exec({"delete from sendmails where mailmsg like @p2", "delete from sendsms where smsmsg like @p2", "delete from testheadersandfooters where testdate = @p1",
                 "delete from registration where regno like @p3", "delete from testresultlogincontrol where regno like @p3",
                 "insert into testheadersandfooters (regno, testdate) values (@p0 + '1', @p1), (@p0 + '2', @p1)",
                 "insert into registration (regno, candidatemailid, candidatemobile) values (@p0 + '1', 'a@mail.example', '9000000201'), (@p0 + '2', 'b@mail.example', '9000000202')"}, r, Day(d), "%" & Day(d) & "%", r & "%")
        Dim ui = QuaraVik.Tests.UI.Run(Sub(u)
                                           Dim panel = OpenExamPanel()
                                           ' Button6 publishes. It gives the prompt once with no
                                           ' date and once with an unparsable date.
                                           panel.Button6.PerformClick()
                                           panel.ctest.Text = "not a date"
                                           panel.Button6.PerformClick()
                                           panel.ctest.Text = d.ToString("dd MMM yyyy")
                                           panel.Button6.PerformClick()
                                           ' A second press with the same valid date; the counts
                                           ' below would be doubled if it queued again.
                                           panel.Button6.PerformClick()
                                       End Sub)
        Assert.Equal({"Please select the Test Date to publish.", "Please select the Test Date to publish."}, ui.Messages)
        ' Both candidates' login rows end up active with mailsenton set.
        Assert.Equal(2, Db.Scalar("select count(*)::int from testresultlogincontrol where regno like @p0 and active and mailsenton is not null", r & "%"))
        ' PQV20241 under the settings' key (pass phrase, salt, SHA1 x 2, IV, 256 bits), AES-CBC, Base64.
        Assert.Equal("Your result of the admission test of " & Day(d) & " is published. Result code: ZWNSixs6z01GP7d5p1Yqrw==",
                     Db.Scalar("select mailmsg from sendmails where mailid = 'a@mail.example' and mailmsg like @p0", "%" & Day(d) & "%"))
        ' Besides the per-candidate mails, one summary mail for the date is queued.
        Assert.Equal(1, Db.Scalar("select count(*)::int from sendmails where mailmsg = @p0", "Test Result for " & Day(d) & " is published"))
        Assert.Equal(2, Db.Scalar("select count(*)::int from sendsms where mobileno in ('9000000201', '9000000202') and smsmsg like @p0", "%" & Day(d) & "%"))
        ' One summary SMS whose text has the date written straight after "TestDate".
        Assert.Equal(1, Db.Scalar("select count(*)::int from sendsms where smsmsg like @p0", "Sam Test result is declared for the TestDate" & Day(d) & "%"))
    End Sub

    <Fact>
    Public Sub SyncCopiesTheCentralProgramsAndTestCentres()
        Dim code = "S" & Guid.NewGuid().ToString("N").Substring(0, 6)
        ' The same unique code is used as both the program code and the test-centre code.
        Db.Exec({"insert into programs values (@p0, 'Design', 'XII')", "insert into testcentres values (@p0, 'East Centre')"}, code)
        QuaraVik.Tests.UI.Run(Sub(u) OpenExamPanel().Button7.PerformClick())
        ' Button7 has copied both rows into localcentraldb with their names.
        Assert.Equal("Design East Centre", Db.Scalar("select p.programname + ' ' + c.testcentrename from localcentraldb.programs p, localcentraldb.testcentres c " &
                                                     "where p.programcode = @p0 and c.testcentrecode = @p0", code))
        ' Removes the program and test-centre rows this test inserted.
        Db.Exec({"delete from programs where programcode = @p0", "delete from testcentres where testcentrecode = @p0"}, code)
    End Sub
End Class
