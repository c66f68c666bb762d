Imports System.Reflection
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs a test body on a thread of its own, as the program's UI thread: the program's default
''' form instances (My.Forms) belong to that thread, so each test starts with fresh forms.
''' Message boxes the body opens are recorded and closed by a timer on that thread.
''' </summary>
Public Class UI
    ''' <summary>The texts of the message boxes shown so far, in order.</summary>
    Public ReadOnly Messages As New List(Of String)
    ''' <summary>Button to press for a message box whose text contains the key (default: close it).</summary>
    Public ReadOnly Answers As New Dictionary(Of String, String)
    ''' <summary>What to do with a dialog (other than a message box) whose caption is the key.</summary>
    Public ReadOnly Dialogs As New Dictionary(Of String, Action(Of Form))
    Private ReadOnly handled As New HashSet(Of Form)

    Public Shared Function Run(ByVal body As Action(Of UI), Optional ByVal seconds As Integer = 120) As UI
        Dim ui As New UI
        Dim failure As Exception = Nothing
        ' Mono's file dialog opens in the folder it last used (~/.mono/mwf_config) and makes
        ' thumbnails of the pictures there; closed while it does, it deadlocks. Start it in the
        ' test data folder.
        GetType(Form).Assembly.GetType("System.Windows.Forms.MWFConfig").GetMethod("SetValue", BindingFlags.Public Or BindingFlags.Static).
            Invoke(Nothing, {"FileDialog", "LastFolder", DataFile("")})
        Dim t As New Thread(Sub()
                                Dim timer As New Windows.Forms.Timer With {.Interval = 100}
                                AddHandler timer.Tick, Sub() ui.CloseMessageBoxes()
                                timer.Start()
                                Try
                                    body(ui)
                                Catch ex As Exception
                                    failure = ex
                                Finally
                                    timer.Stop()
                                    For Each f In Application.OpenForms.Cast(Of Form).ToList()
                                        f.Dispose()
                                    Next
                                End Try
                            End Sub)
        t.SetApartmentState(ApartmentState.STA)
        t.Start()
        If Not t.Join(seconds * 1000) Then Throw New TimeoutException("The screen did not finish in time. Messages: " & String.Join(" | ", ui.Messages))
        If failure IsNot Nothing Then Throw New Exception("Failed after messages: " & String.Join(" | ", ui.Messages), failure)
        Return ui
    End Function

    Private Sub CloseMessageBoxes()
        For Each f In Application.OpenForms.Cast(Of Form).ToList()
            If Dialogs.ContainsKey(f.Text) AndAlso f.Visible AndAlso handled.Add(f) Then Dialogs(f.Text)(f)
            If f.GetType().Name <> "MessageBoxForm" Then Continue For
            Dim text = CStr(f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f))
            Messages.Add(text)
            Dim answer = Answers.FirstOrDefault(Function(a) text.Contains(a.Key)).Value
            Dim button = If(answer Is Nothing, Nothing, f.Controls.OfType(Of Button).FirstOrDefault(Function(b) b.Text.Replace("&", "") = answer))
            If button IsNot Nothing Then button.PerformClick() Else f.Close()
        Next
    End Sub

    ''' <summary>Clicks a control that has no PerformClick (a picture box), as a mouse click would.</summary>
    Public Shared Sub Click(ByVal c As Control)
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, {EventArgs.Empty})
    End Sub

    ''' <summary>Answers Mono's file dialog with the given path (its file name box, then Open).</summary>
    Public Shared Function ChooseFile(ByVal path As String) As Action(Of Form)
        Return Sub(f)
                   f.Controls.OfType(Of ComboBox).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = path
                   f.Controls.OfType(Of Button).First(Function(b) b.Text.Replace("&", "") = "Open").PerformClick()
               End Sub
    End Function

    ''' <summary>A file of the tests' data folder (Data/).</summary>
    Public Shared Function DataFile(ByVal name As String) As String
        Return IO.Path.GetFullPath(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../Data", name))
    End Function

    ''' <summary>A path in the folder of the program's runtime files (run/), shared with the stand-ins.</summary>
    Public Shared Function RunPath(ByVal ParamArray parts As String()) As String
        Return IO.Path.GetFullPath(IO.Path.Combine({AppDomain.CurrentDomain.BaseDirectory, "../../../../../run"}.Concat(parts).ToArray()))
    End Function

    ''' <summary>Lets the form's pending events and timers run for a while.</summary>
    Public Shared Sub Pump(Optional ByVal milliseconds As Integer = 300)
        Dim until = DateTime.Now.AddMilliseconds(milliseconds)
        While DateTime.Now < until
            Application.DoEvents()
            Thread.Sleep(10)
        End While
    End Sub
End Class

''' <summary>Runs a job of the program in a child process (tests/ScreenHost), for jobs that end the process.</summary>
Public Module Child
    ''' <summary>Output is what the child printed; the exit code is 0 when the program ended itself.</summary>
    Public Function Run(ByRef output As String, ByVal env As Dictionary(Of String, String), ByVal ParamArray args As String()) As Integer
        Dim exe = IO.Path.GetFullPath(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../ScreenHost/bin/Debug/net48/ScreenHost.exe"))
        Dim info As New Diagnostics.ProcessStartInfo("mono", """" & exe & """ " & String.Join(" ", args)) With {.UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True}
        If env IsNot Nothing Then
            For Each v In env
                info.EnvironmentVariables(v.Key) = v.Value
            Next
        End If
        Dim text As New Text.StringBuilder
        Using p As New Diagnostics.Process With {.StartInfo = info}
            ' Read as it comes: a program the child starts keeps the pipe open after the child ends.
            Dim add = Sub(s As Object, e As Diagnostics.DataReceivedEventArgs)
                          SyncLock text
                              text.AppendLine(e.Data)
                          End SyncLock
                      End Sub
            AddHandler p.OutputDataReceived, add
            AddHandler p.ErrorDataReceived, add
            p.Start()
            p.BeginOutputReadLine()
            p.BeginErrorReadLine()
            If Not p.WaitForExit(60000) Then p.Kill() : Return -1
            Threading.Thread.Sleep(200)
            SyncLock text
                output = text.ToString()
            End SyncLock
            Return p.ExitCode
        End Using
    End Function

    ''' <summary>The command lines of the running processes that contain the text.</summary>
    Public Function Started(ByVal text As String) As Dictionary(Of Integer, String)
        Dim found As New Dictionary(Of Integer, String)
        For Each p In Diagnostics.Process.GetProcesses()
            Try
                Dim cmd = IO.File.ReadAllText("/proc/" & p.Id & "/cmdline").Replace(ChrW(0), " ")
                If cmd.Contains(text) Then found(p.Id) = cmd
            Catch ex As Exception
            End Try
        Next
        Return found
    End Function
End Module

''' <summary>The program's default form instances, those of the calling thread.</summary>
Friend Module Screens
    Public ReadOnly Property Forms As QuaraVik.My.MyProject.MyForms
        Get
            Return QuaraVik.My.MyProject.Forms
        End Get
    End Property
End Module
