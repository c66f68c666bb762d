Imports System.Data
Imports System.Data.SqlClient
Imports System
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms
Imports System.Runtime.InteropServices
Imports System.Drawing.Printing
Imports System.ComponentModel
Imports System.IO
Imports System.IO.Compression
''' <summary>
''' Home window that starts the separate module programs. On load it compares its own release row in
''' the master database with the versions built into it, opens the updater when they differ, and
''' scales its controls to the screen. Each module picture box checks that module's executable and
''' release row through checkupdate, and starts the executable only when checkupdate reports both
''' versions current. Public helpers alongside do recursive control scaling, recolouring, clearing
''' and required-field checks, plus image storage and stored-procedure reads.
''' </summary>
Public Class ERPHOME
    ''' <summary>
    ''' Set to 1 by Form1_Load when the Sovereign critical version differs; ERPHOME_Shown then hides
    ''' this window so only the updater stays on screen.
    ''' </summary>
    Dim criticalUpdate = 0
    Public CritUpdt, NoncritUpdt

    'central database connection goes here
    'connects with Masterdatabase
    Public conMasterR As New SqlConnection
    ''' <summary>
    ''' conMasterR, daMasterR and dsMasterR are shared by connectMasterrDatabase and tempsql. Every
    ''' tempsql call replaces the adapter and wipes dsMasterR, so a caller must read its result
    ''' before the next query.
    ''' </summary>
    Public daMasterR As New SqlDataAdapter
    Public sqlMasterR As New SqlCommand
    Public dsMasterR As New DataSet
    ''' <summary>
    ''' Connection strings from the application settings. CN2 serves connectMasterrDatabase,
    ''' InsertImage and GetImageFromDB, and CN4 serves getDataWith2Paramaters. CN1 puts the OLE DB
    ''' provider keyword, which an OleDb connection string requires, in front of the same central
    ''' setting.
    ''' </summary>
    Public CN3 = My.Settings.LocalCentralDb
    Public CN2 = My.Settings.CentralDb
    Public CN1 = "Provider=SQLOLEDB;" & My.Settings.CentralDb
    Public CN4 = My.Settings.CentralDb
    ''' <summary>
    ''' Win32 window-class style that disables the Close item of the system menu and the title-bar
    ''' close button; applied in CreateParams.
    ''' </summary>
    Public Const CS_NOCLOSE As Integer = &H200
    ''' <summary>
    ''' Shared fields: the module click handlers set softname before calling checkupdate, and
    ''' PictureBox2_Click keeps its result in sts.
    ''' </summary>
    Public Shared softname = ""
    Public Shared sts = 0

    ''' <summary>
    ''' Opens conMasterR on CN2, closing it first if it is open, so each query starts from a fresh
    ''' open. Exceptions are swallowed here, so a failed open shows nothing at this point; the error
    ''' then comes from the Fill in tempsql, which tries the closed connection again.
    ''' </summary>
    Public Sub connectMasterrDatabase()
        Try
            If conMasterR.State = ConnectionState.Open Then conMasterR.Close()
            conMasterR.ConnectionString = CN2
            conMasterR.Open()

            If conMasterR.State = ConnectionState.Open Then
            Else
                MsgBox("Error connecting to the Master database.")
            End If

        Catch eR As Exception

        End Try
    End Sub

    '-------------------------------------------------------------------------------------------------
    Sub tempsql(ByVal sqlst, ByVal tn)
        ' Runs sqlst as raw SQL text against the master database and stores the rows as table tn
        ' in dsMasterR. The text is sent as given, so a caller that embeds a value must escape its
        ' quotes first, as checkupdate does.
        Try
            connectMasterrDatabase()
            daMasterR = New SqlDataAdapter(sqlst, conMasterR)
            ' Clear empties the rows, and Reset also drops every table and relation, so afterwards
            ' the only table is tn. Callers that index Tables(0) rely on that.
            dsMasterR.Clear()
            dsMasterR.Reset()
            daMasterR.Fill(dsMasterR, tn)

        Catch ex As Exception

            ' When the query fails to execute, dsMasterR has no tables after the Reset. That is
            ' why Form1_Load and PictureBox4_Click test Tables.Count before reading rows.
            MsgBox(ex.Message + "Rel:")
        End Try
    End Sub
    ''' <summary>
    ''' Scales every control of this form from a 1024 by 780 design to the primary screen. Example:
    ''' on 1366 by 768 the factors are 1366/1024 ≈ 1.334 across and 768/780 ≈ 0.985 down, and fonts
    ''' grow by their average, ≈ 1.16. The form's own size is not changed here.
    ''' </summary>
    Private Sub scaleup()
        Dim neww As Integer
        Dim newh As Integer
        Dim X1, Y1 As Integer
        X1 = 1024
        Y1 = 780
        neww = Screen.PrimaryScreen.Bounds.Width
        newh = Screen.PrimaryScreen.Bounds.Height
        Dim SFWidth As Double = neww / X1
        Dim SFHeight As Double = newh / Y1
        Resize_For_Resolution(SFWidth, SFHeight, Me)
    End Sub
    ''' <summary>
    ''' Scales def_MyForm from a 1024 by 768 design to the first screen in Screen.AllScreens; at
    ''' exactly 1024 by 768 nothing happens. Only with b_ResizeForm True is anything changed: the
    ''' form is resized, centred on that screen, and then its controls are scaled. Example: on 1280
    ''' by 1024 the factors are 1.25 and 1.333, so an 800 by 600 form becomes 1000 by 800 with Left
    ''' 140 and Top 112.
    ''' </summary>
    Sub Change_Resolution(ByVal def_MyForm As Form, ByVal b_ResizeForm As Boolean)
        Try
            Dim Screens() As Screen = Screen.AllScreens
            If Not ((Screens(0).Bounds.Height = 768) And (Screens(0).Bounds.Width = 1024)) Then
                Dim X1, Y1, X0, Y0 As Integer, SFWidth As Single, SFHeight As Single
                X1 = 1024
                Y1 = 768
                Y0 = Screens(0).Bounds.Height
                X0 = Screens(0).Bounds.Width
                SFWidth = X0 / X1
                SFHeight = Y0 / Y1
                If b_ResizeForm = True Then
                    def_MyForm.Width = def_MyForm.Width * SFWidth
                    def_MyForm.Height = def_MyForm.Height * SFHeight
                    ' Centring uses the new size, so these two lines must follow the width and
                    ' height changes.
                    def_MyForm.Left = (Screens(0).Bounds.Width - def_MyForm.Width) / 2
                    def_MyForm.Top = (Screens(0).Bounds.Height - def_MyForm.Height) / 2
                    Resize_For_Resolution(SFWidth, SFHeight, def_MyForm)
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Recursive step for controls inside a Panel or GroupBox. Each child's position and size are
    ''' multiplied by the factors, and a container is descended into after its own box is scaled.
    ''' Fonts are not touched here; children that set no font of their own take the one that
    ''' Resize_For_Resolution gave their top-level control. Any exception ends the walk silently and
    ''' leaves the remaining controls unscaled.
    ''' </summary>
    Sub Resize_Encapsulations(ByVal cc_Controls As Control, ByVal sin_SFX As Single, ByVal sin_SFY As Single)
        Try
            Dim ctrl As Control
            For Each ctrl In cc_Controls.Controls
                ' A ComboBox's height follows its font, so only its position and width are scaled.
                If TypeOf ctrl Is ComboBox Then
                    ctrl.Left = ctrl.Left * sin_SFX
                    ctrl.Top = ctrl.Top * sin_SFY
                    ctrl.Width = ctrl.Width * sin_SFX
                ElseIf TypeOf ctrl Is Panel Then
                    ctrl.Left = ctrl.Left * sin_SFX
                    ctrl.Top = ctrl.Top * sin_SFY
                    ctrl.Width = ctrl.Width * sin_SFX
                    ctrl.Height = ctrl.Height * sin_SFY
                    ' Child coordinates are relative to the container, so the same factors apply
                    ' inside it as outside.
                    Resize_Encapsulations(ctrl, sin_SFX, sin_SFY)
                ElseIf TypeOf ctrl Is GroupBox Then
                    ctrl.Left = ctrl.Left * sin_SFX
                    ctrl.Top = ctrl.Top * sin_SFY
                    ctrl.Width = ctrl.Width * sin_SFX
                    ctrl.Height = ctrl.Height * sin_SFY
                    Resize_Encapsulations(ctrl, sin_SFX, sin_SFY)
                Else
                    ctrl.Left = ctrl.Left * sin_SFX
                    ctrl.Top = ctrl.Top * sin_SFY
                    ctrl.Width = ctrl.Width * sin_SFX
                    ctrl.Height = ctrl.Height * sin_SFY
                End If
            Next
            ctrl = Nothing
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Top-level pass over def_MyForm's direct controls. It uses the same position and size rules
    ''' as Resize_Encapsulations, then gives each control a font scaled by the average of the two
    ''' factors. Example: factors 1.334 and 0.985 give fontadj ≈ 1.16, so an 8.25pt font becomes
    ''' about 9.57pt.
    ''' </summary>
    Sub Resize_For_Resolution(ByVal sin_SFX As Single, ByVal sin_SFY As Single, ByVal def_MyForm As Form)
        Try
            Dim i As Integer
            Dim fontadj As Single
            fontadj = (sin_SFX + sin_SFY) / 2
            For i = 0 To def_MyForm.Controls.Count - 1
                If TypeOf def_MyForm.Controls(i) Is ComboBox Then
                    def_MyForm.Controls(i).Left = def_MyForm.Controls(i).Left * sin_SFX
                    def_MyForm.Controls(i).Top = def_MyForm.Controls(i).Top * sin_SFY
                    def_MyForm.Controls(i).Width = def_MyForm.Controls(i).Width * sin_SFX
                ElseIf TypeOf def_MyForm.Controls(i) Is Panel Then
                    def_MyForm.Controls(i).Left = def_MyForm.Controls(i).Left * sin_SFX
                    def_MyForm.Controls(i).Top = def_MyForm.Controls(i).Top * sin_SFY
                    def_MyForm.Controls(i).Width = def_MyForm.Controls(i).Width * sin_SFX
                    def_MyForm.Controls(i).Height = def_MyForm.Controls(i).Height * sin_SFY
                    Resize_Encapsulations(def_MyForm.Controls(i), sin_SFX, sin_SFY)
                ElseIf TypeOf def_MyForm.Controls(i) Is GroupBox Then
                    def_MyForm.Controls(i).Left = def_MyForm.Controls(i).Left * sin_SFX
                    def_MyForm.Controls(i).Top = def_MyForm.Controls(i).Top * sin_SFY
                    def_MyForm.Controls(i).Width = def_MyForm.Controls(i).Width * sin_SFX
                    def_MyForm.Controls(i).Height = def_MyForm.Controls(i).Height * sin_SFY
                    Resize_Encapsulations(def_MyForm.Controls(i), sin_SFX, sin_SFY)
                Else
                    def_MyForm.Controls(i).Left = def_MyForm.Controls(i).Left * sin_SFX
                    def_MyForm.Controls(i).Top = def_MyForm.Controls(i).Top * sin_SFY
                    def_MyForm.Controls(i).Width = def_MyForm.Controls(i).Width * sin_SFX
                    def_MyForm.Controls(i).Height = def_MyForm.Controls(i).Height * sin_SFY
                End If
                ' The new font replaces the control's own, and nested controls without their own
                ' font inherit it.
                def_MyForm.Controls(i).Font = New Font(def_MyForm.Controls(i).Font.Name, def_MyForm.Controls(i).Font.Size * fontadj)
            Next
            def_MyForm = Nothing
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Paint helper that fills sender's whole area with a diagonal gradient chosen by modname. Only
    ''' Sovereign2012 and ControlPanel draw anything; the other listed names and any unknown name
    ''' leave the background as it is. sender is late-bound, so it must expose Width and Height.
    ''' </summary>
    Sub formback(ByVal modname As String, ByVal sender As Object, ByVal e As PaintEventArgs)

        Select Case modname
            Case "Sovereign2012"

                Dim g As Graphics = e.Graphics
                Dim r As Rectangle = New Rectangle(0, 0, sender.Width, sender.Height)
                ' BackwardDiagonal runs the gradient from the upper-right corner, in the first
                ' colour, to the lower-left corner, in the second.
                Dim linGrBrush As LinearGradientBrush = New LinearGradientBrush(r, Color.FromArgb(0, 255, 99), Color.FromArgb(0, 66, 99), LinearGradientMode.BackwardDiagonal)
                g.FillRectangle(linGrBrush, r)
            Case "Admissions"

            Case "Examinations"

            Case "Academics"

            Case "Feedbacks"

            Case "ControlPanel"
                Dim g As Graphics = e.Graphics
                Dim r As Rectangle = New Rectangle(0, 0, sender.Width, sender.Height)
                Dim linGrBrush As LinearGradientBrush = New LinearGradientBrush(r, Color.FromArgb(253, 238, 169), Color.FromArgb(252, 195, 92), LinearGradientMode.BackwardDiagonal)
                g.FillRectangle(linGrBrush, r)
        End Select
    End Sub

    ''' <summary>
    ''' Recolours a control tree for the theme named by src. Labels and buttons take colours based
    ''' on fc and Enabled, and any other control with children gets fc as ForeColor and is walked
    ''' recursively. TypeName gives the exact class name, so a subclass of Label or Button falls to
    ''' Case Else and is recoloured only if it has children. An unknown src changes nothing.
    ''' </summary>
    Public Sub setobjects(ByVal c, ByVal fc, ByVal src)
        Dim b As Control
        Dim ctrltype As String
        Select Case src
            Case "Sovereign2012"
                For Each b In c.Controls
                    ctrltype = TypeName(b)
                    Select Case ctrltype
                        Case "Label"
                            If b.Enabled = True Then
                                b.ForeColor = fc
                            Else
                                b.ForeColor = Color.Black
                            End If

                        Case "Button"
                            ' Buttons swap colours when disabled: an enabled button shows fc on
                            ' black, a disabled one black on fc.
                            If b.Enabled = True Then
                                b.ForeColor = fc
                                b.BackColor = Color.Black

                            Else
                                b.ForeColor = Color.Black
                                b.BackColor = fc
                            End If
                        ' Leaf controls other than labels and buttons, such as text boxes, keep
                        ' their colours.
                        Case Else
                            If b.Controls.Count > 0 Then
                                b.ForeColor = fc
                                setobjects(b, fc, "Sovereign2012")
                            ElseIf b.HasChildren Then
                                b.ForeColor = fc
                                setobjects(b, fc, "Sovereign2012")
                            End If
                    End Select
                Next
            ' Same walk with white in place of black: disabled labels turn white, and buttons show
            ' fc on white when enabled and white on fc when disabled.
            Case "ControlPanel"
                For Each b In c.Controls
                    ctrltype = TypeName(b)
                    Select Case ctrltype
                        Case "Label"
                            If b.Enabled = True Then
                                b.ForeColor = fc
                            Else
                                b.ForeColor = Color.White
                            End If

                        Case "Button"
                            If b.Enabled = True Then
                                b.ForeColor = fc
                                b.BackColor = Color.White
                            Else
                                b.ForeColor = Color.White
                                b.BackColor = fc
                            End If
                        Case Else
                            If b.Controls.Count > 0 Then
                                b.ForeColor = fc
                                setobjects(b, fc, "ControlPanel")
                            ElseIf b.HasChildren Then
                                b.ForeColor = fc
                                setobjects(b, fc, "ControlPanel")
                            End If
                    End Select
                Next
        End Select

    End Sub
    ''' <summary>
    ''' Resets the input fields of a control tree. TextBox, ComboBox and MaskedTextBox text is
    ''' emptied and CheckBoxes are unchecked, and any other control with children is walked
    ''' recursively. Because matching is by TypeName, only these exact classes are cleared; radio
    ''' buttons, date pickers and subclasses of the listed types keep their values.
    ''' </summary>
    Public Sub ClearAll(ByVal C As Control)
        Dim b As Control
        Dim ctrltype As String
        For Each b In C.Controls
            ctrltype = TypeName(b)
            Select Case ctrltype
                Case "TextBox"
                    b.Text = ""
                Case "ComboBox"
                    b.Text = ""
                Case "MaskedTextBox"
                    b.Text = ""
                Case "CheckBox"
                    Dim chec As CheckBox
                    ' b is typed Control, so it is assigned to a CheckBox variable to reach
                    ' Checked.
                    chec = b
                    chec.Checked = False
                Case Else
                    If b.Controls.Count > 0 Then
                        ClearAll(b)
                    ElseIf b.HasChildren Then
                        ClearAll(b)
                    End If
            End Select
        Next
    End Sub
    ''' <summary>
    ''' Required-field check over a control tree. It returns True only when at least one TextBox or
    ''' ComboBox exists, directly or in nested containers, and every one of them has non-blank text.
    ''' Trim makes whitespace-only text count as empty, and a tree with no fields at all returns
    ''' False. Example: a panel holding a filled TextBox and an empty ComboBox makes the nested call
    ''' False, and the loop stops there.
    ''' </summary>
    Public Function checkobjects(ByVal c) As Boolean
        ' Starts False, so the result becomes True only after some field is found filled.
        Dim active As Object = False
        Dim b As Control
        Dim ctrltype As String
        For Each b In c.Controls
            ctrltype = TypeName(b)

            Select Case ctrltype
                Case "TextBox", "ComboBox"
                    ' The first empty field ends the search; later fields are not examined.
                    If Trim(b.Text) = "" Then
                        active = False
                        Exit For
                    Else
                        active = True
                    End If
                Case Else
                    ' A panel or group box with fields counts as its fields do: one empty field
                    ' inside fails it. One without fields changes nothing.
                    If b.Controls.Count > 0 And hasfields(b) Then
                        active = checkobjects(b)
                        If active = False Then Exit For
                    ElseIf b.HasChildren And hasfields(b) Then
                        active = checkobjects(b)
                        If active = False Then Exit For
                    End If
            End Select
        Next

        If active = True Then
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>Whether the container holds a text box or combo box, at any depth.</summary>
    Private Function hasfields(ByVal c As Control) As Boolean
        ' Depth-first search that returns at the first field found, so a deep tree is scanned only
        ' up to that point.
        For Each b As Control In c.Controls
            If TypeName(b) = "TextBox" Or TypeName(b) = "ComboBox" OrElse hasfields(b) Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' Compares one module's release row with the versions its click handler has just stored, and
    ''' returns a sum. The non-critical part adds 2 when that version is current or absent and 1
    ''' when it differs; the critical part adds 4 when current and 3 when it differs. So 6 means
    ''' both are current, and callers launch only then; each mismatch also shows the updater.
    ''' Example: a changed non-critical version with a matching critical one gives 1 + 4 = 5.
    ''' </summary>
    Private Function checkupdate(ByVal softname) As Integer
        checkupdate = 0
        ' Single quotes in softname are doubled before it goes into the SQL text; collate
        ' database_default makes the comparison use the database's default collation.
        tempsql("Select * from release where softname  collate database_default ='" & Replace(softname, "'", "''") & "'", "rel")
        ' With no release row for the module, the Else branch runs End, which ends the whole
        ' application at once.
        If dsMasterR.Tables("rel").Rows.Count > 0 Then

            ' When criticalver is NULL nothing below runs and the result stays 0, so the caller
            ' does not launch the module.
            If IsDBNull(dsMasterR.Tables("rel").Rows(0).Item("criticalver")) = False Then

                'Criticalchk
                Select Case softname
                    ' The cases differ only in which stored version pair they compare against. A
                    ' softname outside them returns 0, so each case label must match its handler's
                    ' softname exactly.
                    Case "Admissions"
                        If IsDBNull(dsMasterR.Tables("rel").Rows(0).Item("noncriticalver")) = False Then

                            If (dsMasterR.Tables("rel").Rows(0).Item("noncriticalver") = ADM_NoncritUpdt) Then
                                checkupdate = checkupdate + 2
                            Else
                                checkupdate = checkupdate + 1
                                'noncritical update 
                                updater.Show()
                                updater.gpnoncritical.Visible = True
                                updater.gpcritical.Visible = False
                            End If
                        Else
                            ' Without a non-critical version there is no such update to offer.
                            checkupdate = checkupdate + 2
                        End If
                        If (dsMasterR.Tables("rel").Rows(0).Item("criticalver") = ADM_CritUpdt) Then
                            checkupdate = checkupdate + 4
                        Else
                            ' When both versions differ, this critical block runs last, so the
                            ' critical group is the one left visible.
                            checkupdate = checkupdate + 3
                            'critical update
                            updater.Show()
                            updater.gpcritical.Visible = True
                            updater.gpnoncritical.Visible = False
                        End If

                    Case "Examinations"
                        If IsDBNull(dsMasterR.Tables("rel").Rows(0).Item("noncriticalver")) = False Then

                            If (dsMasterR.Tables("rel").Rows(0).Item("noncriticalver") = EXM_NoncritUpdt) Then
                                checkupdate = checkupdate + 2
                            Else
                                checkupdate = checkupdate + 1
                                'noncritical update
                                updater.Show()
                                updater.gpnoncritical.Visible = True
                                updater.gpcritical.Visible = False
                            End If
                        Else
                            checkupdate = checkupdate + 2
                        End If
                        If (dsMasterR.Tables("rel").Rows(0).Item("criticalver") = EXM_CritUpdt) Then
                            checkupdate = checkupdate + 4
                        Else
                            checkupdate = checkupdate + 3
                            'critical update
                            updater.Show()
                            updater.gpcritical.Visible = True
                            updater.gpnoncritical.Visible = False
                        End If

                    Case "Academics"
                        If IsDBNull(dsMasterR.Tables("rel").Rows(0).Item("noncriticalver")) = False Then

                            If (dsMasterR.Tables("rel").Rows(0).Item("noncriticalver") = ACD_NoncritUpdt) Then
                                checkupdate = checkupdate + 2
                            Else
                                checkupdate = checkupdate + 1
                                'noncritical update
                                updater.Show()
                                updater.gpnoncritical.Visible = True
                                updater.gpcritical.Visible = False
                            End If
                        Else
                            checkupdate = checkupdate + 2
                        End If
                        If (dsMasterR.Tables("rel").Rows(0).Item("criticalver") = ACD_CritUpdt) Then
                            checkupdate = checkupdate + 4
                        Else
                            checkupdate = checkupdate + 3
                            'critical update
                            updater.Show()
                            updater.gpcritical.Visible = True
                            updater.gpnoncritical.Visible = False
                        End If

                    Case "Feedback"
                        If IsDBNull(dsMasterR.Tables("rel").Rows(0).Item("noncriticalver")) = False Then

                            If (dsMasterR.Tables("rel").Rows(0).Item("noncriticalver") = FDB_NoncritUpdt) Then
                                checkupdate = checkupdate + 2
                            Else
                                checkupdate = checkupdate + 1
                                'noncritical update
                                updater.Show()
                                updater.gpnoncritical.Visible = True
                                updater.gpcritical.Visible = False
                            End If
                        Else
                            checkupdate = checkupdate + 2
                        End If
                        If (dsMasterR.Tables("rel").Rows(0).Item("criticalver") = FDB_CritUpdt) Then
                            checkupdate = checkupdate + 4
                        Else
                            checkupdate = checkupdate + 3
                            'critical update
                            updater.Show()
                            updater.gpcritical.Visible = True
                            updater.gpnoncritical.Visible = False
                        End If

                End Select

            End If
        Else
            End
        End If


    End Function
    ''' <summary>
    ''' The window class of this form gets CS_NOCLOSE, which disables the close button and the
    ''' system menu's Close item; Button1_Click is the way out of the form shown here.
    ''' </summary>
    Protected Overrides ReadOnly Property CreateParams() As System.Windows.Forms.CreateParams
        Get
            Dim cp As System.Windows.Forms.CreateParams = MyBase.CreateParams
            cp.ClassStyle = CS_NOCLOSE
            Return cp
        End Get
    End Property
    ''' <summary>
    ''' Startup sequence: check this program's own Sovereign release row, then set the window
    ''' buttons and theme colours, then scale the controls.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        tempsql("Select * from release where softname='Sovereign'", "rel")
        ' tempsql has already shown why the release could not be read; then there is no table.
        If dsMasterR.Tables.Count > 0 AndAlso dsMasterR.Tables(0).Rows.Count > 0 Then

            'Criticalchk
            If IsDBNull(dsMasterR.Tables(0).Rows(0).Item("criticalver")) = False Then

                ' A differing critical version flags the form to be hidden in Shown and brings up
                ' the updater as a top-level window; a matching one does nothing.
                If (dsMasterR.Tables(0).Rows(0).Item("criticalver") = SV_CritUpdt) Then

                Else
                    'critical update
                    criticalUpdate = 1
                    updater.TopLevel = True
                    updater.Show()
                    updater.gpcritical.Visible = True
                    updater.gpnoncritical.Visible = False
                End If

            End If

            'noncriticalchk
            If IsDBNull(dsMasterR.Tables(0).Rows(0).Item("noncriticalver")) = False Then
                ' A differing non-critical version only shows the updater's non-critical group;
                ' the home window stays visible.
                If (dsMasterR.Tables(0).Rows(0).Item("noncriticalver") = SV_NoncritUpdt) Then

                Else
                    'noncritical update
                    updater.Show()
                    updater.gpnoncritical.Visible = True
                    updater.gpcritical.Visible = False
                End If
            End If

        End If
        ControlBox = True
        MinimizeBox = True
        MaximizeBox = False
        SOV_Forecolor = Color.FromArgb(255, 255, 255)
        CP_Forecolor = Color.FromArgb(0, 0, 250)
        ' The designer width serves as the test. A form that is not 1024 wide is scaled by scaleup
        ' against the primary screen; otherwise Change_Resolution is called with no resizing of
        ' the form.
        If Not Me.Width = 1024 Then
            scaleup()

        Else
            Change_Resolution(Me, False)
        End If
    End Sub

    Private Sub Form1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ' Redraws the Sovereign2012 gradient at the form's current size on every paint.
        formback("Sovereign2012", Me, e)
    End Sub

    ''' <summary>
    ''' Launches the admissions module. The version strings set here are the ones checkupdate
    ''' compares with the release row, and they are also passed on to the module, which is started
    ''' only when the result is 6. Unlike the other module handlers, this one stores the result in
    ''' the shared sts field.
    ''' </summary>
    Private Sub PictureBox2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox2.Click
        ModuleName = "Admissions And Fee Collection"
        ADM_CritUpdt = "161224"
        ADM_NoncritUpdt = "211111"
        ADM_Forecolor = Color.FromArgb(255, 255, 255)
        Try

            ' The executable must be in the startup folder; a missing file shows a message and no
            ' version check is run.
            If (System.IO.File.Exists(Application.StartupPath & "\" & "NAVsovereign.exe") = True) Then

                softname = "Admissions"

                sts = checkupdate(softname)

                If sts = 6 Then

                    ' Arguments are space-separated: the user name and password, each passed
                    ' through updater.Argument, then the critical and non-critical versions.
                    ' Process.Start returns without waiting for the module to exit.
                    System.Diagnostics.Process.Start(Application.StartupPath & "\" & "NAVsovereign.exe", updater.Argument(uname) & " " & updater.Argument(pass) & " " & ADM_CritUpdt & " " & ADM_NoncritUpdt)

                End If



            Else
                MsgBox("Can not find Admissions Module.")
            End If

        Catch ex As Exception

            MsgBox("Error in Accessing Admissions Module.")
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as PictureBox2_Click for the TimeTable module, with its own version pair and
    ''' executable; the local sts hides the shared field of the same name.
    ''' </summary>
    Private Sub PictureBox3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox3.Click
        ModuleName = "TimeTable And Course Management"
        ACD_CritUpdt = "290823"
        ACD_NoncritUpdt = "211111"
        Dim sts
        Try

            If (System.IO.File.Exists(Application.StartupPath & "\" & "times.exe") = True) Then

                softname = "Academics"

                sts = checkupdate(softname)

                If sts = 6 Then

                    System.Diagnostics.Process.Start(Application.StartupPath & "\" & "times.exe", updater.Argument(uname) & " " & updater.Argument(pass) & " " & ACD_CritUpdt & " " & ACD_NoncritUpdt)

                End If
            Else
                MsgBox("Can not find Academic Controls Module.")
            End If

        Catch ex As Exception

            MsgBox("Error in Accessing Academic Controls Module.")
        End Try
    End Sub

    ''' <summary>
    ''' Examinations runs the release check twice. First it checks inline, where a differing
    ''' critical version shows the updater and leaves the handler. Then checkupdate queries the row
    ''' again and decides whether to launch.
    ''' </summary>
    Private Sub PictureBox4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox4.Click
        ModuleName = "Academics And Performance Report"
        EXM_CritUpdt = "170423"
        EXM_NoncritUpdt = "211111"

        ' Both this query and the later checkupdate call use the name Examinations, so they read
        ' the same release row.
        tempsql("Select * from release where softname='Examinations'", "rel")
        Dim sts
        If dsMasterR.Tables.Count > 0 AndAlso dsMasterR.Tables(0).Rows.Count > 0 Then

            'Criticalchk
            If IsDBNull(dsMasterR.Tables(0).Rows(0).Item("criticalver")) = False Then

                If (dsMasterR.Tables(0).Rows(0).Item("criticalver") = EXM_CritUpdt) Then

                Else
                    'critical update
                    updater.Show()
                    updater.gpcritical.Visible = True
                    updater.gpnoncritical.Visible = False
                    ' Leaving here skips the file check and checkupdate for a critical mismatch.
                    Exit Sub
                End If

            End If

            'noncriticalchk
            If IsDBNull(dsMasterR.Tables(0).Rows(0).Item("noncriticalver")) = False Then
                ' A non-critical mismatch does not stop the handler, but checkupdate below then
                ' returns 1 + 4 = 5 for it, so the module is not launched.
                If (dsMasterR.Tables(0).Rows(0).Item("noncriticalver") = EXM_NoncritUpdt) Then

                Else
                    'noncritical update
                    updater.Show()
                    updater.gpnoncritical.Visible = True
                    updater.gpcritical.Visible = False
                End If
            End If

        End If

        Try
            If (System.IO.File.Exists(Application.StartupPath & "\" & "Examinations2012.exe") = True) Then

                softname = "Examinations"

                sts = checkupdate(softname)

                If sts = 6 Then

                    System.Diagnostics.Process.Start(Application.StartupPath & "\" & "Examinations2012.exe", updater.Argument(uname) & " " & updater.Argument(pass) & " " & EXM_CritUpdt & " " & EXM_NoncritUpdt)

                End If
            Else
                MsgBox("Can not find Examination Module.")
            End If


        Catch ex As Exception

            MsgBox("Error in Accessing Examination Module.")
        End Try
    End Sub

    ''' <summary>
    ''' Exit button: records the logout through sp_updatelogin1 with the current user and machine
    ''' id, then disposes the form and ends the program.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' VB array bounds are inclusive, so sqlParam(1) has two slots, 0 and 1, one per
        ' stored-procedure parameter.
        Dim sqlParam(1) As SqlParameter
        sqlParam(0) = New SqlParameter("@user", SqlDbType.VarChar, 50)
        sqlParam(0).Direction = ParameterDirection.Input
        sqlParam(0).Value = RETuser
        sqlParam(1) = New SqlParameter("@machineid", SqlDbType.VarChar, 100)
        sqlParam(1).Direction = ParameterDirection.Input
        sqlParam(1).Value = MACHINEID
        Dim dtlogin As New DataTable
        dtlogin = Login.enrcheck("sp_updatelogin1", sqlParam)
        ' End then stops the process at once, without raising closing events on other open forms.
        Me.Dispose()
        Me.Close()
        End
    End Sub
    ''' <summary>
    ''' Moves offline registrations not yet sent (centdown=0) into the central registration table
    ''' one row at a time. Each row is marked in the offline database once its insert succeeds. A
    ''' failing row shows its error and stays unmarked, so a later run tries it again.
    ''' </summary>
    Private Sub sync()
        offtempsql1("Select count(*) from registration where centdown=0", "cl1")
        If offdsMaster1.Tables(0).Rows(0).Item(0) > 0 Then
            'insert into central db and update in offline db


            MsgBox("Please wait, there are some offline registrations which needs to move to central database.")

            ' The count query filled the same dataset; this second query replaces that result with
            ' the actual rows.
            offtempsql1("Select * from registration where centdown=0", "cl1")

            If offdsMaster1.Tables(0).Rows.Count > 0 Then

                '-----------------------------------------------------------------------------------
                connectMaster1Database()

                ' This select gives dsClient the registration table's columns, which NewRow needs,
                ' and gives the command builder the query it derives the INSERT from. Any rows it
                ' returns stay unchanged and are not sent.
                sqlClient = New OleDb.OleDbCommand("Select * from registration where regno= '123'", conMaster1)
                daClient = New OleDb.OleDbDataAdapter
                daClient.SelectCommand = sqlClient
                dsClient.Clear()
                dsClient.Reset()
                daClient.Fill(dsClient, "registration")
                cmdBuilderClient = New OleDb.OleDbCommandBuilder(daClient)
                Dim i, j
                ' Columns are copied by position, so the offline and central registration tables
                ' must list their columns in the same order.
                For i = 0 To offdsMaster1.Tables(0).Rows.Count - 1
                    dsrClient = dsClient.Tables("registration").NewRow
                    For j = 0 To offdsMaster1.Tables(0).Columns.Count - 1
                        dsrClient.Item(j) = offdsMaster1.Tables(0).Rows(i).Item(j)
                    Next

                    Try
                        dsClient.Tables("registration").Rows.Add(dsrClient)
                        ' Updating after each added row ties any database error to this one
                        ' registration rather than to the whole batch.
                        daClient.Update(dsClient, "registration")
                        ' Only a registration that reached the central database is marked as moved.
                        Dim moved As New OleDb.OleDbCommand("Update registration set centdown=1 where regno=?", offconMaster1)
                        ' OleDb parameters are positional: the ? name is not matched, only the
                        ' order in which parameters are added.
                        moved.Parameters.AddWithValue("?", offdsMaster1.Tables(0).Rows(i).Item("regno"))
                        moved.ExecuteNonQuery()
                    Catch ex As Exception
                        ' The failed row is taken back out of the table, so the next Update does
                        ' not send it again.
                        dsrClient.RejectChanges()
                        ' The message includes the inner exception's text when there is one, and
                        ' the loop then moves on to the next row.
                        MsgBox(ex.Message + "-" + If(ex.InnerException Is Nothing, "", ex.InnerException.ToString))
                    End Try
                Next
            End If
        End If
    End Sub
    ''' <summary>
    ''' Feedback launcher with the same flow as PictureBox2_Click; softname Feedback must match the
    ''' Case label in checkupdate exactly.
    ''' </summary>
    Private Sub PictureBox5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox5.Click
        ModuleName = "Feedback, Quality Control and Appraisal"
        FDB_CritUpdt = "160724"
        FDB_NoncritUpdt = "211111"
        Dim sts
        Try

            If (System.IO.File.Exists(Application.StartupPath & "\" & "feedback.exe") = True) Then

                softname = "Feedback"

                sts = checkupdate(softname)

                If sts = 6 Then

                    System.Diagnostics.Process.Start(Application.StartupPath & "\" & "feedback.exe", updater.Argument(uname) & " " & updater.Argument(pass) & " " & FDB_CritUpdt & " " & FDB_NoncritUpdt)

                End If
            Else
                MsgBox("Can not find Feedback Module.")
            End If


        Catch ex As Exception

            MsgBox("Error in Accessing Feedback Module.")
        End Try
    End Sub
    ' Save the image to a byte array and insert the bytes into SQL
    Public Function InsertImage(ByRef imgName As String, ByRef storedProc As String, ByVal sname As String) As Boolean
        Try
            If IsDBNull(imgName) Then
                MessageBox.Show("Please provide an image to save.")
                Return False
            End If
            ' Set a FileInfo object to the image location and get its size
            Dim imginfo As New System.IO.FileInfo(imgName)
            ' The file length sizes the buffer. For an empty file, ReDim with upper bound -1 gives
            ' an empty array, so an empty image is stored.
            Dim length As Long = imginfo.Length

            ' Create the connection string used for the connection.
            Dim connectionString As String = CN2

            ' Create a FileStream object ( an Object of the IO namespace ) to the image location.
            ' A file stream exposes a stream around a file enabling basic read and write on the file.
            ' It is use in order to read the image file into a byte array
            ' Creating the file stream and reading the image into the byte array is synchronous activity
            Dim fs As FileStream = New FileStream(imgName.Trim, FileMode.Open)

            Try
                Dim imageBytes As Byte()

                ' Will hold the file content
                ReDim imageBytes(length - 1)

                ' Read file content in buffer ( imageByte ) which is of size equal to act file length.
                fs.Read(imageBytes, 0, length)

                Dim connection As New SqlConnection(connectionString)
                Try
                    ' Create a SqlCommand object that will be used to save the file's content into
                    ' the SQL table along with it's name ( the image file name )
                    Dim command As New SqlCommand

                    Try
                        ' Open the SQL connection, set the type of command ( stored procedure ),
                        ' define the Command text which is the name of the stored procedure
                        ' and add the parameters values.
                        connection.Open()
                        command.Connection = connection
                        command.CommandType = CommandType.StoredProcedure
                        command.CommandText = storedProc
                        ' AddWithValue infers each parameter's type from its value: the Byte array
                        ' goes as varbinary and sname as nvarchar.
                        command.Parameters.AddWithValue("@image_data", imageBytes)
                        command.Parameters.AddWithValue("@image_name", sname)

                        ' executing the Stored Procedure
                        command.ExecuteNonQuery()
                        Return True
                    Finally

                        command.Dispose()
                    End Try
                Finally

                    connection.Dispose()
                End Try
            Finally
                fs.Dispose()
            End Try

        Catch cx As SqlException

            MessageBox.Show(cx.ToString())
            Return False
        Catch ex As Exception

            MessageBox.Show(ex.ToString())
            Return False
        End Try
    End Function 'InsertImage


    '---------------------------------------------------------------------------------------------------------
    'Return an image object from SQL
    Public Function GetImageFromDB(ByRef imgName As String, ByRef storedProc As String) As Image
        ' Create the connection string used for the connection.
        Dim connectionString As String = CN2
        ' Create an empty MemoryStream object to be used later
        Dim ms As MemoryStream = Nothing
        ' Runs storedProc with @image_name and turns column 1 of the result into an Image. With
        ' several rows the last one wins, and with none the result is Nothing. Errors, including a
        ' NULL image column failing the cast, show a message and return Nothing.
        Dim img As Image = Nothing
        Dim imageBytes As Byte() = Nothing

        Dim dataReader As SqlDataReader = Nothing

        Try
            Using connection As New SqlConnection(connectionString)
                Using command As New SqlCommand()
                    ' Set the type of command ( stored procedure ), define the Command text
                    ' which is the name of the stored procedure and add the parameter value,
                    ' then open the SQL connection.
                    command.Connection = connection
                    command.CommandType = CommandType.StoredProcedure
                    command.CommandText = storedProc
                    command.Parameters.AddWithValue("@image_name", imgName)

                    command.Connection.Open()

                    ' set the SqlDataReader object to the command object and retrieving the image content into
                    ' a byte array ( imageBytes )
                    dataReader = command.ExecuteReader()

                    While dataReader.Read()
                        imageBytes = DirectCast(dataReader.GetValue(1), Byte())

                        ' Initialize the stream with the byte array which contains the image
                        ' and initialize the bitmap object with this stream
                        ms = New MemoryStream(imageBytes, 0, imageBytes.Length)
                        ' The MemoryStream is left open because GDI+ needs the source stream for
                        ' as long as the image is used.
                        img = Image.FromStream(ms)
                    End While

                    ' Returning from inside the Using blocks still disposes the command and the
                    ' connection.
                    Return img
                End Using
            End Using
        Catch dx As SqlException

            MessageBox.Show(dx.ToString())
            Return Nothing
        Catch ex As Exception

            MessageBox.Show(ex.ToString())
            Return Nothing
        End Try
    End Function 'GetImageFromDB
    '------------------------------------------------------------------------------------------------------------------
    Public Function getDataWith2Paramaters(ByVal spName As String, ByRef Param() As Object) As System.Data.DataTable
        Dim conStudent As New SqlConnection(CN4)
        getDataWith2Paramaters = New DataTable()
        Dim sqlStudent As New SqlCommand(spName)
        sqlStudent.CommandType = CommandType.StoredProcedure

        Dim param_new As SqlParameter

        For Each param_new In Param
            sqlStudent.Parameters.Add(param_new)
        Next

        Dim daStudent = New SqlDataAdapter(sqlStudent)
        sqlStudent.Connection = conStudent
        Try
            conStudent.Open()
            ' Fill uses the connection opened above and leaves it open; Finally closes and
            ' disposes it either way.
            daStudent.Fill(getDataWith2Paramaters)
        Catch ex As Exception
            getDataWith2Paramaters.Columns.Add("desc", System.Type.GetType("System.String"))
            getDataWith2Paramaters.Rows.Add("Error " + ex.ToString())
        Finally
            conStudent.Close()
            conStudent.Dispose()
            sqlStudent.Dispose()
        End Try
    End Function
    Private Sub PictureBox6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox6.Click
        ' Shows the ControlPanel form modelessly; this window stays open behind it.
        ControlPanel.Show()
    End Sub

    Private Sub PictureBox7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox7.Click
        ' Shows the Utility form modelessly; this window stays open behind it.
        Utility.Show()
    End Sub

    ''' <summary>
    ''' Shown runs after Load, so the flag set there is already known; hiding here leaves only the
    ''' updater window on screen.
    ''' </summary>
    Private Sub ERPHOME_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        If criticalUpdate = 1 Then Me.Visible = False
    End Sub
End Class
