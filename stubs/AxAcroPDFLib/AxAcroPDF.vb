' Stand-in for the Acrobat PDF viewer ActiveX control (an outside renderer that cannot be had here).
' It renders no PDF: it shows the path of the file it was given.
Imports System.ComponentModel
Imports System.Windows.Forms

Namespace Global.AxAcroPDFLib
    Public Class AxAcroPDF
        Inherits Label
        Implements ISupportInitialize

        Public Property OcxState As AxHost.State

        Public Function LoadFile(ByVal fileName As String) As Boolean
            Text = "PDF viewer stand-in: " & fileName
            Return True
        End Function

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class
End Namespace
