Imports System.IO
Imports QuaraVik

''' <summary>The Utility menu and the support tickets, opened behind the licence check.</summary>
Public Class SupportTests
    ''' <summary>An employee who signs in under the login name, with a mail address.</summary>
    Friend Shared Function NewEmployee() As String
        ' Eight characters, "s" plus seven hex digits, are unique enough that each test's tickets,
        ' rows and mails can be told apart by this name.
        Dim user = "s" & Guid.NewGuid().ToString("N").Substring(0, 7)
        ' @p0 fills both the user name and the employee code. The mail address built from the user
        ' is what OutboxWith later looks for.
        Db.Exec("insert into passpass (username, password, empcode, empname, centre, candidatemobile, candidatemailid) " &
                "values (@p0, 'pw', @p0, 'Kiran Das', 'C001', '9000000031', @p1)", user, user & "@mail.example")
        ' Each lookup row is inserted only if missing, so repeated runs add no duplicates. The
        ' forms' combos need at least one row, since FillRequest picks index 0 for effect and
        ' priority.
        Db.Exec({"insert into ModuleT select 'Admissions' where not exists (select 1 from ModuleT where ModuleName = 'Admissions')",
                "insert into ProblemEffectT select 'Blocks work' where not exists (select 1 from ProblemEffectT)",
                "insert into PriorityT select 'High' where not exists (select 1 from PriorityT)",
                "insert into ProblemTypeT select 'Bug' where not exists (select 1 from ProblemTypeT where ProblemType = 'Bug')",
                "insert into SupportStatusT select 'In Progress' where not exists (select 1 from SupportStatusT where Status = 'In Progress')"})
        Return user
    End Function

    ''' <summary>On the screen's thread: what Login.logins leaves for the signed-in user.</summary>
    Private Shared Sub SignedIn(ByVal user As String)
        uname = user
        Forms.Login.UsernameTextBox.Text = user
    End Sub

    Private Shared Function OutboxWith(ByVal text As String) As String()
        ' Every file in the run's outbox is read, and only mails containing the text are kept, so
        ' mails from other tests are ignored.
        Return Directory.GetFiles(QuaraVik.Tests.UI.RunPath("outbox")).Select(Function(f) File.ReadAllText(f)).Where(Function(t) t.Contains(text)).ToArray()
    End Function

    <Fact>
    Public Sub UtilityShowsSendWhatsAppOnlyForTheWappRight()
        Dim user = NewEmployee()
        ' One user gets both SMS and WAPP rights; the second employee gets no rights rows at all.
        Db.Exec("insert into security (userid, rights) values (@p0, 'SMS'), (@p0, 'WAPP')", user)
        QuaraVik.Tests.UI.Run(Sub(u)
                                  SignedIn(user)
                                  Forms.Utility.Show()
                                  ' Available is checked rather than Visible, because Visible also
                                  ' depends on the menu being on screen, while Available holds
                                  ' what the form set.
                                  Assert.True(Forms.Utility.SendWhatsAppToolStripMenuItem.Available)
                              End Sub)
        Dim other = NewEmployee()
        QuaraVik.Tests.UI.Run(Sub(u)
                                  SignedIn(other)
                                  Forms.Utility.Show()
                                  Assert.False(Forms.Utility.SendWhatsAppToolStripMenuItem.Available)
                              End Sub)
    End Sub

    ''' <summary>Fills every required field of the open SupportRaise form.</summary>
    Private Shared Sub FillRequest(ByVal f As SupportRaise, ByVal description As String)
        f.cmbModule.SelectedItem = "Admissions"
        f.cmbType.SelectedItem = "Bug"
        ' Effect and priority are chosen by index, because the seeded tables may already hold
        ' other entries from earlier runs.
        f.cmbEffect.SelectedIndex = 0
        f.cmbPriority.SelectedIndex = 0
        f.txtLink.Text = "Admissions > Fee"
        f.txtDesc.Text = description
    End Sub

    <Fact>
    Public Sub RaiseARequestWithAndWithoutAnImage()
        Dim user = NewEmployee()
        ' The file name includes the user, so each run uploads a file of its own.
        Dim image = Path.Combine(Path.GetTempPath(), "screen " & user & ".png")
        ' These bytes are compared with the uploaded copy below.
        File.WriteAllBytes(image, {137, 80, 78, 71, 1, 2, 3, 4, 5})
        Dim ui = QuaraVik.Tests.UI.Run(Sub(u)
                                           ' When the image dialog opens, this answer chooses the
                                           ' file.
                                           u.Dialogs("Browsing for an Image File") = QuaraVik.Tests.UI.ChooseFile(image)
                                           SignedIn(user)
                                           Utility_Open().SupportRaiseToolStripMenuItem.PerformClick()
                                           Dim f = Forms.SupportRaise
                                           FillRequest(f, "Fee receipt does not print")
                                           ' The first ticket is submitted without an image; the
                                           ' form is then filled again and the second goes with
                                           ' one.
                                           f.cmdSubmit.PerformClick()
                                           FillRequest(f, "Receipt number repeats")
                                           f.chkImage.Checked = True
                                           f.cmdBrowse.PerformClick()
                                           f.cmdSubmit.PerformClick()
                                       End Sub)
        ' Ordering by ticket number puts the first submission in row 0.
        Dim tickets = Db.Rows("select TicketNo, Status, Descriptions, LogByName, CentreName, MobileNo, ImagePath from SupportT where FromLogid = @p0 order by TicketNo", user)
        Assert.Equal(2, tickets.Rows.Count)
        Assert.Equal({"Successfully Raised Your Ticket. Your Ticket Number is " & tickets.Rows(0)(0),
                      "Successfully Raised Your Ticket. Your Ticket Number is " & tickets.Rows(1)(0)}, ui.Messages)
        ' Skip(1).Take(5) covers status, description, name, centre and mobile; the last three come
        ' from the passpass row.
        Assert.Equal({"Raised", "Fee receipt does not print", "Kiran Das", "C001", "9000000031"}, tickets.Rows(0).ItemArray.Skip(1).Take(5).Select(Function(v) v.ToString()).ToArray())
        Assert.True(IsDBNull(tickets.Rows(0)("ImagePath")))
        Dim ticket = tickets.Rows(1)(0).ToString()
        ' The image goes into a folder named after the ticket number, and the path stored for it
        ' keeps that folder.
        Assert.Equal("ftp://127.0.0.1/SupportFiles/Support/" & ticket & "/screen " & user & ".png", tickets.Rows(1)("ImagePath"))
        Assert.Equal(File.ReadAllBytes(image), File.ReadAllBytes(QuaraVik.Tests.UI.RunPath("ftp", "SupportFiles", "Support", ticket, "screen " & user & ".png")))
        Dim mails = OutboxWith("Envelope-To: " & user & "@mail.example")
        Assert.Equal(2, mails.Length)
        Assert.All(mails, Sub(m) Assert.Contains("support.admin@helpdesk.example", m))
        ' Both mails go to the employee and name the admin, and one of them carries the second
        ' ticket's number.
        Assert.Contains(mails, Function(m) m.Contains("Ticket Number:&nbsp; <B>" & ticket))
    End Sub

    <Fact>
    Public Sub RaiseWithoutAMailAddressMailsTheTicketToTheAdmin()
        Dim user = NewEmployee()
        ' With an empty mail address, the ticket mail is found by the "name(user)-centre" text
        ' instead of the employee's address.
        Db.Exec("update passpass set candidatemailid = '' where username = @p0", user)
        QuaraVik.Tests.UI.Run(Sub(u)
                                  SignedIn(user)
                                  Forms.SupportRaise.Show()
                                  FillRequest(Forms.SupportRaise, "Fee receipt does not print")
                                  Forms.SupportRaise.cmdSubmit.PerformClick()
                              End Sub)
        Dim ticket = Db.Scalar("select max(TicketNo) from SupportT where FromLogid = @p0", user)
        Dim mail = OutboxWith("Kiran Das(" & user & ")-C001")
        Assert.Single(mail)
        Assert.Contains("Ticket Number:&nbsp; <B>" & ticket & "</B>", mail(0))
    End Sub

    <Fact>
    Public Sub SubmitNamesEachEmptyRequiredField()
        Dim user = NewEmployee()
        Dim ui = QuaraVik.Tests.UI.Run(Sub(u)
                                           SignedIn(user)
                                           Forms.SupportRaise.Show()
                                           Dim f = Forms.SupportRaise
                                           ' Three submits give seven messages in total: the
                                           ' expected list follows the click order, and no ticket
                                           ' is written.
                                           f.cmdSubmit.PerformClick()
                                           FillRequest(f, "")
                                           f.cmdSubmit.PerformClick()
                                           f.txtDesc.Text = "x"
                                           f.txtLink.Text = ""
                                           f.cmdSubmit.PerformClick()
                                       End Sub)
        Assert.Equal({"Select a module.", "Select a Problem Type.", "Select a Effect of Problem.", "Select your priority.",
                      "Please enter the menu option where you are facing a problem.", "Enter your support description.", "Enter a Link."}, ui.Messages)
        Assert.Equal(0, Db.Rows("select * from SupportT where FromLogid = @p0", user).Rows.Count)
    End Sub

    Private Shared Function Utility_Open() As Utility
        Forms.Utility.Show()
        Return Forms.Utility
    End Function

    ''' <summary>A ticket raised by a new employee; returns its number.</summary>
    Private Shared Function NewTicket(ByRef raiser As String) As Integer
        ' raiser is ByRef so that the caller can later check the ticket's sender and the reply
        ' mails.
        raiser = NewEmployee()
        Db.Exec("insert into SupportT (FromLogid, DatOfRaise, Module, ProblemType, ProblemEffect, Priority, Link, Descriptions, Status) " &
                "values (@p0, '2026-12-01 10:00', 'Admissions', 'Bug', 'Blocks work', 'High', 'Fee', 'Receipt is blank', 'Raised')", raiser)
        ' The employee is new, so the highest ticket number of that employee is the one just
        ' inserted.
        Return CInt(Db.Scalar("select max(TicketNo) from SupportT where FromLogid = @p0", raiser))
    End Function

    ''' <summary>Opens View / Process Request as the operator and chooses the ticket.</summary>
    Private Shared Function ChooseTicket(ByVal ticket As Integer) As SupportViewAndResolve
        ' The operator's name is later expected as LogID and as RepliedBy.
        SignedIn("operator1")
        Utility_Open().ViewRequestToolStripMenuItem.PerformClick()
        Dim v = Forms.SupportViewAndResolve
        ' The row is found by its TicketNo cell; First throws if the ticket is not listed.
        Dim row = v.dgvTickets.Rows.Cast(Of DataGridViewRow).First(Function(r) CInt(r.Cells("TicketNo").Value) = ticket)
        ' Setting CurrentCell selects the row, and that fills the ticket's fields in the form, as
        ' asserted next.
        v.dgvTickets.CurrentCell = row.Cells(0)
        Return v
    End Function

    <Fact>
    Public Sub ViewAndProcessListsTicketsAndOpensTheReplyInEitherMode()
        Dim raiser As String = Nothing
        Dim ticket = NewTicket(raiser)
        QuaraVik.Tests.UI.Run(Sub(u)
                                  Dim v = ChooseTicket(ticket)
                                  Assert.Equal(ticket.ToString(), v.txtTNo.Text)
                                  Assert.Equal(raiser, v.txtFrom.Text)
                                  Assert.Equal("Receipt is blank", v.Desc)
                                  Assert.Equal(New Date(2026, 12, 1, 10, 0, 0), v.SendDat)
                                  Assert.Equal({"Admissions", "Bug", "Blocks work", "operator1"}, {v.ModuleName, v.ProblemType, v.Effect, v.LogID})
                                  ' Reply and Update open the same reply form and differ only in
                                  ' the button text.
                                  v.cmdReply.PerformClick()
                                  Assert.Equal("Send Reply", Forms.SupportReply.cmdRep.Text)
                                  Assert.Equal("Receipt is blank", Forms.SupportReply.txtSRDesc.Text)
                                  v.cmdUpdate.PerformClick()
                                  Assert.Equal("Update", Forms.SupportReply.cmdRep.Text)
                              End Sub)
    End Sub

    <Fact>
    Public Sub ReplyResolvesAndUpdateAppends()
        Dim raiser As String = Nothing
        Dim ticket = NewTicket(raiser)
        Dim ui = QuaraVik.Tests.UI.Run(Sub(u)
                                           Dim v = ChooseTicket(ticket)
                                           v.cmdReply.PerformClick()
                                           Dim r = Forms.SupportReply
                                           r.cmbStChange.SelectedItem = "In Progress"
                                           r.txtReplyMsg.Text = "Looking into it"
                                           r.cmdRep.PerformClick()
                                           ' An "In Progress" reply leaves ResolvedOn empty; only
                                           ' the "Resolved" reply below sets it.
                                           Assert.True(IsDBNull(Db.Scalar("select ResolvedOn from SupportT where TicketNo = @p0", ticket)))
                                           r.cmbStChange.SelectedItem = "Resolved"
                                           r.txtReplyMsg.Text = "Fixed the printer settings"
                                           r.cmdRep.PerformClick()
                                           ' Update reopens the reply form in update mode, and its
                                           ' text is appended to the description.
                                           v.cmdUpdate.PerformClick()
                                           Forms.SupportReply.txtReplyMsg.Text = "Also seen on the second counter"
                                           Forms.SupportReply.cmdRep.PerformClick()
                                       End Sub)
        Assert.Equal({"Reply has been sent.", "Reply has been sent.", "Successfully Updated."}, ui.Messages)
        Dim t = Db.Rows("select Status, ResolvedOn, ReplyMsg, RepliedBy, Descriptions from SupportT where TicketNo = @p0", ticket).Rows(0)
        Assert.Equal("Resolved", t("Status"))
        Assert.False(IsDBNull(t("ResolvedOn")))
        Assert.Equal("operator1", t("RepliedBy"))
        ' ReplyMsg keeps the replies, each starting with "Replied On:", and the update's text ends
        ' it.
        Assert.Matches("Replied On:[^|]*Fixed the printer settings[^|]*Replied On:[^|]*Also seen on the second counter$", t("ReplyMsg").ToString())
        Assert.StartsWith("Receipt is blank" & vbCrLf & "Appended On:", t("Descriptions").ToString())
        Assert.EndsWith(vbCrLf & "Also seen on the second counter", t("Descriptions").ToString())
        ' Each of the three actions sent one mail to the raiser and the admin address.
        Dim mails = OutboxWith("To: " & raiser & "@mail.example,erp.admin@mail.example")
        Assert.Equal(3, mails.Length)
        Assert.All(mails, Sub(m) Assert.Contains("Subject: Reply for your support TicketNo " & ticket, m))
    End Sub

    <Fact>
    Public Sub ReportOpensTheViewerWithTheReport()
        QuaraVik.Tests.UI.Run(Sub(u)
                                  Utility_Open().ReportToolStripMenuItem.PerformClick()
                                  Assert.True(Forms.SupportReport.Visible)
                                  ' The viewer's text names the report file it shows.
                                  Assert.Contains("CrystalReport1.rpt", Forms.SupportReport.CRViewer1.Text)
                              End Sub)
    End Sub
End Class
