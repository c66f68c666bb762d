Imports QuaraVik

Public Class StartTests
    <Fact>
    Public Sub LoginOpensShortWithTheOtpPanelHiddenAndTheCentralServerSet()
        UI.Run(Sub(ui)
                   Dim login = QuaraVik.My.MyProject.Forms.Login
                   login.Show()
                   ' 197 is the short height the login opens at.
                   Assert.Equal(197, login.Height)
                   Assert.False(login.Panel2.Visible)
                   ' CN5 already holds the erp_azure setting without any sign-in.
                   Assert.Equal(QuaraVik.My.MySettings.Default.erp_azure, CN5)
                   Assert.Empty(ui.Messages)
               End Sub)
    End Sub
End Class
