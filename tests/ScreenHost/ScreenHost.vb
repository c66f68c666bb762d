Imports System.Reflection
Imports System.Windows.Forms
Imports QuaraVik

''' <summary>
''' Test helper: runs one job of the program in a process of its own with the program's module
''' programs beside it, for the jobs that end the process with End or start another program.
''' It prints the state of the home screen and the updater, then exits with 3; exit code 0 means
''' the program ended itself.
''' </summary>
Module ScreenHost
    Sub Main(ByVal args As String())
        Dim forms = QuaraVik.My.MyProject.Forms
        Select Case args(0)
            Case "cancel"
                forms.Login.Show()
                Application.DoEvents()
                forms.Login.Cancel.PerformClick()
            Case "open" ' user: the home screen for a try by hand, until it is closed
                SignedIn(args(1), "02AA00000001")
                Application.Run(forms.ERPHOME)
            Case "home" ' user machineid [control to click] [password]
                SignedIn(args(1), args(2))
                If args.Length > 4 Then pass = args(4)
                forms.ERPHOME.Show()
                Application.DoEvents()
                If args.Length > 3 Then Click(forms.ERPHOME.Controls.Find(args(3), True)(0))
            Case "updater" ' user softname later|link [password]
                SignedIn(args(1), "")
                If args.Length > 4 Then pass = args(4)
                ERPHOME.softname = args(2)
                forms.updater.Show()
                Application.DoEvents()
                If args(3) = "later" Then
                    forms.updater.Button1.PerformClick()
                Else
                    Dim link = forms.updater.LinkLabel1
                    GetType(LinkLabel).GetMethod("OnLinkClicked", BindingFlags.NonPublic Or BindingFlags.Instance).
                        Invoke(link, {New LinkLabelLinkClickedEventArgs(link.Links(0))})
                End If
        End Select
        Application.DoEvents()
        Dim up = forms.updater
        Console.WriteLine("home=" & forms.ERPHOME.Visible & " updater=" & up.Visible & " critical=" & up.gpcritical.Visible & " noncritical=" & up.gpnoncritical.Visible)
        Environment.Exit(3)
    End Sub

    ''' <summary>The globals Login.logins sets for a signed-in user of centre C001 with all modules.</summary>
    Private Sub SignedIn(ByVal user As String, ByVal machine As String)
        uname = user : pass = "pw" : status = "AETF" : DEFAULTRCCODE = "C001" : user_level = "L3"
        applicablecentres = "C001" : RETuser = user : MACHINEID = machine
        CN5 = QuaraVik.My.MySettings.Default.erp_azure : CN3 = CN5
        SV_CritUpdt = "161224" : SV_NoncritUpdt = "211111"
        ERPHOME.softname = "Sovereign"
        QuaraVik.My.MyProject.Forms.Login.UsernameTextBox.Text = user
    End Sub

    Private Sub Click(ByVal c As Control)
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, {EventArgs.Empty})
    End Sub
End Module
