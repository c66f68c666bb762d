''' <summary>
''' Edits which programmes are offered at one study centre, in three steps that unlock in turn: pick
''' a centre, tick classes, then tick programmes. The form-level statusflag stays empty until
''' PictureBox1 is clicked, and each step's checkbox handler refuses to open its list before then.
''' Lists are filled by calling the spsearch_table stored procedure with a column list, a table name
''' and a raw where/order clause; searchtable does the same but returns the first column joined with
''' commas. Saving calls spdelete_table for the centre's rows of every listed programme, then
''' spinsert_table once per ticked programme.
''' </summary>
Public Class ProgramAvailability

    ''' <summary>
    ''' Empty means no process has been chosen; PictureBox1_Click sets it to "Create", and the three
    ''' CheckedChanged handlers only test that it is non-empty. It is declared without a type, so it
    ''' holds an Object.
    ''' </summary>
    Dim statusflag

    Private Sub ProgramAvailability_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Everything starts locked: the three step groups are disabled and their list groups
        ' hidden until PictureBox1 is clicked.
        statusflag = ""
        P1.Enabled = False
        P2.Enabled = False
        P3.Enabled = False
        P11.Visible = False
        P21.Visible = False
        P31.Visible = False
        Panel10.Visible = False
        ERPHOME.setobjects(sender, CP_Forecolor, "ControlPanel")
        ERPHOME.Change_Resolution(Me, True)

    End Sub

    Private Sub ProgramAvailability_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ERPHOME.formback("ControlPanel", Me, e)
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click
        ' Only the first step is enabled here; the second and third stay disabled until the
        ' lost-focus handlers of checkstudy and checkclass enable them.
        ERPHOME.setobjects(sender, CP_Forecolor, "ControlPanel")
        statusflag = "Create"
        m1.ClearAll(P11)
        m1.ClearAll(P21)
        m1.ClearAll(P31)
        P11.Visible = True
        P11.Enabled = True
        P21.Visible = True
        P21.Enabled = True
        P31.Visible = True
        P31.Enabled = True
        P1.Enabled = True
        Panel10.Visible = True
        ' Ticking selstudy now that statusflag is set raises selstudy_CheckedChanged, which fills
        ' the centre list. If it is still ticked from an earlier click, no event is raised and the
        ' list is not reloaded.
        selstudy.Checked = True
    End Sub

    Private Sub selstudy_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles selstudy.CheckedChanged
        ' Same guard in all three step handlers: before a process is chosen, any tick is undone at
        ' once.
        If statusflag <> "" Then
            If selstudy.Checked = True Then
                P11.Visible = True
                loadcentres()
            Else
                m1.ClearAll(P11)
                P11.Visible = False
            End If
        Else
            MsgBox("Please select the process.")
            selstudy.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Fills checkstudy with distinct centre names from allprogramsv, sorted by name. The value of
    ''' m1.applicablecentres picks the case: "*" lists every centre, any other non-empty value is
    ''' read as comma-separated centre codes that limit the list, and an empty value leaves the list
    ''' as it was.
    ''' </summary>
    Private Sub loadcentres()
        'load study centres
        If m1.applicablecentres = "*" Then
            Dim conn As Data.SqlClient.SqlConnection = New Data.SqlClient.SqlConnection(ERPHOME.CN2)
            Dim cmd As Data.SqlClient.SqlCommand = New Data.SqlClient.SqlCommand()
            cmd.CommandType = Data.CommandType.StoredProcedure
            cmd.CommandText = "spsearch_table"
            Dim cols As Data.SqlClient.SqlParameter = New Data.SqlClient.SqlParameter("@cols", Data.SqlDbType.VarChar)
            cmd.Parameters.Add(cols)
            cols.Value = "DISTINCT [studycentre name]"
            Dim tablename As Data.SqlClient.SqlParameter = New Data.SqlClient.SqlParameter("@tablename", Data.SqlDbType.VarChar)
            cmd.Parameters.Add(tablename)
            tablename.Value = "allprogramsv"
            Dim condition As Data.SqlClient.SqlParameter = New Data.SqlClient.SqlParameter("@condition", Data.SqlDbType.VarChar)
            cmd.Parameters.Add(condition)
            condition.Value = " order by [Studycentre Name]"
            cmd.Connection = conn
            conn.Open()
            Dim dr As Data.SqlClient.SqlDataReader = cmd.ExecuteReader
            ' The list is cleared only after the reader has opened, so a query that throws leaves
            ' the previous items in place.
            checkstudy.Items.Clear()
            Do While dr.Read
                checkstudy.Items.Add(dr.GetValue(0))
            Loop
            dr.Close()
            conn.Close()
        ElseIf m1.applicablecentres <> "" Then
            Dim conn As Data.SqlClient.SqlConnection = New Data.SqlClient.SqlConnection(ERPHOME.CN2)
            Dim cmd As Data.SqlClient.SqlCommand = New Data.SqlClient.SqlCommand()
            cmd.CommandType = Data.CommandType.StoredProcedure
            cmd.CommandText = "spsearch_table"
            Dim cols As Data.SqlClient.SqlParameter = New Data.SqlClient.SqlParameter("@cols", Data.SqlDbType.VarChar)
            cmd.Parameters.Add(cols)
            cols.Value = "DISTINCT [studycentre name]"
            Dim tablename As Data.SqlClient.SqlParameter = New Data.SqlClient.SqlParameter("@tablename", Data.SqlDbType.VarChar)
            cmd.Parameters.Add(tablename)
            tablename.Value = "allprogramsv"
            Dim condition As Data.SqlClient.SqlParameter = New Data.SqlClient.SqlParameter("@condition", Data.SqlDbType.VarChar)
            cmd.Parameters.Add(condition)
            ' Quotes are doubled first, then each comma becomes ','. For A01,B02 this gives where
            ' [studycentrecode] in ('A01','B02'). Spaces are kept, so "A01, B02" looks for the
            ' code " B02".
            condition.Value = " where [studycentrecode] in ('" & Replace(Replace(m1.applicablecentres, "'", "''"), ",", "','") & "')" & " order by [studycentre name]"
            cmd.Connection = conn
            conn.Open()
            Dim dr As Data.SqlClient.SqlDataReader = cmd.ExecuteReader
            checkstudy.Items.Clear()
            Do While dr.Read
                checkstudy.Items.Add(dr.GetValue(0))
            Loop
            dr.Close()
            conn.Close()
        End If
    End Sub
    Private Sub selclass_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles selclass.CheckedChanged
        If statusflag <> "" Then
            If selclass.Checked = True Then
                P21.Visible = True
                loadclass()
            Else
                ' Hiding keeps the ticked classes, so loadprogram still filters on them.
                P21.Visible = False
            End If
        Else
            MsgBox("Please select the Process.")
            selclass.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Lists every distinct eligibility value in allprogramsv, whatever the chosen centre; these
    ''' values are what loadprogram filters programmes by.
    ''' </summary>
    Private Sub loadclass()
        Dim conn As Data.SqlClient.SqlConnection = New Data.SqlClient.SqlConnection(ERPHOME.CN2)
        Dim cmd As Data.SqlClient.SqlCommand = New Data.SqlClient.SqlCommand()
        cmd.CommandType = Data.CommandType.StoredProcedure
        cmd.CommandText = "spsearch_table"
        Dim cols As Data.SqlClient.SqlParameter = New Data.SqlClient.SqlParameter("@cols", Data.SqlDbType.VarChar)
        cmd.Parameters.Add(cols)
        cols.Value = "DISTINCT eligibility "
        Dim tablename As Data.SqlClient.SqlParameter = New Data.SqlClient.SqlParameter("@tablename", Data.SqlDbType.VarChar)
        cmd.Parameters.Add(tablename)
        tablename.Value = " allprogramsv "
        Dim condition As Data.SqlClient.SqlParameter = New Data.SqlClient.SqlParameter("@condition", Data.SqlDbType.VarChar)
        cmd.Parameters.Add(condition)
        condition.Value = " order by eligibility "
        cmd.Connection = conn
        conn.Open()
        Dim dr As Data.SqlClient.SqlDataReader = cmd.ExecuteReader
        checkclass.Items.Clear()
        Do While dr.Read
            checkclass.Items.Add(dr.GetValue(0))
        Loop
        dr.Close()
        conn.Close()
    End Sub

    Private Sub selprog_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles selprog.CheckedChanged
        If statusflag <> "" Then
            If selprog.Checked = True Then
                P31.Visible = True
                loadprogram()
            Else
                ' Hidden programmes keep their ticks, and Button2_Click still saves them.
                P31.Visible = False
            End If
        Else
            MsgBox("Please select the Process.")
            selprog.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds checkprog from the classes ticked in checkclass, then ticks the programmes already
    ''' stored for the centre in checkstudy, so the list opens showing the saved state. With no
    ''' class ticked nothing happens and the previous list and ticks stay.
    ''' </summary>
    Private Sub loadprogram()
        'futher constraint with selected study-centres
        If checkclass.CheckedItems.Count > 0 Then
            ' Builds a SQL IN list: ticked classes X and O'Y give ('X','O''Y'). The first item is
            ' recognised by tmp still being just "(".
            Dim tmp = "("
            For i = 0 To checkclass.CheckedItems.Count() - 1
                If tmp = "(" Then
                    tmp = tmp & "'" & Replace(checkclass.CheckedItems(i).ToString, "'", "''") & "'"
                Else
                    tmp = tmp & ",'" & Replace(checkclass.CheckedItems(i).ToString, "'", "''") & "'"
                End If
            Next
            tmp = tmp & ")"
            Dim cn As Data.SqlClient.SqlConnection = New Data.SqlClient.SqlConnection(ERPHOME.CN2)
            Dim cmd As Data.SqlClient.SqlCommand = New Data.SqlClient.SqlCommand()
            cmd.CommandType = Data.CommandType.StoredProcedure
            cmd.CommandText = "spsearch_table"
            Dim cols As Data.SqlClient.SqlParameter = New Data.SqlClient.SqlParameter("@cols", Data.SqlDbType.VarChar)
            cmd.Parameters.Add(cols)
            cols.Value = "DISTINCT [program name] "
            Dim tablename As Data.SqlClient.SqlParameter = New Data.SqlClient.SqlParameter("@tablename", Data.SqlDbType.VarChar)
            cmd.Parameters.Add(tablename)
            tablename.Value = " allprogramsv "
            Dim condition As Data.SqlClient.SqlParameter = New Data.SqlClient.SqlParameter("@condition", Data.SqlDbType.VarChar)
            cmd.Parameters.Add(condition)
            condition.Value = " where eligibility in  " & tmp & " order by [program name]"
            cmd.Connection = cn
            cn.Open()
            Dim dr As Data.SqlClient.SqlDataReader = cmd.ExecuteReader
            checkprog.Items.Clear()
            Do While dr.Read
                checkprog.Items.Add(dr.GetValue(0))
            Loop
            dr.Close()
            cn.Close()

            ' Only one centre, the combo's text, goes into this IN list.
            Dim Tmp1 = "('" & Replace(checkstudy.Text, "'", "''") & "')"
            ' Stored rows are read from availableprogramsv, not allprogramsv, and come back as one
            ' string such as "Maths,Physics".
            Dim programs As String = searchtable(ERPHOME.CN2, " availableprogramsv ", " [program name] ", " where [studycentre name] in " & Tmp1 & " and eligibility in " & tmp)
            For i = 0 To checkprog.Items.Count - 1
                ' Both sides are wrapped in commas so only whole names match: ",Math," is not
                ' found in ",Maths,Physics,". A programme name that itself holds a comma does not
                ' match.
                If InStr("," & programs & ",", "," & checkprog.Items(i).ToString & ",") > 0 Then
                    checkprog.SetItemChecked(i, True)
                End If
            Next i
        Else

        End If
    End Sub

    ''' <summary>
    ''' Replaces the stored programme set of the centre in checkstudy: it deletes the centre's row
    ''' for every programme in the list, ticked or not, then inserts one row per ticked programme,
    ''' so programmes outside the list keep their rows. Codes are looked up by name with TOP 1, so a
    ''' name found under several codes gives just one of them.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        'save data
        If checkprog.CheckedItems.Count > 0 And checkstudy.Text <> "" Then
            'remove records
            For i = 0 To checkprog.Items.Count - 1
                Dim studycentre = searchtable(ERPHOME.CN2, " allprogramsv ", " TOP 1 studycentrecode ", " where [studycentre name]='" & Replace(checkstudy.Text, "'", "''") & "'")
                Dim programcode = searchtable(ERPHOME.CN2, " allprogramsv ", " TOP 1 programcode ", " where [program name]='" & Replace(checkprog.Items(i).ToString, "'", "''") & "'")
                ' The condition has no leading where, unlike the clauses passed to searchtable.
                Deletetable(ERPHOME.CN2, " programs_available ", " studycentre='" & Replace(studycentre, "'", "''") & "' and programcode='" & Replace(programcode, "'", "''") & "'")
            Next i
            ' Each insert opens its own connection and none runs in a transaction, so a failure
            ' part-way leaves all deletes done and only the earlier inserts saved.
            For i = 0 To checkprog.CheckedItems.Count - 1
                Dim conn As Data.SqlClient.SqlConnection = New Data.SqlClient.SqlConnection(ERPHOME.CN2)
                Dim cmd As Data.SqlClient.SqlCommand = New Data.SqlClient.SqlCommand()
                cmd.CommandType = Data.CommandType.StoredProcedure
                cmd.CommandText = "spinsert_table"
                Dim tablename As Data.SqlClient.SqlParameter = New Data.SqlClient.SqlParameter("@tablename", Data.SqlDbType.VarChar)
                cmd.Parameters.Add(tablename)
                tablename.Value = "programs_available"
                Dim vals As Data.SqlClient.SqlParameter = New Data.SqlClient.SqlParameter("@vals", Data.SqlDbType.VarChar)
                cmd.Parameters.Add(vals)
                Dim studycentre = searchtable(ERPHOME.CN2, " allprogramsv ", " TOP 1 studycentrecode ", " where [studycentre name]='" & Replace(checkstudy.Text, "'", "''") & "'")
                Dim programcode = searchtable(ERPHOME.CN2, " allprogramsv ", " TOP 1 programcode ", " where [program name]='" & Replace(checkprog.CheckedItems(i).ToString, "'", "''") & "'")
                ' @vals gets one parenthesised row such as ('SC01','P10'), centre code first, then
                ' programme code.
                vals.Value = " ('" & Replace(studycentre, "'", "''") & "','" & Replace(programcode, "'", "''") & "')"
                cmd.Connection = conn
                conn.Open()
                Try
                    cmd.ExecuteNonQuery()
                Catch ex As Exception
                    ' InStr is 1-based, so its result given to the 0-based Substring starts just
                    ' after the first colon; 150 characters from there are shown. Exit Sub skips
                    ' the remaining inserts and the completion message.
                    MsgBox("Err. " & ex.ToString.Substring(InStr(ex.ToString, ":"), 150))
                    conn.Close()
                    Exit Sub
                End Try
                conn.Close()
            Next i
            MsgBox("Completed Saving the request.")
        Else
            MsgBox("Please select studycentre and programcode")
        End If

    End Sub


    ''' <summary>
    ''' Runs spsearch_table with the given columns, table and clause, and joins the first column of
    ''' every row with commas: rows A and B give "A,B", no rows give an empty string. The clause is
    ''' raw SQL, so callers do their own quote doubling.
    ''' </summary>
    Private Function searchtable(ByVal cn As String, ByVal tname As String, ByVal cols As String, ByVal cond As String) As String
        Dim conn As Data.SqlClient.SqlConnection = New Data.SqlClient.SqlConnection(cn)
        Dim cmd As Data.SqlClient.SqlCommand = New Data.SqlClient.SqlCommand()
        cmd.CommandType = Data.CommandType.StoredProcedure
        cmd.CommandText = "spsearch_table"
        Dim xcols As Data.SqlClient.SqlParameter = New Data.SqlClient.SqlParameter("@cols", Data.SqlDbType.VarChar)
        cmd.Parameters.Add(xcols)
        xcols.Value = cols
        Dim tablename As Data.SqlClient.SqlParameter = New Data.SqlClient.SqlParameter("@tablename", Data.SqlDbType.VarChar)
        cmd.Parameters.Add(tablename)
        tablename.Value = tname
        Dim condition As Data.SqlClient.SqlParameter = New Data.SqlClient.SqlParameter("@condition", Data.SqlDbType.VarChar)
        cmd.Parameters.Add(condition)
        condition.Value = cond
        cmd.Connection = conn
        conn.Open()
        Dim dr As Data.SqlClient.SqlDataReader = cmd.ExecuteReader
        Dim strval
        strval = ""
        Do While dr.Read
            strval = strval & dr.GetValue(0) & ","
        Loop
        dr.Close()
        conn.Close()
        ' TrimEnd drops every trailing comma, so a last value that itself ends in commas loses
        ' them too.
        strval = strval.ToString.TrimEnd(",")
        searchtable = strval
    End Function

    ''' <summary>
    ''' Runs spdelete_table with a table name and a condition; callers pass the condition without a
    ''' leading where.
    ''' </summary>
    Private Sub Deletetable(ByVal cn As String, ByVal tname As String, ByVal cond As String)
        Dim conn As Data.SqlClient.SqlConnection = New Data.SqlClient.SqlConnection(cn)
        Dim cmd As Data.SqlClient.SqlCommand = New Data.SqlClient.SqlCommand()
        cmd.CommandType = Data.CommandType.StoredProcedure
        cmd.CommandText = "spdelete_table"
        Dim tablename As Data.SqlClient.SqlParameter = New Data.SqlClient.SqlParameter("@tablename", Data.SqlDbType.VarChar)
        cmd.Parameters.Add(tablename)
        tablename.Value = tname
        Dim condition As Data.SqlClient.SqlParameter = New Data.SqlClient.SqlParameter("@condition", Data.SqlDbType.VarChar)
        cmd.Parameters.Add(condition)
        condition.Value = cond
        cmd.Connection = conn
        conn.Open()
        cmd.ExecuteNonQuery()
        conn.Close()
    End Sub

    ''' <summary>
    ''' Leaving the combo with a centre chosen unlocks the class step. Ticking selclass then loads
    ''' the classes through selclass_CheckedChanged. Programmes already listed are loaded again,
    ''' so their ticks are those of the centre now chosen.
    ''' </summary>
    Private Sub checkstudy_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles checkstudy.LostFocus
        If checkstudy.Text <> "" Then
            P2.Enabled = True
            ' If selclass is still ticked, no event is raised and the class list is not reloaded;
            ' that list does not depend on the centre.
            selclass.Checked = True
            If selprog.Checked = True Then loadprogram()
        End If
    End Sub

    Private Sub checkstudy_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles checkstudy.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' This unlocks the programme step even when no class is ticked; loadprogram then does nothing.
    ''' Once selprog is ticked, ticking it again raises no event, so the programmes are loaded here
    ''' for the classes now ticked.
    ''' </summary>
    Private Sub checkclass_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles checkclass.LostFocus
        P3.Enabled = True
        ' Testing before the tick means the programmes load exactly once: here when selprog is
        ' already ticked, otherwise through selprog_CheckedChanged raised by the next line.
        If selprog.Checked = True Then loadprogram()
        selprog.Checked = True
    End Sub

    Private Sub checkclass_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles checkclass.SelectedIndexChanged

    End Sub

End Class
