' Stand-in for the module programs the home screen starts (NAVsovereign.exe, times.exe,
' Examinations2012.exe, feedback.exe) and the updater starts (also as NAVSovereign.exe and
' Examination.exe): other programs of the larger product that cannot be had
' here. It shows which module it stands in for (its own file name) and the arguments it was given.
Imports System.Drawing
Imports System.IO
Imports System.Windows.Forms

Module ModuleProgram
    Sub Main(ByVal args As String())
        Dim name = Path.GetFileName(Environment.GetCommandLineArgs()(0))
        Dim text = "Module program stand-in: " & name & vbCrLf & "Arguments: " & String.Join(" ", args)
        Console.WriteLine(text)
        Dim f As New Form With {.Text = name & " " & String.Join(" ", args), .Size = New Size(520, 160)}
        f.Controls.Add(New Label With {.Text = text, .Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleCenter})
        Application.Run(f)
    End Sub
End Module
