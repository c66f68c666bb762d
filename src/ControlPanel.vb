' Operator control panel form whose menu items open other forms or run maintenance jobs. Access is
' checked in two ways: a row in the security table for the current uname with a given rights code,
' or user_level equal to "L3". On load, the form scales itself and shows the sovereign admin item
' only when a 'SOV' row exists. Cancelling a registration prompts for a number and runs a stored
' procedure on CN5. The PDC due item copies upcoming instalment reminders from instrfollow2 into
' sendsms, using the latest queued date as a watermark.
Imports System.Data.OleDb
Imports System.Data
Imports System.Data.SqlClient
Public Class ControlPanel
    ''' <summary>
    ''' Connection string read from settings when the form is created; only cancelregistration uses
    ''' it.
    ''' </summary>
    Public CN5 = My.Settings.institute_db
    Private Sub ControlPanel_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The flag passed to Change_Resolution is True whenever the form's width is anything other
        ' than exactly 1024.
        If Me.Width <> 1024 Then
            Change_Resolution(Me, True)
        Else
            Change_Resolution(Me, False)
        End If
        Dim sqlstr As String
        sqlstr = ERPHOME.CN1
        Dim Con As New OleDbConnection(sqlstr)
        Dim DS As New DataSet
        ' OleDb binds "?" parameters by position, so the name given to AddWithValue has no effect;
        ' only the single value for userid matters.
        Dim DA As New OleDbDataAdapter("Select * from security where userid=? and rights='SOV'", sqlstr)
        DA.SelectCommand.Parameters.AddWithValue("?", uname)
        Dim CB As New OleDbCommandBuilder(DA)
        Dim cmd As String
        DS.Clear()
        DS.Reset()
        DA.Fill(DS, "fd")
        cmd = ""
        ' Any matching row, even a duplicate, shows the item; zero rows hide it.
        If DS.Tables(0).Rows.Count > 0 Then
            SovereignAdminToolStripMenuItem.Visible = True
        Else
            SovereignAdminToolStripMenuItem.Visible = False
        End If
    End Sub

    Private Sub AdmissionTestsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AdmissionTestsToolStripMenuItem.Click
        Dim sqlstr As String
        Dim cmd As String
        sqlstr = ERPHOME.CN2
        Dim Con As New SqlConnection(sqlstr)
        Dim DS As New DataSet
        Dim DA As New SqlDataAdapter
        Dim cmd1 As SqlCommand
        ' Same rights check as on load, but against CN2 through SqlClient with a named parameter
        ' and the 'ATP' code.
        DA = New SqlDataAdapter("Select * from security where userid=@userid and rights='ATP'", sqlstr)
        DA.SelectCommand.Parameters.AddWithValue("@userid", uname)
        cmd1 = New SqlCommand
        cmd1 = DA.SelectCommand
        DS.Clear()
        DS.Reset()
        DA.Fill(DS, "fd")
        cmd = ""
        If DS.Tables(0).Rows.Count > 0 Then
            exampanel.Show()
        Else
            MsgBox("Sorry! You are not Authorised.")
        End If
    End Sub

    Private Sub UserMnagementToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles UserMnagementToolStripMenuItem.Click
        ' The comparison is exact, so "L3" in another case or with spaces is refused.
        If user_level = "L3" Then
            usermgmt.Show()
        Else
            MsgBox("Sorry! You are not Authorised.")
        End If
    End Sub

    Private Sub ExitToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExitToolStripMenuItem.Click
        Me.Close()
    End Sub

    Private Sub ProgramsAvailableToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ProgramsAvailableToolStripMenuItem.Click
        If user_level = "L3" Then
            ProgramAvailability.Show()
        Else
            MsgBox("Sorry! you can not edit this information.")
        End If
    End Sub

    Private Sub PublishNewsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PublishNewsToolStripMenuItem.Click
        PublishNews.Show()
    End Sub

    Private Sub CancelRegistrationToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CancelRegistrationToolStripMenuItem.Click
        Dim regno
        ' InputBox returns an empty string when the user presses Cancel, so the Trim test below
        ' ends the action on both Cancel and blank input.
        regno = InputBox("Please Enter the institute_db Number to Cancel.", "institute_db Cancellation")
        If Trim(regno) = "" Then
            Exit Sub
        End If
        cancelregistration(regno)

    End Sub

    ''' <summary>
    ''' Returns a status string that the click handler does not read; the user sees only the message
    ''' boxes.
    ''' </summary>
    Private Function cancelregistration(ByVal regno) As String
        Dim Con As New SqlConnection(CN5)
        Dim cmd As New SqlCommand
        Dim Ent2
        Dim Ent3
        Dim result
        cmd.CommandType = CommandType.StoredProcedure
        cmd.CommandText = "cancel_registration"

        cmd.Connection = Con

        Ent2 = New SqlParameter("@regno", SqlDbType.VarChar)
        cmd.Parameters.Clear()
        cmd.Parameters.Add(Ent2)
        Ent2.Value = Trim(regno)

        Ent3 = New SqlParameter("@myerror", SqlDbType.Int)
        cmd.Parameters.Add(Ent3)
        Ent3.Value = 0

        Con.Open()
        ' ExecuteScalar takes the first column of the first row the procedure returns; 1 means
        ' cancelled, 0 means not found, and any other value gives the generic text with no message
        ' box.
        result = cmd.ExecuteScalar
        Con.Close()

        Select Case result
            Case 0
                MsgBox("Sorry!!Rregistration Number Not found.")
                cancelregistration = "Error"
            Case 1
                MsgBox("institute_db  Cancelled.")
                cancelregistration = "Completed"
            Case Else
                cancelregistration = "Unable to Complete the request."
        End Select
    End Function

    Private Sub CancelEnrollmentToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CancelEnrollmentToolStripMenuItem.Click

    End Sub

    Private Sub SendSMSPDCDueToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SendSMSPDCDueToolStripMenuItem.Click
        'Instrfollow2 
        Call pdcload()
        ' Shown after pdcload returns, whatever number of rows it queued.
        MsgBox("Completed Picking up the Details")
    End Sub

    Private Sub pdcload()
        Dim Con As OleDbConnection
        Dim DS As DataSet
        Dim DA As OleDbDataAdapter
        Dim CB As OleDbCommandBuilder
        Dim sqlstr As String
        Dim lastdate, fuldate As Object
        Dim rr1 As Object
        Dim maxfollw As Object
        lastdate = ""
        sqlstr = "Provider=SQLOLEDB;" & My.Settings.institute_db
        Con = New OleDbConnection(sqlstr)
        DS = New DataSet
        ' The latest sourcedate already queued as 'Pdcdue' acts as a watermark, so instalments
        ' handled in earlier runs are not queued again.
        DA = New OleDbDataAdapter("Select max(sourcedate) from sendsms where msgtype='Pdcdue' ", sqlstr)
        CB = New OleDbCommandBuilder(DA)
        DS.Clear()
        DS.Reset()
        DA.Fill(DS, "fd3")

        ' An aggregate query returns one row even when no rows match, holding NULL before the
        ' first run; lastdate then stays an empty string.
        If Not IsDBNull(DS.Tables(0).Rows(0).Item(0)) Then
            lastdate = DS.Tables(0).Rows(0).Item(0)

        End If
        Con.Close()
        ' On the first run, every instalment with insdated up to nine days after today is taken,
        ' including overdue ones; for example, a run on day D takes everything up to D+9.
        If IsDBNull(lastdate) OrElse lastdate.ToString = "" Then
            DA = New OleDbDataAdapter("select 'Dear Parent, your ward ('+ Enrollmentno + '-' + candidatename + ') payment of Rs.'+  convert(varchar(10),insamount) + '(PDC ' +   instrumentno  + ' drawn from ' + left(drawnfrom,20) + ') is due on '+ convert(varchar(10),insdated,120) + '.For your info' as mesg, candidatemobile,insdated from instrfollow2 where insdated<='" & DateAdd(DateInterval.Day, 9, Today()).ToString("yyyy-MM-dd") & "'", sqlstr)
        Else
            ' On later runs, only instalments dated after the watermark day and up to nine days
            ' after the server's current time are taken.
            fuldate = "select 'Dear Parent, your ward ('+ Enrollmentno + '-' + candidatename + ') payment of Rs.'+  convert(varchar(10),insamount) + '(PDC ' +   instrumentno  + ' drawn from ' + left(drawnfrom,20) + ') is due on '+ convert(varchar(10),insdated,120) + '.For your info' as mesg, candidatemobile,insdated from instrfollow2 where insdated>'" & Convert.ToDateTime(lastdate).ToString("yyyy-MM-dd") & "' and insdated<=dateadd(dayofyear,9,getdate())"
            DA = New OleDbDataAdapter(fuldate, sqlstr)
        End If
        CB = New OleDbCommandBuilder(DA)
        DS.Clear()
        DS.Reset()
        DA.Fill(DS, "fd3")
        If DS.Tables(0).Rows.Count > 0 Then
            lastdate = ""
            Dim i As Integer
            Dim sqlc As SqlCommand
            Dim Con1 As SqlConnection
            Con1 = New SqlConnection
            Con1.ConnectionString = My.Settings.institute_db
            Con1.Open()
            Dim sdp As New SqlDataAdapter
            For i = 0 To DS.Tables("fd3").Rows.Count - 1
                ' Only rows whose candidatemobile is exactly ten characters long are queued; any
                ' other row is skipped without notice.
                If DS.Tables(0).Rows(i).Item(1).ToString.Length = 10 Then
                    rr1 = "INSERT INTO sendsms (msgtype,mobileno,smsmsg,sourcedate) VALUES ('Pdcdue',@mobileno,@smsmsg,@sourcedate)"
                    fuldate = Convert.ToDateTime(DS.Tables(0).Rows(i).Item(2))
                    sqlc = New SqlCommand(rr1, Con1)
                    sqlc.Parameters.AddWithValue("@mobileno", DS.Tables(0).Rows(i).Item(1).ToString)
                    ' Single quotes are removed from the message text before it is stored.
                    sqlc.Parameters.AddWithValue("@smsmsg", Replace(DS.Tables(0).Rows(i).Item(0), Chr(39), ""))
                    ' The instalment's own due date is stored as sourcedate, so the next run's
                    ' max(sourcedate) moves forward to the latest due date queued here.
                    sqlc.Parameters.AddWithValue("@sourcedate", CDate(fuldate).ToString("yyyy-MM-dd HH:mm"))
                    sdp.InsertCommand = sqlc
                    sdp.InsertCommand.ExecuteNonQuery()
                End If
            Next
        End If

    End Sub
End Class
