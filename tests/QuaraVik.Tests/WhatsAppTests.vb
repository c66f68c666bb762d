Imports QuaraVik

''' <summary>Utility > Send WhatsApp > Admin (SendWhatsApp), opened behind the licence check as Login.logins leaves it.</summary>
Public Class WhatsAppTests
    ''' <summary>
    ''' A name of its own for each test: "w" plus the first six hex characters of a new GUID, e.g.
    ''' "w3f9a1c". xUnit makes a new instance for each test, so the templates and imported rows of
    ''' one test never match another's.
    ''' </summary>
    Private ReadOnly user As String = "w" & Guid.NewGuid().ToString("N").Substring(0, 6)

    ''' <summary>
    ''' Must run on the UI.Run thread, whose default form instances these are. The user name goes
    ''' into the login box before the form is shown, and Pump then lets the form's pending load
    ''' events run.
    ''' </summary>
    Private Function Open() As SendWhatsApp
        QuaraVik.My.MyProject.Forms.Login.UsernameTextBox.Text = user
        Dim f = QuaraVik.My.MyProject.Forms.SendWhatsApp
        f.Show()
        QuaraVik.Tests.UI.Pump()
        Return f
    End Function

    ''' <summary>Two templates; their names.</summary>
    Private Function Templates() As String()
        ' The fee template is inserted first but returned second, so a test checking that exam
        ' comes before fee does not simply see insertion order.
        Db.Exec("insert into whatsapptemplates values (@p0, 'Dear {{1}}, fee Rs.{{2}} is due for {{3}}.', 'Dear Asha, fee Rs.5000 is due for Term 1.')," &
                "(@p1, 'Exam on {{1}}', 'Exam on Monday')", "fee_" & user, "exam_" & user)
        Return {"exam_" & user, "fee_" & user}
    End Function

    ''' <summary>Opens the form and imports the sheet; the table holds only what it imports.</summary>
    Private Function Imported(ByVal file As String) As SendWhatsApp
        ' Empties the whole table, so only the rows this import adds remain, for the assertions on
        ' sendwhatsapp_sov.
        Db.Exec("delete from sendwhatsapp_sov")
        Dim f = Open()
        ' An empty name leaves the box blank, which is the case that asks the user to select a
        ' file.
        f.txtFileName.Text = If(file = "", "", QuaraVik.Tests.UI.DataFile(file))
        f.cmdImport.PerformClick()
        Return f
    End Function

    <Fact>
    Public Sub LoadShowsTheMaximumAndTheTemplates()
        Dim names = Templates()
        QuaraVik.Tests.UI.Run(Sub(u)
                                  Dim f = Open()
                                  Assert.Equal("Maximum Number of Record to be Imported : 1000", f.lblMaxRecCnt.Text)
                                  Dim items = f.cmbTemp.Items.Cast(Of Object).Select(Function(i) i.ToString()).ToList()
                                  ' Both names must be listed, and the exam template must come
                                  ' before the fee template.
                                  Assert.True(items.IndexOf(names(0)) >= 0 And items.IndexOf(names(0)) < items.IndexOf(names(1)))
                                  ' Until a template is chosen and a sheet is imported, Send stays
                                  ' disabled and the preview label stays hidden.
                                  Assert.False(f.cmdSend.Enabled Or f.lblTempMsg.Visible)
                              End Sub)
    End Sub

    <Fact>
    Public Sub PreviewShowsTheTemplateAndItsExample()
        Dim names = Templates()
        Dim ui = QuaraVik.Tests.UI.Run(Sub(u)
                                           Dim f = Open()
                                           ' names(1) is the fee template; its stored text and
                                           ' example show up with their label prefixes.
                                           f.cmbTemp.SelectedItem = names(1)
                                           Assert.Equal("Template Message: Dear {{1}}, fee Rs.{{2}} is due for {{3}}.", f.lblTempMsg.Text)
                                           Assert.Equal("Example Message: Dear Asha, fee Rs.5000 is due for Term 1.", f.lblExMsg.Text)
                                           Assert.True(f.lblTempMsg.Visible And f.lblExMsg.Visible)
                                       End Sub)
        ' Previewing a template must not open any message box.
        Assert.Empty(ui.Messages)
    End Sub

    <Fact>
    Public Sub ImportCopiesTheSheetWithTheUserAndTheLinkOpensTheTemplate()
        Dim opened As String() = Nothing
        Dim ui = QuaraVik.Tests.UI.Run(Sub(u)
                                           ' Four imports in a row give the four expected messages
                                           ' in order: no file, the wrong sheet name, a sheet
                                           ' whose columns do not map, and the good sheet. Only
                                           ' the last one enables Send.
                                           Assert.False(Imported("").cmdSend.Enabled)
                                           Assert.False(Imported("WrongSheet.xlsx").cmdSend.Enabled)
                                           Assert.False(Imported("RNo.xlsx").cmdSend.Enabled)
                                           Dim f = Imported("WhatsApp.xlsx")
                                           Assert.True(f.cmdSend.Enabled)
                                           ' Runs on the UI thread, so the result is kept in a
                                           ' variable and checked only after Run returns.
                                           opened = SendSmsTests.Browsed("https://templates.example/WhatsApp_TEMPLATES/WhatsAppTemplate.xlsx", f.LinkLabel1)
                                       End Sub)
        Assert.Equal({"Please select your excel file", "Incorrect Sheet name.", "Exc: The given ColumnMapping does not match up with any column in the source or destination.", "Ready to send"}, ui.Messages)
        ' Rows with null sentremarks are still pending. Each row is joined with "|" and ends with
        ' sovuserid, which must be this test's user.
        Assert.Equal({"fee_reminder|Institute|9876511111|en|Asha|5000|Term 1|Dear Asha fee Rs.5000 is due for Term 1|" & user,
                      "fee_reminder|Institute|9876511112|en|Ravi|7500|Term 2|Dear Ravi fee Rs.7500 is due for Term 2|" & user,
                      "fee_reminder|Institute|9876511113|en|Meena|6000|Term 1|Dear Meena fee Rs.6000 is due for Term 1|" & user},
                     Db.Rows("select templatename + '|' + channel + '|' + mobileno + '|' + language + '|' + p1 + '|' + p2 + '|' + p3 + '|' + message + '|' + sovuserid from sendwhatsapp_sov where sentremarks is null order by id").
                         Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString()).ToArray())
        Assert.Equal({"https://templates.example/WhatsApp_TEMPLATES/WhatsAppTemplate.xlsx"}, opened)
    End Sub

    <Fact>
    Public Sub SendDeliversEachPendingMessageAndMarksItSent()
        Dim outbox = QuaraVik.Tests.UI.RunPath("outbox")
        ' Files already in the outbox are left out later with Except, so only files written by
        ' this run are counted. If there is no outbox folder, the list is empty.
        Dim before = If(IO.Directory.Exists(outbox), IO.Directory.GetFiles(outbox, "whatsapp-*"), {})
        Dim ui = QuaraVik.Tests.UI.Run(Sub(u)
                                           Dim f = Imported("WhatsApp.xlsx")
                                           ' The button is clicked twice, yet only one delivery
                                           ' message and exactly three new files are expected. So
                                           ' the second click must deliver nothing, because all
                                           ' rows are already marked Success.
                                           f.cmdSend.PerformClick()
                                           f.cmdSend.PerformClick()
                                       End Sub)
        Assert.Equal({"Ready to send", "3 messages have been delivered."}, ui.Messages)
        Assert.Equal({"Success", "Success", "Success"}, Db.Rows("select sentremarks from sendwhatsapp_sov order by id").Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString()).ToArray())
        Dim sent = IO.Directory.GetFiles(outbox, "whatsapp-*").Except(before).Select(Function(p) IO.File.ReadAllText(p)).ToArray()
        Assert.Equal(3, sent.Length)
        ' Each outbox file holds its fields on lines separated by LF, in this order, ending with
        ' the filled-in text.
        Assert.Contains(sent, Function(m) m.Contains("To: 9876511112" & vbLf & "Template: fee_reminder" & vbLf & "Sender: Institute" & vbLf & "Language: en" & vbLf &
                                                     "P1: Ravi" & vbLf & "P2: 7500" & vbLf & "P3: Term 2" & vbLf & "Text: Dear Ravi fee Rs.7500 is due for Term 2"))
    End Sub
End Class
