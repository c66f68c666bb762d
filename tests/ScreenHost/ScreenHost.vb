Imports System.Windows.Forms
Imports QuaraVik

''' <summary>
''' Test helper: runs one job of the program in a process of its own, for the jobs that end the
''' process with End. Exit code 0 means the program ended itself; 3 means it did not.
''' </summary>
Module ScreenHost
    Sub Main(ByVal args As String())
        Dim forms = QuaraVik.My.MyProject.Forms
        Select Case args(0)
            Case "cancel"
                forms.Login.Show()
                Application.DoEvents()
                forms.Login.Cancel.PerformClick()
            Case "logout" ' user machineid
                uname = args(1) : RETuser = args(1) : MACHINEID = args(2)
                CN5 = QuaraVik.My.MySettings.Default.erp_azure
                SV_CritUpdt = "161224" : SV_NoncritUpdt = "211111"
                ERPHOME.softname = "Sovereign"
                forms.ERPHOME.Show()
                Application.DoEvents()
                forms.ERPHOME.Button1.PerformClick()
        End Select
        Environment.Exit(3)
    End Sub
End Module
