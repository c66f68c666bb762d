''' <summary>
''' The form behind Utility's hidden "Send Mail" menu item. Nothing else is known of it.
''' </summary>
Public Class Editor
    Inherits System.Windows.Forms.Form
End Class
