Imports QuaraVik

''' <summary>The home screen and the updater, opened behind the licence check as Login.logins would.</summary>
Public Class HomeTests
    ''' <summary>release rows put back to the program's own versions (as db/schema.sql has them), with the given row then changed.</summary>
    Friend Shared Sub Releases(Optional ByVal softname As String = "", Optional ByVal critical As String = Nothing, Optional ByVal noncritical As String = Nothing)
        ' Every release row gets non-critical version 211111 and a critical version picked by
        ' softname: Academics 290823, Examinations 170423, Feedback 160724, anything else 161224.
        ' Sovereign falls to the else branch, which matches SV_CritUpdt and SV_NoncritUpdt set in
        ' OpenHome, so after this reset nothing differs.
        Db.Exec("update release set noncriticalver = '211111', criticalver = case softname when 'Academics' then '290823' when 'Examinations' then '170423' when 'Feedback' then '160724' else '161224' end")
        ' With the default empty softname only the reset runs, which is why tests call Releases()
        ' alone to restore the rows when they finish.
        If softname <> "" Then
            ' coalesce keeps the just-reset value for whichever of critical or noncritical is
            ' Nothing. The literal "NULL" for noncritical is written into the SQL instead of
            ' bound, so the column is cleared; for example, Releases("Academics",
            ' noncritical:="NULL") leaves criticalver at 290823 and noncriticalver NULL.
            Db.Exec("update release set criticalver = coalesce(@p1, criticalver), noncriticalver = " &
                    If(noncritical = "NULL", "NULL", "coalesce(@p2, noncriticalver)") & " where softname = @p0", softname, critical, noncritical)
        End If
    End Sub

    ''' <summary>Sets what Login.logins sets for a signed-in user, then shows the home screen.</summary>
    Friend Shared Function OpenHome(ByVal user As String) As ERPHOME
        ' These globals are set directly instead of through sign-in and OTP. "AETF" is the status
        ' a user with all four module flags gets in LoginTests.SignInShowsTheOtpOptions.
        uname = user : pass = "pw" : status = "AETF" : DEFAULTRCCODE = "C001" : user_level = "L3"
        applicablecentres = "C001" : RETuser = user : MACHINEID = "02AA00000001"
        ' Both connection strings point at the erp_azure setting.
        CN5 = QuaraVik.My.MySettings.Default.erp_azure : CN3 = CN5
        ' The program's own versions; the first test shows that a release row differing from these
        ' brings up the updater when home loads.
        SV_CritUpdt = "161224" : SV_NoncritUpdt = "211111"
        ERPHOME.softname = "Sovereign"
        ' These are the My.Forms default instances, the same objects the program's own code
        ' reaches by form name.
        Dim forms = QuaraVik.My.MyProject.Forms
        forms.Login.UsernameTextBox.Text = user
        forms.ERPHOME.Show()
        ' Pump lets the Load handler and any forms it opens run before the caller checks Visible.
        QuaraVik.Tests.UI.Pump()
        Return forms.ERPHOME
    End Function

    ''' <summary>
    ''' Three passes: matching versions, then a differing critical version, then a differing
    ''' non-critical one.
    ''' </summary>
    <Fact>
    Public Sub LoadShowsTheUpdaterForADifferingVersion()
        Releases()
        QuaraVik.Tests.UI.Run(Sub(u)
                                  ' With every row at the program's versions, home shows and the
                                  ' updater stays hidden.
                                  Assert.True(OpenHome("h1").Visible)
                                  Assert.False(QuaraVik.My.MyProject.Forms.updater.Visible)
                              End Sub)
        ' Critical 170101 differs from 161224, so the updater shows only its critical group and
        ' home stays hidden. In the next pass a non-critical difference shows only the
        ' non-critical group, with home still visible.
        Releases("Sovereign", critical:="170101")
        QuaraVik.Tests.UI.Run(Sub(u)
                                  Dim home = OpenHome("h1")
                                  Dim up = QuaraVik.My.MyProject.Forms.updater
                                  Assert.True(up.Visible And up.gpcritical.Visible)
                                  Assert.False(up.gpnoncritical.Visible)
                                  Assert.False(home.Visible)
                              End Sub)
        Releases("Sovereign", noncritical:="220101")
        QuaraVik.Tests.UI.Run(Sub(u)
                                  Dim home = OpenHome("h1")
                                  Dim up = QuaraVik.My.MyProject.Forms.updater
                                  Assert.True(up.Visible And up.gpnoncritical.Visible)
                                  Assert.False(up.gpcritical.Visible)
                                  Assert.True(home.Visible)
                              End Sub)
        ' Puts the rows back so later tests meet no differing version.
        Releases()
    End Sub

    <Fact>
    Public Sub TilesStartTheirModuleProgramsWithTheUserAndVersions()
        Releases()
        ' Each entry is a tile, the module program it starts and the critical version expected on
        ' that program's command line, taken from the cases in Releases.
        For Each tile In {"PictureBox2 NAVsovereign.exe 161224", "PictureBox3 times.exe 290823", "PictureBox4 Examinations2012.exe 170423", "PictureBox5 feedback.exe 160724"}
            Dim t = tile.Split(" "c)
            Dim output = ""
            ' The password is quoted so its space survives the child's command line. The run must
            ' end with code 3 and print updater=False, since all versions match.
            Assert.Equal(3, Child.Run(output, Nothing, "home", "tileuser", "m", t(0), """p w"""))
            Assert.Contains("updater=False", output)
            ' The expected command line is program, user, password, critical version, then the
            ' shared non-critical 211111. Exactly one started process must match, and its key is
            ' used as a process id below.
            Dim started = Child.Started(t(1) & " tileuser p w " & t(2) & " 211111")
            Assert.Single(started)
            ' The password with its space reaches the module program as one argument.
            Assert.EndsWith(ChrW(0) & "tileuser" & ChrW(0) & "p w" & ChrW(0) & t(2) & ChrW(0) & "211111" & ChrW(0), IO.File.ReadAllText("/proc/" & started.Keys.First() & "/cmdline"))
            ' Kills the module program so it does not linger into the next pass or the next test.
            Diagnostics.Process.GetProcessById(started.Keys.First()).Kill()
        Next
    End Sub

    <Fact>
    Public Sub TileWithADifferingVersionShowsTheUpdaterInstead()
        ' Academics (PictureBox3, times.exe) gets non-critical 220101 against the program's
        ' 211111.
        Releases("Academics", noncritical:="220101")
        Dim output = ""
        Child.Run(output, Nothing, "home", "tileuser2", "m", "PictureBox3")
        ' Only the non-critical group shows, and times.exe must not start.
        Assert.Contains("updater=True critical=False noncritical=True", output)
        Assert.Empty(Child.Started("times.exe tileuser2"))
        ' A release without a non-critical version starts the program and offers no update.
        Releases("Academics", noncritical:="NULL")
        ' A new user name keeps this Started query apart from the first click's.
        Child.Run(output, Nothing, "home", "tileuser3", "m", "PictureBox3")
        Assert.Contains("updater=False", output)
        Dim started = Child.Started("times.exe tileuser3")
        Assert.Single(started)
        Diagnostics.Process.GetProcessById(started.Keys.First()).Kill()
        ' Clears the NULL and the 220101 left on the Academics row.
        Releases()
    End Sub

    <Fact>
    Public Sub CentralServerUnreachableIsShownAndTheHomeScreenStillOpens()
        Dim ui = QuaraVik.Tests.UI.Run(Sub(u)
                                           ' Port 1 on loopback with a 5-second timeout makes the
                                           ' connection to CN2 fail fast instead of hanging the
                                           ' test.
                                           QuaraVik.My.MyProject.Forms.ERPHOME.CN2 = "Data Source=127.0.0.1,1;Connect Timeout=5"
                                           QuaraVik.Tests.UI.Click(OpenHome("h6").PictureBox4)
                                       End Sub)
        ' The first two messages end in "Rel:". The third is the PictureBox4 click's own message,
        ' which shows home still opened and took the click.
        Assert.All(ui.Messages.Take(2), Sub(m) Assert.EndsWith("Rel:", m))
        Assert.Equal("Can not find Examination Module.", ui.Messages.Skip(2).Single())
    End Sub

    <Fact>
    Public Sub TileWithoutItsProgramSaysSo()
        Releases()
        Dim ui = QuaraVik.Tests.UI.Run(Sub(u)
                                           Dim home = OpenHome("h2")
                                           ' Clicked in order, so the messages below follow tile
                                           ' order: Admissions, Academic Controls, Examination,
                                           ' Feedback.
                                           For Each tile In {home.PictureBox2, home.PictureBox3, home.PictureBox4, home.PictureBox5}
                                               QuaraVik.Tests.UI.Click(tile)
                                           Next
                                           ' ModuleName is left holding the last clicked tile's
                                           ' module.
                                           Assert.Equal("Feedback, Quality Control and Appraisal", ModuleName)
                                       End Sub)
        Assert.Equal({"Can not find Admissions Module.", "Can not find Academic Controls Module.", "Can not find Examination Module.", "Can not find Feedback Module."}, ui.Messages)
    End Sub

    <Fact>
    Public Sub ControlPanelAndUtilityOpen()
        Releases()
        QuaraVik.Tests.UI.Run(Sub(u)
                                  Dim home = OpenHome("h4")
                                  ' Both forms are opened one after the other and must be visible
                                  ' together.
                                  QuaraVik.Tests.UI.Click(home.PictureBox6)
                                  QuaraVik.Tests.UI.Click(home.PictureBox7)
                                  Assert.True(QuaraVik.My.MyProject.Forms.ControlPanel.Visible)
                                  Assert.True(QuaraVik.My.MyProject.Forms.Utility.Visible)
                              End Sub)
    End Sub

    <Fact>
    Public Sub LogoutRecordsItAndEndsTheProgram()
        Releases()
        ' Clears rows left by earlier runs, so the single row found below was written by this run.
        Db.Exec("delete from loginlog where userid = 'leaver'")
        ' The third argument is the machine id that the logout row must carry, as column 0 is
        ' checked against it. This run exits with 0, not the 3 that tile launches return.
        Assert.Equal(0, Child.Run("", Nothing, "home", "leaver", "02AA00000009", "Button1"))
        Dim rows = Db.Rows("select machineid, action from loginlog where userid = 'leaver'")
        Assert.Equal(1, rows.Rows.Count)
        Assert.Equal("02AA00000009", rows.Rows(0)(0))
        Assert.Equal("logout", rows.Rows(0)(1))
    End Sub

    <Fact>
    Public Sub UpdateLaterStartsTheModuleProgram()
        ' Each entry pairs a release softname with the program that "later" starts. Examinations
        ' starts Examination.exe here, not the Examinations2012.exe its home tile starts.
        For Each m In {"Admissions NAVSovereign.exe", "Academics times.exe", "Examinations Examination.exe", "Feedback feedback.exe"}
            Dim t = m.Split(" "c)
            Dim output = ""
            Assert.Equal(3, Child.Run(output, Nothing, "updater", "lateuser", t(0), "later", """p w"""))
            Assert.Contains("updater=False", output)
            ' Only user and password are expected, with no versions after them, unlike the tile
            ' launches.
            Dim started = Child.Started(t(1) & " lateuser p w")
            Assert.Single(started)
            ' The password with its space reaches the module program as one argument.
            Assert.EndsWith(ChrW(0) & "lateuser" & ChrW(0) & "p w" & ChrW(0), IO.File.ReadAllText("/proc/" & started.Keys.First() & "/cmdline"))
            ' Kills each started program before the next pass.
            Diagnostics.Process.GetProcessById(started.Keys.First()).Kill()
        Next
    End Sub

    <Fact>
    Public Sub DownloadLinkOpensTheUpdateAddressAndEnds()
        ' Mono 6.8 opens an address by first running it as a program found on PATH (its xdg-open
        ' fallback is never reached), so a recorder placed under the address on the child's PATH
        ' stands in for the browser and notes which address was opened.
        Dim bits = If(Environment.Is64BitOperatingSystem, "64", "32")
        ' A GUID-named temp directory per run, so the opened log starts empty.
        Dim bin = IO.Path.Combine(IO.Path.GetTempPath(), "qv-browser-" & Guid.NewGuid().ToString("N"))
        For Each file In {"sovereign2012.rar", "feedback.rar"}
            ' The recorder's path is the bin directory followed by the whole address, so it lands
            ' in nested folders created on the next line. bits picks the 64 or 32 folder to match
            ' the operating system.
            Dim recorder = bin & "/https://updates.example/updates/" & bits & "/" & file
            IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(recorder))
            ' The script appends $0, the path it was run as, to bin/opened. That path is what the
            ' final assertion compares.
            IO.File.WriteAllText(recorder, "#!/bin/sh" & vbLf & "echo ""$0"" >> """ & bin & "/opened""" & vbLf)
            ' WriteAllText sets no execute bit, so chmod is needed before the child can run the
            ' script.
            Diagnostics.Process.Start("chmod", "+x """ & recorder & """").WaitForExit()
        Next
        ' bin is put first on PATH only in the children's environment, not in the test process.
        Dim env As New Dictionary(Of String, String) From {{"PATH", bin & ":" & Environment.GetEnvironmentVariable("PATH")}}
        Assert.Equal(0, Child.Run("", env, "updater", "u", "Sovereign", "link"))
        Assert.Equal(0, Child.Run("", env, "updater", "u", "Feedback", "link"))
        ' Gives the scripts the child started time to finish writing before the log is read.
        Threading.Thread.Sleep(500)
        Assert.Equal({bin & "/https://updates.example/updates/" & bits & "/sovereign2012.rar", bin & "/https://updates.example/updates/" & bits & "/feedback.rar"},
                     IO.File.ReadAllLines(IO.Path.Combine(bin, "opened")))
    End Sub
End Class
