Partial Public Class SendSMSTmp
    Inherits System.Windows.Forms.Form

End Class
