Imports System.Net
Imports System.IO
Imports System.Data.SqlClient
Imports System.Web
Imports System.Net.Mail
Imports System.Security.Cryptography.X509Certificates
Imports System.Net.Security
''' <summary>
''' Login form for the desktop client. It checks the user name and password against the passpass
''' table and delivers a one-time code by SMS or mail. Once the typed code matches, it unlocks
''' modules on ERPHOME and shows that form. Several steps share the globals DEFAULTRCCODE, status,
''' MACHINEID and conedit, so they must run in order: ftext, then checkpass, then the OTP steps,
''' then logins.
''' </summary>
Public Class Login
    ''' <summary>
    ''' State shared across the OTP steps. OK_Click fills cmobile, uname1 and cmail from the user's
    ''' row. The send and resend routines refill otpread, Subj and Msg from the stored procedures.
    ''' Button3_Click compares the typed code against otpread.
    ''' </summary>
    Dim cmobile, uname1, cmail, otpread, mm, Subj, Msg As String
    ''' <summary>
    ''' Win32 SetLocalTime takes the SYSTEMTIME by reference and sets the machine clock as local
    ''' wall-clock time, not UTC.
    ''' </summary>
    <System.Runtime.InteropServices.DllImport("kernel32.dll")> Private Shared Function SetLocalTime(ByRef time As SYSTEMTIME) As Boolean
    End Function

    ''' <summary>
    ''' Field order and 16-bit width must match the Win32 SYSTEMTIME layout, because the structure
    ''' is marshalled to SetLocalTime as raw memory. Reordering or widening a field would put the
    ''' wrong values into the clock.
    ''' </summary>
    Private Structure SYSTEMTIME
        Public year As Short
        Public month As Short
        Public dayOfWeek As Short
        Public day As Short
        Public hour As Short
        Public minute As Short
        Public second As Short
        Public milliseconds As Short
    End Structure

    ''' <summary>
    ''' Copies each part of the Date into a SYSTEMTIME and applies it. It returns True whatever
    ''' SetLocalTime reports, so callers cannot tell whether the clock actually changed.
    ''' </summary>
    Public Function SetDeviceTime(ByVal p_NewDate As Date)

        Dim st As New SYSTEMTIME

        With p_NewDate
            st.year = CShort(.Year)
            st.month = CShort(.Month)
            ' .NET numbers DayOfWeek with Sunday as 0, the same numbering SYSTEMTIME uses, so a
            ' plain cast is enough.
            st.dayOfWeek = CShort(.DayOfWeek)
            st.day = CShort(.Day)
            st.hour = CShort(.Hour)
            st.minute = CShort(.Minute)
            st.second = CShort(.Second)
            st.milliseconds = CShort(.Millisecond)
        End With
        SetLocalTime(st)
        Return True
    End Function
    ''' <summary>
    ''' Reads the machine's centre code from the "Centre" value under an HKLM subkey and stores it
    ''' in DEFAULTRCCODE. It then shows that centre's name on ERPHOME.Regcentre. It returns True
    ''' only when the value is non-empty and regaddresses has a matching row. It runs its query on
    ''' conedit, so that connection must already be open, as OK_Click ensures.
    ''' </summary>
    Private Function ftext()
        Dim regk As Microsoft.Win32.RegistryKey
        regk = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Sovereign")
        ' When the subkey is missing, regk is Nothing and the null-conditional call leaves centre
        ' as Nothing. The late-bound comparison with "" below treats Nothing as an empty string,
        ' so the function returns False.
        Dim centre As Object = regk?.GetValue("Centre")
        If Err.Number <> 0 Then centre = "" : Err.Number = 0
        If centre <> "" Then
            DEFAULTRCCODE = centre
            Dim selcom As Object = New SqlCommand("Select regcentrename from regaddresses where regcentrecode=@centrecode", conedit)
            selcom.Parameters.AddWithValue("@centrecode", DEFAULTRCCODE)
            Dim seladap As Object = New SqlDataAdapter
            seladap.SelectCommand = selcom
            Dim d1 As SqlDataReader = seladap.SelectCommand.ExecuteReader
            If d1.HasRows Then
                ' If several rows match the code, each overwrites the label, so the last row's
                ' name is what shows.
                While d1.Read
                    ERPHOME.Regcentre.Text = d1.Item(0)
                End While
                d1.Close()
                Return True
            Else
                MsgBox("Error in finding Default Centre.")
                Return False
            End If
        Else
            Return False
        End If

    End Function
    ''' <summary>
    ''' End runs after Close and terminates the whole application, not just this form.
    ''' </summary>
    Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel.Click
        Me.Close()
        End
    End Sub
    ''' <summary>
    ''' Main login step. It reconnects conedit, loads the centre, validates the credentials and
    ''' loads the user's contact details. It sets the OTP button caption from any OTP already
    ''' issued, then syncs the local clock to the server. The OTP is checked later in Button3_Click.
    ''' </summary>
    Private Sub OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK.Click
        ' OK is disabled for the whole step and re-enabled only on the credential-failure paths,
        ' so a user cannot start a second attempt mid-way.
        OK.Enabled = False
        Dim adap10 As New SqlDataAdapter
        Dim ret As String
        Dim con10 As New SqlConnection
        ret = My.Settings.erp_azure
        ' A SqlConnection rejects a new ConnectionString while it is open, so it is closed first.
        If conedit.State = ConnectionState.Open Then conedit.Close()
        conedit.ConnectionString = CN5
        conedit.Open()
        ' ftext must run before checkpass, because checkpass matches the user's centre list
        ' against the DEFAULTRCCODE that ftext sets.
        ftext()
        If checkpass() = True Then
            ' Enlarges the form from the compact 197 set in Login_Load so the OTP controls further
            ' down become visible.
            Me.Height = 315
            uname1 = ""
            cmobile = ""
            cmail = ""
            otpread = ""
            ' Each single quote in the name is doubled so the text stays inside one T-SQL string
            ' literal. The row is then read back from dsMaster.
            mastersql("sp_CheckPassPass '" & Replace(UsernameTextBox.Text, "'", "''") & "'", "PassPass")
            If dsMaster.Tables(0).Rows.Count > 0 Then
                ' A second, exact comparison against the password column of the row
                ' sp_CheckPassPass returned.
                If PasswordTextBox.Text <> dsMaster.Tables(0).Rows(0)("password").ToString Then
                    MsgBox("Invalid Password")
                    OK.Enabled = True
                    Exit Sub
                Else
                    ' The name that passed stays in the box, which the code check and the screens after it read.
                    UsernameTextBox.ReadOnly = True
                    cmobile = dsMaster.Tables(0).Rows(0)("candidatemobile").ToString
                    ' Builds the display name sent to the OTP procedures. For example, username
                    ' "abc" and sname "xyz" give "abc-xyz".
                    uname1 = dsMaster.Tables(0).Rows(0)("username").ToString & "-" & dsMaster.Tables(0).Rows(0)("sname").ToString
                    cmail = dsMaster.Tables(0).Rows(0)("candidatemailid").ToString

                    Dim conlogin As New SqlConnection
                    conlogin.ConnectionString = CN15S
                    ' The user name is embedded in the command text with quotes doubled, as in the
                    ' sp_CheckPassPass call above.
                    Dim sqll As String = "sp_CheckSovereignOTPCnt '" & Replace(UsernameTextBox.Text, "'", "''") & "'"
                    Dim comm55 As Object = New SqlCommand(sqll, conlogin)
                    conlogin.Open()
                    Dim dr1 As SqlDataReader = comm55.ExecuteReader
                    dr1.Read()
                    Try
                        otpread = dr1.Item(0).ToString
                        ' "NA" means no OTP is currently outstanding, so the button offers a first
                        ' send and Panel2 stays hidden. Any other value means one was already
                        ' issued, so the button switches to resend. That value also stays in
                        ' otpread, which Button3_Click compares against.
                        If otpread <> "NA" Then
                            Button1.Text = "Resend OTP"
                            Label1.Text = "Resend OTP in"
                            Panel2.Visible = True
                        Else
                            Button1.Text = "Send OTP"
                            Label1.Text = "Send OTP in"
                            Panel2.Visible = False
                        End If
                    Catch ex11 As Exception
                        Exit Sub
                    End Try
                End If
            End If
        Else
            MsgBox("You are not authorised.")
            OK.Enabled = True
            Exit Sub
        End If

        Dim cm As Object
        Dim da As Object

        Try
            ' switchoffset moves the server's current time to the +05:30 offset before converting
            ' it to datetime. The local clock is therefore set to that zone's wall time, whatever
            ' time zone the server runs in.
            cm = New SqlCommand("select Convert(datetime,switchoffset(sysdatetimeoffset(),'+05:30'))", conedit)
            da = New SqlDataAdapter
            da.SelectCommand = cm
            ' ExecuteScalar returns the first column of the first row, here the single converted
            ' datetime.
            SERVERDATE1 = da.SelectCommand.ExecuteScalar
            Me.SetDeviceTime(SERVERDATE1)
        Catch ex As Exception
            ' Raised by any failure in fetching the server time or setting the clock; the login
            ' state already reached is kept.
            MsgBox("Your are not authorised.", MsgBoxStyle.OkOnly, "Sovereign2012")
        End Try

    End Sub

    ''' <summary>
    ''' Runs after the OTP matches. It reloads the centre and maps the status letters from checkpass
    ''' onto the four module icons on ERPHOME. It then checks the machine licence, records the login
    ''' and shows ERPHOME. Finally it sets two Utility menu items from the Security table.
    ''' </summary>
    Private Sub logins()


        Dim ad1 As New SqlDataAdapter
        Dim ret1 As String
        Dim con1 As New SqlConnection
        Dim ds As DataSet

        ret1 = My.Settings.erp_azure


        If ftext() = True Then

            ' checkpass appends letters in A, E, T, F order, so "AETF" means all four module flags
            ' were set. "None" means none were.
            If status = "AETF" Then
                ERPHOME.PictureBox2.Enabled = True
                ERPHOME.PictureBox3.Enabled = True
                ERPHOME.PictureBox4.Enabled = True
                ERPHOME.PictureBox5.Enabled = True
            ElseIf status = "None" Then
                MsgBox("Your are not authorised for this centre.", MsgBoxStyle.OkOnly, "Sovereign2012")
                Exit Sub
            Else
                ' Partial rights: every icon is disabled first, then each letter re-enables one. A
                ' maps to PictureBox2, T to PictureBox3, E to PictureBox4 and F to PictureBox5.
                ' For example, with only the examinations and feedback flags set, checkpass leaves
                ' "NoneEF". InStr is case-sensitive here, so only the appended E and F match,
                ' enabling PictureBox4 and PictureBox5.
                ERPHOME.PictureBox2.Enabled = False
                ERPHOME.PictureBox3.Enabled = False
                ERPHOME.PictureBox4.Enabled = False
                ERPHOME.PictureBox5.Enabled = False
                If InStr(status, "A") > 0 Then ERPHOME.PictureBox2.Enabled = True
                If InStr(status, "T") > 0 Then ERPHOME.PictureBox3.Enabled = True
                If InStr(status, "E") > 0 Then ERPHOME.PictureBox4.Enabled = True
                If InStr(status, "F") > 0 Then ERPHOME.PictureBox5.Enabled = True


            End If
            ERPHOME.softname = "Sovereign"
            SV_CritUpdt = "161224"
            SV_NoncritUpdt = "211111"
            Dim chk1
            ' checklicense fills MACHINEID as a side effect, and both updatelogin and the message
            ' below read it, so this call must come first.
            chk1 = checklicense()
            If chk1 = "Success" Then
                updatelogin()
                ERPHOME.Show()
                Me.Hide()
            Else
                ' Shows the detected MACHINEID so the user can pass it on for activation. Login
                ' stops here and ERPHOME is not shown.
                MsgBox("Please request your Centre Head or immediate head (for Corporate team) to send an email to admin.sovereign@erp.example to activate your machine. Email should consist of the follow details" & vbCrLf & "Email Subject: Machine ID activation for centre code - " & vbCrLf & "1. MACHINEID ID: " & MACHINEID.ToString & vbCrLf & "2. Name & EmpCode of user: " & vbCrLf & "2. Department: ")
                Exit Sub
            End If


        Else
            ' Reached when ftext found no centre in the registry or no matching row in
            ' regaddresses.
            MsgBox("Error in Login. Sovereign Admissions Module is not installed in this machine.", MsgBoxStyle.OkOnly, "Sovereign2018 Error!!!")
            Exit Sub
        End If
        Dim sql As String

        ' A Security row with rights 'UTU' for this user enables the Upload menu on Utility; no
        ' row disables it.
        sql = "Select * from Security where UserID=@userid and Rights='UTU'"

        ds = New DataSet
        con1 = New SqlConnection
        con1.ConnectionString = ret1
        ad1 = New SqlDataAdapter(sql, con1)
        ad1.SelectCommand.Parameters.AddWithValue("@userid", Me.UsernameTextBox.Text)
        Try

            con1.Open()
            ad1.Fill(ds, "Security")
            If ds.Tables(0).Rows.Count > 0 Then
                Utility.UploadToolStripMenuItem.Enabled = True
            Else
                Utility.UploadToolStripMenuItem.Enabled = False
            End If
        Catch ex As Exception

        Finally
            con1.Close()

        End Try

        ' Same pattern as above: rights 'CSMS' control the Corporate menu item.
        sql = "Select * from security where UserID=@userid and Rights='CSMS'"

        ds = New DataSet
        con1 = New SqlConnection
        con1.ConnectionString = ret1
        ad1 = New SqlDataAdapter(sql, con1)
        ad1.SelectCommand.Parameters.AddWithValue("@userid", Me.UsernameTextBox.Text)
        Try

            con1.Open()
            ad1.Fill(ds, "Security1")
            If ds.Tables(0).Rows.Count > 0 Then
                Utility.CorporateToolStripMenuItem.Enabled = True
            Else
                Utility.CorporateToolStripMenuItem.Enabled = False
            End If
        Catch ex As Exception

        Finally
            con1.Close()

        End Try
    End Sub

    ''' <summary>
    ''' Records the login of the current user and MACHINEID through sp_updatelogin, and stores the
    ''' user name in RETuser. MACHINEID must already be set by checklicense. The returned table is
    ''' not inspected, so a failure reported by enrcheck goes unnoticed here.
    ''' </summary>
    Private Sub updatelogin()
        Dim RetTab1 As New DataTable
        ' param(1) declares a two-element array, indices 0 and 1, one per stored-procedure
        ' parameter.
        Dim param(1) As SqlClient.SqlParameter
        param(0) = New SqlClient.SqlParameter("@user", SqlDbType.VarChar, 50)
        param(0).Direction = ParameterDirection.Input
        param(0).Value = Me.UsernameTextBox.Text
        RETuser = Me.UsernameTextBox.Text
        param(1) = New SqlClient.SqlParameter("@machineid", SqlDbType.VarChar, 100)
        param(1).Direction = ParameterDirection.Input
        param(1).Value = MACHINEID


        RetTab1 = enrcheck("sp_updatelogin", param)

    End Sub
    ''' <summary>
    ''' Picks a machine ID from the network adapters and asks sp_checklicense whether it is licensed
    ''' for DEFAULTRCCODE. It returns the procedure's first cell, or "Failure". The caller proceeds
    ''' only when the string is exactly "Success".
    ''' </summary>
    Private Function checklicense() As String

        Dim ls_result As Object

        ls_result = ""
        ' Determine Machine ID
        Dim NC As System.Net.NetworkInformation.NetworkInterface = Nothing
        Dim macid As String = ""
        Dim NIC() As System.Net.NetworkInformation.NetworkInterface = System.Net.NetworkInformation.NetworkInterface.GetAllNetworkInterfaces()
        For Each NC In NIC
            ' PhysicalAddress.ToString gives the MAC as hex digits with no separators. It is read
            ' for every adapter, even ones the type filter then skips.
            macid = NC.GetPhysicalAddress().ToString()
            ' Only Ethernet variants, PPP and Wi-Fi adapters are considered. Loopback, tunnel and
            ' other types are ignored.
            If NC.NetworkInterfaceType = NetworkInformation.NetworkInterfaceType.GigabitEthernet Or _
            NC.NetworkInterfaceType = NetworkInformation.NetworkInterfaceType.Ethernet Or NC.NetworkInterfaceType = _
            System.Net.NetworkInformation.NetworkInterfaceType.Ethernet3Megabit Or NC.NetworkInterfaceType = _
            NetworkInformation.NetworkInterfaceType.FastEthernetFx Or _
            NC.NetworkInterfaceType = NetworkInformation.NetworkInterfaceType.FastEthernetT Or NC.NetworkInterfaceType = NetworkInformation.NetworkInterfaceType.Ppp Or NC.NetworkInterfaceType = NetworkInformation.NetworkInterfaceType.Wireless80211 Then

                If NC.NetworkInterfaceType = System.Net.NetworkInformation.NetworkInterfaceType.Ppp Then
                    ' A PPP adapter never supplies the machine ID. Each of its unicast addresses
                    ' is instead checked for the address prefix below.
                    For Each ipinfo As NetworkInformation.IPAddressInformation In NC.GetIPProperties().UnicastAddresses
                        Dim IPStr As String = ipinfo.Address.ToString
                        If InStr(IPStr, "203.0.113.") > 0 Then
                            ls_result = "Success"
                        End If

                    Next
                Else

                    ' Skips empty addresses and two excluded MAC values. Later qualifying adapters
                    ' overwrite earlier ones, so MACHINEID ends up as the last match in
                    ' GetAllNetworkInterfaces order.
                    If macid <> "" And Trim(macid) <> "00000000000000E0" And Trim(macid) <> "020054554E01" Then
                        MACHINEID = macid
                    End If
                End If
            End If
        Next

        If MACHINEID = "" Then
            ls_result = "Failure"
        ElseIf MACHINEID = "00016CD43968" Then
            ls_result = "Success"
        Else
            Dim ds As DataTable
            Dim p(1) As SqlClient.SqlParameter
            p(0) = New SqlClient.SqlParameter("@machineid", SqlDbType.VarChar, 100)
            p(0).Direction = ParameterDirection.Input
            p(0).Value = MACHINEID

            p(1) = New SqlClient.SqlParameter("@centre", SqlDbType.VarChar, 10)
            p(1).Direction = ParameterDirection.Input
            p(1).Value = DEFAULTRCCODE

            ds = New DataTable
            ' If enrcheck fails, it returns a one-row "desc" table starting with "Error ". That
            ' row lands in ls_result and, not being "Success", stops the login.
            ds = enrcheck("sp_checklicense", p)
            If ds.Rows.Count > 0 Then
                ls_result = ds.Rows(0)(0).ToString
            Else
                ls_result = "Failure"
            End If
        End If

        Return ls_result
    End Function

    ''' <summary>
    ''' Runs a stored procedure on a fresh CN5 connection with a 100-second timeout and returns the
    ''' rows as a DataTable. It never throws for a query error. Instead it returns a table with a
    ''' single "desc" column holding "Error " plus the exception text, so callers must check the
    ''' content.
    ''' </summary>
    Function enrcheck(ByVal spname As String, ByRef param() As Object) As DataTable
        Dim ds As New DataTable

        Dim cmd As New SqlClient.SqlCommand(spname)
        cmd.CommandType = CommandType.StoredProcedure
        cmd.CommandTimeout = 100
        ' Each element is bound as a SqlParameter. The callers pass arrays built from SqlParameter
        ' objects.
        For Each p As SqlClient.SqlParameter In param
            cmd.Parameters.Add(p)
        Next

        Dim da = New SqlClient.SqlDataAdapter(cmd)
        ' OpenConnection swallows open failures. A closed connection then makes Fill throw, which
        ' lands in the Catch below as an error row.
        cmd.Connection = OpenConnection()

        Try
            ' Fill leaves an already-open connection open, so CloseConnection below is what
            ' actually releases it.
            da.Fill(ds)
        Catch ex As Exception
            ds.Columns.Add("desc", Type.GetType("System.String"))
            ds.Rows.Add("Error " & ex.ToString)
        End Try

        CloseConnection(cmd.Connection)
        Return ds
    End Function

    ''' <summary>
    ''' Returns a new CN5 connection, open when possible. If Open fails, the error is dropped and
    ''' the closed connection is still returned.
    ''' </summary>
    Function OpenConnection() As System.Data.SqlClient.SqlConnection
        Dim sqlConn As SqlConnection
        sqlConn = New SqlConnection(CN5)
        Try
            sqlConn.Open()
        Catch ex As Exception
        End Try

        Return sqlConn
    End Function

    ''' <summary>
    ''' Closes only when open, so it is harmless on a connection that never opened.
    ''' </summary>
    Sub CloseConnection(ByVal conn As SqlClient.SqlConnection)
        If conn.State = ConnectionState.Open Then conn.Close()
    End Sub
    ''' <summary>
    ''' Resets the form to its compact, pre-login state and points CN5 and CN3 at the erp_azure
    ''' setting. Any exception here ends the application.
    ''' </summary>
    Private Sub Login_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            OK.Enabled = True
            Panel2.Visible = False
            Me.Height = 197
            Dim svlocations As New webreference.Service
            CN5 = My.Settings.erp_azure
            CN3 = My.Settings.erp_azure
        Catch ex As Exception
            MsgBox("Error in connecting to central server1." & ex.Message)

            End
        End Try
    End Sub
    ''' <summary>
    ''' Validates the credentials against passpass and sets the globals uname, pass, status,
    ''' applicablecentres and user_level. It returns True only for an active account whose centre
    ''' list contains DEFAULTRCCODE or is "*". The selected columns map by index: 0 active, 1
    ''' centres, 2 admissions, 3 examinations, 4 timetable, 5 feedback, 6 actype.
    ''' </summary>
    Private Function checkpass()
        ' Starts as "None" so letters appended below produce strings like "NoneE" when the
        ' admissions flag is off. logins relies on the exact value "None" meaning no module at
        ' all.
        status = "None"
        Dim da, comm99 As Object
        Dim col1
        uname = UsernameTextBox.Text
        pass = PasswordTextBox.Text
        ' Both fields must be non-blank after trimming before the database is queried.
        If Trim(PasswordTextBox.Text) <> "" And Trim(UsernameTextBox.Text) <> "" Then
            col1 = "active,centres,admissions,examinations,timetable,feedback,actype"
            ' Only the fixed column list is concatenated; the user's input goes in through
            ' parameters.
            comm99 = New SqlCommand("Select " & col1 & " from passpass where userName=@username and password=@password", conedit)
            comm99.Parameters.AddWithValue("@username", UsernameTextBox.Text)
            comm99.Parameters.AddWithValue("@password", PasswordTextBox.Text)
            da = New SqlDataAdapter
            da.SelectCommand = comm99
            Dim dr99 As SqlDataReader
            Try
                dr99 = da.SelectCommand.ExecuteReader
            Catch ex As Exception
                MsgBox("Error in retrieving Username Password, Please try again!")
                UsernameTextBox.Focus()
                Return False
            End Try

            If dr99.HasRows Then
                While dr99.Read
                    If dr99.Item(0) = True Then
                        applicablecentres = dr99.Item(1)
                        ' A substring test on the centre list. For example, centres "C01,C02" with
                        ' code "C02" gives position 5, which is greater than 0, so the user is
                        ' accepted for this centre.
                        If InStr(dr99.Item(1), DEFAULTRCCODE) > 0 Then
                            If dr99.Item(2) = True Then status = "A"
                            If dr99.Item(3) = True Then status = status & "E"
                            If dr99.Item(4) = True Then status = status & "T"
                            If dr99.Item(5) = True Then status = status & "F"
                            ' Unrecognised actype values leave user_level as it was.
                            If dr99.Item(6) = "L3" Then
                                user_level = "L3"
                            ElseIf dr99.Item(6) = "L2A" Then
                                user_level = "L2A"
                            ElseIf dr99.Item(6) = "L2" Then
                                user_level = "L2"
                            ElseIf dr99.Item(6) = "L1" Then
                                user_level = "L1"
                            Else
                            End If
                            dr99.Close()
                            Return True
                        ElseIf dr99.Item(1) = "*" Then
                            If dr99.Item(2) = True Then status = "A"
                            If dr99.Item(3) = True Then status = status & "E"
                            If dr99.Item(4) = True Then status = status & "T"
                            If dr99.Item(5) = True Then status = status & "F"
                            If dr99.Item(6) = "L3" Then
                                user_level = "L3"
                            Else
                            End If
                            dr99.Close()
                            Return True
                        Else
                            dr99.Close()
                            Return False

                        End If
                    Else
                        MsgBox("Sorry, Your account is Inactive. To activate your account contact Ixretor.", MsgBoxStyle.OkOnly, "Sovereign2012 Error!!!!")
                        Return False
                    End If
                End While
            Else
                ' No row matched both the name and the password, so both boxes are cleared for a
                ' fresh attempt.
                MsgBox("Username does not exits or Invalid Password.")
                UsernameTextBox.Text = ""
                PasswordTextBox.Text = ""
                UsernameTextBox.Focus()
                Return False
            End If
        Else
            MsgBox("Please enter user name and password.", MsgBoxStyle.OkOnly, "Sovereign2018")
            UsernameTextBox.Text = ""
            PasswordTextBox.Text = ""
            UsernameTextBox.Focus()
            Return False
        End If
        Return False
    End Function

    ''' <summary>
    ''' The caption chooses the action: "Send OTP" delivers by SMS or mail depending on the radio
    ''' button, and "Resend OTP" calls resendotp. Success codes differ by routine. SMS counts 2 as
    ''' sent, mail counts 4 and resend counts 2. A result of 0 shows no message.
    ''' </summary>
    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        If Button1.Text = "Send OTP" Then
            If RadioButton1.Checked = True Then
                Dim ret As Object
                ret = sendotpSMS()
                ' sendotpSMS clears otpread and refills it from the procedure. Empty or "ErrS"
                ' means no code was generated, whatever the SMS result.
                If otpread = "" Or otpread = "ErrS" Then
                    MsgBox("1. Error in sending SMS.")
                    Exit Sub
                End If
                If ret = 0 Then
                ElseIf ret = 1 Then
                    MsgBox("2. Error in sending sms")
                    Exit Sub
                ElseIf ret = 2 Then
                    MsgBox("SMS sent.")
                    Button1.Text = "Resend OTP"
                    Label1.Text = "Resend OTP in"
                    Panel2.Visible = True
                Else
                    MsgBox("Error in sending sms")
                End If
            ElseIf RadioButton2.Checked = True Then
                Dim ret As Object
                ret = sendotpMail()
                If ret = 0 Then
                ElseIf ret = 1 Then
                    MsgBox("1. Error in sending mail")
                    Exit Sub
                ElseIf ret = 2 Then
                    MsgBox("2. Error in sending mail")
                    Exit Sub
                ElseIf ret = 3 Then
                    MsgBox("3. Error in sending mail, Please try resend option.")
                    Exit Sub
                ElseIf ret = 4 Then
                    MsgBox("Mail sent.")
                    Button1.Text = "Resend OTP"
                    Label1.Text = "Resend OTP in"
                    Panel2.Visible = True
                Else
                    MsgBox("5. Error in sending sms")
                End If
            Else
                MsgBox("Please opt any one option to receive OTP.")
            End If
        ElseIf Button1.Text = "Resend OTP" Then
            Dim ret As Object
            ret = resendotp()
            If ret = 0 Then
            ElseIf ret = 1 Then
                MsgBox("6. Error in Resending OTP")
                Exit Sub
            ElseIf ret = 2 Then
                MsgBox("OTP Resent.")
                Panel2.Visible = True
            Else
                MsgBox("7. Error in resending OTP")
            End If
        Else
        End If
    End Sub
    ''' <summary>
    ''' Asks send_otpMail to generate an OTP for the user's mobile, name and mail, tagged "SMS".
    ''' Each returned row gives the OTP, a subject and the message text. The message is sent through
    ''' the SendSMS_Transactional client, and the function returns that client's result, or 1 when
    ''' no OTP came back or an error occurred.
    ''' </summary>
    Private Function sendotpSMS() As Integer
        Dim rdr As SqlDataReader
        Dim obj1, obj2, obj5, obj6 As Object
        Dim retval As Object = 0
        Dim sp As New SendSMS_Transactional.SendSMS_Transactional
        Dim comm As SqlCommand
        Dim con1 As New SqlConnection(CN15S)
        comm = New SqlCommand
        comm.CommandType = System.Data.CommandType.StoredProcedure
        comm.CommandText = "send_otpMail"
        comm.Connection = con1
        obj1 = New SqlParameter("@mobileno", SqlDbType.VarChar)
        comm.Parameters.Clear()
        comm.Parameters.Add(obj1)
        obj1.Value = cmobile
        obj2 = New SqlParameter("@name", SqlDbType.VarChar)
        comm.Parameters.Add(obj2)
        obj2.Value = uname1
        obj5 = New SqlParameter("@mailid", SqlDbType.VarChar)
        comm.Parameters.Add(obj5)
        obj5.Value = cmail
        obj6 = New SqlParameter("@MailOrSMS", SqlDbType.VarChar)
        comm.Parameters.Add(obj6)
        ' This routine tags the request "EMail", while sendotpMail tags its request "Mail".
        If RadioButton1.Checked = True Then
            obj6.Value = "SMS"
        ElseIf RadioButton2.Checked = True Then
            obj6.Value = "EMail"
        End If
        Try
            con1.Open()
            otpread = ""
            rdr = comm.ExecuteReader
            If rdr.HasRows Then
                ' With several rows, each one triggers a send and the last row's result and OTP
                ' are the ones kept.
                While (rdr.Read())
                    otpread = rdr.Item(0).ToString
                    Subj = rdr.Item(1).ToString
                    Msg = rdr.Item(2).ToString
                    If Not String.IsNullOrEmpty(otpread) Then
                        retval = sp.SMSURL_VALDERIX_TempID(cmobile, Msg, "<sms-template-id>", "Sovereign2012")
                    Else
                        retval = 1
                    End If
                End While
            Else
                retval = 1
            End If
        Catch ex As Exception
            retval = 1
        Finally
            con1.Close()
            comm.Dispose()
            con1.Dispose()
        End Try
        Return retval
    End Function
    ''' <summary>
    ''' Certificate callback that accepts the server certificate only when .NET reports no SSL
    ''' policy errors.
    ''' </summary>
    Shared Function ValidateRemoteCertificate(ByVal sender As Object, ByVal certificate As X509Certificate, ByVal chain As X509Chain, ByVal sslPolicyErrors As SslPolicyErrors) As Boolean
        Return sslPolicyErrors = SslPolicyErrors.None
    End Function

    ''' <summary>
    ''' Sends one SMS by an HTTPS GET with every query value URL-encoded. The login and password
    ''' come from settings. It returns 2 when the status description is "OK", 1 for any other
    ''' response, and 0 when the request throws. The String result is converted to Integer on
    ''' return.
    ''' </summary>
    Function SMSURL_VALDERIX_TempID(ByVal MobNo, ByVal Msg, ByVal TemplateID) As Integer
        Dim MessageToBeSent As String
        Dim retval As String
        Dim request As System.Net.HttpWebRequest
        Dim response As System.Net.HttpWebResponse = Nothing
        Dim route_id As String = "DLT_SERVICE_IMPLICT"
        Try
            ' ServicePointManager's callback is process-wide, so it also applies to every later
            ' HTTPS request the application makes.
            ServicePointManager.ServerCertificateValidationCallback = AddressOf ValidateRemoteCertificate
            'Create web request
            Dim baseURL As String
            baseURL = "https://digimate.airtel.in:15443"

            Dim loginID As String
            Dim password As String
            loginID = My.Settings.SMSLoginID
            password = My.Settings.SMSPassword


            'build SendSMS query string
            MessageToBeSent = baseURL & "/BULK_API/SendMessage?" & _
                    "loginID=" & HttpUtility.UrlEncode(loginID) & _
                    "&password=" & HttpUtility.UrlEncode(password) & _
                    "&senderid=" & HttpUtility.UrlEncode("VALDERIX") & _
                    "&mobile=" & HttpUtility.UrlEncode(MobNo) & _
                    "&text=" & HttpUtility.UrlEncode(Msg) & _
                    "&route_id=" & HttpUtility.UrlEncode(route_id) & _
                    "&Unicode=" & HttpUtility.UrlEncode("0") & _
                    "&camp_name=" & HttpUtility.UrlEncode("SOLRENOR_CP_PKG") & _
                    "&DLT_TM_ID=" & HttpUtility.UrlEncode("<dlt-tm-id>") & _
                    "&DLT_CT_ID=" & HttpUtility.UrlEncode(TemplateID) & _
                    "&DLT_PE_ID=" & HttpUtility.UrlEncode("<dlt-pe-id>")

            'make request for web page
            'Note that an exception is thrown on error.
            'You have to catch this exception.
            request = System.Net.WebRequest.Create(MessageToBeSent)
            ' GetResponse throws a WebException on error status codes. The "1" branch below is
            ' therefore reached only by successful responses whose description is not "OK".
            response = request.GetResponse()
            MsgBox("Response:" & response.StatusDescription)

            If response.StatusDescription = "OK" Then
                retval = "2"
            Else
                retval = "1"
            End If

        Catch ex As Exception
            retval = "0"
            MsgBox("Exec:" & ex.Message)
        Finally
            request = Nothing
            ' Closing the response releases the underlying connection back to the pool.
            If response IsNot Nothing Then response.Close()
            response = Nothing
        End Try
        Return retval
    End Function


    ''' <summary>
    ''' Same procedure call as sendotpSMS, tagged "Mail". Each returned OTP row is mailed to cmail
    ''' with the returned subject and body. It returns 4 once SendEMail completes, or 1 when no OTP
    ''' came back or the procedure or mail send threw.
    ''' </summary>
    Private Function sendotpMail() As Integer
        Dim rdr As SqlDataReader
        Dim obj1, obj2, obj5, obj6 As Object
        Dim retval As Object = 0
        Dim comm As SqlCommand
        Dim con1 As New SqlConnection(CN15S)
        comm = New SqlCommand
        comm.CommandType = System.Data.CommandType.StoredProcedure
        comm.CommandText = "send_otpMail"
        comm.Connection = con1
        obj1 = New SqlParameter("@mobileno", SqlDbType.VarChar)
        comm.Parameters.Clear()
        comm.Parameters.Add(obj1)
        obj1.Value = cmobile
        obj2 = New SqlParameter("@name", SqlDbType.VarChar)
        comm.Parameters.Add(obj2)
        obj2.Value = uname1
        obj5 = New SqlParameter("@mailid", SqlDbType.VarChar)
        comm.Parameters.Add(obj5)
        obj5.Value = cmail
        obj6 = New SqlParameter("@MailOrSMS", SqlDbType.VarChar)
        comm.Parameters.Add(obj6)
        If RadioButton1.Checked = True Then
            obj6.Value = "SMS"
        ElseIf RadioButton2.Checked = True Then
            obj6.Value = "Mail"
        End If
        Try
            con1.Open()
            otpread = ""
            rdr = comm.ExecuteReader
            If rdr.HasRows Then
                While (rdr.Read())
                    otpread = rdr.Item(0).ToString
                    Subj = rdr.Item(1).ToString
                    Msg = rdr.Item(2).ToString
                    If Not String.IsNullOrEmpty(otpread) Then
                        ' SendEMail lets an exception from its port 25 retry escape. The Catch
                        ' below then turns that into return value 1.
                        SendEMail("admin.sovereign@erp.example", My.Settings.SMTPServer, cmail, Subj, Msg, "Soverign-Login Send OTP")
                        retval = 4
                    Else
                        retval = 1
                    End If
                End While
            Else
                retval = 1
            End If
        Catch ex As Exception
            retval = 1
        Finally
            con1.Close()
        End Try
        Return retval
    End Function


    ''' <summary>
    ''' Sends an HTML mail over SSL on port 587, authenticating as "apikey" with the configured key,
    ''' then writes an OTP log row. On any failure it retries once on port 25 with the same client,
    ''' so SSL stays enabled. An exception from that retry propagates to the caller after Finally
    ''' disposes both objects.
    ''' </summary>
    Public Sub SendEMail(ByVal SenderEmailId As String, ByVal SMTPServer As String, ByVal ToAddress As String, ByVal Subject As String, ByVal Message As String, ByVal OTPMethod As String)

        Dim mailMessage As New MailMessage(SenderEmailId, ToAddress)

        Dim SMTPClient_Transactional As New SmtpClient(SMTPServer)


        Try

            mailMessage.IsBodyHtml = True
            mailMessage.Subject = Subject
            mailMessage.Body = Message
            SMTPClient_Transactional.Host = SMTPServer
            SMTPClient_Transactional.EnableSsl = True
            'These 2 values change for client authentication and password

            SMTPClient_Transactional.Credentials = New System.Net.NetworkCredential("apikey", My.Settings.SMTPApiKey)
            SMTPClient_Transactional.Port = 587
            SMTPClient_Transactional.Send(mailMessage)
            ' Logged only when the port 587 send succeeds, and it reads the class fields cmobile,
            ' otpread and Msg rather than this method's parameters.
            SaveEMailLog_Into_OTP_Log(cmobile, "NA", otpread, Msg, "Sovereign-Offline", OTPMethod, "Success")
        Catch ex As Exception
            SMTPClient_Transactional.Port = 25
            SMTPClient_Transactional.Send(mailMessage)


        Finally
            mailMessage.To.Clear()
            mailMessage.Dispose()
            SMTPClient_Transactional.Dispose()
        End Try


    End Sub
    ''' <summary>
    ''' Inserts one row through sp_Insert_OTP_LOG, always tagged "Mail". Database errors are
    ''' swallowed, and the result is PRV, which is never assigned, so callers get Nothing.
    ''' </summary>
    Private Function SaveEMailLog_Into_OTP_Log(MobileNo, TemplateID, OTP, OTPMsg, Mode, InsertedVia, Remarks)
        Dim PRV As Object
        Dim con1 As New SqlConnection
        Dim SQLREC As New SqlCommand
        con1 = New SqlConnection(CN15S)
        SQLREC = New SqlCommand("sp_Insert_OTP_LOG", con1)
        SQLREC.CommandType = CommandType.StoredProcedure
        SQLREC.Parameters.AddWithValue("@MobileNo", MobileNo)
        SQLREC.Parameters.AddWithValue("@TemplateID", TemplateID)
        SQLREC.Parameters.AddWithValue("@OTP", OTP)
        SQLREC.Parameters.AddWithValue("@OTPMsg", OTPMsg)
        SQLREC.Parameters.AddWithValue("@Mode", Mode)
        SQLREC.Parameters.AddWithValue("@InsertedVia", InsertedVia)
        SQLREC.Parameters.AddWithValue("@Remarks", Remarks)
        SQLREC.Parameters.AddWithValue("@MailOrSMS", "Mail")
        Try
            con1.Open()
            SQLREC.ExecuteNonQuery()
        Catch ex As Exception


        Finally
            con1.Close()
            con1.Dispose()
            SQLREC.Dispose()
        End Try
        Return PRV
    End Function
    ''' <summary>
    ''' Runs send_otp1A on CN15 and stores the scalar result in otpread. It returns 4 on success or
    ''' 1 on error, without sending anything itself.
    ''' </summary>
    Private Function sendotp1() As Integer
        Dim obj1, obj2, obj5 As Object
        Dim retval As Object = 0
        Dim comm As SqlCommand
        Dim con1 As New SqlConnection(CN15)
        comm = New SqlCommand
        comm.CommandType = System.Data.CommandType.StoredProcedure
        comm.CommandText = "send_otp1A"
        comm.Connection = con1
        obj1 = New SqlParameter("@mobileno", SqlDbType.VarChar)
        comm.Parameters.Clear()
        comm.Parameters.Add(obj1)
        obj1.Value = cmobile
        obj2 = New SqlParameter("@name", SqlDbType.VarChar)
        comm.Parameters.Add(obj2)
        obj2.Value = uname1
        obj5 = New SqlParameter("@mailid", SqlDbType.VarChar)
        comm.Parameters.Add(obj5)
        obj5.Value = cmail
        Try
            con1.Open()
            otpread = ""
            otpread = comm.ExecuteScalar
            retval = 4
        Catch ex As Exception
            retval = 1
        Finally
            con1.Close()
        End Try
        Return retval
    End Function
    ''' <summary>
    ''' Runs send_otpA on CN15 with a 1000-second timeout and stores the scalar result in otpread.
    ''' It returns 3 on success or 1 on error.
    ''' </summary>
    Private Function sendotp() As Integer
        Dim obj1, obj2, obj5 As Object
        Dim retval As Object = 0
        Dim comm As SqlCommand
        Dim con1 As New SqlConnection(CN15)
        comm = New SqlCommand
        comm.CommandType = System.Data.CommandType.StoredProcedure
        comm.CommandTimeout = 1000
        comm.CommandText = "send_otpA"
        comm.Connection = con1
        obj1 = New SqlParameter("@mobileno", SqlDbType.VarChar)
        comm.Parameters.Clear()
        comm.Parameters.Add(obj1)
        obj1.Value = cmobile
        obj2 = New SqlParameter("@name", SqlDbType.VarChar)
        comm.Parameters.Add(obj2)
        obj2.Value = uname1
        obj5 = New SqlParameter("@mailid", SqlDbType.VarChar)
        comm.Parameters.Add(obj5)
        obj5.Value = cmail
        Try
            con1.Open()
            otpread = ""
            otpread = comm.ExecuteScalar
            retval = 3
        Catch ex As Exception
            retval = 1
        Finally
            con1.Close()
        End Try
        Return retval
    End Function
    ''' <summary>
    ''' Fetches the outstanding OTP again through resendA and redelivers it. The column layout
    ''' differs by option. SMS rows give mobile, message and OTP, sent through the InstantSendSMSC
    ''' client. Mail rows give address, subject, message and OTP, sent through SendEMail. It returns
    ''' 2 for mail, the client's result for SMS, and 1 when no OTP came back or an error occurred.
    ''' </summary>
    Private Function resendotp() As Integer
        Dim rdr As SqlDataReader
        Dim obj1, obj2 As Object
        Dim sp As New SendSMS_Transactional.SendSMS_Transactional
        Dim smscinst As New InstantSendSMSC.InstantSendSMSC
        Dim retval As Object = 0
        Dim comm As SqlCommand
        Dim con1 As New SqlConnection(CN15)
        comm = New SqlCommand
        comm.CommandType = System.Data.CommandType.StoredProcedure
        comm.CommandText = "resendA"
        comm.Connection = con1
        obj1 = New SqlParameter("@name", SqlDbType.VarChar)
        comm.Parameters.Clear()
        comm.Parameters.Add(obj1)
        obj1.Value = uname1
        obj2 = New SqlParameter("@option", SqlDbType.VarChar)
        comm.Parameters.Add(obj2)
        ' Any state other than RadioButton1 checked, including neither button checked, requests
        ' option "2", the mail layout.
        If RadioButton1.Checked = True Then
            obj2.Value = "1"
        Else
            obj2.Value = "2"
        End If
        Try
            con1.Open()
            otpread = ""
            rdr = comm.ExecuteReader
            If rdr.HasRows Then
                While (rdr.Read())
                    ' The radio button is read again per row and must match the option sent above,
                    ' or the columns are read in the wrong layout.
                    If RadioButton1.Checked = True Then
                        cmobile = rdr.Item(0).ToString
                        Msg = rdr.Item(1).ToString
                        otpread = rdr.Item(2).ToString
                        If Not String.IsNullOrEmpty(otpread) Then
                            retval = smscinst.SMSURLTempID_OTP(cmobile, Msg, "<resend-sms-template-id>", "VALDERIX", otpread, Msg, "Offline", "Sovereign")
                        Else
                            retval = 1
                        End If
                    Else
                        cmail = rdr.Item(0).ToString
                        Subj = rdr.Item(1).ToString
                        Msg = rdr.Item(2).ToString
                        otpread = rdr.Item(3).ToString
                        If Not String.IsNullOrEmpty(otpread) Then
                            SendEMail("admin.sovereign@erp.example", My.Settings.SMTPServer, cmail, Subj, Msg, "Soverign-Login ReSend OTP")
                            retval = 2
                        Else
                            retval = 1
                        End If
                    End If
                End While
            Else
                retval = 1
            End If
        Catch ex As Exception
            MsgBox("Exc1: " & ex.Message)
            retval = 1
        Finally
            con1.Close()
        End Try
        Return retval
    End Function

    ''' <summary>
    ''' Compares the trimmed OTP box with otpread exactly and, on a match, runs logins. otpread
    ''' holds the value from the latest send or resend, or the one OK_Click read from
    ''' sp_CheckSovereignOTPCnt. A blank box does nothing.
    ''' </summary>
    Private Sub Button3_Click(sender As System.Object, e As System.EventArgs) Handles Button3.Click
        If Trim(totp.Text) <> "" Then
            If Trim(totp.Text) = otpread Then
                logins()
            Else
                MsgBox("OTP mismatch.")
            End If
        Else

        End If
    End Sub
End Class
