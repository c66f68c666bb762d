''' <summary>
''' A form that either opens a download of the current product's update archive or starts the
''' product itself, with the product chosen by ERPHOME.softname. Both link labels run the same
''' steps: they pick the 32 or 64 folder from the operating system, open the matching archive
''' address, then end the whole application with End. Button1 starts the matching executable from
''' this program's folder and passes uname and pass as two quoted arguments built by Argument, then
''' closes the form. Load and Paint hand the form to Change_Resolution and formback.
''' </summary>
Public Class updater

    ''' <summary>
    ''' Its steps match LinkLabel2's, so a product or address changed here must change there too; an
    ''' unrecognised softname opens nothing but still reaches End.
    ''' </summary>
    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Dim bitness As Object = ""
        ' This tests the operating system, not this process, so a 32-bit build running on 64-bit
        ' Windows still gets the 64 folder.
        If Environment.Is64BitOperatingSystem = True Then
            bitness = "64"
        Else
            bitness = "32"
        End If
        If ERPHOME.softname = "Sovereign" Then
            ' bitness is an Object, so this is a late-bound comparison of the string "64".
            If bitness = "64" Then
                ' Starting a process with an address hands it to the system's default handler
                ' rather than running a program.
                Process.Start("https://updates.example/updates/64/sovereign2012.rar")
            Else
                Process.Start("https://updates.example/updates/32/sovereign2012.rar")
            End If
        ElseIf ERPHOME.softname = "Admissions" Then
            If bitness = "64" Then
                Process.Start("https://updates.example/updates/64/sovereign.rar")
            Else
                Process.Start("https://updates.example/updates/32/sovereign.rar")
            End If
        ElseIf ERPHOME.softname = "Academics" Then
            If bitness = "64" Then
                Process.Start("https://updates.example/updates/64/academics.rar")
            Else
                Process.Start("https://updates.example/updates/32/academics.rar")
            End If
        ElseIf ERPHOME.softname = "Examinations" Then
            If bitness = "64" Then
                Process.Start("https://updates.example/updates/64/examinations.rar")
            Else
                Process.Start("https://updates.example/updates/32/examinations.rar")
            End If
        ElseIf ERPHOME.softname = "Feedback" Then
            If bitness = "64" Then
                Process.Start("https://updates.example/updates/64/feedback.rar")
            Else
                Process.Start("https://updates.example/updates/32/feedback.rar")
            End If
        End If
        End
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If ERPHOME.softname = "Admissions" Then
            ' Each executable is looked up in Application.StartupPath; "Sovereign" has no branch
            ' here, so for it no process is started.
            Process.Start(Application.StartupPath & "\" & "NAVSovereign.exe", Argument(uname) & " " & Argument(pass))
        ElseIf ERPHOME.softname = "Academics" Then
            Process.Start(Application.StartupPath & "\" & "times.exe", Argument(uname) & " " & Argument(pass))
        ElseIf ERPHOME.softname = "Examinations" Then
            Process.Start(Application.StartupPath & "\" & "Examination.exe", Argument(uname) & " " & Argument(pass))
        ElseIf ERPHOME.softname = "Feedback" Then
            Process.Start(Application.StartupPath & "\" & "feedback.exe", Argument(uname) & " " & Argument(pass))
        End If
        ' The form closes whether or not a branch started a process.
        Me.Close()
    End Sub

    ''' <summary>
    ''' One argument of a command line, quoted, with each quote and the backslashes before a quote or
    ''' the end escaped, so that a space or a quote in it keeps it one argument.
    ''' </summary>
    Friend Shared Function Argument(ByVal value As String) As String
        ' Each quote gets a backslash, and the backslashes before it are doubled; for example a\"b
        ' becomes a\\\"b, and a"b becomes a\"b.
        value = System.Text.RegularExpressions.Regex.Replace(value, "(\\*)""", "$1$1\""")
        ' Trailing backslashes are doubled so that the closing quote is not escaped; for example
        ' C:\dir\ becomes "C:\dir\\", and an empty value becomes "".
        Return """" & System.Text.RegularExpressions.Regex.Replace(value, "(\\+)$", "$1$1") & """"
    End Function

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' This repeats LinkLabel1's lookup and also ends the application after opening the address.
    ''' </summary>
    Private Sub LinkLabel2_LinkClicked_1(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        Dim bitness As Object = ""
        If Environment.Is64BitOperatingSystem = True Then
            bitness = "64"
        Else
            bitness = "32"
        End If
        If ERPHOME.softname = "Sovereign" Then
            If bitness = "64" Then
                Process.Start("https://updates.example/updates/64/sovereign2012.rar")
            Else
                Process.Start("https://updates.example/updates/32/sovereign2012.rar")
            End If
        ElseIf ERPHOME.softname = "Admissions" Then
            If bitness = "64" Then
                Process.Start("https://updates.example/updates/64/sovereign.rar")
            Else
                Process.Start("https://updates.example/updates/32/sovereign.rar")
            End If
        ElseIf ERPHOME.softname = "Academics" Then
            If bitness = "64" Then
                Process.Start("https://updates.example/updates/64/academics.rar")
            Else
                Process.Start("https://updates.example/updates/32/academics.rar")
            End If
        ElseIf ERPHOME.softname = "Examinations" Then
            If bitness = "64" Then
                Process.Start("https://updates.example/updates/64/examinations.rar")
            Else
                Process.Start("https://updates.example/updates/32/examinations.rar")
            End If
        ElseIf ERPHOME.softname = "Feedback" Then
            If bitness = "64" Then
                Process.Start("https://updates.example/updates/64/feedback.rar")
            Else
                Process.Start("https://updates.example/updates/32/feedback.rar")
            End If
        End If
        End
    End Sub

    Private Sub updater_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        ' It runs once when the form loads, before the form is first shown.
        Call Change_Resolution(Me, True)
    End Sub

    Private Sub updater_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ' It runs on every repaint, so formback is called each time the form is redrawn.
        Call formback(Me, e)
    End Sub

    Private Sub gpcritical_Enter(sender As System.Object, e As System.EventArgs) Handles gpcritical.Enter

    End Sub
End Class
