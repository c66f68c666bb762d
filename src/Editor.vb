''' <summary>
''' The form behind Utility's hidden "Send Mail" menu item.
''' </summary>
Public Class Editor
    Inherits System.Windows.Forms.Form
End Class
