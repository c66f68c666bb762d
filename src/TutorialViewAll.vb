' Lets a user find tutorials in SQL Server by module or by keywords, lists each match as a block
' of controls, and fetches a match's PDF or video over FTP. Load fills the module list, and the
' two option buttons run Check, which swaps the visible search input and clears earlier results.
' cmdSearch_Click queries TutorialT and builds one row per match, writing the TID and each target
' path into the LinkLabel text and wiring the click handlers to those links. The handlers parse
' that text back, so the "Download_X-TID-path" format ties the search and the downloads together.
' A PDF is saved under C:\PDF\ and shown in the AxAcroPDF1 viewer inside Panel2; if that fails, or
' for a video, the user picks a folder and the file is saved there.
Imports System
Imports System.IO
Imports System.Net
Imports System.Data
Imports System.Data.SqlClient
Imports System.Windows.Forms
Public Class TutorialViewAll
    Dim cmd As SqlCommand, Arr() As String, TmpTopic, TmpKey As String
    Dim ds1 As DataSet, da1 As New System.Data.SqlClient.SqlDataAdapter, ds As DataSet, da As New System.Data.SqlClient.SqlDataAdapter, sqlCon As SqlConnection
    Dim TopicLab, ModuleLab, PublishedOnLab, TmpLab As Label
    ''' <summary>
    ''' Modul, Topic, YTL, PL and VL hold the current result row, with "NA" in place of a null or
    ''' empty column; the link visibility checks and the video handler compare against that same
    ''' "NA".
    ''' </summary>
    Dim Modul, Topic, YTL, PL, VL, VideoPath, PDFPath, PDFStr As String
    ''' <summary>
    ''' TID is the current row's id, or -1 when the column is null; TmpTID is filled by parsing a
    ''' clicked link's text.
    ''' </summary>
    Dim TID As Long, TmpTID As Long
    Dim PublishedOn As Date, g As System.Drawing.Graphics
    Dim LnkDownload, LnkYouTube, LnkPDF As LinkLabel, TopicTxt As TextBox
    ''' <summary>
    ''' Y1 is the top of the current row's text box and YY1 the top of its links, 51 pixels lower;
    ''' X1, X2 and X3 are the x positions of the three link columns.
    ''' </summary>
    Dim Str As String, i, Y1, X1, X2, X3, YY1, YY2, YY3 As Integer, Bold1, Bold2, Bold3 As Font
    Dim FldrBrowserDialog1 As FolderBrowserDialog
    ''' <summary>
    ''' Every query builds its own SqlConnection from this connection string taken from the
    ''' application settings.
    ''' </summary>
    Dim Conn As String = My.Settings.tutorial_db
    Private Sub TutorialViewAll_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ProgressBar1.Visible = False : Panel1.Visible = False
        sqlCon = New SqlConnection
        sqlCon.ConnectionString = Conn
        Str = "Select distinct ModuleName from ModuleT"
        ds1 = New DataSet : da1 = New SqlDataAdapter(Str, sqlCon)
        sqlCon.Open()
        da1.Fill(ds1, "ModuleT")
        cmbModule.Items.Clear()

        ' Each distinct module name becomes one combo item; Item(0) is the only column the query
        ' selects.
        For i = 0 To ds1.Tables(0).Rows.Count - 1
            cmbModule.Items.Add(ds1.Tables(0).Rows(i).Item(0))
        Next
        sqlCon.Close()
        ' Setting this raises CheckedChanged when the button was not already checked, which runs
        ' Check and puts the form into module mode.
        optModule.Checked = True
    End Sub
    Private Sub lnkYouTube_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)

    End Sub
    ''' <summary>
    ''' The sender is a link built by cmdSearch_Click whose text reads
    ''' "Download_PDF-&lt;TID&gt;-&lt;PL&gt;". The file is first downloaded to C:\PDF\ and shown in
    ''' the viewer; any failure there falls back to saving it in a folder the user chooses.
    ''' </summary>
    Private Sub lnkDownloadPDF_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        Dim sqlCon2 As New SqlConnection
        sqlCon2.ConnectionString = Conn
        Dim strFTP_FilePath As String
        Dim reqFTP As FtpWebRequest = Nothing, ftpStream As Stream = Nothing
        Dim LnkTemp As LinkLabel = sender
        Dim ChkExt As String
        ' Mid is 1-based, so LastIndexOf(".") + 2 starts just after the last dot; for text ending
        ' "a.pdf" ChkExt is "pdf".
        ChkExt = Mid(LnkTemp.Text, LnkTemp.Text.LastIndexOf(".") + 2)

        strFTP_FilePath = LnkTemp.Text
        Dim strFileName As String
        ' For a path ending "/12/a.pdf" this gives "a.pdf"; a length running past the end is
        ' accepted by Mid and just returns the rest.
        strFileName = Mid(strFTP_FilePath, strFTP_FilePath.LastIndexOf("/") + 2, Len(strFTP_FilePath))

        Try
            ' IndexOf is 0-based and Mid 1-based, so IndexOf + 1 starts on the "f" of "ftp" and
            ' drops the "Download_PDF-<TID>-" prefix. With no "ftp" in the text IndexOf gives -1,
            ' Mid gets start 0 and raises ArgumentException, which the Catch reports before
            ' leaving.
            strFTP_FilePath = Mid(strFTP_FilePath, strFTP_FilePath.IndexOf("ftp") + 1)
        Catch ex As Exception
            MsgBox("Exception:" & ex.Message & ". PDF file is not Available in the server.")
            Exit Sub
        End Try

        Try
            ' Disposing a control removes it from Panel2.Controls and shifts the indexes, so the
            ' loop stops after the first match.
            For GG As Integer = 0 To Panel2.Controls.Count - 1

                If Panel2.Controls(GG).Name = "Video_File" Then
                    Panel2.Controls(GG).Dispose()
                    Exit For
                End If
            Next

            Panel2.Visible = True

            ProgressBar1.Visible = True
            ' A search or a change of search mode disposes the viewer, so a new one is made here.
            If AxAcroPDF1.IsDisposed Then AxAcroPDF1 = New AxAcroPDFLib.AxAcroPDF()
            AxAcroPDF1.Visible = True
            AxAcroPDF1.Name = "PDF_File"
            AxAcroPDF1.Location = New System.Drawing.Point(3, 3)
            AxAcroPDF1.Size = New System.Drawing.Point(653, 580)
            ' The GotFocus handlers clear Panel2, so the viewer is added back to it on each click.
            Panel2.Controls.Add(Me.AxAcroPDF1)

            ' CreateDirectory does nothing when the folder already exists, and so does the Create
            ' call on the returned DirectoryInfo.
            System.IO.Directory.CreateDirectory("C:\PDF\").Create()

            'Start of Saving the PDF File in a local drive
            Dim fsvideoFile1 As New FileStream("C:\PDF\" & strFileName, FileMode.Create)
            reqFTP = DirectCast(FtpWebRequest.Create(New Uri(strFTP_FilePath)), FtpWebRequest)

            reqFTP.Method = WebRequestMethods.Ftp.DownloadFile
            reqFTP.UseBinary = True
            reqFTP.Credentials = New NetworkCredential(My.Settings.TutorialViewFtpUser, My.Settings.TutorialViewFtpPassword)
            Dim response As FtpWebResponse = DirectCast(reqFTP.GetResponse(), FtpWebResponse)
            ftpStream = response.GetResponseStream()
            Dim length As Long = response.ContentLength
            Dim bufferSize As Integer = 2048
            Dim readCount As Integer = 0
            Dim buffer As Byte() = New Byte(bufferSize - 1) {}

            ' The bar's maximum is the first chunk's size plus 100, e.g. 2148 for a full 2048-byte
            ' first read; PerformStep stops at Maximum, so the bar just stays full for larger
            ' files.
            readCount = ftpStream.Read(buffer, 0, bufferSize)
            ProgressBar1.Minimum = 0
            ProgressBar1.Maximum = readCount + 100
            ProgressBar1.Value = 1

            ' Read returns 0 only at the end of the stream; each chunk, up to 2048 bytes, is
            ' written as soon as it arrives.
            While readCount > 0
                fsvideoFile1.Write(buffer, 0, readCount)
                readCount = ftpStream.Read(buffer, 0, bufferSize)
                ProgressBar1.PerformStep()

            End While

            ftpStream.Close()
            response.Close()
            ' Closing the file flushes its buffered bytes, so it must happen before LoadFile hands
            ' the path to the viewer.
            fsvideoFile1.Close()
            fsvideoFile1.Dispose()
            ProgressBar1.Visible = False
            AxAcroPDF1.LoadFile("C:\PDF\" & strFileName)
            'End of Saving the PDF File in a local drive

        Catch ex111 As Exception

            ' Any failure above, in FTP, the local file or the viewer, lands here; the user is
            ' then asked for a folder and the file is downloaded there instead.
            If ftpStream IsNot Nothing Then
                ftpStream.Close()
                ftpStream.Dispose()
            End If

            MsgBox("Exception:" & ex111.Message)
            MsgBox("Please select any local driver to download the PDF File after clicking OK button.")
            Dim DownloadPath As String

            ' Is equal to SaveFileDialog1 but allows user to create a new folder
            FldrBrowserDialog1 = New FolderBrowserDialog()
            ' Root directory
            FldrBrowserDialog1.RootFolder = Environment.SpecialFolder.MyComputer
            ' Show the FolderBrowserDialog.
            FldrBrowserDialog1.ShowDialog()

            ' SelectedPath stays empty when the dialog is cancelled, which the check below turns
            ' into an early exit.
            DownloadPath = FldrBrowserDialog1.SelectedPath

            ChkExt = Mid(LnkTemp.Text, LnkTemp.Text.LastIndexOf(".") + 2)
            If ChkExt = "pdf" Then
                ' This takes the folder between "PDF/" and the last "/": if "PDF/" is at index 30
                ' and the last "/" at 36, Mid starts at position 35 (index 34) with length 36 - 30
                ' - 4 = 2, e.g. "12", which converts to Long.
                TmpTID = Mid(LnkTemp.Text, LnkTemp.Text.IndexOf("PDF/") + 5, LnkTemp.Text.LastIndexOf("/") - LnkTemp.Text.IndexOf("PDF/") - 4)
                strFTP_FilePath = LnkTemp.Text
                strFileName = Mid(strFTP_FilePath, strFTP_FilePath.LastIndexOf("/") + 2, Len(strFTP_FilePath))
                strFTP_FilePath = Mid(strFTP_FilePath, strFTP_FilePath.IndexOf("ftp") + 1)

                Try
                    If DownloadPath = "" Then
                        MsgBox("Sorry, You have not selected a destination folder to download a required file.")
                        Exit Sub
                    End If

                    System.IO.Directory.CreateDirectory(DownloadPath & "\").Create()

                    'Start of Saving the Document in a local drive
                    Dim fsPDFFile1 As New FileStream(DownloadPath & "\" & strFileName, FileMode.Create)
                    reqFTP = CType(WebRequest.Create(New Uri(strFTP_FilePath)), FtpWebRequest)

                    reqFTP.Method = WebRequestMethods.Ftp.DownloadFile
                    reqFTP.UseBinary = True
                    reqFTP.Credentials = New NetworkCredential(My.Settings.TutorialViewFtpUser, My.Settings.TutorialViewFtpPassword)
                    Dim responsePDF As FtpWebResponse = CType(reqFTP.GetResponse(), FtpWebResponse)
                    ftpStream = responsePDF.GetResponseStream()
                    Dim lengthpdf As Long = responsePDF.ContentLength
                    Dim bufferSizePdf As Integer = 2048
                    Dim readCountPdf As Integer = 0
                    Dim bufferPdf As Byte() = New Byte(bufferSizePdf - 1) {}

                    readCountPdf = ftpStream.Read(bufferPdf, 0, bufferSizePdf)
                    ' Same chunked copy as above, without the progress bar.
                    While readCountPdf > 0
                        fsPDFFile1.Write(bufferPdf, 0, readCountPdf)
                        readCountPdf = ftpStream.Read(bufferPdf, 0, bufferSizePdf)
                    End While

                    ftpStream.Close()
                    fsPDFFile1.Close()
                    responsePDF.Close()
                    MsgBox("Download is completed.")

                    'End of Saving the PDF File in a local drive

                Catch ex As Exception
                    ' The stream is closed here as well, since an exception skips the closing
                    ' lines inside the Try.
                    If ftpStream IsNot Nothing Then
                        ftpStream.Close()
                        ftpStream.Dispose()
                    End If
                    MsgBox("Exception Occured while downloading to a Local Drive: " & ex.Message)
                End Try
            Else
                MsgBox("PDF File is not available to be downloaded.")
            End If

        End Try

    End Sub
    ''' <summary>
    ''' The sender is a "Download_Video-&lt;TID&gt;-&lt;VL&gt;" link built by cmdSearch_Click. The
    ''' destination folder is asked for first, then the file is copied there over FTP in 2048-byte
    ''' chunks.
    ''' </summary>
    Private Sub lnkDownloadVideo_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        Dim sqlCon2 As New SqlConnection
        sqlCon2.ConnectionString = Conn
        Dim strFileName As String
        Dim LnkTemp As LinkLabel = sender
        Dim reqFTP As FtpWebRequest = Nothing
        Dim ftpStream As Stream = Nothing

        Dim DownloadPath As String

        ' Is equal to SaveFileDialog1 but allows user to create a new folder
        FldrBrowserDialog1 = New FolderBrowserDialog()
        ' Root directory
        FldrBrowserDialog1.RootFolder = Environment.SpecialFolder.MyComputer
        ' Show the FolderBrowserDialog.
        FldrBrowserDialog1.ShowDialog()

        DownloadPath = FldrBrowserDialog1.SelectedPath
        If DownloadPath = "" Then
            MsgBox("Sorry, You did not select your destination folder.")
            Exit Sub
        End If
        ' This reads the text after the last "-". "NA" is what the search writes when the row has
        ' no video link. The TID sits between the first two "-", as the link itself may hold more.
        If Mid(LnkTemp.Text, LnkTemp.Text.LastIndexOf("-") + 2) <> "NA" Then
            ' For "Download_Video-7-…" the dashes are at indexes 14 and 16, so Mid starts at
            ' position 16 (index 15) with length 16 - 14 - 1 = 1, giving "7".
            TmpTID = Mid(LnkTemp.Text, LnkTemp.Text.IndexOf("-") + 2, LnkTemp.Text.IndexOf("-", LnkTemp.Text.IndexOf("-") + 1) - LnkTemp.Text.IndexOf("-") - 1)
            VideoPath = LnkTemp.Text
            strFileName = Mid(VideoPath, VideoPath.LastIndexOf("/") + 2, Len(VideoPath))
            ' As in the PDF handler, IndexOf + 1 as a 1-based start keeps the text from "ftp"
            ' onward.
            VideoPath = Mid(VideoPath, VideoPath.IndexOf("ftp") + 1)
            Try
                If DownloadPath = "" Then
                    MsgBox("Sorry, You have not selected a destination folder to download a required file.")
                    Exit Sub
                End If

                System.IO.Directory.CreateDirectory(DownloadPath & "\").Create()

                'Start of Saving the Document in a local drive
                Dim fsvideoFile As New FileStream(DownloadPath & "\" & strFileName, FileMode.Create)
                reqFTP = DirectCast(FtpWebRequest.Create(New Uri(VideoPath)), FtpWebRequest)

                reqFTP.Method = WebRequestMethods.Ftp.DownloadFile
                reqFTP.UseBinary = True
                reqFTP.Credentials = New NetworkCredential(My.Settings.TutorialViewFtpUser, My.Settings.TutorialViewFtpPassword)
                Dim response As FtpWebResponse = DirectCast(reqFTP.GetResponse(), FtpWebResponse)
                ftpStream = response.GetResponseStream()
                Dim length As Long = response.ContentLength
                Dim bufferSize As Integer = 2048
                Dim readCount As Integer = 0
                Dim buffer As Byte() = New Byte(bufferSize - 1) {}

                readCount = ftpStream.Read(buffer, 0, bufferSize)
                ProgressBar1.Visible = True
                ProgressBar1.Minimum = 0
                ' With Step 1 each chunk moves the bar by one; a full first read gives a maximum
                ' of 3348, so the bar fills after 3347 chunks, about 6.8 MB, and stays full past
                ' that.
                ProgressBar1.Maximum = readCount + 1300
                ProgressBar1.Value = 1
                ProgressBar1.Step = 1
                While readCount > 0
                    fsvideoFile.Write(buffer, 0, readCount)
                    readCount = ftpStream.Read(buffer, 0, bufferSize)
                    ProgressBar1.PerformStep()

                End While
                ' The file is closed before the success message so the saved copy is complete when
                ' the user is told.
                ftpStream.Close()
                fsvideoFile.Close()
                response.Close()
                ProgressBar1.Visible = False
                MsgBox("Download is completed.")

            Catch ex As Exception
                If ftpStream IsNot Nothing Then
                    ftpStream.Close()
                    ftpStream.Dispose()
                End If
                MsgBox("Exception Occured in main method: " & ex.Message)
            End Try
        Else
            MsgBox("The Video File is not available to be downloaded.")

        End If
    End Sub
    
    ''' <summary>
    ''' Shows either the module combo or the keyword box, clears the other input and the listed
    ''' results, and moves cmdSearch beside the visible input. The viewer is disposed in both modes;
    ''' the PDF handler makes a new one when it finds it disposed.
    ''' </summary>
    Private Sub Check()
        If optModule.Checked Then
            cmbModule.Enabled = True : txtSearch.Enabled = False
            txtSearch.Text = "" : txtSearch.Visible = False : lblSearch.Visible = False
            Panel1.Controls.Clear() : Panel1.Visible = False : cmbModule.Visible = True : lblModule.Visible = True : cmdSearch.Location = New Point(725, 9)
            AxAcroPDF1.Dispose()
        Else
            Panel1.Controls.Clear() : Panel1.Visible = False : cmbModule.Enabled = False : cmbModule.Text = "" : cmbModule.Visible = False : lblModule.Visible = False
            txtSearch.Enabled = True : txtSearch.Visible = True : lblSearch.Visible = True : cmdSearch.Location = New Point(725, 33)
            AxAcroPDF1.Dispose()
        End If
    End Sub
    ''' <summary>
    ''' Check reads only optModule.Checked, so it gives the same result whichever option button
    ''' raised the event.
    ''' </summary>
    Private Sub optModule_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optModule.CheckedChanged
        Check()
    End Sub

    Private Sub optKey_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optKey.CheckedChanged
        Check()
    End Sub

    ''' <summary>
    ''' Builds a module or keyword query, fills a DataSet and lays out one row of controls per
    ''' result in Panel1, replacing earlier results.
    ''' </summary>
    Private Sub cmdSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSearch.Click
        ' Check empties whichever input is hidden, so normally only the active mode's input has
        ' text here.
        If cmbModule.Text <> "" Or Trim(txtSearch.Text) <> "" Then

            Bold1 = New Font(Me.Font.FontFamily, 9, FontStyle.Regular, GraphicsUnit.Pixel)
            Bold2 = New Font(FontFamily.GenericSansSerif, 9, FontStyle.Regular, GraphicsUnit.Pixel)
            Bold3 = New Font(FontFamily.GenericSerif, 9, FontStyle.Regular, GraphicsUnit.Pixel)

            ' From here to the end of the method, a runtime error ends the search with its message.
            On Error GoTo Search_Error
            ' A viewer left from an earlier PDF is dropped before new results are shown.
            If Not AxAcroPDF1.IsDisposed Then
                AxAcroPDF1.Dispose()
            End If

            Panel1.Visible = False : Panel2.Visible = False

            sqlCon = New SqlConnection
            sqlCon.ConnectionString = Conn
            If optModule.Checked Then
                If cmbModule.Text <> "" Then
                    Str = "Select Module,TID,Topic,PublishedOn,YouTubeLink,PdfLink,VideoLink from TutorialT where Module=@Module"
                Else
                    Panel1.Visible = False : Panel2.Visible = False : MsgBox("Select your Module") : cmbModule.Focus() : Exit Sub
                End If
            Else
                If txtSearch.Text <> "" Then

                    ' This splits on spaces and drops the empty words that doubled or trailing spaces
                    ' give, as an empty word's pattern "%%" would match every row.
                    Arr = txtSearch.Text.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)

                    ' For "vb sql" this builds "Topic LIKE @Key0 OR Topic LIKE @Key1" and
                    ' "Keywords LIKE @Key0 OR Keywords LIKE @Key1", so a row matches if any word
                    ' is in either column.
                    For i = 0 To Arr.Length - 1
                        If i = 0 Then
                            TmpTopic = "Topic LIKE @Key" & i : TmpKey = "Keywords LIKE @Key" & i
                        Else
                            TmpTopic = TmpTopic & " OR Topic LIKE @Key" & i : TmpKey = TmpKey & " OR Keywords LIKE @Key" & i
                        End If
                    Next
                    ' Keyword results come highest TID first; the module query sets no order.
                    Str = "Select Module,TID,Topic,PublishedOn,YouTubeLink,PdfLink,VideoLink from TutorialT where  (" & TmpTopic & ") OR (" & TmpKey & ")  order by TID Desc"
                End If
            End If
            ' The adapter's SelectCommand holds the statement text; its parameters are added
            ' below, before Fill runs it.
            ds = New DataSet : da = New SqlDataAdapter(Str, sqlCon) : sqlCon.Open()
            If optModule.Checked Then
                da.SelectCommand.Parameters.AddWithValue("@Module", cmbModule.Text)
            ElseIf Arr IsNot Nothing Then
                For KeyIndex As Integer = 0 To Arr.Length - 1
                    ' Each word goes in as a parameter value wrapped in "%", so it matches
                    ' anywhere in the column and never becomes part of the SQL text; a "%" or "_"
                    ' inside a word still acts as a LIKE wildcard.
                    da.SelectCommand.Parameters.AddWithValue("@Key" & KeyIndex, "%" & Arr(KeyIndex) & "%")
                Next
            End If
            ' Positions are reset so the first row starts at the top of Panel1 with its links at y
            ' 51.
            da.Fill(ds, "TutorialT") : Y1 = 0 : X1 = 0 : X2 = 140 : X3 = 230 : YY1 = 51
            If ds.Tables(0).Rows.Count > 0 Then
                Panel1.Controls.Clear() : Panel2.Visible = True : Panel1.Visible = True
                For i = 0 To ds.Tables(0).Rows.Count - 1
                    ' And evaluates both sides, so ToString also runs on DBNull; DBNull.ToString
                    ' returns an empty string, so the test still picks "NA".
                    If Not IsDBNull(ds.Tables(0).Rows(i).Item(0)) And ds.Tables(0).Rows(i).Item(0).ToString <> "" Then
                        Modul = ds.Tables(0).Rows(i).Item(0)
                    Else
                        Modul = "NA"
                    End If

                    If Not IsDBNull(ds.Tables(0).Rows(i).Item(1)) Then
                        TID = CLng(ds.Tables(0).Rows(i).Item(1))
                    Else
                        TID = -1
                    End If

                    If Not IsDBNull(ds.Tables(0).Rows(i).Item(2)) And ds.Tables(0).Rows(i).Item(2).ToString <> "" Then
                        Topic = ds.Tables(0).Rows(i).Item(2)
                    Else
                        Topic = "NA"
                    End If
                    ' A null date makes CDate raise an error, which On Error sends to
                    ' Search_Error; rows already added stay in Panel1.
                    PublishedOn = CDate(ds.Tables(0).Rows(i).Item(3))
                    If Not IsDBNull(ds.Tables(0).Rows(i).Item(4)) And ds.Tables(0).Rows(i).Item(4).ToString <> "" Then
                        YTL = ds.Tables(0).Rows(i).Item(4)
                    Else
                        YTL = "NA"
                    End If
                    If Not IsDBNull(ds.Tables(0).Rows(i).Item(5)) And ds.Tables(0).Rows(i).Item(5).ToString <> "" Then
                        PL = ds.Tables(0).Rows(i).Item(5)
                    Else
                        PL = "NA"
                    End If
                    If Not IsDBNull(ds.Tables(0).Rows(i).Item(6)) And ds.Tables(0).Rows(i).Item(6).ToString <> "" Then
                        VL = ds.Tables(0).Rows(i).Item(6)
                    Else
                        VL = "NA"
                    End If

                    ' The first row uses the starting positions; every later row is moved 70
                    ' pixels down in the Else branch.
                    If i = 0 Then
                        TopicTxt = New TextBox : TmpLab = New Label : LnkDownload = New LinkLabel : LnkYouTube = New LinkLabel : LnkPDF = New LinkLabel
                        ' The click handlers parse this text back; a row with TID 12 and no video
                        ' gets "Download_Video-12-NA".
                        LnkDownload.Text = "Download_Video-" & TID & "-" & VL : LnkYouTube.Text = "YouTube-" & TID & "-" & YTL : LnkPDF.Text = "Download_PDF-" & TID & "-" & PL
                        LnkDownload.Size = New System.Drawing.Point(90, 15) : LnkYouTube.Size = New System.Drawing.Point(52, 15) : LnkPDF.Size = New System.Drawing.Point(82, 15)

                        TopicTxt.Font = Bold2
                        TopicTxt.Text = TID & ":" & Topic & vbCrLf & "Module:" & Modul & "(" & Format(PublishedOn, "dd-MMM-yyy HH:mm:ss") & ")"

                        TopicTxt.Multiline = True
                        TmpLab.Text = "@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@" : TmpLab.ForeColor = Color.Red
                        TopicTxt.Location = New System.Drawing.Point(0, 0) : TopicTxt.Size = New System.Drawing.Point(350, 50) : TmpLab.Location = New System.Drawing.Point(0, 65)
                        TmpLab.Size = New System.Drawing.Point(500, 5) : LnkDownload.Location = New System.Drawing.Point(X1, YY1) : LnkYouTube.Location = New System.Drawing.Point(X2, YY1) : LnkPDF.Location = New System.Drawing.Point(X3, YY1)
                        ' A link is shown only when its column held a value, so "NA" links stay
                        ' hidden.
                        If VL <> "NA" Then
                            LnkDownload.Visible = True
                        Else
                            LnkDownload.Visible = False
                        End If
                        If YTL <> "NA" Then
                            LnkYouTube.Visible = True
                        Else
                            LnkYouTube.Visible = False
                        End If
                        If PL <> "NA" Then
                            LnkPDF.Visible = True
                        Else
                            LnkPDF.Visible = False
                        End If
                    Else

                        TopicTxt = New TextBox : TmpLab = New Label : LnkDownload = New LinkLabel : LnkYouTube = New LinkLabel : LnkPDF = New LinkLabel
                        LnkDownload.Text = "Download_Video-" & TID & "-" & VL : LnkYouTube.Text = "YouTube-" & TID & "-" & YTL : LnkPDF.Text = "Download_PDF-" & TID & "-" & PL
                        LnkDownload.Size = New System.Drawing.Point(90, 15) : LnkYouTube.Size = New System.Drawing.Point(52, 15) : LnkPDF.Size = New System.Drawing.Point(82, 15)

                        TopicTxt.Font = Bold2
                        TopicTxt.Text = TID & ":" & Topic & vbCrLf & "Module:" & Modul & " (" & Format(PublishedOn, "dd-MMM-yyy HH:mm:ss") & ")"
                        TopicTxt.Multiline = True
                        TmpLab.Text = "@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@" : TmpLab.ForeColor = Color.Red
                        ' Each row is 70 pixels tall: for the third row (i = 2) the text box is at
                        ' y 140, the links at 191 and the red label at 205.
                        Y1 = Y1 + 70 : YY1 = YY1 + 70 : TopicTxt.Location = New System.Drawing.Point(0, Y1) : TopicTxt.Size = New System.Drawing.Point(350, 50)
                        TmpLab.Location = New System.Drawing.Point(0, Y1 + 65) : TmpLab.Size = New System.Drawing.Point(500, 5)
                        LnkDownload.Location = New System.Drawing.Point(X1, YY1) : LnkYouTube.Location = New System.Drawing.Point(X2, YY1) : LnkPDF.Location = New System.Drawing.Point(X3, YY1)
                        If VL <> "NA" Then
                            LnkDownload.Visible = True
                        Else
                            LnkDownload.Visible = False
                        End If
                        If YTL <> "NA" Then
                            LnkYouTube.Visible = True
                        Else
                            LnkYouTube.Visible = False
                        End If
                        If PL <> "NA" Then
                            LnkPDF.Visible = True
                        Else
                            LnkPDF.Visible = False
                        End If
                    End If

                    Panel1.Controls.Add(TopicTxt) : Panel1.Controls.Add(ModuleLab) : Panel1.Controls.Add(PublishedOnLab) : Panel1.Controls.Add(TmpLab) : Panel1.Controls.Add(LnkDownload) : Panel1.Controls.Add(LnkYouTube) : Panel1.Controls.Add(LnkPDF)
                    ' Each row's links are new objects, so each one gets a single handler for its
                    ' own click.
                    AddHandler LnkDownload.LinkClicked, AddressOf Me.lnkDownloadVideo_LinkClicked
                    AddHandler LnkPDF.LinkClicked, AddressOf Me.lnkDownloadPDF_LinkClicked
                    AddHandler LnkYouTube.LinkClicked, AddressOf Me.lnkYouTube_LinkClicked

                Next
                sqlCon.Close()
            Else
                sqlCon.Close() : Panel2.Visible = False : Panel1.Visible = False : MsgBox("No record is found for your module:" & cmbModule.Text)
            End If
        Else
            MsgBox("Please  either select a module or enter keyword(s) to be searched.")
        End If
        ' Exit Sub keeps the normal path from running into the error handler below.
        Exit Sub
Search_Error:
        ' Err.Description holds the message of the runtime error that jumped here.
        MsgBox("Exception:" & Err.Description)
    End Sub

    Private Sub cmbModule_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbModule.GotFocus
        Panel1.Visible = False
        ' Clearing Panel2 removes the viewer or video control from it; the PDF handler adds the
        ' viewer back on the next click.
        Panel2.Visible = False : Panel2.Controls.Clear()
    End Sub

    Private Sub txtSearch_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSearch.GotFocus
        Panel1.Visible = False
        Panel2.Visible = False : Panel2.Controls.Clear()
    End Sub

    Private Sub cmbModule_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbModule.SelectedIndexChanged

    End Sub
End Class
