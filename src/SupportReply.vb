' Records a support reply for the ticket currently selected on SupportViewAndResolve and mails the
' person who raised it. On load the form copies that ticket's description and earlier reply text
' and fills the status list from SupportStatusT. The reply button builds a timestamped message,
' updates the ticket's SupportT row, looks up the raiser's mail address and name in passpass, and
' sends an HTML notice through InstantSendEmail. The button caption picks one of two paths: the
' Update path also rewrites Descriptions, and the reply path can stamp ResolvedOn. Ticket values
' are read from SupportViewAndResolve when the button is clicked, so that form must still hold the
' selected ticket.
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports System.Net.Mail

Public Class SupportReply
    ''' <summary>
    ''' Data access objects and message strings are kept as form fields and rebuilt inside each
    ''' handler, so nothing carries over between clicks except the values copied into them.
    ''' </summary>
    Dim da As New SqlClient.SqlDataAdapter
    Dim ds As New DataSet
    Dim da1 As New SqlClient.SqlDataAdapter
    Dim ds1 As DataSet
    Dim str As String
    Dim str1 As String
    Dim RaisedBy, ReplyBy As String
    Dim i As Integer
    Dim TicketNo As Long
    Dim sqlCon As New SqlClient.SqlConnection
    Dim SentDat As Date
    Dim ReplyDat As Date
    Dim cmd As SqlCommand
    Dim ReturnVal As String
    Dim msg As String
    Dim RepMsg, UpdatMsg As String
    Dim MailSubj As String
    Dim ReplyToMailID, ReplyToName As String
    Dim Status As String
    Dim ToMailIDs As String

    ''' <summary>
    ''' Connection string from application settings; each handler builds a new SqlConnection from
    ''' it.
    ''' </summary>
    Dim Conn As String = My.Settings.erp_db

    Private Sub Button21_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button21.Click
        Me.Close()
    End Sub

    Private Sub SupportReply_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Layout and colours are left to shared ERPHOME routines before any data is loaded.
        ERPHOME.Change_Resolution(Me, True)
        ERPHOME.setobjects(sender, CP_Forecolor, "ControlPanel")
        ' Both boxes are seeded from SupportViewAndResolve, so that form needs a ticket loaded
        ' before this one opens.
        txtSRDesc.Text = SupportViewAndResolve.Desc
        txtPreviousMail.Text = SupportViewAndResolve.txtReplyMsg.Text


        sqlCon = New SqlClient.SqlConnection()
        sqlCon.ConnectionString = Conn
        str = "Select distinct status from SupportStatusT"
        ds = New DataSet
        da = New SqlClient.SqlDataAdapter(str, sqlCon)
        sqlCon.Open()
        da.Fill(ds, "SupportStatusT")

        ' Clearing first stops a repeated load from duplicating entries. One item is added per
        ' distinct status row. An empty table leaves the list empty, and the status then stays
        ' unchanged on save.
        cmbStChange.Items.Clear()

        For i = 0 To ds.Tables(0).Rows.Count - 1
            cmbStChange.Items.Add(ds.Tables(0).Rows(i).Item(0))

        Next

    End Sub

    Private Sub cmdRep_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRep.Click
        ' Format yields a string that is converted back into the Date field, which drops
        ' fractional seconds, e.g. 14:05:33.870 becomes 14:05:33.
        ReplyDat = Format(Now, "dd-MMM-yyyy HH:mm:ss")
        Dim InstaEmail As New InstantSendEmail.InstantEmail

        ' The raiser is the support-from field when it is filled, otherwise the plain from field.
        ' This value is later matched against passpass.EmpCode to find the mail recipient.
        If SupportViewAndResolve.txtSupportFrom.Text <> "" Then
            RaisedBy = SupportViewAndResolve.txtSupportFrom.Text
        Else
            RaisedBy = SupportViewAndResolve.txtFrom.Text
        End If
        ReplyBy = SupportViewAndResolve.LogID
        Status = cmbStChange.Text
        ' The new reply is appended to the earlier reply text: previous text, a newline, "Replied
        ' On:" with the timestamp, another newline, then the reply typed now.
        RepMsg = txtPreviousMail.Text + "" + ControlChars.NewLine + "Replied On:" + ReplyDat + "" + ControlChars.NewLine + "" + txtReplyMsg.Text


        ' TicketNo is a Long, so non-numeric ticket text raises a conversion error here, before
        ' any database work.
        TicketNo = SupportViewAndResolve.txtTNo.Text
        SentDat = SupportViewAndResolve.SendDat
        ' Same appending scheme as RepMsg, but built on the description and marked "Appended On:".
        UpdatMsg = txtSRDesc.Text + "" + ControlChars.NewLine + "Appended On:" + ReplyDat + "" + ControlChars.NewLine + "" + txtReplyMsg.Text
        ' The exact caption "Update" selects the path that also rewrites Descriptions; any other
        ' caption takes the reply path below.
        If cmdRep.Text = "Update" Then
            ' With no status chosen, the statement leaves out the Status column, so the ticket
            ' keeps its current status.
            If cmbStChange.Text <> "" Then
                str = "Update SupportT set Status=@Status,Descriptions=@Descriptions,LastLogBy=@LastLogBy,LastLogTime=@LastLogTime,ReplyMsg=@ReplyMsg,DatOfReply=@DatOfReply,RepliedBy=@RepliedBy where TicketNo=@TicketNo"
            Else
                str = "Update SupportT set Descriptions=@Descriptions,LastLogBy=@LastLogBy,LastLogTime=@LastLogTime,ReplyMsg=@ReplyMsg,DatOfReply=@DatOfReply,RepliedBy=@RepliedBy where TicketNo=@TicketNo"
            End If

            sqlCon = New SqlClient.SqlConnection()
            sqlCon.ConnectionString = Conn

            cmd = New SqlCommand(str, sqlCon)
            cmd.Parameters.AddWithValue("@Status", Status)
            cmd.Parameters.AddWithValue("@Descriptions", UpdatMsg)
            cmd.Parameters.AddWithValue("@LastLogBy", SupportViewAndResolve.LogID)
            ' Times are sent as "yyyy-MM-dd HH:mm:ss" strings. LastLogTime reads Now again, so it
            ' can differ slightly from DatOfReply.
            cmd.Parameters.AddWithValue("@LastLogTime", Format(Now, "yyyy-MM-dd HH:mm:ss"))
            cmd.Parameters.AddWithValue("@ReplyMsg", RepMsg)
            cmd.Parameters.AddWithValue("@DatOfReply", Format(ReplyDat, "yyyy-MM-dd HH:mm:ss"))
            cmd.Parameters.AddWithValue("@RepliedBy", ReplyBy)
            cmd.Parameters.AddWithValue("@TicketNo", CStr(TicketNo))

            sqlCon.Open()
            cmd.ExecuteNonQuery()

            ' Only employees with a non-empty mail address match. If RaisedBy finds no such row,
            ' no mail is sent.
            str1 = "Select CandidateMailID,EmpName  from passpass where EmpCode=@EmpCode and CandidateMailID<>'' and CandidateMailID IS NOT NULL"
            ds1 = New DataSet
            da1 = New SqlClient.SqlDataAdapter(str1, sqlCon)
            da1.SelectCommand.Parameters.AddWithValue("@EmpCode", RaisedBy)
            da1.Fill(ds1, "Passpass")
            If ds1.Tables(0).Rows.Count > 0 Then
                If Not IsDBNull(ds1.Tables(0).Rows(0).Item(0)) Then
                    ReplyToMailID = ds1.Tables(0).Rows(0).Item(0)
                Else
                    ReplyToMailID = ""
                End If
                ' Only the first matching row supplies the recipient.
                ReplyToName = ds1.Tables(0).Rows(0).Item(1)

                TicketNo = SupportViewAndResolve.txtTNo.Text
                ' Text typed by users is HTML-encoded so that any markup in it displays literally.
                ' The ticket number and dates are produced by the code itself.
                msg = "<font face='Verdana'>Dear <b>Mr/Ms/Mrs. " + System.Net.WebUtility.HtmlEncode(ReplyToName) + ControlChars.NewLine + "</b> <BR><BR> The Reply for the following issue. <br><br> Ticket Number:&nbsp; <B>" + CStr(TicketNo) + "</B><BR>Reported On:&nbsp;" + Format(SentDat, "dd-MMM-yyyy HH:mm:ss") + "<br>Module     :&nbsp;" + System.Net.WebUtility.HtmlEncode(SupportViewAndResolve.ModuleName) + "<br>Problem Type:&nbsp;" + System.Net.WebUtility.HtmlEncode(SupportViewAndResolve.ProblemType) + "<br>Problem Effect:&nbsp;" + System.Net.WebUtility.HtmlEncode(SupportViewAndResolve.Effect) + "<br><br>Descriptions: <br> " + System.Net.WebUtility.HtmlEncode(SupportViewAndResolve.Desc) + "<br><br><h3>Previous Mail</h3><BR>" + System.Net.WebUtility.HtmlEncode(txtSRDesc.Text) + "<br><br><h3>Reply Message</h3><BR>" + System.Net.WebUtility.HtmlEncode(txtReplyMsg.Text) + "<br><br>-Sovereign Admin.</font>"
                ' A fixed administrative mailbox always receives the notice; the raiser's address
                ' goes first in the comma-separated list when one was found.
                If ReplyToMailID <> "" Then
                    ToMailIDs = ReplyToMailID + ",erp.admin@mail.example"
                Else
                    ToMailIDs = "erp.admin@mail.example"
                End If
                Dim ei As New InstantSendEmail.InstantEmail
                ei.SendEMailWithoutAttachment("erp.admin@mail.example", ToMailIDs, "Reply for your support TicketNo " + CStr(TicketNo), msg, "", "")
                sqlCon.Close()
            End If

            ' This confirmation appears after the database update even when no recipient row was
            ' found and no mail went out.
            MsgBox("Successfully Updated.", MsgBoxStyle.OkOnly)
        Else
            If cmbStChange.Text <> "" Then
                ' Only the exact status text "Resolved" stamps ResolvedOn, and it uses the same
                ' time as the reply.
                If cmbStChange.Text = "Resolved" Then
                    str = "Update SupportT set Status=@Status,ReplyMsg=@ReplyMsg,DatOfReply=@DatOfReply,ResolvedOn=@ResolvedOn,RepliedBy=@RepliedBy,LastLogBy=@LastLogBy,LastLogTime=@LastLogTime where TicketNo=@TicketNo"
                Else
                    str = "Update SupportT set Status=@Status,ReplyMsg=@ReplyMsg,DatOfReply=@DatOfReply,RepliedBy=@RepliedBy,LastLogBy=@LastLogBy,LastLogTime=@LastLogTime where TicketNo=@TicketNo"
                End If
            Else
                str = "Update SupportT set ReplyMsg=@ReplyMsg,DatOfReply=@DatOfReply,RepliedBy=@RepliedBy,LastLogBy=@LastLogBy,LastLogTime=@LastLogTime where TicketNo=@TicketNo"
            End If

            sqlCon = New SqlClient.SqlConnection()
            sqlCon.ConnectionString = Conn

            cmd = New SqlCommand(str, sqlCon)
            ' All parameters are added on every path; @Status and @ResolvedOn are referenced only
            ' by the statements that name those columns.
            cmd.Parameters.AddWithValue("@Status", Status)
            cmd.Parameters.AddWithValue("@ReplyMsg", RepMsg)
            cmd.Parameters.AddWithValue("@DatOfReply", Format(ReplyDat, "yyyy-MM-dd HH:mm:ss"))
            cmd.Parameters.AddWithValue("@ResolvedOn", Format(ReplyDat, "yyyy-MM-dd HH:mm:ss"))
            cmd.Parameters.AddWithValue("@RepliedBy", ReplyBy)
            cmd.Parameters.AddWithValue("@LastLogBy", SupportViewAndResolve.LogID)
            cmd.Parameters.AddWithValue("@LastLogTime", Format(Now, "yyyy-MM-dd HH:mm:ss"))
            cmd.Parameters.AddWithValue("@TicketNo", CStr(TicketNo))

            sqlCon.Open()

            cmd.ExecuteNonQuery()
            ' Same recipient lookup as on the Update path, run on the connection still open from
            ' the update.
            str1 = "Select CandidateMailID,EmpName  from passpass where EmpCode=@EmpCode and CandidateMailID<>'' and CandidateMailID IS NOT NULL"
            ds1 = New DataSet
            da1 = New SqlClient.SqlDataAdapter(str1, sqlCon)
            da1.SelectCommand.Parameters.AddWithValue("@EmpCode", RaisedBy)
            da1.Fill(ds1, "Passpass")
            If ds1.Tables(0).Rows.Count > 0 Then

                If Not IsDBNull(ds1.Tables(0).Rows(0).Item(0)) Then
                    ReplyToMailID = ds1.Tables(0).Rows(0).Item(0)
                Else
                    ReplyToMailID = ""
                End If
                ReplyToName = ds1.Tables(0).Rows(0).Item(1)

                TicketNo = SupportViewAndResolve.txtTNo.Text
                msg = "<font face='Verdana'>Dear <b>Mr/Ms/Mrs. " + System.Net.WebUtility.HtmlEncode(ReplyToName) + ControlChars.NewLine + "</b> <BR><BR> The Reply for the following issue. <br><br> Ticket Number:&nbsp; <B>" + CStr(TicketNo) + "</B><BR>Reported On:&nbsp;" + Format(SentDat, "dd-MMM-yyyy HH:mm:ss") + "<br>Module     :&nbsp;" + System.Net.WebUtility.HtmlEncode(SupportViewAndResolve.ModuleName) + "<br>Problem Type:&nbsp;" + System.Net.WebUtility.HtmlEncode(SupportViewAndResolve.ProblemType) + "<br>Problem Effect:&nbsp;" + System.Net.WebUtility.HtmlEncode(SupportViewAndResolve.Effect) + "<br><br>Descriptions: <br> " + System.Net.WebUtility.HtmlEncode(SupportViewAndResolve.Desc) + "<br><br><h3>Previous Mail</h3><BR>" + System.Net.WebUtility.HtmlEncode(txtSRDesc.Text) + "<br><br><h3>Reply Message</h3><BR>" + System.Net.WebUtility.HtmlEncode(txtReplyMsg.Text) + "<br><br>-Sovereign Admin.</font>"
                If ReplyToMailID <> "" Then
                    ToMailIDs = ReplyToMailID + ",erp.admin@mail.example"
                Else
                    ToMailIDs = "erp.admin@mail.example"
                End If
                Dim ei As New InstantSendEmail.InstantEmail
                ei.SendEMailWithoutAttachment("erp.admin@mail.example", ToMailIDs, "Reply for your support TicketNo " + CStr(TicketNo), msg, "", "")
                ' On this path the confirmation is shown only when a recipient row was found.
                MsgBox("Reply has been sent.", MsgBoxStyle.OkOnly)
                sqlCon.Close()
            End If
        End If
    End Sub
    Private Sub SendEMail(ByVal SenderEmailId As String, ByVal SMTPServer As String, ByVal ToAddress As String, ByVal Subject As String, ByVal Message As String)
        Dim msg As System.Net.Mail.MailMessage = New System.Net.Mail.MailMessage(SenderEmailId, ToAddress)
        Dim smtp As System.Net.Mail.SmtpClient = New System.Net.Mail.SmtpClient(SMTPServer)
        Try
            msg.IsBodyHtml = True
            msg.Subject = Subject
            msg.Body = Message

            smtp.Host = SMTPServer
            smtp.EnableSsl = True
            smtp.Credentials = New System.Net.NetworkCredential("apikey", My.Settings.SupportReplyApiKey)
            smtp.Port = 587
            smtp.Send(msg)
            MsgBox("Reply has been sent.", MsgBoxStyle.OkOnly)
        Catch ex As System.Net.Mail.SmtpException
            smtp.Port = 25
            smtp.Send(msg)
            MsgBox("Reply has been sent.", MsgBoxStyle.OkOnly)
        Catch ex As Exception
            MsgBox("Exception:" + ex.Message, MsgBoxStyle.OkOnly)
        Finally
            msg.To.Clear()
            smtp.Dispose()
        End Try
    End Sub

    Private Sub SupportReply_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        ' Background painting is delegated to ERPHOME under the "ControlPanel" key, the same key
        ' passed at load.
        ERPHOME.formback("ControlPanel", Me, e)
    End Sub
End Class
