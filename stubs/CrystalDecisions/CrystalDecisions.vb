' Stand-in for the Crystal Reports engine and viewer (an outside renderer that cannot be had here).
' It holds only the members the program calls; it renders nothing. The viewer shows the name of
' the report it was given and the connection it was told to use.
Imports System.Collections.Generic
Imports System.Windows.Forms

Namespace Global.CrystalDecisions.Shared
    Public Class ExportOptions
    End Class

    Public Class RequestContext
    End Class

    Public Class ConnectionInfo
        Public Property ServerName As String = ""
        Public Property DatabaseName As String = ""

        ''' <summary>
        ''' Only the server and database are kept, and the user and password are ignored in this
        ''' stub, unlike Crystal Reports, whose ConnectionInfo also stores them as UserID and
        ''' Password.
        ''' </summary>
        Public Sub SetConnection(ByVal server As String, ByVal database As String, ByVal user As String, ByVal password As String)
            ServerName = server : DatabaseName = database
        End Sub
    End Class
End Namespace

Namespace Global.CrystalDecisions.CrystalReports.Engine
    Public Class Section
    End Class

    Public Class ReportDefinition
        Public ReadOnly Property Sections As New List(Of Section)
    End Class

    Public Class ReportDocument
        Inherits System.ComponentModel.Component

        Public ReadOnly Property ReportDefinition As New ReportDefinition
        Public ReadOnly Property DataSourceConnections As New List(Of CrystalDecisions.Shared.ConnectionInfo) From {New CrystalDecisions.Shared.ConnectionInfo}

        Public Overridable Property ResourceName As String
        Public Overridable Property NewGenerator As Boolean
        Public Overridable Property FullResourceName As String

        ''' <summary>
        ''' Does nothing in this stub, whereas Crystal Reports' ReportDocument.Refresh reloads the
        ''' report's data.
        ''' </summary>
        Public Overridable Sub Refresh()
        End Sub
    End Class

    Public Class ReportClass
        Inherits ReportDocument
    End Class
End Namespace

Namespace Global.CrystalDecisions.ReportSource
    Public Interface ICachedReport
        Property IsCacheable As Boolean
        Property ShareDBLogonInfo As Boolean
        Property CacheTimeOut As TimeSpan
        Function CreateReport() As CrystalDecisions.CrystalReports.Engine.ReportDocument
        Function GetCustomizedCacheKey(ByVal request As CrystalDecisions.Shared.RequestContext) As String
    End Interface

    Public Class CachedReportConstants
        Public Shared ReadOnly DEFAULT_TIMEOUT As TimeSpan = TimeSpan.FromHours(6)
    End Class
End Namespace

Namespace Global.CrystalDecisions.Windows.Forms
    Public Class CrystalReportViewer
        Inherits Label

        Public Property ActiveViewIndex As Integer
        Public Property SelectionFormula As String = ""
        Public Property ViewTimeSelectionFormula As String = ""
        Public Property ReportSource As Object

        Public Sub RefreshReport()
            Dim report = TryCast(ReportSource, CrystalDecisions.CrystalReports.Engine.ReportDocument)
            If report Is Nothing Then Text = "" : Return
            Dim conn = report.DataSourceConnections(0)
            Text = "Report " & report.ResourceName & " (" & conn.ServerName & "/" & conn.DatabaseName & ")" & vbCrLf &
                   "Crystal Reports stand-in: reports are not rendered here."
        End Sub
    End Class
End Namespace
