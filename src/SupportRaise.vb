' Lets a logged-in user raise a support ticket: the form loads four lookup lists into combo boxes,
' checks the entries, inserts a row into SupportT and reads back the new ticket number. That
' number ties the rest together. It names the FTP folder for an optional attached image, it keys
' the ImagePath update, and it appears in the HTML mail sent to the raiser and the support desk.
' State is shared through form-level fields: cmdBrowse_Click sets FileName, UploadImage reads
' FileName and TicketNo and sets DestPath, and cmdSubmit_Click then stores DestPath. So the image
' must be chosen before submit, and the upload runs only after the insert has produced a ticket
' number.
Imports System.Data.SqlClient
Imports System.IO
Imports System.Net
Public Class SupportRaise
    Dim da As New SqlDataAdapter
    Dim ds As DataSet
    Dim daa As New SqlDataAdapter
    Dim dss As DataSet

    Dim da1 As New SqlDataAdapter
    Dim ds1 As DataSet

    ''' <summary>
    ''' str and str1 hold whichever SQL text is about to run; each query step overwrites them, so
    ''' they carry nothing between steps.
    ''' </summary>
    Dim str, str1 As String
    ''' <summary>
    ''' Set on load from the login form's user name text, and then used as the EmpCode for passpass
    ''' lookups and as FromLogid for SupportT.
    ''' </summary>
    Dim RaisedBy As String
    Dim ReplyBy As String
    Dim FileName As String
    Dim LogByName As String
    Dim FilePath As String
    Dim SupportMsg As String

    Dim i As Integer
    ''' <summary>
    ''' Filled from Max(TicketNo) after the insert; the FTP folder path, the image update and the
    ''' mail body all read it, so they must run after that query.
    ''' </summary>
    Dim TicketNo As Long

    Dim sqlCon As New SqlConnection
    Dim SendDat As DateTime
    Dim cmd As SqlCommand

    Dim foundfile As String
    ''' <summary>
    ''' Full FTP path of the uploaded image, written by UploadImage and then stored in
    ''' SupportT.ImagePath by cmdSubmit_Click.
    ''' </summary>
    Dim DestPath As String

    Dim MobNo, Centre As String
    Dim RaiserMailIDs As String
    Dim msg As String
    Dim MailSubj As String
    Dim ToMailID As String
    Dim SenderName As String
    '=====MAIL DEFINITION======
    Dim Conn As String = My.Settings.erp_db
    Private Sub SupportRaise_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Layout and colours come first; then four lookups fill the combo boxes, each with a fresh
        ' connection and DataSet, so a lookup table with no rows just leaves its combo empty.
        ERPHOME.Change_Resolution(Me, True)
        ERPHOME.setobjects(sender, modGlob.CP_Forecolor, "ControlPanel")
        lblNote.Visible = False
        lblTNo.Visible = False
        txtFile.Enabled = False
        cmdBrowse.Enabled = False
        ' The employee code is captured once here, so logging in as someone else needs a new form.
        RaisedBy = Login.UsernameTextBox.Text
        sqlCon = New SqlConnection
        sqlCon.ConnectionString = Conn
        str = "Select distinct ModuleName from ModuleT"
        ds = New DataSet
        da = New SqlDataAdapter(str, sqlCon)
        sqlCon.Open()
        da.Fill(ds, "ModuleT")
        cmbModule.Items.Clear()
        For i = 0 To ds.Tables(0).Rows.Count - 1 Step 1
            cmbModule.Items.Add(ds.Tables(0).Rows(i).Item(0))
        Next
        sqlCon.Close()
        sqlCon = New SqlConnection
        sqlCon.ConnectionString = Conn
        str = "Select distinct ProblemType from ProblemTypeT"
        ds = New DataSet
        da = New SqlDataAdapter(str, sqlCon)
        sqlCon.Open()
        ' The DataSet is new each time, so reusing the table name "ModuleT" is harmless; the loop
        ' reads Tables(0) anyway.
        da.Fill(ds, "ModuleT")
        cmbType.Items.Clear()
        For i = 0 To ds.Tables(0).Rows.Count - 1 Step 1
            cmbType.Items.Add(ds.Tables(0).Rows(i).Item(0))
        Next
        sqlCon.Close()
        sqlCon = New SqlConnection
        sqlCon.ConnectionString = Conn
        str = "Select distinct ProblemEffect from ProblemEffectT"
        ds = New DataSet
        da = New SqlDataAdapter(str, sqlCon)
        sqlCon.Open()
        da.Fill(ds, "ModuleT")
        cmbEffect.Items.Clear()
        For i = 0 To ds.Tables(0).Rows.Count - 1 Step 1
            cmbEffect.Items.Add(ds.Tables(0).Rows(i).Item(0))
        Next
        sqlCon.Close()
        sqlCon = New SqlConnection
        sqlCon.ConnectionString = Conn
        str = "Select distinct Priority from PriorityT"
        ds = New DataSet
        da = New SqlDataAdapter(str, sqlCon)
        sqlCon.Open()
        da.Fill(ds, "ModuleT")
        cmbPriority.Items.Clear()
        For i = 0 To ds.Tables(0).Rows.Count - 1 Step 1
            cmbPriority.Items.Add(ds.Tables(0).Rows(i).Item(0))
        Next
        sqlCon.Close()
    End Sub

    Private Sub txtDesc_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDesc.GotFocus
        ' Acts as a placeholder: the hint text is cleared when the box gains focus and put back by
        ' LostFocus when the box is left empty.
        If txtDesc.Text = "Should not exceed 5000 Characters" Or txtDesc.Text = "" Then
            txtDesc.Clear()
            lblCnt.Text = "0"
        End If
    End Sub
    Private Sub txtDesc_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDesc.KeyPress
        ' KeyPress fires before the typed character reaches Text, hence the +1; with 4999
        ' characters already present the next key shows 5000 and raises the warning.
        lblCnt.Text = Len(txtDesc.Text) + 1
        If Val(lblCnt.Text) > 4999 Then MsgBox("Sorry, you can't exceed 5000 characters.")
        If txtDesc.Text = "" Then lblCnt.Text = "0"
    End Sub
    Private Sub txtDesc_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDesc.LostFocus
        If txtDesc.Text = "" Then
            txtDesc.Text = "Should not exceed 5000 Characters"
            lblCnt.Text = "0"
        End If
    End Sub
    Private Sub txtDesc_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDesc.TextChanged
        lblNEWSCnt.Visible = True
        lblCnt.Visible = True
    End Sub

    Private Sub cmdSubmit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSubmit.Click
        ' All four combos and both text boxes must be non-empty and neither may still hold its
        ' placeholder text; otherwise Check reports what is missing.
        If cmbModule.Text <> "" And cmbType.Text <> "" And cmbEffect.Text <> "" And cmbPriority.Text <> "" And txtLink.Text <> "" And txtDesc.Text <> "" And txtDesc.Text <> "Should not exceed 5000 Characters" And txtLink.Text <> "Please enter the menu option where you are facing a problem" Then
            SendDat = Now()
            str1 = "Select EmpName,Centre,CandidateMobile from passpass where EmpCode=@EmpCode"

            dss = New DataSet
            ' This reuses the connection left closed at the end of Load; Fill opens and closes a
            ' closed connection by itself.
            daa = New SqlDataAdapter(str1, sqlCon)
            daa.SelectCommand.Parameters.AddWithValue("@EmpCode", RaisedBy)
            daa.Fill(dss, "Passpass")
            ' When no passpass row matches, LogByName, Centre and MobNo keep whatever they held
            ' before (Nothing on first submit), and the If(x, "") calls below turn Nothing into an
            ' empty string.
            If dss.Tables(0).Rows.Count > 0 Then
                LogByName = dss.Tables(0).Rows(0).Item(0)
                If IsDBNull(dss.Tables(0).Rows(0).Item(1)) = False Then
                    Centre = dss.Tables(0).Rows(0).Item(1)
                Else
                    Centre = "Not Available"
                End If
                If IsDBNull(dss.Tables(0).Rows(0).Item(2)) = False Then
                    MobNo = dss.Tables(0).Rows(0).Item(2)
                Else
                    MobNo = "Not Available"
                End If
            End If

            SupportMsg = txtDesc.Text
            str = "Insert Into SupportT(FromLogid,DatOfRaise,Module,ProblemType,ProblemEffect,Priority,Link,Descriptions,Status,LogByName,CentreName,MobileNo)  " & _
                "Values(@FromLogid,@DatOfRaise,@Module,@ProblemType,@ProblemEffect,@Priority,@Link,@Descriptions,'Raised',@LogByName,@CentreName,@MobileNo)"
            sqlCon = New SqlConnection
            sqlCon.ConnectionString = Conn
            cmd = New SqlCommand(str, sqlCon)
            cmd.Parameters.AddWithValue("@FromLogid", RaisedBy)
            ' The time is sent as text such as "2-digit-hour:minute:second" after a year-month-day
            ' prefix, leaving SQL Server to convert it to the column type.
            cmd.Parameters.AddWithValue("@DatOfRaise", Format(SendDat, "yyyy-MM-dd HH:mm:ss"))
            cmd.Parameters.AddWithValue("@Module", cmbModule.Text)
            cmd.Parameters.AddWithValue("@ProblemType", cmbType.Text)
            cmd.Parameters.AddWithValue("@ProblemEffect", cmbEffect.Text)
            cmd.Parameters.AddWithValue("@Priority", cmbPriority.Text)
            cmd.Parameters.AddWithValue("@Link", txtLink.Text)
            cmd.Parameters.AddWithValue("@Descriptions", SupportMsg)
            cmd.Parameters.AddWithValue("@LogByName", If(LogByName, ""))
            cmd.Parameters.AddWithValue("@CentreName", If(Centre, ""))
            cmd.Parameters.AddWithValue("@MobileNo", If(MobNo, ""))
            ' From here on this one connection stays open: the ticket query, the mail lookup and
            ' the image update all reuse it until Close at the end.
            sqlCon.Open()
            cmd.ExecuteNonQuery()

            ' The highest TicketNo for this user is taken as the row just inserted. An aggregate
            ' without GROUP BY always returns one row, so the Count test below always passes.
            str = "Select Max(TicketNo) from SupportT where FromLogID=@FromLogID"
            ds = New DataSet
            da = New SqlDataAdapter(str, sqlCon)
            da.SelectCommand.Parameters.AddWithValue("@FromLogID", RaisedBy)
            da.Fill(ds, "SupportT")
            If ds.Tables(0).Rows.Count > 0 Then

                TicketNo = ds.Tables(0).Rows(0).Item(0)
                lblTNo.Text = "Your Ticket No: " & TicketNo
                lblTNo.Visible = True
                ' A second passpass lookup keeps only rows with a usable mail ID; when one exists,
                ' its mobile and centre values replace those read earlier.
                str1 = "Select CandidateMailID,EmpName,CandidateMobile,Centre from passpass where EmpCode=@EmpCode and CandidateMailID<>'' and CandidateMailID IS NOT NULL"
                ds1 = New DataSet
                da1 = New SqlDataAdapter(str1, sqlCon)
                da1.SelectCommand.Parameters.AddWithValue("@EmpCode", RaisedBy)
                da1.Fill(ds1, "Passpass")
                If ds1.Tables(0).Rows.Count > 0 Then
                    ToMailID = ds1.Tables(0).Rows(0).Item(0)
                    SenderName = ds1.Tables(0).Rows(0).Item(1)
                    If IsDBNull(ds1.Tables(0).Rows(0).Item(2)) = False Then
                        MobNo = ds1.Tables(0).Rows(0).Item(2)
                    Else
                        MobNo = "Not Available"
                    End If
                    If IsDBNull(ds1.Tables(0).Rows(0).Item(3)) = False Then
                        Centre = ds1.Tables(0).Rows(0).Item(3)
                    Else
                        Centre = "Not Available"
                    End If

                    ' MailMessage accepts a comma-separated recipient string, so the raiser and
                    ' the support desk both receive the same message.
                    RaiserMailIDs = ToMailID & ",support.admin@helpdesk.example"
                Else
                    ' With no mail ID on file, only the support desk is mailed, and the greeting
                    ' uses the name found by the first lookup.
                    SenderName = LogByName
                    RaiserMailIDs = "support.admin@helpdesk.example"
                End If
                ' Each user-supplied or database value is HTML-encoded, so characters such as < or
                ' & in a description show as text and do not change the markup; only TicketNo and
                ' the formatted date are inserted raw.
                msg = "<font face='Verdana'>Dear <b>Mr/Ms/Mrs. " & WebUtility.HtmlEncode(SenderName) & "(" & WebUtility.HtmlEncode(RaisedBy) & ")-" & WebUtility.HtmlEncode(Centre) & vbNewLine & "</b> <BR><BR> The Following issue has been registered in the Sovereign Support Registry. " & _
                                                     "<br><br> Ticket Number:&nbsp; <B>" & TicketNo & "</B><BR>" & "Mobile No:&nbsp;" & WebUtility.HtmlEncode(MobNo) & "<BR>" & _
                                                     "Reported On:&nbsp;" & Format(SendDat, "dd-MMM-yyyy HH:mm:ss") & "<br>Reported By:&nbsp;" & WebUtility.HtmlEncode(SenderName) & _
                                                     "<br>Module     :&nbsp;" & WebUtility.HtmlEncode(cmbModule.Text) & "<br>Problem Type:&nbsp;" & WebUtility.HtmlEncode(cmbType.Text) & "<br>Problem Effect:&nbsp;" & WebUtility.HtmlEncode(cmbEffect.Text) & _
                                                      "<br>Priority:&nbsp;" & WebUtility.HtmlEncode(cmbPriority.Text) & _
                                                     "<br>Link:&nbsp;" & WebUtility.HtmlEncode(txtLink.Text) & _
                                                     "<br><br>Descriptions: <br> <U>" & WebUtility.HtmlEncode(txtDesc.Text) & "</U><br><br><BR>" & "-Sovereign Admin.</font>"
                ' The upload runs only now, because the FTP folder and file path are named after
                ' TicketNo; the attachment controls are reset afterwards so the next ticket starts
                ' without an image.
                If chkImage.Checked = True And txtFile.Text <> "" Then
                    UploadImage()
                    str = "Update SupportT Set ImagePath=@ImagePath where TicketNo=@TicketNo"
                    cmd = New SqlCommand(str, sqlCon)
                    cmd.Parameters.AddWithValue("@ImagePath", DestPath)
                    cmd.Parameters.AddWithValue("@TicketNo", CStr(TicketNo))
                    cmd.ExecuteNonQuery()
                    chkImage.Checked = False
                    cmdBrowse.Enabled = False
                    txtFile.Text = ""
                End If
                ' Mail is sent after the optional image update, so an upload or update exception
                ' stops before any mail goes out.
                SendEMail("support.admin@helpdesk.example", My.Settings.SMTPServer, RaiserMailIDs, "Support Required on " & cmbModule.Text, msg)
            End If
            MsgBox("Successfully Raised Your Ticket. Your Ticket Number is " & TicketNo, , "Raising Your Support Ticket")
            ' The description is left empty rather than refilled with the placeholder; LostFocus
            ' restores that only when the box loses focus.
            txtDesc.Text = ""
            lblTNo.Visible = False
            lblCnt.Text = "0"
            sqlCon.Close()
        Else
            Check()
        End If

    End Sub
    Private Sub SendEMail(ByVal SenderEmailId As String, ByVal SMTPServer As String, ByVal ToAddress As String, ByVal Subject As String, ByVal Message As String)
        ' The To string may hold several comma-separated addresses, as built in cmdSubmit_Click.
        Dim msg As New System.Net.Mail.MailMessage(SenderEmailId, ToAddress)
        Dim client As New System.Net.Mail.SmtpClient(SMTPServer)
        Try
            msg.IsBodyHtml = True
            msg.Subject = Subject
            msg.Body = Message
            client.Host = SMTPServer
            ' The first attempt uses SSL on port 587 with the "apikey" user name and the key from
            ' settings.
            client.EnableSsl = True
            client.Credentials = New System.Net.NetworkCredential("apikey", My.Settings.SMTPApiKey)
            client.Port = 587
            client.Send(msg)
        Catch ex As Exception
            ' Any failure on 587 triggers one retry on port 25 with the same SSL and credentials;
            ' if that also throws, the exception reaches the caller after Finally runs.
            client.Port = 25
            client.Send(msg)
        Finally
            ' Finally runs on success and on failure, so the client is always disposed.
            msg.To.Clear()
            client.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Each failing test shows its own message box, so several missing fields give several boxes in
    ''' a row.
    ''' </summary>
    Private Sub Check()
        If cmbModule.Text = "" Then MsgBox("Select a module.")
        If cmbType.Text = "" Then MsgBox("Select a Problem Type.")
        If cmbEffect.Text = "" Then MsgBox("Select a Effect of Problem.")
        If cmbPriority.Text = "" Then MsgBox("Select your priority.")
        If txtLink.Text = "" Then MsgBox("Enter a Link.")
        If txtDesc.Text = "" Then MsgBox("Enter your support description.")
        If txtLink.Text = "Please enter the menu option where you are facing a problem" Then MsgBox("Please enter the menu option where you are facing a problem.")
    End Sub

    Private Sub cmdBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBrowse.Click
        ' Any error in the dialog or path handling jumps to Open_Error, which shows the error
        ' number and description.
        On Error GoTo Open_Error
        With OpenFileDialog1
            .Title = "Browsing for an Image File"
            .Filter = "Image files only |*.jpg|*.bmp|*.gif"
            .FilterIndex = 1
            .InitialDirectory = "c:\"
            .ShowDialog()
        End With
        txtFile.Text = OpenFileDialog1.FileName
        If txtFile.Text <> "" Then
            Dim result As String()
            Dim idx As Integer
            ' Splitting on the directory separator and keeping the last element gives the bare
            ' file name. For example, c:\pics\err.jpg yields err.jpg in FileName, which
            ' UploadImage later uses as the remote name.
            result = Split(txtFile.Text, IO.Path.DirectorySeparatorChar)
            For idx = 0 To UBound(result)
                If idx = UBound(result) Then
                    FileName = result(idx)
                    ' Built with whatever TicketNo holds at browse time, which comes before the
                    ' insert of the ticket being raised.
                    FilePath = My.Settings.SupportFtpServer & "/SupportFiles/Support/" & TicketNo & "/" & FileName
                End If
            Next
        Else
            MsgBox("Please select a file to proceed")
            cmdBrowse.Focus()
        End If
        ' Exit Sub keeps the normal path from falling into the error handler.
        Exit Sub
