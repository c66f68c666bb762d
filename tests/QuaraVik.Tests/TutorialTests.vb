Imports System.IO
Imports System.Reflection
Imports QuaraVik

''' <summary>Tutorial upload, search and download, opened from the Utility menu behind the licence check.</summary>
Public Class TutorialTests
    ''' <summary>A module of its own, and a PDF and a video file to upload.</summary>
    Private Shared Function NewModule(ByRef pdf As String, ByRef video As String) As String
        ' A unique module name keeps each test's tutorials apart in module and keyword searches.
        Dim name = "M" & Guid.NewGuid().ToString("N").Substring(0, 7)
        Db.Exec("insert into ModuleT values (@p0)", name)
        Dim folder = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "qv" & name)).FullName
        pdf = Path.Combine(folder, "guide.pdf")
        video = Path.Combine(folder, "walk-through.mp4")
        ' The module name in the content makes each run's PDF distinct.
        File.WriteAllBytes(pdf, Text.Encoding.ASCII.GetBytes("%PDF-1.4 guide " & name))
        ' 300000 bytes cycling 0 to 250, so the byte-for-byte comparisons catch a truncated or
        ' reordered copy.
        File.WriteAllBytes(video, Enumerable.Range(0, 300000).Select(Function(i) CByte(i Mod 251)).ToArray())
        Return name
    End Function

    ''' <summary>Uploads a tutorial of the module through the form; returns its messages.</summary>
    Private Shared Function Upload(ByVal modul As String, ByVal topic As String, ByVal keywords As String, ByVal pdf As String, ByVal video As String) As List(Of String)
        Return QuaraVik.Tests.UI.Run(Sub(u)
                                         ' The file dialogs are answered by choosing the given
                                         ' files.
                                         u.Dialogs("Browsing for a PDF File") = QuaraVik.Tests.UI.ChooseFile(pdf)
                                         u.Dialogs("Browsing for a Video File") = QuaraVik.Tests.UI.ChooseFile(video)
                                         ' The login name becomes PublishedBy.
                                         Forms.Login.UsernameTextBox.Text = "tutor1"
                                         Forms.Utility.Show()
                                         Forms.Utility.UploadToolStripMenuItem.PerformClick()
                                         Dim f = Forms.TutorialUpload
                                         f.cmbModule.Text = modul
                                         f.txtTopic.Text = topic
                                         f.txtKeyword.Text = keywords
                                         f.cmdBrowse.PerformClick()
                                         ' Without a video the video browse is skipped, and the
                                         ' upload reports it was done without a video file.
                                         If video IsNot Nothing Then f.VideoBrowse.PerformClick()
                                         f.cmdUpload.PerformClick()
                                     End Sub).Messages
    End Function

    <Fact>
    Public Sub UploadStoresTheTutorialAndItsFiles()
        Dim pdf As String = Nothing, video As String = Nothing
        Dim modul = NewModule(pdf, video)
        ' Every upload gives a wait notice before its result.
        Assert.Equal({"Please Wait for few secods after clicking OK", "Successfully Uploaded"}, Upload(modul, "Fee Collection", "RECEIPT CASH", pdf, video))
        Assert.Equal({"Please Wait for few secods after clicking OK", "Successfully Uploaded without Video File"}, Upload(modul, "Refunds", "CHEQUE", pdf, Nothing))
        Dim rows = Db.Rows("select TID, Topic, Keywords, PublishedBy, PdfLink, VideoLink from TutorialT where Module = @p0 order by TID", modul)
        Assert.Equal(2, rows.Rows.Count)
        Dim tid = rows.Rows(0)("TID").ToString()
        Assert.Equal({"Fee Collection", "RECEIPT CASH", "tutor1"}, {rows.Rows(0)("Topic"), rows.Rows(0)("Keywords"), rows.Rows(0)("PublishedBy")})
        ' The stored links contain the tutorial's TID folder, so tid comes from the first row.
        Assert.Equal("ftp://127.0.0.1/Tutorial/PDF/" & tid & "/guide.pdf", rows.Rows(0)("PdfLink"))
        Assert.Equal("ftp://127.0.0.1/Tutorial/Video/" & tid & "/walk-through.mp4", rows.Rows(0)("VideoLink"))
        ' The upload without a video leaves VideoLink NULL.
        Assert.True(IsDBNull(rows.Rows(1)("VideoLink")))
        Assert.Equal(File.ReadAllBytes(pdf), File.ReadAllBytes(QuaraVik.Tests.UI.RunPath("ftp", "Tutorial", "PDF", tid, "guide.pdf")))
        Assert.Equal(File.ReadAllBytes(video), File.ReadAllBytes(QuaraVik.Tests.UI.RunPath("ftp", "Tutorial", "Video", tid, "walk-through.mp4")))
    End Sub

    <Fact>
    Public Sub UploadNamesEachEmptyField()
        Dim ui = QuaraVik.Tests.UI.Run(Sub(u)
                                           Forms.TutorialUpload.Show()
                                           ' Uploading with nothing filled names the module, topic
                                           ' and keywords in that order, one message each.
                                           Forms.TutorialUpload.cmdUpload.PerformClick()
                                       End Sub)
        Assert.Equal({"Please select your module name", "Please Enter your Topic name", "Please enter your keywords"}, ui.Messages)
    End Sub

    ''' <summary>Two tutorials of a new module: the first with PDF and video, the second with a PDF only
    ''' (tids: their numbers, in that order).</summary>
    Private Shared Function TwoTutorials(ByRef pdf As String, ByRef video As String, ByRef tids As String()) As String
        Dim modul = NewModule(pdf, video)
        Upload(modul, "Fee Collection " & modul, "RECEIPT", pdf, video)
        Upload(modul, "Refunds", "CASH RECEIPT " & modul, pdf, Nothing)
        ' The TIDs are sorted ascending, so tids(0) is the tutorial that has the video.
        tids = Db.Rows("select TID from TutorialT where Module = @p0 order by TID", modul).Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString()).ToArray()
        Return modul
    End Function

    ''' <summary>The topic boxes of the search results, top to bottom.</summary>
    Private Shared Function Results(ByVal f As TutorialViewAll) As String()
        Return f.Panel1.Controls.OfType(Of TextBox).Select(Function(t) t.Text).ToArray()
    End Function

    <Fact>
    Public Sub SearchByModuleOrKeywordAndItsMessages()
        Dim pdf As String = Nothing, video As String = Nothing
        Dim tids As String() = Nothing
        Dim modul = TwoTutorials(pdf, video, tids)
        ' An unrelated tutorial must not show up in this module's results.
        Db.Exec("insert into TutorialT (Module, Topic, Keywords, PublishedOn) values ('Other', 'Other', 'OTHER', now())")
        Dim ui = QuaraVik.Tests.UI.Run(Sub(u)
                                           Forms.TutorialViewAll.Show()
                                           Dim f = Forms.TutorialViewAll
                                           ' Searching with neither a module nor a keyword only
                                           ' gives a message.
                                           f.cmdSearch.PerformClick()
                                           f.cmbModule.Text = modul
                                           f.cmdSearch.PerformClick()
                                           Assert.Equal(2, Results(f).Length)
                                           Dim links = f.Panel1.Controls.OfType(Of LinkLabel).Where(Function(l) l.Text.StartsWith("Download_Video-")).ToArray()
                                           ' Only the first tutorial's video link is shown,
                                           ' because the second has no video.
                                           Assert.Equal({True, False}, links.Select(Function(l) l.Visible).ToArray())
                                           f.cmbModule.Text = "NOMODULE"
                                           f.cmdSearch.PerformClick()
                                           f.optKey.Checked = True
                                           ' A lowercase keyword with trailing spaces still finds
                                           ' both tutorials, listed newest first.
                                           f.txtSearch.Text = LCase(modul) & "  "
                                           f.cmdSearch.PerformClick()
                                           Assert.Equal({tids(1), tids(0)}, Results(f).Select(Function(t) t.Split(":"c)(0)).ToArray())
                                           ' Pointing the private Conn field at an unreachable
                                           ' server, with a five-second timeout, makes the next
                                           ' search fail.
                                           GetType(TutorialViewAll).GetField("Conn", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(f, "Data Source=127.0.0.1,1;Connect Timeout=5")
                                           f.cmdSearch.PerformClick()
                                           ' The failed search hides the results panel and reports
                                           ' an "Exception:" message.
                                           Assert.False(f.Panel1.Visible)
                                       End Sub)
        Assert.Equal({"Please  either select a module or enter keyword(s) to be searched.", "No record is found for your module:NOMODULE"}, ui.Messages.Take(2))
        Assert.StartsWith("Exception:", ui.Messages.Skip(2).Single())
    End Sub

    ''' <summary>Clicks a result link as the user would.</summary>
    Private Shared Sub ClickLink(ByVal f As TutorialViewAll, ByVal prefix As String)
        ' Each prefix ends in "-", so tid 1 does not also match tid 12.
        Dim link = f.Panel1.Controls.OfType(Of LinkLabel).First(Function(l) l.Text.StartsWith(prefix))
        GetType(LinkLabel).GetMethod("OnLinkClicked", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(link, {New LinkLabelLinkClickedEventArgs(link.Links(0))})
    End Sub

    <Fact>
    Public Sub DownloadThePdfAndTheVideo()
        Dim pdf As String = Nothing, video As String = Nothing
        Dim tids As String() = Nothing
        Dim modul = TwoTutorials(pdf, video, tids)
        Dim target = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "qvdl" & modul)).FullName
        Dim ui = QuaraVik.Tests.UI.Run(Sub(u)
                                           Forms.TutorialViewAll.Show()
                                           Dim f = Forms.TutorialViewAll
                                           ' The folder dialog is answered by setting its
                                           ' SelectedPath through the private field and pressing
                                           ' OK.
                                           u.Dialogs("Browse For Folder") = Sub(d)
                                                                                Dim dialog = CType(GetType(TutorialViewAll).GetField("FldrBrowserDialog1", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f), FolderBrowserDialog)
                                                                                dialog.SelectedPath = target
                                                                                d.Controls.OfType(Of Button).First(Function(b) b.Text = "OK").PerformClick()
                                                                            End Sub
                                           f.cmbModule.Text = modul
                                           f.cmdSearch.PerformClick()
                                           ClickLink(f, "Download_PDF-" & tids(0) & "-")
                                           ' The PDF link copies the file to C:\PDF and shows it
                                           ' in the viewer, which is moved into Panel2.
                                           Assert.Equal("PDF viewer stand-in: C:\PDF\guide.pdf", f.AxAcroPDF1.Text)
                                           Assert.Same(f.Panel2, f.AxAcroPDF1.Parent)
                                           ClickLink(f, "Download_Video-" & tids(0) & "-")
                                           ' The video is downloaded into the chosen folder, and
                                           ' this first download gives "Download is completed."
                                           Assert.Equal(File.ReadAllBytes(video), File.ReadAllBytes(Path.Combine(target, "walk-through.mp4")))
                                           ' The second tutorial has no video, so this click only
                                           ' reports that none is available.
                                           ClickLink(f, "Download_Video-" & tids(1) & "-")
                                           ' With the video gone from the folder, the next
                                           ' download fails and ends the run with the main-method
                                           ' exception message.
                                           File.Delete(QuaraVik.Tests.UI.RunPath("ftp", "Tutorial", "Video", tids(0), "walk-through.mp4"))
                                           ClickLink(f, "Download_Video-" & tids(0) & "-")
                                       End Sub)
        Assert.Equal({"Download is completed.", "The Video File is not available to be downloaded."}, ui.Messages.Take(2))
        Assert.StartsWith("Exception Occured in main method: ", ui.Messages.Skip(2).Single())
        Assert.Equal(File.ReadAllBytes(pdf), File.ReadAllBytes("C:\PDF\guide.pdf"))
    End Sub
End Class
