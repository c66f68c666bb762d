Imports QuaraVik

Public Class StartTests
    <Fact>
    Public Sub LoginOpensWithOkEnabledAndOtpPanelHidden()
        UI.Run(Sub(ui)
                   Dim login = QuaraVik.My.MyProject.Forms.Login
                   login.Show()
                   Assert.True(login.OK.Enabled)
                   Assert.False(login.Panel2.Visible)
                   Assert.True(login.UsernameTextBox.Visible)
                   Assert.Empty(ui.Messages)
               End Sub)
    End Sub
End Class
