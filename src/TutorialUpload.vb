' Provides a Windows form that records a tutorial in the TutorialT table and then sends its
' optional PDF and video files to an FTP server. On load it fills the module list from ModuleT and
' takes the publisher name from the login form. The two browse handlers put the chosen local paths
' in text boxes and keep the bare file names in FileName and FileName1. The upload handler inserts
' the row and reads back its TID, and only then calls UploadVideo and UploadPdf, because both
' build their folder path from TID. Each upload method leaves its remote URL in DestPathVideo or
' DestPath, and the handler writes that URL into the row over a connection that stays open
' throughout.
Imports System.Data
Imports System.Data.SqlClient
Imports System.IO
Imports System.Net

Public Class TutorialUpload
    ''' <summary>
    ''' FileName and FileName1 are set by the PDF and video browse handlers. DestPath and
    ''' DestPathVideo are filled by UploadPdf and UploadVideo and read back by cmdUpload_Click for
    ''' the link updates.
    ''' </summary>
    Dim FileName, FileName1, DestPath As String
    Dim DestPathVideo, Str, LogBy As String
    ''' <summary>
    ''' Key of the row just inserted. It names the per-tutorial FTP folders and selects the row for
    ''' the link updates, so it must be set before either upload method runs.
    ''' </summary>
    Dim TID As Long
    Dim PublishedOn As Date
    Dim cmd As SqlCommand
    Dim ds As DataSet
    Dim da As New SqlClient.SqlDataAdapter
    Dim sqlCon As SqlConnection
    Dim i As Integer
    ''' <summary>
    ''' Every handler builds a fresh SqlConnection from this setting rather than reusing an open
    ''' one.
    ''' </summary>
    Dim Conn As String = My.Settings.tutorial_db
    ''' <summary>
    ''' Module, topic and keywords are required, while the YouTube link, video and PDF are optional.
    ''' If any required field is blank, nothing is written and Check reports which fields are
    ''' missing.
    ''' </summary>
    Private Sub cmdUpload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUpload.Click
        PublishedOn = Now()
        If cmbModule.Text <> "" And txtTopic.Text <> "" And txtKeyword.Text <> "" Then
            ' There are two insert shapes: the YouTubeLink column is named only when its box has
            ' text, so an empty box leaves that column to the table's default.
            If txtYTL.Text <> "" Then
                Str = "Insert Into TutorialT(Module,Topic,PublishedOn,Keywords,YouTubeLink,PublishedBy) " & _
                                           " Values(@Module,@Topic,@PublishedOn,@Keywords,@YouTubeLink,@PublishedBy)"
            Else
                Str = "Insert Into TutorialT(Module,Topic,PublishedOn,Keywords,PublishedBy) " & _
                                          " Values(@Module,@Topic,@PublishedOn,@Keywords,@PublishedBy)"
            End If
            sqlCon = New SqlConnection
            sqlCon.ConnectionString = Conn
            cmd = New SqlCommand(Str, sqlCon)
            cmd.Parameters.AddWithValue("@Module", cmbModule.Text)
            cmd.Parameters.AddWithValue("@Topic", txtTopic.Text)
            ' The date goes in as a formatted text string, and SQL Server converts it to the
            ' column type.
            cmd.Parameters.AddWithValue("@PublishedOn", Format(PublishedOn, "yyyy-MM-dd HH:mm:ss"))
            cmd.Parameters.AddWithValue("@Keywords", txtKeyword.Text)
            cmd.Parameters.AddWithValue("@YouTubeLink", txtYTL.Text)
            cmd.Parameters.AddWithValue("@PublishedBy", LogBy)
            sqlCon.Open()
            cmd.ExecuteNonQuery()
            ' Reads the new row's key back as the largest TID owned by this publisher, which
            ' depends on the row just inserted having the highest TID for that user.
            Str = "Select Max(TID) from TutorialT where PublishedBy=@PublishedBy"
            ds = New DataSet
            da = New SqlClient.SqlDataAdapter(Str, sqlCon)
            da.SelectCommand.Parameters.AddWithValue("@PublishedBy", LogBy)
            da.Fill(ds, "TutorialT")
            If ds.Tables(0).Rows.Count > 0 Then
                TID = ds.Tables(0).Rows(0).Item(0)
            End If
            ' The message box blocks until OK is clicked, and the FTP transfers start only after
            ' that.
            PB1.Visible = True
            MsgBox("Please Wait for few secods after clicking OK")
            ' The video is sent before the PDF, and each upload is followed by an update that
            ' stores the remote URL. The connection opened above stays open through both FTP
            ' transfers.
            If txtVideoFile.Text <> "" Then
                UploadVideo()
                Str = "Update TutorialT Set VideoLink=@VideoLink where TID=@TID"
                cmd = New SqlCommand(Str, sqlCon)
                cmd.Parameters.AddWithValue("@VideoLink", DestPathVideo)
                cmd.Parameters.AddWithValue("@TID", TID)
                cmd.ExecuteNonQuery()
            End If
            If txtFile.Text <> "" Then
                UploadPdf()
                Str = "Update TutorialT Set PdfLink=@PdfLink where TID=@TID"
                cmd = New SqlCommand(Str, sqlCon)
                cmd.Parameters.AddWithValue("@PdfLink", DestPath)
                cmd.Parameters.AddWithValue("@TID", TID)
                cmd.ExecuteNonQuery()
            End If
            sqlCon.Close()
            PB1.Visible = False
            ' Exactly one of the four message boxes below is shown, chosen by which of the two
            ' file boxes were left empty.
            If txtVideoFile.Text = "" And txtFile.Text <> "" Then
                MsgBox("Successfully Uploaded without Video File")
            End If
            If txtVideoFile.Text <> "" And txtFile.Text = "" Then
                MsgBox("Successfully Uploaded without Pdf File")
            End If
            If txtVideoFile.Text = "" And txtFile.Text = "" Then
                MsgBox("Successfully Uploaded without Video and Pdf Files")
            End If
            If txtVideoFile.Text <> "" And txtFile.Text <> "" Then
                MsgBox("Successfully Uploaded")
            End If
            lblNote.Visible = False
        Else
            Check()
        End If
    End Sub
    ''' <summary>
    ''' Shows one message box per empty required field, so with all three blank the user sees three
    ''' boxes in turn.
    ''' </summary>
    Private Sub Check()
        If cmbModule.Text = "" Then
            MsgBox("Please select your module name")
        End If
        If txtTopic.Text = "" Then
            MsgBox("Please Enter your Topic name")
        End If
        If txtKeyword.Text = "" Then
            MsgBox("Please enter your keywords")
        End If
    End Sub
    ''' <summary>
    ''' Ensures the folder Tutorial/PDF/&lt;TID&gt; exists on the FTP server, then sends the file
    ''' named in txtFile under its bare name and leaves the full remote URL in DestPath.
    ''' </summary>
    Private Sub UploadPdf()
        Dim LoadingByte() As Byte
        Dim toUploadFTP As FtpWebRequest
        Dim toUpload As System.IO.Stream
        Dim checkFolder As Boolean = False
        Dim chkd As FtpWebRequest = Nothing
        Dim FtpFiles As System.IO.Stream = Nothing

        Dim tempFolder As String = My.Settings.TutorialFtpServer & "/Tutorial/PDF/" & TID
        Dim request As FtpWebRequest = WebRequest.Create(tempFolder)
        request.Credentials = New System.Net.NetworkCredential(My.Settings.TutorialFtpUser, My.Settings.TutorialFtpPassword)
        request.Method = "NLST"
        Dim response As FtpWebResponse

        ' First attempt creates the folder outright. Any failure, such as the folder already
        ' existing, is swallowed, and only the response stream is closed.
        Try
            chkd = DirectCast(WebRequest.Create(New Uri(My.Settings.TutorialFtpServer & "/Tutorial/PDF/" & TID)), FtpWebRequest)
            chkd.Method = WebRequestMethods.Ftp.MakeDirectory
            chkd.UseBinary = True
            chkd.Credentials = New NetworkCredential(My.Settings.TutorialFtpUser, My.Settings.TutorialFtpPassword)
            response = chkd.GetResponse
            FtpFiles = response.GetResponseStream
            FtpFiles.Close()
        Catch ex As Exception
            If Not FtpFiles Is Nothing Then

                FtpFiles.Close()

                FtpFiles.Dispose()

            End If
        End Try
        PB1.Visible = True

        Dim chkdFolder As FtpWebRequest = Nothing

        Dim FtpFolders As System.IO.Stream = Nothing

        Dim checkFolderfolder As String = My.Settings.TutorialFtpServer & "/Tutorial/PDF/" & TID

        Dim requestFolder As FtpWebRequest = WebRequest.Create(checkFolderfolder)

        requestFolder.Credentials = New System.Net.NetworkCredential(My.Settings.TutorialFtpUser, My.Settings.TutorialFtpPassword)

        requestFolder.Method = "NLST"

        ' Second check lists the folder. An ActionNotTakenFileUnavailable reply means it is still
        ' missing, so creation is tried once more. Any other reply leaves the path as it is and
        ' the upload goes ahead.
        Try
            Using responseFolder As FtpWebResponse = requestFolder.GetResponse

            End Using
        Catch ex As WebException
            Dim response1 As FtpWebResponse = DirectCast(ex.Response, FtpWebResponse)
            If response1.StatusCode = FtpStatusCode.ActionNotTakenFileUnavailable Then
                Try
                    chkdFolder = DirectCast(WebRequest.Create(New Uri(My.Settings.TutorialFtpServer & "/Tutorial/PDF/" & TID)), FtpWebRequest)
                    chkdFolder.Method = WebRequestMethods.Ftp.MakeDirectory
                    chkdFolder.UseBinary = True
                    chkdFolder.Credentials = New NetworkCredential(My.Settings.TutorialFtpUser, My.Settings.TutorialFtpPassword)
                    Dim responsefileExists As FtpWebResponse = chkdFolder.GetResponse
                    FtpFolders = responsefileExists.GetResponseStream
                    FtpFolders.Close()
                    responsefileExists.Close()
                Catch eError As Exception
                    If Not FtpFolders Is Nothing Then

                        FtpFolders.Close()

                        FtpFolders.Dispose()

                    End If
                End Try
            End If
        End Try
        ' FileName holds only the name without its folder; the file is read from the path chosen.
        DestPath = My.Settings.TutorialFtpServer & "/Tutorial/PDF/" & TID & "/" & FileName
        toUploadFTP = DirectCast(FtpWebRequest.Create(DestPath), Net.FtpWebRequest)
        toUploadFTP.Credentials = New NetworkCredential(My.Settings.TutorialFtpUser, My.Settings.TutorialFtpPassword)
        toUploadFTP.Method = Net.WebRequestMethods.Ftp.UploadFile
        ' The whole local file is read into memory before anything is written to the request
        ' stream.
        LoadingByte = System.IO.File.ReadAllBytes(txtFile.Text)
        toUpload = toUploadFTP.GetRequestStream()

        ' The chunk count is the size in MiB rounded to the nearest whole number by
        ' Convert.ToInt16, with ties going to even. Every chunk but the last writes 1 MiB, and the
        ' last writes whatever remains. For a 2.5 MiB file the count is 2, so chunk 0 writes 1 MiB
        ' and chunk 1 writes the remaining 1.5 MiB. For 0.4 MiB the count is 0, and the Else
        ' branch writes all bytes at once. Sizes above 32767.5 MiB overflow Int16 and throw.
        If Convert.ToInt16(LoadingByte.Length / 1048576) > 0 Then

            For chunk As Integer = 0 To Convert.ToInt16(LoadingByte.Length / 1048576) - 1

                If chunk = Convert.ToInt16(LoadingByte.Length / 1048576) - 1 Then

                    toUpload.Write(LoadingByte, chunk * 1024 * 1024, LoadingByte.Length - (chunk * 1024 * 1024))

                Else

                    toUpload.Write(LoadingByte, chunk * 1024 * 1024, 1048576)

                End If

            Next

            checkFolder = True

            ' Closing the request stream completes the FTP upload; no GetResponse call follows.
            toUpload.Close()
            toUpload.Dispose()

        Else

            toUpload.Write(LoadingByte, 0, LoadingByte.Length)

            checkFolder = True

            toUpload.Close()
            toUpload.Dispose()

        End If
    End Sub
    
    ''' <summary>
    ''' Lets the user pick a PDF, shows its full path in txtFile and keeps only the last path
    ''' segment in FileName for the remote name. Errors jump to Open_Error, which shows the error
    ''' number and description.
    ''' </summary>
    Private Sub cmdBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBrowse.Click
        On Error GoTo Open_Error
        With OpenFileDialog1
            .Title = "Browsing for a PDF File"
            .Filter = "Pdf files only (*.pdf)|*.pdf"
            .FilterIndex = 1
            .InitialDirectory = "c:\"
            .ShowDialog()
        End With
        txtFile.Text = OpenFileDialog1.FileName
        If txtFile.Text <> "" Then
            ' Splitting on the directory separator and keeping the last element gives the bare
            ' name; for example, c:\docs\a.pdf gives a.pdf.
            Dim filestring As String() = Split(txtFile.Text, IO.Path.DirectorySeparatorChar)
            Dim Position As Integer
            For Position = 0 To UBound(filestring)
                If Position = UBound(filestring) Then
                    FileName = filestring(Position)
                End If
            Next
        Else
            MsgBox("Please select a file to proceed")
            cmdBrowse.Focus()
        End If
        Exit Sub
Open_Error:
        If Err.Number <> 0 Then
            MsgBox("Error:" & Err.Number & " - " & Err.Description, MsgBoxStyle.Exclamation, "Open")
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Runs when the form opens. The publisher name is copied from the login form's user box, and
    ''' the module list is rebuilt from the distinct ModuleT names.
    ''' </summary>
    Private Sub TutorialUpload_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LogBy = Login.UsernameTextBox.Text
        sqlCon = New SqlConnection
        sqlCon.ConnectionString = Conn
        Str = "Select distinct ModuleName from ModuleT"
        ds = New DataSet
        da = New SqlClient.SqlDataAdapter(Str, sqlCon)
        sqlCon.Open()
        da.Fill(ds, "ModuleT")
        ' The list is cleared before filling, so the combo holds only the names just read.
        cmbModule.Items.Clear()
        For i = 0 To ds.Tables(0).Rows.Count - 1
            cmbModule.Items.Add(ds.Tables(0).Rows(i).Item(0))
        Next i
        sqlCon.Close()
        lblNote.Visible = False
        PB1.Visible = False
    End Sub
    ''' <summary>
    ''' Works like the PDF browse handler but for MP4 or WMF files, writing txtVideoFile and
    ''' FileName1 and showing lblNote.
    ''' </summary>
    Private Sub VideoBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VideoBrowse.Click
        On Error GoTo Open_Error
        With OpenFileDialog2
            .Title = "Browsing for a Video File"
            .Filter = "MP4 files only (*.mp4)|*.mp4|(*.wmf)|*.wmf"
            .FilterIndex = 1
            .InitialDirectory = "c:\"
            .ShowDialog()
        End With
        txtVideoFile.Text = OpenFileDialog2.FileName
        lblNote.Visible = True

        If txtVideoFile.Text <> "" Then
            Dim filestring As String() = Split(txtVideoFile.Text, IO.Path.DirectorySeparatorChar)
            Dim Position As Integer
            For Position = 0 To UBound(filestring)
                If Position = UBound(filestring) Then
                    FileName1 = filestring(Position)
                End If
            Next
        Else
            MsgBox("Please select a file to proceed")
            cmdBrowse.Focus()
        End If
        Exit Sub
Open_Error:
        If Err.Number <> 0 Then
            MsgBox("Error:" & Err.Number & " - " & Err.Description, MsgBoxStyle.Exclamation, "Open")
        End If
    End Sub
    ''' <summary>
    ''' Mirrors UploadPdf for the video under Tutorial/Video/&lt;TID&gt;, reading txtVideoFile,
    ''' naming the remote file with FileName1 and leaving the URL in DestPathVideo.
    ''' </summary>
    Private Sub UploadVideo()
        Dim LoadingByte() As Byte
        Dim toUploadFTP As FtpWebRequest
        Dim toUpload As System.IO.Stream
        Dim checkFolder As Boolean = False
        Dim chkd As FtpWebRequest = Nothing
        Dim FtpFiles As System.IO.Stream = Nothing

        Dim tempFolder As String = My.Settings.TutorialFtpServer & "/Tutorial/Video/" & TID
        Dim request As FtpWebRequest = WebRequest.Create(tempFolder)
        request.Credentials = New System.Net.NetworkCredential(My.Settings.TutorialFtpUser, My.Settings.TutorialFtpPassword)
        request.Method = "NLST"
        Dim response As FtpWebResponse

        ' This create attempt ignores its errors; the NLST check below retries creation only on a
        ' file-unavailable reply.
        Try
            PB1.Visible = True
            chkd = DirectCast(WebRequest.Create(New Uri(My.Settings.TutorialFtpServer & "/Tutorial/Video/" & TID)), FtpWebRequest)
            chkd.Method = WebRequestMethods.Ftp.MakeDirectory
            chkd.UseBinary = True
            chkd.Credentials = New NetworkCredential(My.Settings.TutorialFtpUser, My.Settings.TutorialFtpPassword)
            response = chkd.GetResponse
            FtpFiles = response.GetResponseStream
            FtpFiles.Close()
        Catch ex As Exception
            If Not FtpFiles Is Nothing Then

                FtpFiles.Close()

                FtpFiles.Dispose()

            End If
        End Try

        Dim chkdFolder As FtpWebRequest = Nothing

        Dim FtpFolders As System.IO.Stream = Nothing

        Dim checkFolderfolder As String = My.Settings.TutorialFtpServer & "/Tutorial/Video/" & TID

        Dim requestFolder As FtpWebRequest = WebRequest.Create(checkFolderfolder)

        requestFolder.Credentials = New System.Net.NetworkCredential(My.Settings.TutorialFtpUser, My.Settings.TutorialFtpPassword)

        requestFolder.Method = "NLST"

        Try
            Using responseFolder As FtpWebResponse = requestFolder.GetResponse

            End Using
        Catch ex As WebException
            Dim response1 As FtpWebResponse = DirectCast(ex.Response, FtpWebResponse)
            If response1.StatusCode = FtpStatusCode.ActionNotTakenFileUnavailable Then
                Try
                    chkdFolder = DirectCast(WebRequest.Create(New Uri(My.Settings.TutorialFtpServer & "/Tutorial/Video/" & TID)), FtpWebRequest)
                    chkdFolder.Method = WebRequestMethods.Ftp.MakeDirectory
                    chkdFolder.UseBinary = True
                    chkdFolder.Credentials = New NetworkCredential(My.Settings.TutorialFtpUser, My.Settings.TutorialFtpPassword)
                    Dim responsefileExists As FtpWebResponse = chkdFolder.GetResponse
                    FtpFolders = responsefileExists.GetResponseStream
                    FtpFolders.Close()
                    responsefileExists.Close()
                Catch eError As Exception
                    If Not FtpFolders Is Nothing Then

                        FtpFolders.Close()

                        FtpFolders.Dispose()

                    End If
                End Try
            End If
        End Try
        DestPathVideo = My.Settings.TutorialFtpServer & "/Tutorial/Video/" & TID & "/" & FileName1
        toUploadFTP = DirectCast(FtpWebRequest.Create(DestPathVideo), Net.FtpWebRequest)
        toUploadFTP.Credentials = New NetworkCredential(My.Settings.TutorialFtpUser, My.Settings.TutorialFtpPassword)
        toUploadFTP.Method = Net.WebRequestMethods.Ftp.UploadFile
        LoadingByte = System.IO.File.ReadAllBytes(txtVideoFile.Text)
        toUpload = toUploadFTP.GetRequestStream()
        ' Uses the same rounded 1 MiB chunking as UploadPdf. For example, 3.7 MiB rounds to 4
        ' chunks: the first three write 1 MiB each and the fourth writes the last 0.7 MiB.
        If Convert.ToInt16(LoadingByte.Length / 1048576) > 0 Then

            For chunk As Integer = 0 To Convert.ToInt16(LoadingByte.Length / 1048576) - 1

                If chunk = Convert.ToInt16(LoadingByte.Length / 1048576) - 1 Then

                    toUpload.Write(LoadingByte, chunk * 1024 * 1024, LoadingByte.Length - (chunk * 1024 * 1024))

                Else

                    toUpload.Write(LoadingByte, chunk * 1024 * 1024, 1048576)

                End If

            Next
            checkFolder = True
            toUpload.Close()
            toUpload.Dispose()

        Else

            toUpload.Write(LoadingByte, 0, LoadingByte.Length)

            checkFolder = True

            toUpload.Close()
            toUpload.Dispose()

        End If
    End Sub

    ''' <summary>
    ''' lblNote is shown while either file box has focus and hidden when it loses focus. The upload
    ''' handler also hides it once the upload is done.
    ''' </summary>
    Private Sub txtVideoFile_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtVideoFile.GotFocus
        lblNote.Visible = True
    End Sub

    Private Sub txtFile_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFile.GotFocus
        lblNote.Visible = True
    End Sub

    Private Sub txtFile_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFile.LostFocus
        lblNote.Visible = False
    End Sub

    Private Sub txtVideoFile_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtVideoFile.LostFocus
        lblNote.Visible = False
    End Sub
End Class
