Imports System.IO
Imports QuaraVik

''' <summary>The Login screen's jobs, driven through its own controls against the stand-ins.</summary>
Public Class LoginTests
    ''' <summary>
    ''' The outbox folder whose files hold the sent SMS and mail; OutboxWith searches their text.
    ''' </summary>
    Private Shared ReadOnly Outbox As String = QuaraVik.Tests.UI.RunPath("outbox")

    ''' <summary>A fresh user of the installation's centre C001 (all modules, L3 unless told).</summary>
    Friend Shared Function NewUser(Optional ByVal centres As String = "C001", Optional ByVal active As Boolean = True,
                                   Optional ByVal flags As String = "true,true,true,true", Optional ByVal actype As String = "L3") As String
        ' Eight hex digits of a GUID give each test its own user, so passpass, otp and loginlog
        ' rows never collide between tests.
        Dim name = "u" & Guid.NewGuid().ToString("N").Substring(0, 8)
        ' C001 is inserted only when absent, so repeated calls add no duplicate centre.
        Db.Exec("insert into regaddresses (regcentrecode, regcentrename) select 'C001', 'Main Centre' where not exists (select 1 from regaddresses where regcentrecode = 'C001')")
        ' The flags are in column order admissions, examinations, timetable, feedback, so
        ' "true,false,true,false" enables A and T. Fewer than four flags fail at modules(3).
        Dim modules = flags.Split(","c).Select(Function(f) CObj(CBool(f))).ToArray()
        Db.Exec("insert into passpass (username, password, sname, candidatemobile, candidatemailid, active, centres, admissions, examinations, timetable, feedback, actype, empcode, empname) " &
                "values (@p0, 'pw', 'Asha', '9876543210', @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p0, 'Asha Rao')",
                name, name & "@mail.example", active, centres, modules(0), modules(1), modules(2), modules(3), actype)
        Return name
    End Function

    ''' <summary>Shows a fresh Login and presses OK with the given user and password.</summary>
    Friend Shared Function SignIn(ByVal user As String, Optional ByVal password As String = "pw") As Login
        ' The default instance, so repeated calls in one run press OK again on the same Login, as
        ' SignInRefusesBadInput does.
        Dim login = QuaraVik.My.MyProject.Forms.Login
        login.Show()
        login.UsernameTextBox.Text = user
        login.PasswordTextBox.Text = password
        ' PerformClick runs the OK handler at once, so globals and messages are set when SignIn
        ' returns.
        login.OK.PerformClick()
        Return login
    End Function

    Private Shared Function PendingOtp(ByVal user As String) As String
        ' OTP rows are keyed by user & "-Asha". Newest id first picks the latest OTP after a
        ' resend.
        Return CStr(Db.Scalar("select otp from otp where name = @p0 order by id desc", user & "-Asha"))
    End Function

    Private Shared Function OutboxWith(ByVal text As String) As String()
        ' Matches on file content, not name, because the outbox also holds other tests' files.
        Return Directory.GetFiles(Outbox).Where(Function(f) File.ReadAllText(f).Contains(text)).ToArray()
    End Function

    <Fact>
    Public Sub SignInShowsTheOtpOptions()
        Dim user = NewUser()
        Dim ui = QuaraVik.Tests.UI.Run(Sub(u)
                                           Dim login = SignIn(user)
                                           ' 315 is the expanded height with the OTP choices; a
                                           ' refused sign-in leaves the form at 197, as
                                           ' CheckpassBuildsStatusFromCentreAndModules checks.
                                           Assert.Equal(315, login.Height)
                                           Assert.Equal("Send OTP", login.Button1.Text)
                                           Assert.False(login.Panel2.Visible)
                                           Assert.Equal("AETF", status)
                                           Assert.Equal("C001", DEFAULTRCCODE)
                                           ' Sign-in also fills the home screen's centre label
                                           ' from regaddresses.
                                           Assert.Equal("Main Centre", QuaraVik.My.MyProject.Forms.ERPHOME.Regcentre.Text)
                                       End Sub)
        ' The clock call that follows is kernel32's and fails under Mono; the code shows its own message.
        Assert.Equal({"Your are not authorised."}, ui.Messages)
    End Sub

    <Fact>
    Public Sub SignInRefusesBadInput()
        Dim user = NewUser()
        Dim inactive = NewUser(active:=False)
        Dim empty = QuaraVik.Tests.UI.Run(Sub(u) SignIn("", ""))
        ' Empty input yields both the prompt and a refusal.
        Assert.Equal({"Please enter user name and password.", "You are not authorised."}, empty.Messages)
        ' After each refusal OK takes a new try: the wrong password, the wrong case of it, the right one.
        Dim wrong = QuaraVik.Tests.UI.Run(Sub(u)
                                              SignIn(user, "nope")
                                              SignIn(user, "PW")
                                              SignIn(user)
                                          End Sub)
        ' "nope" gets the generic message, while "PW" gets "Invalid Password", so the comparison
        ' is case-sensitive. Only "pw" reaches the "Your are not authorised." seen after a good
        ' sign-in here.
        Assert.Equal({"Username does not exits or Invalid Password.", "You are not authorised.", "Invalid Password", "Your are not authorised."}, wrong.Messages)
        Dim unknown = QuaraVik.Tests.UI.Run(Sub(u) SignIn("nobody" & user))
        Assert.Equal("Username does not exits or Invalid Password.", unknown.Messages(0))
        Dim off = QuaraVik.Tests.UI.Run(Sub(u) SignIn(inactive))
        ' The message for an inactive account continues past this prefix.
        Assert.StartsWith("Sorry, Your account is Inactive.", off.Messages(0))
    End Sub

    <Fact>
    Public Sub CheckpassBuildsStatusFromCentreAndModules()
        ' Worked cases: "*" with flags false,true,false,true gives "NoneEF" and leaves user_level
        ' unset despite L2. "C002,C001" with true,false,true,false gives "AT" with level L2A. Only
        ' "C002" is refused.
        Dim star = NewUser(centres:="*", flags:="false,true,false,true", actype:="L2")
        Dim listed = NewUser(centres:="C002,C001", flags:="true,false,true,false", actype:="L2A")
        Dim other = NewUser(centres:="C002")
        QuaraVik.Tests.UI.Run(Sub(u)
                                  ' Cleared first so the Null check shows sign-in did not set it.
                                  user_level = Nothing
                                  SignIn(star)
                                  Assert.Equal("NoneEF", status)
                                  Assert.Null(user_level)
                              End Sub)
        QuaraVik.Tests.UI.Run(Sub(u)
                                  SignIn(listed)
                                  Assert.Equal("AT", status)
                                  Assert.Equal("L2A", user_level)
                                  Assert.Equal("C002,C001", applicablecentres)
                              End Sub)
        Dim refused = QuaraVik.Tests.UI.Run(Sub(u) Assert.Equal(197, SignIn(other).Height))
        Assert.Equal({"You are not authorised."}, refused.Messages)
    End Sub

    <Fact>
    Public Sub SendOtpBySms()
        Dim user = NewUser()
        Dim ui = QuaraVik.Tests.UI.Run(Sub(u)
                                           Dim login = SignIn(user)
                                           ' RadioButton1 chooses SMS. After sending, Button1
                                           ' becomes "Resend OTP" and the OTP entry panel shows.
                                           login.RadioButton1.Checked = True
                                           login.Button1.PerformClick()
                                           Assert.Equal("Resend OTP", login.Button1.Text)
                                           Assert.True(login.Panel2.Visible)
                                       End Sub)
        Assert.Equal("SMS sent.", ui.Messages.Last())
        Dim otp = PendingOtp(user)
        ' All users share one mobile, so the SMS file is also narrowed by this OTP and this user's
        ' name.
        Assert.Single(OutboxWith("To: 9876543210").Where(Function(f) File.ReadAllText(f).Contains(otp) AndAlso File.ReadAllText(f).Contains(user)))
    End Sub

    <Fact>
    Public Sub SendOtpByMailOrNoChoice()
        Dim user = NewUser()
        Dim ui = QuaraVik.Tests.UI.Run(Sub(u)
                                           Dim login = SignIn(user)
                                           ' With no option chosen, the press only asks for a
                                           ' choice; picking RadioButton2 then sends the mail.
                                           login.Button1.PerformClick()
                                           login.RadioButton2.Checked = True
                                           login.Button1.PerformClick()
                                       End Sub)
        Assert.Equal({"Your are not authorised.", "Please opt any one option to receive OTP.", "Mail sent."}, ui.Messages)
        Dim otp = PendingOtp(user)
        Dim mail = OutboxWith("Envelope-To: " & user & "@mail.example")
        Assert.Single(mail)
        Assert.Contains(otp, File.ReadAllText(mail(0)))
        ' Exactly one otp_log row records this OTP as sent by mail from the login screen.
        Assert.Equal(1, Db.Rows("select * from otp_log where otp = @p0 and insertedvia = 'Soverign-Login Send OTP' and mailorsms = 'Mail'", otp).Rows.Count)
    End Sub

    <Fact>
    Public Sub ResendOtpBySmsAndMail()
        Dim user = NewUser()
        Dim ui = QuaraVik.Tests.UI.Run(Sub(u)
                                           Dim login = SignIn(user)
                                           login.RadioButton1.Checked = True
                                           login.Button1.PerformClick()
                                           ' The second press takes the resend branch by SMS and
                                           ' the third by mail, each reusing the OTP found by
                                           ' PendingOtp, hence two SMS files holding it.
                                           login.Button1.PerformClick()
                                           login.RadioButton2.Checked = True
                                           login.Button1.PerformClick()
                                       End Sub)
        Assert.Equal({"Your are not authorised.", "SMS sent.", "OTP Resent.", "OTP Resent."}, ui.Messages)
        Dim otp = PendingOtp(user)
        Assert.Equal(2, OutboxWith("To: 9876543210").Count(Function(f) File.ReadAllText(f).Contains(otp)))
        Assert.Single(OutboxWith("Envelope-To: " & user & "@mail.example"))
    End Sub

    <Fact>
    Public Sub ResendWithoutPendingOtpFails()
        Dim user = NewUser()
        Dim ui = QuaraVik.Tests.UI.Run(Sub(u)
                                           Dim login = SignIn(user)
                                           login.RadioButton1.Checked = True
                                           ' The resend branch is forced by the button text, with
                                           ' no OTP sent yet.
                                           login.Button1.Text = "Resend OTP"
                                           login.Button1.PerformClick()
                                       End Sub)
        Assert.Equal("6. Error in Resending OTP", ui.Messages.Last())
    End Sub

    <Fact>
    Public Sub VerifyOtpMeetsTheLicenceRefusal()
        ' Only admissions and timetable are enabled, which the tiles follow: PictureBox2 and 3 on,
        ' 4 and 5 off.
        Dim user = NewUser(flags:="true,false,true,false")
        Dim ui = QuaraVik.Tests.UI.Run(Sub(u)
                                           Dim login = SignIn(user)
                                           login.RadioButton1.Checked = True
                                           login.Button1.PerformClick()
                                           ' The leading "x" ensures a mismatch before the right
                                           ' OTP is tried.
                                           login.totp.Text = "x" & PendingOtp(user)
                                           login.Button3.PerformClick()
                                           login.totp.Text = PendingOtp(user)
                                           login.Button3.PerformClick()
                                           Dim home = QuaraVik.My.MyProject.Forms.ERPHOME
                                           Assert.False(home.Visible)
                                           Assert.True(home.PictureBox2.Enabled)
                                           Assert.True(home.PictureBox3.Enabled)
                                           Assert.False(home.PictureBox4.Enabled)
                                           Assert.False(home.PictureBox5.Enabled)
                                       End Sub)
        ' Messages 0 and 1 are the sign-in refusal and "SMS sent.", so the mismatch is index 2 and
        ' the licence refusal index 3.
        Assert.Equal("OTP mismatch.", ui.Messages(2))
        Assert.StartsWith("Please request your Centre Head", ui.Messages(3))
        Assert.Contains("1. MACHINEID ID: " & MACHINEID & vbCrLf, ui.Messages(3))
        Assert.NotEmpty(MACHINEID)
        ' A refused licence writes no login record.
        Assert.Equal(0, Db.Rows("select * from loginlog where userid = @p0", user).Rows.Count)
    End Sub

    <Fact>
    Public Sub VerifyOtpWithoutTheCentreKeySaysTheModuleIsNotInstalled()
        Dim user = NewUser()
        ' The key goes through the registry (which forgets it), and its file is put back as it was.
        Dim values = IO.Path.Combine(Environment.GetEnvironmentVariable("MONO_REGISTRY_PATH"), "LocalMachine/software/sovereign/values.xml")
        Dim saved = IO.File.ReadAllBytes(values)
        ' Removes the key and its folder, so the Finally block recreates the folder before writing
        ' back the saved bytes for later tests.
        Microsoft.Win32.Registry.LocalMachine.DeleteSubKeyTree("Software\Sovereign")
        Try
            Dim ui = QuaraVik.Tests.UI.Run(Sub(u)
                                               Dim login = SignIn(user)
                                               login.RadioButton1.Checked = True
                                               login.Button1.PerformClick()
                                               login.totp.Text = PendingOtp(user)
                                               login.Button3.PerformClick()
                                           End Sub)
            Assert.Equal("Error in Login. Sovereign Admissions Module is not installed in this machine.", ui.Messages.Last())
        Finally
            IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(values))
            IO.File.WriteAllBytes(values, saved)
        End Try
    End Sub
End Class

Public Class LoginCancelTests
    <Fact>
    Public Sub CancelEndsTheProgram()
        ' The "cancel" run must exit with code 0.
        Assert.Equal(0, Child.Run("", Nothing, "cancel"))
    End Sub
End Class
