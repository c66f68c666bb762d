' Helpers for a password-protected Jet database file in the application's startup folder, plus
' form colouring and screen-resolution scaling. Two shared connections, offconMaster1 and
' offconMaster2, each have their own adapter and dataset that the query helpers refill, so a
' caller reads results from offdsMaster1 or offdsMaster2 right after the call and before the next
' query replaces them. Each query helper opens its connection first, and only LoadTable1 closes it
' afterwards. The layout helpers scale forms and controls by the ratio of the primary screen to a
' 1024x768 base.
Imports System
Imports System.Web
Imports System.Data
Imports System.Data.Sql
Imports System.Math
Imports System.Security
Imports System.Convert
Imports System.Drawing
Imports System.Security.Cryptography
Imports System.ComponentModel
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports System.Web.HttpServerUtility
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Windows.Forms.Application
Imports System.Windows.Forms.MessageBox
Imports System.Windows.Forms.MessageBoxButtons
Imports System.Windows.Forms.MessageBoxIcon

Partial Module modGlob

    ''' <summary>
    ''' Opens the shared connection only when it is closed, so repeated calls reuse one open
    ''' connection. On any failure it shows the message and then ends the whole application with
    ''' End, so callers never continue without a connection.
    ''' </summary>
    Public Sub connectofflineDb1()

        Try
            If offconMaster1.State = ConnectionState.Closed Then
                offconMaster1.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + StartupPath + "\solrenor_azure.mdb;Jet OLEDB:Database Password=YOUR_DB_PASSWORD;"
                offconMaster1.Open()
            End If

        Catch ex As Exception
            MessageBox.Show("Error connecting to the Client database" & ex.Message, "Error Database Server", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End
        End Try
    End Sub

    Public Sub Disconnectofflinedb1()
        Try
            offconMaster1.Close()
        Catch sqlex As SqlException
            MsgBox(sqlex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Runs sqlst into offdsMaster1 under table name tn. Calling Reset after Clear drops every
    ''' table and its schema, so the filled table takes only the columns of this query.
    ''' </summary>
    Public Sub offtempsql1(ByVal sqlst, ByVal tn)
        Try
            connectofflineDb1()
            offdaMaster1 = New OleDbDataAdapter(sqlst, offconMaster1)
            ' If Fill throws, the error is shown and the dataset stays empty or partly filled.
            offdsMaster1.Clear()
            offdsMaster1.Reset()
            offdaMaster1.Fill(offdsMaster1, tn)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Fills offdsMaster1 and binds it to a grid-like control dg, late-bound, as a read-only view.
    ''' There is no Try, so a failing query reaches the caller, and the connection is left open.
    ''' </summary>
    Public Sub viewTable1(ByVal sqlst, ByVal tn, ByVal dg)
        dg.datasource = Nothing
        tablenameClient = tn
        connectofflineDb1()
        offsqlMaster1 = New OleDbCommand(sqlst, offconMaster1)
        offdaMaster1 = New OleDbDataAdapter
        offdaMaster1.SelectCommand = offsqlMaster1
        ' Only Clear is used here, not Reset, so a table named tn from an earlier fill keeps its
        ' columns and Fill adds any new ones to it.
        offdsMaster1.Clear()
        offdaMaster1.Fill(offdsMaster1, tn)
        dg.forecolor = Color.Chocolate
        dg.DataSource = offdsMaster1
        dg.DataMember = tn
        dg.readonly = True
        dg.allowusertoaddrows = False
        dg.allowusertodeleterows = False
    End Sub

    ''' <summary>
    ''' Fills a list control dg with the first column of each row of the result, then closes the
    ''' shared connection.
    ''' </summary>
    Public Sub LoadTable1(ByVal sqlst, ByVal tn, ByVal dg)
        Try
            connectofflineDb1()
            offsqlMaster1 = New OleDbCommand(sqlst, offconMaster1)
            offdaMaster1 = New OleDbDataAdapter
            offdaMaster1.SelectCommand = offsqlMaster1
            offdsMaster1.Reset()
            offdsMaster1.Clear()
            offdaMaster1.Fill(offdsMaster1, tn)
            ' Empties both the typed text and the item list so that no old entry stays selected.
            dg.text = "" : dg.items.clear()

            Dim x As Integer
            For x = 0 To offdsMaster1.tables(tn).rows.count - 1
                ' Values that IsDate accepts are shown as day, abbreviated month name and
                ' two-digit year. Any other value is added as it is.
                If IsDate(offdsMaster1.tables(tn).rows(x).item(0)) = True Then
                    dg.Items.Add(Microsoft.VisualBasic.Strings.Format(offdsMaster1.tables(tn).rows(x).Item(0), "dd-MMM-yy"))
                Else
                    dg.Items.Add(offdsMaster1.tables(tn).rows(x).Item(0))
                End If
            Next
            Disconnectofflinedb1()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' This opens its own connection under a local name that hides the module-level offconMaster1,
    ''' so the shared connection and dataset are left untouched, and closes it again. Only the first
    ''' column of the first row is returned.
    ''' </summary>
    Public Function AssignTable1(ByVal sqlst, ByVal tn) As String
        Dim offconMaster1 As OleDbConnection
        Dim offdaMaster As OleDbDataAdapter
        Dim offdsMaster As DataSet

        Try
            offconMaster1 = New OleDbConnection
            offconMaster1.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + StartupPath + "\solrenor_azure.mdb;Jet OLEDB:Database Password=YOUR_DB_PASSWORD;"
            offconMaster1.Open()
            offdsMaster = New DataSet
            offdaMaster = New OleDbDataAdapter(sqlst, offconMaster1)
            offdsMaster.Clear()
            offdsMaster.Reset()
            offdaMaster.Fill(offdsMaster, tn)
            Return offdsMaster.Tables(tn).Rows(0).Item(0).ToString

        Catch ex As Exception
            ' An empty result also fails at Rows(0) and returns "NO", so callers cannot tell a
            ' stored "NO" from an error.
            Return "NO"
        Finally
            offconMaster1.Close()
        End Try
    End Function

    ''' <summary>
    ''' Same as connectofflineDb1 but for the second shared connection, so two result sets can be
    ''' held at once.
    ''' </summary>
    Public Sub connectofflineDb2()

        Try
            If offconMaster2.State = ConnectionState.Closed Then
                offconMaster2.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + StartupPath + "\solrenor_azure.mdb;Jet OLEDB:Database Password=YOUR_DB_PASSWORD;"
                offconMaster2.Open()
            End If

        Catch ex As Exception
            MessageBox.Show("Error connecting to the Client database" & ex.Message, "Error Database Server", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End
        End Try
    End Sub

    Public Sub Disconnectofflinedb2()
        Try
            offconMaster2.Close()
        Catch sqlex As SqlException
            MsgBox(sqlex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Same as offtempsql1 but fills offdsMaster2 over offconMaster2, leaving offdsMaster1
    ''' untouched.
    ''' </summary>
    Public Sub offtempsql2(ByVal sqlst, ByVal tn)
        Try
            connectofflineDb2()
            offdaMaster2 = New OleDbDataAdapter(sqlst, offconMaster2)
            offdsMaster2.Clear()
            offdsMaster2.Reset()
            offdaMaster2.Fill(offdsMaster2, tn)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Colours a menu strip passed late-bound: its top items' drop-down entries and two further
    ''' levels below them.
    ''' </summary>
    Public Sub settheme1(ByVal frm)
        For Each c As ToolStripMenuItem In frm.items
            For Each ct As ToolStripItem In c.DropDown.Items

                ct.BackColor = Color.Lavender
                ct.ForeColor = Color.Navy
                ' Items with these two names are coloured but not searched for sub-items. Every
                ' other item is cast to ToolStripMenuItem.
                Dim sr As Boolean = ct.Name <> "ToolStripMenuItem1" And ct.Name <> "ToolStripMenuItem3"
                If sr = True Then
                    Dim cm As ToolStripMenuItem = ct
                    For Each cts As ToolStripItem In cm.DropDown.Items
                        cts.BackColor = Color.Lavender
                        cts.ForeColor = Color.Navy

                        Dim ctsm As ToolStripMenuItem = cts
                        For Each ctsms As ToolStripItem In ctsm.DropDown.Items
                            ctsms.BackColor = Color.Lavender
                            ctsms.ForeColor = Color.Navy
                        Next ctsms
                    Next cts
                End If
            Next ct

        Next c
    End Sub
    ''' <summary>
    ''' Paint handler that fills the sender's whole client size. Both gradient colours are Lavender,
    ''' so the result is a solid fill.
    ''' </summary>
    Public Sub formback(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim grfx As Graphics = e.Graphics
        Dim rect As Rectangle = New Rectangle(0, 0, sender.Width, sender.Height)
        Dim linear As System.Drawing.Drawing2D.LinearGradientBrush = New System.Drawing.Drawing2D.LinearGradientBrush(rect, Color.Lavender, Color.Lavender, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
        grfx.FillRectangle(linear, rect)
    End Sub


    ''' <summary>
    ''' Earlier colour scheme: sets the strip's own colours and only the first drop-down level.
    ''' </summary>
    Public Sub settheme1old(ByVal frm)
        frm.BackColor = Color.Navy
        frm.ForeColor = Color.Azure
        For Each c As ToolStripMenuItem In frm.items
            For Each ct As ToolStripItem In c.DropDown.Items
                ct.BackColor = Color.Azure
                ct.ForeColor = Color.Navy

            Next ct

        Next c
    End Sub
    ''' <summary>
    ''' Scales a column width by current primary-screen width over 1024. For example, 150 on a
    ''' 1280-wide screen gives 1.25 x 150, returned as "187.5". On an exception it falls through and
    ''' returns 0 as a String.
    ''' </summary>
    Public Function Get_Column_Size(ByVal i_OrigSize As Integer) As String
        Dim screens As Screen()
        Dim original_width As Integer
        Dim current_width As Integer

        Dim sin_SFX As Single
        Try
            screens = Screen.AllScreens
            original_width = 1024
            current_width = screens(0).Bounds.Width
            sin_SFX = current_width / original_width

            Return (i_OrigSize * sin_SFX).ToString
        Catch ex As Exception

        End Try

        Return 0
    End Function


    ''' <summary>
    ''' Scales the form only when b_ResizeForm is True and the primary screen is not exactly
    ''' 1024x768. Errors are swallowed, so the form keeps whatever size was reached.
    ''' </summary>
    Public Sub Change_Resolution(ByVal def_MyForm As Form, ByVal b_ResizeForm As Boolean)
        Dim screens As Screen() 'contains all monitors
        Dim original_width As Integer
        Dim original_height As Integer
        Dim current_width As Integer
        Dim current_height As Integer
        Dim sin_SFX As Single
        Dim sin_SFY As Single

        Try
            screens = Screen.AllScreens
            'if screen is 1024x768 don't do anything
            If screens(0).Bounds.Height = 768 And screens(0).Bounds.Width = 1024 Then

            Else
                original_width = 1024
                original_height = 768

                current_height = screens(0).Bounds.Height
                current_width = screens(0).Bounds.Width

                ' The / operator gives a floating result, so non-integer ratios survive. For
                ' example, 1280x1024 gives 1.25 and about 1.333.
                sin_SFX = current_width / original_width
                sin_SFY = current_height / original_height

                If b_ResizeForm Then
                    def_MyForm.Width = def_MyForm.Width * sin_SFX
                    def_MyForm.Height = def_MyForm.Height * sin_SFY
                    ''I include the following parts because I develop on 1024x768 
                    ''but sometimes my forms show up in the upper left hand corner 
                    ''of a 1280x1024 screen, looking very strange
                    def_MyForm.Left = (screens(0).Bounds.Width - def_MyForm.Width) / 2
                    ' Centres the scaled form on the primary screen. For example, an 800-wide form
                    ' becomes 1000 on a 1280 screen, so Left = (1280 - 1000) / 2 = 140.
                    def_MyForm.Top = (screens(0).Bounds.Height - def_MyForm.Height) / 2

                    Resize_For_Resolution(sin_SFX, sin_SFY, def_MyForm)
                End If

            End If
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Scales the position and size of each child of cc_Controls by the given factors. It recurses
    ''' only into Panel and GroupBox children, so controls inside other containers keep their
    ''' layout. Any exception stops the loop silently, and the controls already visited stay scaled.
    ''' </summary>
    Public Sub Resize_Encapsulations(ByVal cc_Controls As Control, ByVal sin_SFX As Single, ByVal sin_SFY As Single)
        Dim def_Loop As Integer


        Try
            With cc_Controls
                For def_Loop = 0 To cc_Controls.Controls.Count - 1

                    ' ComboBox height is left unchanged. Only its position and width are scaled.
                    If TypeOf .Controls(def_Loop) Is ComboBox Then
                        .Controls(def_Loop).Left = .Controls(def_Loop).Left * sin_SFX
                        .Controls(def_Loop).Top = .Controls(def_Loop).Top * sin_SFY

                        .Controls(def_Loop).Width = .Controls(def_Loop).Width * sin_SFX

                    ElseIf TypeOf .Controls(def_Loop) Is Panel Then
                        'Panel an Groupbox enthalten andere Controls, so das man da den Handler darf rekursivn aufrufen muss
                        .Controls(def_Loop).Left = .Controls(def_Loop).Left * sin_SFX
                        .Controls(def_Loop).Top = .Controls(def_Loop).Top * sin_SFY

                        .Controls(def_Loop).Width = .Controls(def_Loop).Width * sin_SFX
                        .Controls(def_Loop).Height = .Controls(def_Loop).Height * sin_SFY
                        Call Resize_Encapsulations(.Controls(def_Loop), sin_SFX, sin_SFY)
                    ElseIf TypeOf .Controls(def_Loop) Is GroupBox Then
                        'Panel an Groupbox enthalten andere Controls, so das man da den Handler darf rekursivn aufrufen muss
                        .Controls(def_Loop).Left = .Controls(def_Loop).Left * sin_SFX
                        .Controls(def_Loop).Top = .Controls(def_Loop).Top * sin_SFY

                        .Controls(def_Loop).Width = .Controls(def_Loop).Width * sin_SFX
                        .Controls(def_Loop).Height = .Controls(def_Loop).Height * sin_SFY
                        Call Resize_Encapsulations(.Controls(def_Loop), sin_SFX, sin_SFY)
                    Else
                        ' Fractional results are converted back to whole pixels when assigned. For
                        ' example, Left 100 at 1.25 becomes 125.
                        .Controls(def_Loop).Left = .Controls(def_Loop).Left * sin_SFX
                        .Controls(def_Loop).Top = .Controls(def_Loop).Top * sin_SFY

                        .Controls(def_Loop).Width = .Controls(def_Loop).Width * sin_SFX
                        .Controls(def_Loop).Height = .Controls(def_Loop).Height * sin_SFY

                    End If

                Next def_Loop


            End With
        Catch ex As Exception

        End Try


    End Sub

End Module
