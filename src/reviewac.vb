''' <summary>
''' Declares an empty class; it holds no members and defines no behaviour.
''' </summary>
Public Class reviewac

End Class