Open_Error:
        If Err.Number <> 0 Then MsgBox("Error:" & Err.Number & " - " & Err.Description, MsgBoxStyle.Exclamation, "Open")
    End Sub

    Private Sub cmdProceed_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
    ''' <summary>
    ''' Makes sure the ticket's FTP folder exists, then uploads the chosen file into it as FileName,
    ''' leaving the full remote path in DestPath. The caller relies on that order and on DestPath
    ''' being set when it returns.
    ''' </summary>
    Private Sub UploadImage()
        Dim ProductImage As Byte()
        Dim reqFTP As FtpWebRequest
        Dim requesstream As Stream
        Dim FTPServer As String
        Dim chunk As Object
        Dim UploadedOK As Boolean = False
        Dim ftpRequest2 As FtpWebRequest = Nothing
        Dim ftpStream As Stream = Nothing
        FTPServer = My.Settings.SupportFtpServer & "/SupportFiles/Support/" & TicketNo
        Dim FTPRequest As Object = FtpWebRequest.Create(FTPServer)
        FTPRequest.Credentials = New NetworkCredential(My.Settings.SupportFtpUser, My.Settings.SupportFtpPassword)
        FTPRequest.Method = WebRequestMethods.Ftp.ListDirectory
        ' The first MakeDirectory attempt swallows every exception, for example when the folder
        ' already exists, so that case never stops the upload.
        Try
            Dim ftpResponse As FtpWebResponse
            'Create Directory
            ftpRequest2 = DirectCast(FtpWebRequest.Create(New Uri(My.Settings.SupportFtpServer & "/SupportFiles/Support/" & TicketNo)), FtpWebRequest)
            ftpRequest2.Method = WebRequestMethods.Ftp.MakeDirectory
            ftpRequest2.UseBinary = True
            ftpRequest2.Credentials = New NetworkCredential(My.Settings.SupportFtpUser, My.Settings.SupportFtpPassword)
            ftpResponse = DirectCast(ftpRequest2.GetResponse(), FtpWebResponse)
            'Resource cleanup
            ftpStream = ftpResponse.GetResponseStream
            ftpStream.Close()
        Catch ex As Exception
            If Not ftpStream Is Nothing Then
                ftpStream.Close()
                ftpStream.Dispose()
            End If
        End Try

        Dim newFtpRequest As FtpWebRequest = Nothing
        Dim ftpStream1 As Stream = Nothing
        Dim strNewFile As String
        Dim newFTPRequest2 As Object
        strNewFile = My.Settings.SupportFtpServer & "/SupportFiles/Support/" & TicketNo
        newFTPRequest2 = FtpWebRequest.Create(strNewFile)
        newFTPRequest2.Credentials = New NetworkCredential(My.Settings.SupportFtpUser, My.Settings.SupportFtpPassword)
        newFTPRequest2.Method = WebRequestMethods.Ftp.ListDirectory
        ' Listing the folder acts as an existence check. A 550 (file unavailable) reply means the
        ' folder is still missing, so creation is tried once more; any other WebException status
        ' is ignored.
        Try
            Using ftpResponse As FtpWebResponse = newFTPRequest2.GetResponse()
            End Using
        Catch ex As WebException
            Dim response As FtpWebResponse = DirectCast(ex.Response, FtpWebResponse)
            If response.StatusCode = FtpStatusCode.ActionNotTakenFileUnavailable Then
                Try
                    Dim dirResponse As FtpWebResponse
                    'Create Directory
                    newFtpRequest = DirectCast(FtpWebRequest.Create(New Uri(My.Settings.SupportFtpServer & "/SupportFiles/Support/" & TicketNo)), FtpWebRequest)
                    newFtpRequest.Method = WebRequestMethods.Ftp.MakeDirectory
                    newFtpRequest.UseBinary = True
                    newFtpRequest.Credentials = New NetworkCredential(My.Settings.SupportFtpUser, My.Settings.SupportFtpPassword)
                    dirResponse = DirectCast(newFtpRequest.GetResponse(), FtpWebResponse)
                    'Resource cleanup
                    ftpStream1 = dirResponse.GetResponseStream
                    ftpStream1.Close()
                    dirResponse.Close()
                Catch ex1 As Exception
                    If Not ftpStream1 Is Nothing Then
                        ftpStream1.Close()
                        ftpStream1.Dispose()
                    End If
                End Try
            End If
        End Try

        ' FileName must already have been set by cmdBrowse_Click; the local source is the full
        ' path in txtFile.
        foundfile = FileName

        DestPath = My.Settings.SupportFtpServer & "/SupportFiles/Support/" & TicketNo & "/" & foundfile
        reqFTP = FtpWebRequest.Create(DestPath)
        reqFTP.Credentials = New NetworkCredential(My.Settings.SupportFtpUser, My.Settings.SupportFtpPassword)
        reqFTP.Method = WebRequestMethods.Ftp.UploadFile
        ' The whole file is read into memory before the request stream is opened.
        ProductImage = File.ReadAllBytes(txtFile.Text)
        requesstream = reqFTP.GetRequestStream
        ' The chunk count is the size in MiB, rounded by Convert.ToInt16. For 2.5 MiB (2621440
        ' bytes), 2.5 rounds to even, giving 2. Chunk 0 writes 1048576 bytes, and chunk 1, the
        ' last, writes the remaining 1572864. So the final chunk always takes whatever is left.
        If Convert.ToInt16(ProductImage.Length / 1048576) > 0 Then
            For chunk = 0 To Convert.ToInt16(ProductImage.Length / 1048576) - 1
                If chunk = Convert.ToInt16(ProductImage.Length / 1048576) - 1 Then
                    requesstream.Write(ProductImage, (chunk * 1024 * 1024), ProductImage.Length - (chunk * 1024 * 1024))
                Else
                    requesstream.Write(ProductImage, (chunk * 1024 * 1024), 1048576)
                End If
            Next
            UploadedOK = True
            requesstream.Close()
            requesstream.Dispose()
        Else
            requesstream.Write(ProductImage, 0, ProductImage.Length)
            UploadedOK = True
            requesstream.Close()
            requesstream.Dispose()
        End If

    End Sub
    Private Sub chkImage_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkImage.CheckedChanged
        ' The browse button is usable only while the attach-image box is ticked.
        If chkImage.Checked = True Then
            cmdBrowse.Enabled = True
        Else
            cmdBrowse.Enabled = False
        End If
    End Sub
    Private Sub SupportRaise_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ' Background painting is handed to ERPHOME using the same "ControlPanel" scheme applied on
        ' load.
        ERPHOME.formback("ControlPanel", Me, e)
    End Sub
    Private Sub Button21_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

    Private Sub Button21_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button21.Click
        Me.Close()
    End Sub

    Private Sub txtLink_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLink.GotFocus
        ' Clears the hint so the user can type; unlike the description box, nothing puts the hint
        ' back.
        If txtLink.Text = "Please enter the menu option where you are facing a problem" Then
            txtLink.Text = ""
        End If
    End Sub

    Private Sub txtLink_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLink.LostFocus
        ' Leaving the box empty or still holding the hint shows a reminder each time focus leaves
        ' it.
        If txtLink.Text = "Please enter the menu option where you are facing a problem" Or txtLink.Text = "" Then
            MsgBox("Please enter the menu option where you are facing a problem")
        End If
    End Sub

    Private Sub cmbType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbType.SelectedIndexChanged
        ' Choosing this one problem type prompts the user to include identifying details in the
        ' description.
        If cmbType.Text = "Corrective Data Error" Then
            MsgBox("Please mention the complete information like BatchCode,Centre Code,TestDate,Test Centre,Program Code,Enrolment No/Registration No, etc., in your description.")
        End If
    End Sub
End Class
