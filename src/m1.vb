Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Threading.Thread
Imports System
Imports Microsoft.VisualBasic
Imports System.Net
Imports System.Net.Mail

''' <summary>
''' Module m1 holds state and helpers shared by every form: connection values, session strings, a
''' mail sender, one loader per data source and a recursive form-reset routine. Module members are
''' reachable without qualification, so any caller can read or replace these fields.
''' </summary>
Module m1
    
    ''' <summary>
    ''' Fields declared with only an initializer and no As clause are typed Object, so CN1 to CN14
    ''' start as empty strings but can later hold any value.
    ''' </summary>
    Public CN1 = ""
    Public CN2 = ""

    Public CN3 = ""


    Public CN4 = ""

    ''' <summary>
    ''' Two sets of server, database, user and password values are kept side by side; Ip, Db, Usr
    ''' and Pas form one set, and the names ending in 1 form the other.
    ''' </summary>
    Public Ip = ""
    Public Db = ""
    Public Usr = ""
    Public Pas = ""
    Public Ip1 = ""
    Public Db1 = ""
    Public Usr1 = ""
    Public Pas1 = ""

    Public CN5 = ""
    Public CN6 = ""
    Public CN7 = ""
    Public CN8 = ""
    Public CN9 = ""
    Public CN10 = ""
    Public CN11 = ""
    Public CN12 = ""
    Public CN13 = ""
    Public CN14 = ""
    ''' <summary>
    ''' CN15 and CN15S both copy My.Settings.erp_azure once, when the module is first used. A later
    ''' change to that setting does not reach these fields unless they are assigned again.
    ''' </summary>
    Public CN15 = My.Settings.erp_azure

    Public user_level As Object
    Public CN15S = My.Settings.erp_azure

    ''' <summary>
    ''' usr2 and pas2 start as empty strings. mailmsg and cccs have no initializer, so they start as
    ''' Nothing.
    ''' </summary>
    Public usr2 As Object = ""
    Public pas2 As Object = ""
    Public mailmsg As String
    Public cccs As String
   


    ''' <summary>
    ''' Sends one HTML message to a single recipient. It tries port 587 first and, after any
    ''' exception, retries once on port 25. If the retry also throws, the Finally block still
    ''' disposes both objects and the exception then reaches the caller.
    ''' </summary>
    Public Sub SendEMail(ByVal SenderEmailId As String, ByVal Password As String, ByVal SMTPServer As String, ByVal ToAddress As String, ByVal Subject As String, ByVal Message As String)

        ' Both objects are built before the Try. A malformed sender or recipient address therefore
        ' throws straight to the caller, without the port-25 retry.
        Dim mailDefinition As MailMessage = New MailMessage(SenderEmailId, ToAddress)
        Dim smtpClient As SmtpClient = New SmtpClient(SMTPServer)

        Try
            mailDefinition.IsBodyHtml = True
            mailDefinition.Subject = Subject
            mailDefinition.Body = Message

            smtpClient.Host = SMTPServer
            smtpClient.EnableSsl = True
            ' The user name is the fixed text "apikey", so the Password argument carries the whole
            ' credential.
            smtpClient.Credentials = New NetworkCredential("apikey", Password)
            smtpClient.Port = 587

            smtpClient.Send(mailDefinition)

        Catch ex As Exception
            ' Only the port changes for the retry. SSL, host and credentials stay as set for the
            ' first attempt.
            smtpClient.Port = 25
            smtpClient.Send(mailDefinition)
        Finally
            ' The recipient list is emptied before the message is disposed.
            mailDefinition.To.Clear()
            mailDefinition.Dispose()
            smtpClient.Dispose()
        End Try

    End Sub

   
    ''' <summary>
    ''' Every loader below follows one shape: connect, build an adapter over the SQL text, empty the
    ''' shared DataSet, fill a table named tn, and in most cases disconnect. Clear drops the rows
    ''' and Reset drops the tables and schema, so table tn is rebuilt from the query's columns. For
    ''' example, tempmstse("SELECT a FROM x", "t") leaves dsMstse with the single table "t". Errors
    ''' only show a message box ending in a tag, so on failure the caller finds the DataSet empty or
    ''' partly filled.
    ''' </summary>
    Public Sub tempmstse(ByVal sqlst, ByVal tn)
        Try
            connectMstse()
            daMstse = New SqlDataAdapter(sqlst, conMstse)

            dsMstse.Clear()
            dsMstse.Reset()
            daMstse.Fill(dsMstse, tn)
            DisconnectMstse()
        Catch ex As Exception
            MsgBox(ex.Message & "LF-MSTSE 1.0")
        End Try
    End Sub
   
    ''' <summary>
    ''' Uses the same Master5 connection, adapter and DataSet as temppub5; the two differ only in
    ''' their error tag.
    ''' </summary>
    Public Sub temppub(ByVal sqlst, ByVal tn)
        Try
            connectMaster5Database()
            daMaster5 = New SqlDataAdapter(sqlst, conMaster5)

            dsMaster5.Clear()
            dsMaster5.Reset()
            daMaster5.Fill(dsMaster5, tn)
            DisconnectMaster5Database()
        Catch ex As Exception
            MsgBox(ex.Message & "LF5.0")
        End Try
    End Sub

    ''' <summary>
    ''' Loads through SqlClient, as do temppub11, temppub5, temppub7, temppub8, temppub9 and
    ''' temppub1.
    ''' </summary>
    Public Sub temppub14(ByVal sqlst, ByVal tn)
        Try

            connectMasterDatabase14()
            daMaster14 = New SqlDataAdapter(sqlst, conMaster14)

            dsMaster14.Clear()
            dsMaster14.Reset()
            daMaster14.Fill(dsMaster14, tn)
            DisconnectMasterDatabase14()
        Catch ex As Exception
            MsgBox(ex.Message & "LF14.0")
        End Try
    End Sub
    ''' <summary>
    ''' Loads through OleDb and shares dsMaster15 with mastersql15, so a call to either replaces
    ''' what the other loaded.
    ''' </summary>
    Public Sub temppub15(ByVal sqlst, ByVal tn)
        Try

            connectMaster15Database()
            daMaster15 = New OleDbDataAdapter(sqlst, conMaster15)

            dsMaster15.Clear()
            dsMaster15.Reset()
            daMaster15.Fill(dsMaster15, tn)
            DisconnectMaster15Database()
        Catch ex As Exception
            MsgBox(ex.Message & "LF15.0")
        End Try
    End Sub

    ''' <summary>
    ''' Loads through OleDb, like temppub12 and temppub13.
    ''' </summary>
    Public Sub temppub10(ByVal sqlst, ByVal tn)
        Try

            connectMaster10Database()
            daMaster10 = New OleDbDataAdapter(sqlst, conMaster10)

            dsMaster10.Clear()
            dsMaster10.Reset()
            daMaster10.Fill(dsMaster10, tn)
            DisconnectMaster10Database()
        Catch ex As Exception
            MsgBox(ex.Message & "LF pub 10.0 ")
        End Try
    End Sub

    Public Sub temppub13(ByVal sqlst, ByVal tn)
        Try
            connectMasterDatabase13()
            daMaster13 = New OleDbDataAdapter(sqlst, conMaster13)

            dsMaster13.Clear()
            dsMaster13.Reset()
            daMaster13.Fill(dsMaster13, tn)
            DisconnectMasterDatabase13()
        Catch ex As Exception
            MsgBox(ex.Message & "LF13.0")
        End Try
    End Sub
    Public Sub temppub12(ByVal sqlst, ByVal tn)
        Try
            connectMasterDatabase12()
            daMaster12 = New OleDbDataAdapter(sqlst, conMaster12)

            dsMaster12.Clear()
            dsMaster12.Reset()
            daMaster12.Fill(dsMaster12, tn)
            DisconnectMasterDatabase12()
        Catch ex As Exception
            MsgBox(ex.Message & "LF12.0")
        End Try
    End Sub

    Public Sub temppub11(ByVal sqlst, ByVal tn)
        Try
            connectMasterDatabase11()
            daMaster11 = New SqlDataAdapter(sqlst, conMaster11)

            dsMaster11.Clear()
            dsMaster11.Reset()
            daMaster11.Fill(dsMaster11, tn)
            DisconnectMasterDatabase11()
        Catch ex As Exception
            MsgBox(ex.Message & "LF11.0")
        End Try
    End Sub
    ''' <summary>
    ''' The tag "LF1.0" also appears in tempsql1, tempsql and mastersql1, so the message alone does
    ''' not tell these four apart.
    ''' </summary>
    Public Sub temppub8(ByVal sqlst, ByVal tn)
        Try

            connectMaster8Database()
            daMaster8 = New SqlDataAdapter(sqlst, conMaster8)

            dsMaster8.Clear()
            dsMaster8.Reset()
            daMaster8.Fill(dsMaster8, tn)
            DisconnectMaster8Database()
        Catch ex As Exception
            MsgBox(ex.Message & "LF1.0")
        End Try
    End Sub

    ''' <summary>
    ''' temppub9 and temppub1 both fill dsMaster9 through conMaster9 and differ only in their error
    ''' tag.
    ''' </summary>
    Public Sub temppub9(ByVal sqlst, ByVal tn)
        Try

            connectMaster9Database()
            daMaster9 = New SqlDataAdapter(sqlst, conMaster9)

            dsMaster9.Clear()
            dsMaster9.Reset()
            daMaster9.Fill(dsMaster9, tn)
            DisconnectMaster9Database()
        Catch ex As Exception
            MsgBox(ex.Message & "LF1.9")
        End Try
    End Sub
    ''' <summary>
    ''' Shares the Master7 objects with mastersql7; that routine ends after Fill without calling a
    ''' disconnect routine.
    ''' </summary>
    Public Sub temppub7(ByVal sqlst, ByVal tn)
        Try

            connectMaster7Database()
            daMaster7 = New SqlDataAdapter(sqlst, conMaster7)

            dsMaster7.Clear()
            dsMaster7.Reset()
            daMaster7.Fill(dsMaster7, tn)
            DisconnectMaster7Database()
        Catch ex As Exception
            MsgBox(ex.Message & "LF1.7")
        End Try
    End Sub
    Public Sub temppub5(ByVal sqlst, ByVal tn)
        Try
            connectMaster5Database()
            daMaster5 = New SqlDataAdapter(sqlst, conMaster5)

            dsMaster5.Clear()
            dsMaster5.Reset()
            daMaster5.Fill(dsMaster5, tn)
            DisconnectMaster5Database()
        Catch ex As Exception
            MsgBox(ex.Message & "LF1.5")
        End Try
    End Sub
   
    Public Sub temppub1(ByVal sqlst, ByVal tn)
        Try
            connectMaster9Database()
            daMaster9 = New SqlDataAdapter(sqlst, conMaster9)

            dsMaster9.Clear()
            dsMaster9.Reset()
            daMaster9.Fill(dsMaster9, tn)
            DisconnectMaster9Database()
        Catch ex As Exception
            MsgBox(ex.Message & "LF2.0")
        End Try
    End Sub
    ''' <summary>
    ''' tempsql50 and tempsql51 each use their own numbered connection, adapter and DataSet.
    ''' </summary>
    Public Sub tempsql50(ByVal sqlst, ByVal tn)
        Try

            connectMasterDatabase50()
            daMaster50 = New SqlDataAdapter(sqlst, conMaster50)

            dsMaster50.Clear()
            dsMaster50.Reset()
            daMaster50.Fill(dsMaster50, tn)
            DisconnectMasterDatabase50()
        Catch ex As Exception
            MsgBox(ex.Message & "LF50.0")
        End Try
    End Sub
    Public Sub tempsql51(ByVal sqlst, ByVal tn)
        Try

            connectMasterDatabase51()
            daMaster51 = New SqlDataAdapter(sqlst, conMaster51)

            dsMaster51.Clear()
            dsMaster51.Reset()
            daMaster51.Fill(dsMaster51, tn)
            DisconnectMasterDatabase51()
        Catch ex As Exception
            MsgBox(ex.Message & "LF51.0")
        End Try
    End Sub
    ''' <summary>
    ''' Shares dsMaster2 with tempsql, so loading through one discards the tables the other filled.
    ''' </summary>
    Public Sub tempsql1(ByVal sqlst, ByVal tn)
        Try
            connectMaster2Database()
            daMaster2 = New SqlDataAdapter(sqlst, conMaster2)

            dsMaster2.Clear()
            dsMaster2.Reset()
            daMaster2.Fill(dsMaster2, tn)
            DisconnectMaster1Database()
        Catch ex As Exception
            MsgBox(ex.Message & "LF1.0")
        End Try
    End Sub
    ''' <summary>
    ''' Ends after Fill without calling a disconnect routine. Fill leaves a connection in the state
    ''' it found it, so conMaster2 stays as connectMaster2Database left it.
    ''' </summary>
    Public Sub tempsql(ByVal sqlst, ByVal tn)
        Try
            connectMaster2Database()
            daMaster2 = New SqlDataAdapter(sqlst, conMaster2)

            dsMaster2.Clear()
            dsMaster2.Reset()
            daMaster2.Fill(dsMaster2, tn)
        Catch ex As Exception
            MsgBox(ex.Message & "LF1.0")
        End Try
    End Sub

    ''' <summary>
    ''' Loads through OleDb and calls no disconnect routine afterwards.
    ''' </summary>
    Public Sub mastersql1(ByVal sqlst, ByVal tn)
        Try

            connectMaster1Database()
            daMaster1 = New OleDbDataAdapter(sqlst, conMaster1)

            dsMaster1.Clear()
            dsMaster1.Reset()
            daMaster1.Fill(dsMaster1, tn)
        Catch ex As Exception
            MsgBox(ex.Message & "LF1.0")
        End Try
    End Sub
    
    Public dcent1 As String
    ''' <summary>
    ''' Loads through OleDb and calls DisconnectMaster6Database after the fill.
    ''' </summary>
    Public Sub mastersql6(ByVal sqlst, ByVal tn)
        Try
            connectMaster6Database()
            daMaster6 = New OleDbDataAdapter(sqlst, conMaster6)

            dsMaster6.Clear()
            dsMaster6.Reset()
            daMaster6.Fill(dsMaster6, tn)

            DisconnectMaster6Database()
        Catch ex As Exception
            MsgBox(ex.Message & "LF1.06")
        End Try
    End Sub

    ''' <summary>
    ''' Loads through OleDb and does not disconnect. A failure shows the tag "LF16.1".
    ''' </summary>
    Public Sub mastersql16(ByVal sqlst, ByVal tn)
        Try

            connectMaster16Database()
            daMaster16 = New OleDbDataAdapter(sqlst, conMaster16)

            dsMaster16.Clear()
            dsMaster16.Reset()
            daMaster16.Fill(dsMaster16, tn)
        Catch ex As Exception
            MsgBox(ex.Message & "LF16.1")
        End Try
    End Sub

    Public Sub mastersql15(ByVal sqlst, ByVal tn)
        Try

            connectMaster15Database()
            daMaster15 = New OleDbDataAdapter(sqlst, conMaster15)

            dsMaster15.Clear()
            dsMaster15.Reset()
            daMaster15.Fill(dsMaster15, tn)
        Catch ex As Exception
            MsgBox(ex.Message & "LF15.1")
        End Try
    End Sub

    Public Sub mastersql7(ByVal sqlst, ByVal tn)
        Try

            connectMaster7Database()
            daMaster7 = New SqlDataAdapter(sqlst, conMaster7)

            dsMaster7.Clear()
            dsMaster7.Reset()
            daMaster7.Fill(dsMaster7, tn)

        Catch ex As Exception
            MsgBox(ex.Message & "LF1.1")
        End Try
    End Sub

    ''' <summary>
    ''' Builds the SqlCommand explicitly and sets it as the adapter's SelectCommand, which gives the
    ''' same query as the constructor form. The command also stays available in sqlMaster after the
    ''' call.
    ''' </summary>
    Public Sub mastersql(ByVal sqlst, ByVal tn)
        Try

            connectMasterDatabase()
            sqlMaster = New SqlCommand(sqlst, conMaster)
            daMaster = New SqlDataAdapter
            daMaster.SelectCommand = sqlMaster

            dsMaster.Clear()
            dsMaster.Reset()

            daMaster.Fill(dsMaster, tn)

        Catch ex As Exception
            MsgBox(ex.Message & "LF1.1")
        End Try
    End Sub

    ''' <summary>
    ''' Has no Try block, so a failed connect or fill throws to the caller and
    ''' DisconnectMaster3Database is not reached.
    ''' </summary>
    Public Sub mastersql3(ByVal sqlst, ByVal tn)

        connectMaster3Database()
        daMaster3 = New SqlDataAdapter(sqlst, conMaster3)

        dsMaster3.Clear()
        dsMaster3.Reset()
        daMaster3.Fill(dsMaster3, tn)
        DisconnectMaster3Database()
    End Sub

    ''' <summary>
    ''' Only a SqlException from Close is caught and shown; any other exception propagates to the
    ''' caller.
    ''' </summary>
    Public Sub DisconnectMaster3Database()
        Try
            conMaster3.Close()
        Catch ex As SqlClient.SqlException
            MsgBox(ex.Message)
        End Try
    End Sub

    Public Sub DisconnectMaster5Database()
        Try
            conMaster5.Close()
        Catch ex As SqlClient.SqlException
            MsgBox(ex.Message)
        End Try
    End Sub

   
    ''' <summary>
    ''' Runs the query against conClient through an explicit OleDbCommand and fills dsClient with
    ''' the table named tn.
    ''' </summary>
    Public Sub clientsql(ByVal sqlst, ByVal tn)
        Try

            connectClientDatabase()
            sqlClient = New OleDbCommand(sqlst, conClient)
            daClient = New OleDbDataAdapter
            daClient.SelectCommand = sqlClient

            dsClient.Clear()
            dsClient.Reset()
            daClient.Fill(dsClient, tn)

        Catch ex As Exception
            MsgBox(ex.Message & "LF1.2")
        End Try
    End Sub

 

    ''' <summary>
    ''' Walks the control tree of C depth first, blanking text boxes, combo boxes and masked text
    ''' boxes and unchecking check boxes. TypeName returns the exact runtime class name, so a class
    ''' derived from any of these falls to the Else branch and is only searched for children. For
    ''' example, a Panel holding a TextBox and a CheckBox gets no reset itself, but the recursion
    ''' clears both of its children.
    ''' </summary>
    Public Sub ClearAll(ByVal C As Control)
        Dim ctl As Control
        For Each ctl In C.Controls
            Dim sType As String = TypeName(ctl)
            If sType = "TextBox" Then
                ctl.Text = ""
            ElseIf sType = "ComboBox" Then
                ctl.Text = ""
            ElseIf sType = "MaskedTextBox" Then
                ctl.Text = ""
            ElseIf sType = "CheckBox" Then
                Dim cb As CheckBox
                ' Converting ctl to CheckBox succeeds here because TypeName has just returned
                ' "CheckBox".
                cb = ctl
                cb.Checked = False
            Else
                If ctl.Controls.Count > 0 Then
                    ClearAll(ctl)
                ElseIf ctl.HasChildren Then
                    ClearAll(ctl)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' These session fields have no initializer, so the strings start as Nothing and ROAMING starts
    ''' as False until assigned.
    ''' </summary>
    Public lev As String
    Public ROAMING As Boolean
    Public PASSCENTRES As String
    Public LOGGEDIN As String
    Public STAR As String
    Public dstate As String
    Public lcentres As String

    Public applicablecentres As String
    Public applicableprograms As String

    Public ModuleName As String
End Module
