' Runs SQL text against four SQL Server connection strings taken from settings and fills a
' per-connection DataSet, and also turns a digit string into a short numeric code. Each query
' helper first calls its matching connect routine, then builds a fresh adapter on that connection
' and fills the table named by the caller. Results are read afterwards from the matching public
' DataSet field (dsMaster, dsMasterL, dsMaster2, dsMaster164). Query failures are reported through
' the shared errormessage field rather than thrown, and connect failures are swallowed, so they
' surface at Fill.
Imports System.Data.SqlTypes
Imports System.Security.Cryptography
Imports System.Web
Imports System.Web.Mail
Imports System.Math
Imports System.Drawing.Imaging.ImageFormat
Imports System.Drawing.Image
Imports System.Drawing.Imaging
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Web.UI

Partial Public Class exampanel

    ''' <summary>
    ''' Shared by all four query helpers and never cleared here, so it holds the text of the most
    ''' recent recorded failure.
    ''' </summary>
    Private errormessage As Object
    ''' <summary>
    ''' Read once when the instance is created: CN2 feeds tempsql, CN3 tempsqlL, CN4 tempsqlP and
    ''' CN5 tempsql164.
    ''' </summary>
    Public CN2 As Object = My.Settings.CentralDb
    Public CN3 As Object = My.Settings.LocalCentralDb
    Public CN4 As Object = My.Settings.solrenor_azure
    Public CN5 As Object = GlobalCls.ConStr

    ''' <summary>
    ''' Example: eno "1234567890123" gives the complements 8,7,6,5,4,3,2,1,0 and then 1,6,1,6, the
    ''' sums s2..s7 are 10,14,11,19,17,15, and these plus "1" join to "1014111917151", which returns
    ''' "4975" once every 0 and 1 is removed.
    ''' </summary>
    Public Function webcode1(ByVal eno As Object) As Object
        Dim n1, n2, n3, n4, n5, n6, n7, n8, n9, cwcode14, cwcode15, cwcode16, cwcode17, s1, s2, s3, s4, s5, s6, s7 As Object

        ' Each of the first nine characters becomes 9 minus its digit. Mid$ past the end of a
        ' short eno returns "", and Val reads "" or a non-digit as 0, so missing positions count
        ' as 0.
        n3 = Str(9 - Val(Mid$(eno, 1, 1)))
        n6 = Str(9 - Val(Mid$(eno, 2, 1)))
        n7 = Str(9 - Val(Mid$(eno, 3, 1)))
        n8 = Str(9 - Val(Mid$(eno, 4, 1)))
        n9 = Str(9 - Val(Mid$(eno, 5, 1)))
        n1 = Str(9 - Val(Mid$(eno, 6, 1)))
        n2 = Str(9 - Val(Mid$(eno, 7, 1)))
        n4 = Str(9 - Val(Mid$(eno, 8, 1)))
        n5 = Str(9 - Val(Mid$(eno, 9, 1)))
        ' The last four positions are subtracted from 1, 7, 3 and 9, so they can go negative: a
        ' digit of 5 in position 10 gives cwcode16 = -4.
        cwcode16 = Str(1 - Val(Mid$(eno, 10, 1)))
        cwcode17 = Str(7 - Val(Mid$(eno, 11, 1)))
        cwcode14 = Str(3 - Val(Mid$(eno, 12, 1)))
        cwcode15 = Str(9 - Val(Mid$(eno, 13, 1)))


        s1 = ""
        ' cwcode17 and n2 both is either odd or even
        If Val(cwcode17) Mod 2 = 0 And Val(n2) Mod 2 = 0 Then
            ' If the two values are equal, neither line assigns, and s1 keeps its starting "",
            ' which Val reads as 0. The later blocks use >= and reach the same 0.
            If Val(cwcode17) - Val(n2) > 0 Then s1 = Str(Val(cwcode17) - Val(n2))
            If Val(cwcode17) - Val(n2) < 0 Then s1 = Str(-1 * (Val(cwcode17) - Val(n2)))
        ElseIf Val(cwcode17) Mod 2 <> 0 And Val(n2) Mod 2 <> 0 Then
            s1 = Str(Val(cwcode17) + Val(n2))
        Else
            s1 = Str(Val(cwcode17) + 2 * Val(n2))
        End If
        ' Each pair result is offset by one of cwcode14, cwcode15 or cwcode17 before it is kept.
        s2 = Str(Val(s1) + Val(cwcode15))

        ' n3 and n5 both is either odd or even
        If Val(n3) Mod 2 = 0 And Val(n5) Mod 2 = 0 Then
            If Val(n3) - Val(n5) >= 0 Then s1 = Str(Val(n3) - Val(n5))
            If Val(n3) - Val(n5) < 0 Then s1 = Str(-1 * (Val(n3) - Val(n5)))
        ElseIf Val(n3) Mod 2 <> 0 And Val(n5) Mod 2 <> 0 Then
            s1 = Str(Val(n3) + Val(n5))
        Else
            s1 = Str(Val(n3) + 2 * Val(n5))
        End If
        s3 = Str(Val(s1) + Val(cwcode17))

        ' n6 and n1 both is either odd or even
        If Val(n6) Mod 2 = 0 And Val(n1) Mod 2 = 0 Then
            If Val(n6) - Val(n1) >= 0 Then s1 = Str(Val(n6) - Val(n1))
            If Val(n6) - Val(n1) < 0 Then s1 = Str(-1 * (Val(n6) - Val(n1)))
        ElseIf Val(n6) Mod 2 <> 0 And Val(n1) Mod 2 <> 0 Then
            s1 = Str(Val(n6) + Val(n1))
        Else
            s1 = Str(Val(n6) + 2 * Val(n1))
        End If
        s4 = Str(Val(s1) + Val(cwcode14))

        ' n4 and cwcode15 both is either odd or even
        If Val(n4) Mod 2 = 0 And Val(cwcode15) Mod 2 = 0 Then
            If Val(n4) - Val(cwcode15) >= 0 Then s1 = Str(Val(n4) - Val(cwcode15))
            If Val(n4) - Val(cwcode15) < 0 Then s1 = Str(-1 * (Val(n4) - Val(cwcode15)))
        ElseIf Val(n4) Mod 2 <> 0 And Val(cwcode15) Mod 2 <> 0 Then
            s1 = Str(Val(n4) + Val(cwcode15))
        Else
            s1 = Str(Val(n4) + 2 * Val(cwcode15))
        End If
        s5 = Str(Val(s1) + Val(cwcode15))

        ' n7 and n8 both is either odd or even
        If Val(n7) Mod 2 = 0 And Val(n8) Mod 2 = 0 Then
            If Val(n7) - Val(n8) >= 0 Then s1 = Str(Val(n7) - Val(n8))
            If Val(n7) - Val(n8) < 0 Then s1 = Str(-1 * (Val(n7) - Val(n8)))
        ElseIf Val(n7) Mod 2 <> 0 And Val(n8) Mod 2 <> 0 Then
            s1 = Str(Val(n7) + Val(n8))
        Else
            s1 = Str(Val(n7) + 2 * Val(n8))
        End If
        s6 = Str(Val(s1) + Val(cwcode14))

        ' cwcode14 and n9 both is either odd or even
        If Val(cwcode14) Mod 2 = 0 And Val(n9) Mod 2 = 0 Then
            If Val(cwcode14) - Val(n9) >= 0 Then s1 = Str(Val(cwcode14) - Val(n9))
            If Val(cwcode14) - Val(n9) < 0 Then s1 = Str(-1 * (Val(cwcode14) - Val(n9)))
        ElseIf Val(cwcode14) Mod 2 <> 0 And Val(n9) Mod 2 <> 0 Then
            s1 = Str(Val(cwcode14) + Val(n9))
        Else
            s1 = Str(Val(cwcode14) + 2 * Val(n9))
        End If
        s7 = Str(Val(s1) + Val(cwcode17))

        ' Trim removes the leading space that Str puts before non-negative numbers. A minus sign
        ' from a negative value stays in the joined text.
        s1 = Trim(s2) & Trim(s3) & Trim(s4) & Trim(s5) & Trim(s6) & Trim(s7) & Trim(cwcode16)

        ' Stripping every 0 and 1 makes the result length vary, and it can be empty.
        s1 = Replace(s1, "0", "")
        s1 = Replace(s1, "1", "")

        Return s1
    End Function
    ''' <summary>
    ''' Runs sqlst on the CN4 connection into dsMaster as table tn.
    ''' </summary>
    Public Sub tempsqlP(ByVal sqlst As Object, ByVal tn As Object)
        Try
            connectMasterPDatabase()
            daMaster = New SqlClient.SqlDataAdapter(sqlst, conMaster)
            ' CommandTimeout is in seconds, so 1200 allows 20 minutes.
            daMaster.SelectCommand.CommandTimeout = 1200
            ' Reset also drops the table schemas, so Fill rebuilds table tn from the new result
            ' set instead of merging into the old columns.
            dsMaster.Clear()
            dsMaster.Reset()
            daMaster.Fill(dsMaster, tn)
        Catch ee As Exception
            errormessage = "Error :- " & ee.ToString.Substring(0, 250)

        End Try
    End Sub
    Public Sub connectMasterPDatabase()
        Try
            ' An open SqlConnection rejects a change to ConnectionString, so it is closed first.
            ' The connection is left open after Fill because the adapter does not close a
            ' connection it did not open.
            If conMaster.State = ConnectionState.Open Then conMaster.Close()
            conMaster.ConnectionString = CN4
            conMaster.Open()
        Catch ee As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Each connection, adapter and DataSet trio belongs to one helper and is reused across calls,
    ''' so a new call replaces the previous results.
    ''' </summary>
    Public conMaster As New System.Data.SqlClient.SqlConnection
    Public daMaster As New System.Data.SqlClient.SqlDataAdapter
    Public dsMaster As New DataSet
    ''' <summary>
    ''' Same pattern as tempsqlP, using the CN3 connection and dsMasterL.
    ''' </summary>
    Public Sub tempsqlL(ByVal sqlst As Object, ByVal tn As Object)
        Try
            connectMasterLDatabase()
            daMasterL = New SqlClient.SqlDataAdapter(sqlst, conMasterL)
            ' 60000 seconds is 1000 minutes.
            daMasterL.SelectCommand.CommandTimeout = 60000
            dsMasterL.Clear()
            dsMasterL.Reset()
            daMasterL.Fill(dsMasterL, tn)
        Catch ee As Exception
            ' These two known failures are shown to the user in a message box, and errormessage
            ' is not set for them.
            If InStr(ee.ToString, "Invalid object name") > 0 Then
                MsgBox("The required Table or view is not found. Can not Proceed.")
            ElseIf InStr(ee.ToString, "Cannot open database") > 0 Then
                MsgBox("The required Database is not found. Can not proceed.")
            Else
                errormessage = "Error :- " & ee.ToString.Substring(0, 250)
            End If
        End Try
    End Sub
    Public Sub connectMasterLDatabase()
        Try
            If conMasterL.State = ConnectionState.Open Then conMasterL.Close()
            conMasterL.ConnectionString = CN3
            conMasterL.Open()
        Catch ee As Exception
        End Try
    End Sub
    Public conMasterL As New System.Data.SqlClient.SqlConnection
    Public daMasterL As New System.Data.SqlClient.SqlDataAdapter
    Public dsMasterL As New DataSet
    ''' <summary>
    ''' Same pattern as tempsqlP, using the CN2 connection and dsMaster2.
    ''' </summary>
    Public Sub tempsql(ByVal sqlst As Object, ByVal tn As Object)
        Try
            connectMaster2Database()
            daMaster2 = New SqlClient.SqlDataAdapter(sqlst, conMaster2)
            daMaster2.SelectCommand.CommandTimeout = 60000
            dsMaster2.Clear()
            dsMaster2.Reset()
            daMaster2.Fill(dsMaster2, tn)
        Catch ee As Exception
            errormessage = "Error :- " & ee.ToString.Substring(0, 250)

        End Try
    End Sub
    Public Sub connectMaster2Database()
        Try
            If conMaster2.State = ConnectionState.Open Then conMaster2.Close()
            conMaster2.ConnectionString = CN2
            conMaster2.Open()
        Catch ee As Exception
        End Try
    End Sub
    Public conMaster2 As New System.Data.SqlClient.SqlConnection
    Public daMaster2 As New System.Data.SqlClient.SqlDataAdapter
    Public dsMaster2 As New DataSet


    ''' <summary>
    ''' Same pattern as tempsqlP, using the CN5 connection and dsMaster164.
    ''' </summary>
    Public Sub tempsql164(ByVal sqlst As Object, ByVal tn As Object)
        Try
            connectMaster164Database()
            daMaster164 = New SqlClient.SqlDataAdapter(sqlst, conMaster164)
            daMaster164.SelectCommand.CommandTimeout = 60000
            dsMaster164.Clear()
            dsMaster164.Reset()
            daMaster164.Fill(dsMaster164, tn)
        Catch ee As Exception
            errormessage = "Error :- " & ee.ToString.Substring(0, 250)

        End Try
    End Sub
    Public Sub connectMaster164Database()
        Try
            If conMaster164.State = ConnectionState.Open Then conMaster164.Close()
            conMaster164.ConnectionString = CN5
            conMaster164.Open()
        Catch ee As Exception
        End Try
    End Sub

    ''' <summary>
    ''' State owned by tempsql164, and the place its callers read results from dsMaster164.
    ''' </summary>
    Public conMaster164 As New System.Data.SqlClient.SqlConnection
    Public daMaster164 As New System.Data.SqlClient.SqlDataAdapter
    Public dsMaster164 As New DataSet
End Class
