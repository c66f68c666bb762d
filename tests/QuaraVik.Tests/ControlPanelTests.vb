Imports System.IO
Imports QuaraVik

''' <summary>The Control Panel's jobs, opened from the home screen behind the licence check.</summary>
Public Class ControlPanelTests
    ''' <summary>A user with the given level and rights, signed in as Login.logins leaves it.</summary>
    Private Shared Function OpenPanel(ByVal level As String, ByVal ParamArray rights As String()) As ControlPanel
        ' A six-character suffix from a fresh GUID gives each call its own user id, so the
        ' security rows inserted next are the only rights this user holds, whatever earlier runs
        ' left in the table.
        Dim user = "cp" & Guid.NewGuid().ToString("N").Substring(0, 6)
        For Each r In rights
            ' One security row per right passed in. With no rights the loop adds nothing, which is
            ' how the level-only tests below open the panel with a user holding no rights.
            Db.Exec("insert into security (userid, rights) values (@p0, @p1)", user, r)
        Next
        ' The shared sign-in values are set before Show, so the panel's Load already sees this
        ' user, level and centres.
        uname = user : user_level = level : applicablecentres = "*"
        Forms.ControlPanel.Show()
        ' Returns the same default instance that was just shown, so callers can reach its menu
        ' items directly.
        Return Forms.ControlPanel
    End Function

    <Fact>
    Public Sub LoadShowsTheAdminMenuOnlyWithTheSovRight()
        ' Each assertion gets its own Run. Both users are L3, so the only difference between the
        ' available and unavailable admin menu is the SOV versus ATP security row.
        QuaraVik.Tests.UI.Run(Sub(u) Assert.True(OpenPanel("L3", "SOV").SovereignAdminToolStripMenuItem.Available))
        QuaraVik.Tests.UI.Run(Sub(u) Assert.False(OpenPanel("L3", "ATP").SovereignAdminToolStripMenuItem.Available))
    End Sub

    <Fact>
    Public Sub AdmissionTestsNeedTheAtpRight()
        ' A user holding SOV but not ATP clicks Admission Tests; the run's Messages must be
        ' exactly the one refusal.
        Dim refused = QuaraVik.Tests.UI.Run(Sub(u) OpenPanel("L3", "SOV").AdmissionTestsToolStripMenuItem.PerformClick())
        Assert.Equal({"Sorry! You are not Authorised."}, refused.Messages)
        Dim opened As Boolean
        QuaraVik.Tests.UI.Run(Sub(u)
                                  Dim panel = OpenPanel("L3", "ATP")
                                  ' The handler is attached before the click, so the flag records
                                  ' whether this click loaded the exam panel. It is read only
                                  ' after Run returns.
                                  AddHandler Forms.exampanel.Load, Sub() opened = True
                                  panel.AdmissionTestsToolStripMenuItem.PerformClick()
                              End Sub)
        Assert.True(opened)
    End Sub

    <Fact>
    Public Sub UserManagementLooksUpPreviewsZoomsAndPrints()
        ' A unique employee code keeps the lookups below from matching rows left by other runs.
        Dim code = "E" & Guid.NewGuid().ToString("N").Substring(0, 6)
        ' This other employee's code is the searched code plus "1". The name assertion below
        ' therefore holds only if the lookup returns the row whose empcode equals the code
        ' exactly.
        Db.Exec("insert into passpass (username, password, empcode, empname, dobr, doba) values (@p0, 'pw', @p1, 'Ravi Iyer', '1980-01-01', '1980-01-01')", code & "r", code & "1")
        ' This is the row found by the lookup. Its dobr and doba differ by five days, so the
        ' picker check below shows which column fills it; admissions and timetable are both true.
        Db.Exec("insert into passpass (username, password, sname, candidatemobile, candidatemailid, centres, admissions, timetable, actype, empcode, empname, centre, department, designation, dobr, doba) " &
                "values (@p0, 'pw', 'Meera', '9000000001', 'meera@mail.example', 'C001', true, true, 'L2', @p1, 'Meera Nair', 'C001', 'Accounts', 'Clerk', '1990-01-15', '1990-01-20')", code & "u", code)
        ' PDFs under $HOME/PDF are counted before the run, so a file written by this print can be
        ' told apart from older ones.
        Dim pdfs = Path.Combine(Environment.GetEnvironmentVariable("HOME"), "PDF")
        Dim before = If(Directory.Exists(pdfs), Directory.GetFiles(pdfs, "*.pdf").Length, 0)
        Dim ui = QuaraVik.Tests.UI.Run(Sub(u)
                                           ' Whenever a dialog registered under "Print" comes up,
                                           ' its AcceptButton is clicked so printing goes ahead
                                           ' unattended.
                                           u.Dialogs("Print") = Sub(f) CType(f.AcceptButton, Button).PerformClick()
                                           OpenPanel("L3").UserMnagementToolStripMenuItem.PerformClick()
                                           Dim um = Forms.usermgmt
                                           ' Three lookups in order: empty code, unknown code,
                                           ' real code. Only one message is asserted for the whole
                                           ' run, so the empty lookup shows nothing and the
                                           ' unknown one shows "not found".
                                           um.Button2.PerformClick()
                                           um.empcodeT.Text = "NOSUCH" & code
                                           um.Button2.PerformClick()
                                           um.empcodeT.Text = code
                                           um.Button2.PerformClick()
                                           Assert.Equal("Meera Nair", um.empnameT.Text)
                                           Assert.Equal("Accounts", um.deptT.Text)
                                           ' The picker takes dobr's date, not doba's.
                                           Assert.Equal(New Date(1990, 1, 15), um.DateTimePicker1.Value.Date)
                                           Assert.True(um.checktime.Checked)
                                           ' A successful lookup leaves the PrintUseractivation
                                           ' document in the preview control.
                                           Assert.Same(um.PrintUseractivation, um.PrintPreviewControl1.Document)
                                           ' Button3, Button5 and Button4 each change the preview
                                           ' zoom. The assertions fix the value after each click:
                                           ' 1.5, then 0.5, then back to 1.0.
                                           um.Button3.PerformClick()
                                           Assert.Equal(1.5, um.PrintPreviewControl1.Zoom)
                                           um.Button5.PerformClick()
                                           Assert.Equal(0.5, um.PrintPreviewControl1.Zoom)
                                           um.Button4.PerformClick()
                                           Assert.Equal(1.0, um.PrintPreviewControl1.Zoom)
                                           ' Button6 prints; the "Print" handler above accepts the
                                           ' dialog.
                                           um.Button6.PerformClick()
                                       End Sub)
        Assert.Equal({"Sorry no records found."}, ui.Messages)
        ' The PDF printer writes the page a few moments later.
        Dim pdf As String = Nothing
        ' Polls up to 100 times at 200 ms intervals, about 20 seconds, until the PDF count rises
        ' above the earlier count.
        For i = 1 To 100
            If Directory.Exists(pdfs) AndAlso Directory.GetFiles(pdfs, "*.pdf").Length > before Then
                ' The file with the latest write time is taken as this test's page.
                pdf = Directory.GetFiles(pdfs, "*.pdf").OrderBy(Function(f) File.GetLastWriteTime(f)).Last()
                Exit For
            End If
            Threading.Thread.Sleep(200)
        Next
        Assert.NotNull(pdf)
        ' pdftotext is given the quoted path and "-", so the page's text comes back on standard
        ' output and is read in full.
        Dim text = Diagnostics.Process.Start(New Diagnostics.ProcessStartInfo("pdftotext", """" & pdf & """ -") With {.UseShellExecute = False, .RedirectStandardOutput = True}).StandardOutput.ReadToEnd()
        Assert.Contains("Meera Nair", text)
        ' The two true flags, admissions and timetable, appear together as one comma-joined list.
        Assert.Contains("Admissions,Timetable", text)
    End Sub

    <Fact>
    Public Sub UserManagementAndProgramsNeedLevelL3()
        ' An L2 user with no rights tries both items that the next assertion shows are refused
        ' below L3.
        Dim ui = QuaraVik.Tests.UI.Run(Sub(u)
                                           Dim panel = OpenPanel("L2")
                                           panel.UserMnagementToolStripMenuItem.PerformClick()
                                           panel.ProgramsAvailableToolStripMenuItem.PerformClick()
                                       End Sub)
        ' Each item has its own refusal text, and they arrive in click order.
        Assert.Equal({"Sorry! You are not Authorised.", "Sorry! you can not edit this information."}, ui.Messages)
    End Sub

    <Fact>
    Public Sub ProgramsAvailableReplacesTheCentresPrograms()
        ' Seeds two centres and four programs across classes X and XII. P1 is offered at both
        ' centres. The statements take no values.
        Db.Exec({"delete from programs_available", "delete from studycentres", "delete from programs",
                 "insert into studycentres values ('C1', 'North Centre', 'N'), ('C2', 'South Centre', 'S')",
                 "insert into programs values ('P1', 'Maths', 'XII'), ('P2', 'Physics', 'XII'), ('P3', 'Arts', 'X'), ('P4', 'Math', 'X')",
                 "insert into programs_available values ('C1', 'P1'), ('C2', 'P1')"})
        ' Turns a list control's item collection into the items' strings for array comparison.
        Dim names = Function(items As IEnumerable) items.Cast(Of Object).Select(Function(i) i.ToString()).ToArray()
        Dim ui = QuaraVik.Tests.UI.Run(Sub(u)
                                           OpenPanel("L3").ProgramsAvailableToolStripMenuItem.PerformClick()
                                           Dim pa = Forms.ProgramAvailability
                                           QuaraVik.Tests.UI.Click(pa.PictureBox1)
                                           ' Button2 pressed before anything is selected gives the
                                           ' "select studycentre" prompt, the first message
                                           ' asserted at the end.
                                           pa.Button2.PerformClick()
                                           Assert.Equal({"North Centre", "South Centre"}, names(pa.checkstudy.Items))
                                           pa.checkstudy.SelectedIndex = 0
                                           ' The class list is checked only after LeaveFocus,
                                           ' which runs the list's lost-focus handling; setting
                                           ' SelectedIndex on its own is not relied on.
                                           LeaveFocus(pa.checkstudy)
                                           ' The classes appear sorted as text, so "X" comes
                                           ' before "XII".
                                           Assert.Equal({"X", "XII"}, names(pa.checkclass.Items))
                                           pa.checkclass.SetItemChecked(1, True)
                                           LeaveFocus(pa.checkclass)
                                           ' With only XII (index 1) checked, just its two
                                           ' programs are listed.
                                           Assert.Equal({"Maths", "Physics"}, names(pa.checkprog.Items))
                                           pa.checkclass.SetItemChecked(0, True)
                                           LeaveFocus(pa.checkclass)
                                           ' With both classes checked, all four programs appear
                                           ' sorted by name. Only Maths starts checked, because P1
                                           ' is already offered at C1.
                                           Assert.Equal({"Arts", "Math", "Maths", "Physics"}, names(pa.checkprog.Items))
                                           Assert.Equal({"Maths"}, names(pa.checkprog.CheckedItems))
                                           ' Indexes follow the sorted list: Maths (2) is
                                           ' unchecked and Physics (3) is checked, then Button2
                                           ' saves C1's choice.
                                           pa.checkprog.SetItemChecked(2, False)
                                           pa.checkprog.SetItemChecked(3, True)
                                           pa.Button2.PerformClick()
                                           ' On switching to C2, its untouched P1 shows as checked
                                           ' again.
                                           pa.checkstudy.SelectedIndex = 1
                                           LeaveFocus(pa.checkstudy)
                                           Assert.Equal({"Maths"}, names(pa.checkprog.CheckedItems))
                                       End Sub)
        Assert.Equal({"Please select studycentre and programcode", "Completed Saving the request."}, ui.Messages)
        Dim rows = Db.Rows("select studycentre, programcode from programs_available order by studycentre, programcode")
        ' C1 now has only P2 and has lost P1, while C2 keeps P1. Saving replaces the selected
        ' centre's rows instead of adding to them.
        Assert.Equal({"C1 P2", "C2 P1"}, rows.Rows.Cast(Of DataRow).Select(Function(r) r(0) & " " & r(1)).ToArray())
    End Sub

    Private Shared Sub LeaveFocus(ByVal c As Control)
        ' OnLostFocus is protected on Control, so it is called through reflection with empty
        ' EventArgs. This raises LostFocus on c without moving real focus.
        GetType(Control).GetMethod("OnLostFocus", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(c, {EventArgs.Empty})
    End Sub

    <Fact>
    Public Sub CancelRegistrationCancelsTheNumberEntered()
        Dim regno = "R" & Guid.NewGuid().ToString("N").Substring(0, 6)
        ' Two rows: the number itself and a longer one starting with it. The final check then
        ' shows that cancellation matches the exact number only.
        Db.Exec("insert into registration (regno) values (@p0), (@p1)", regno, regno & "X")
        ' The answers for the three prompts, in order: empty, unknown, real.
        Dim entries As New Queue(Of String)({"", "NOPE" & regno, regno})
        Dim ui = QuaraVik.Tests.UI.Run(Sub(u)
                                           ' Each time the cancellation dialog opens, its only
                                           ' TextBox gets the next queued answer and the accept
                                           ' button is clicked. Single throws if the dialog has
                                           ' any other number of TextBoxes.
                                           u.Dialogs("institute_db Cancellation") = Sub(f)
                                                                                         f.Controls.OfType(Of TextBox).Single().Text = entries.Dequeue()
                                                                                         CType(f.AcceptButton, Button).PerformClick()
                                                                                     End Sub
                                           Dim panel = OpenPanel("L3", "SOV")
                                           For i = 1 To 3
                                               panel.CancelRegistrationToolStripMenuItem.PerformClick()
                                           Next
                                       End Sub)
        ' The empty entry shows no message, the unknown one shows "not found", and the real one is
        ' cancelled.
        Assert.Equal({"Sorry!!Rregistration Number Not found.", "institute_db  Cancelled."}, ui.Messages)
        ' Ordered by regno, the entered number sorts before its "X" sibling. True then False means
        ' only the entered row was cancelled.
        Assert.Equal({True, False}, Db.Rows("select cancelled from registration where regno like @p0 order by regno", regno & "%").Rows.Cast(Of DataRow).Select(Function(r) CBool(r(0))).ToArray())
    End Sub

    <Fact>
    Public Sub SendSmsPdcDueQueuesOneSmsPerDueCheque()
        ' Dates relative to today, written as yyyy-MM-dd strings for the SQL values.
        Dim d = Function(days As Integer) Today.AddDays(days).ToString("yyyy-MM-dd")
        Db.Exec({"delete from sendsms where msgtype = 'Pdcdue'", "delete from instrfollow2"})
        ' Four cheques, due in 3, 5, 20 and 2 days. E4's mobile has only nine digits.
        Db.Exec("insert into instrfollow2 values ('E1', 'Asha Rao', 5000, '111111', 'State Bank of the North', @p0, '9000000011')," &
                "('E2', 'Ravi Kumar', 7500.5, '222222', 'City Bank', @p1, '9000000012')," &
                "('E3', 'Late Payer', 100, '333333', 'City Bank', @p2, '9000000013')," &
                "('E4', 'Short Mobile', 100, '444444', 'City Bank', @p3, '900000001')", d(3), d(5), d(20), d(2))
        Dim ui = QuaraVik.Tests.UI.Run(Sub(u)
                                           Dim panel = OpenPanel("L3", "SOV")
                                           panel.SendSMSPDCDueToolStripMenuItem.PerformClick()
                                           ' A second click on the same day must not queue the
                                           ' cheques again; the row count below stays at two.
                                           panel.SendSMSPDCDueToolStripMenuItem.PerformClick()
                                       End Sub)
        Assert.Equal({"Completed Picking up the Details", "Completed Picking up the Details"}, ui.Messages)
        Dim rows = Db.Rows("select mobileno, smsmsg, sourcedate from sendsms where msgtype = 'Pdcdue' order by mobileno")
        ' Only E1 and E2 are queued: E3 falls due too late and E4 with the short mobile is left
        ' out.
        Assert.Equal(2, rows.Rows.Count)
        Assert.Equal("9000000011", rows.Rows(0)(0))
        ' The amount is shown with two decimals and the bank name is cut to its first 20
        ' characters.
        Assert.Equal("Dear Parent, your ward (E1-Asha Rao) payment of Rs.5000.00(PDC 111111 drawn from State Bank of the No) is due on " & d(3) & ".For your info", rows.Rows(0)(1))
        ' The row's sourcedate is the cheque's due date, five days ahead for E2.
        Assert.Equal(Today.AddDays(5), rows.Rows(1)(2))
    End Sub

    <Fact>
    Public Sub ExitClosesThePanel()
        QuaraVik.Tests.UI.Run(Sub(u)
                                  Dim panel = OpenPanel("L3")
                                  panel.ExitToolStripMenuItem.PerformClick()
                                  ' After Exit the panel is no longer among Application.OpenForms.
                                  Assert.False(Application.OpenForms.Cast(Of Form).Contains(panel))
                              End Sub)
    End Sub
End Class
