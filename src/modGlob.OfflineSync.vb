' Copies records from the local Jet database, sample.mdb under App_Path, either back into that
' database or into a second database whose connection string comes from m1.CN2. addclient copies
' the last row of one local query into another local table. addclientmaster inserts every local
' row into the target table and clears that row's centdown flag once its insert succeeds.
' updateclientmaster writes the non-null values of a local row over the first target row. Values
' are matched by column position, so the paired select statements must list their columns in the
' same order.
Imports System.Data.OleDb
Partial Module modGlob
    Sub addclient(ByVal sqlst1, ByVal tname1, ByVal sqlst2, ByVal tname2)

        Dim CN1, CN2 As OleDbConnection
        Dim da1, da2 As OleDbDataAdapter
        Dim ds1, ds2 As DataSet
        Dim dr As DataRow
        Dim dt_temp As DataTable
        Dim dr_cnt, i As Integer
        Dim CnStr1, CnStr2 As String


        CnStr1 = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & App_Path() & "\sample.mdb;Jet OLEDB:Database Password=YOUR_DB_PASSWORD"
        CN1 = New OleDbConnection(CnStr1)
        ds1 = New DataSet()
        da1 = New OleDbDataAdapter(sqlst1, CnStr1)
        ' Only the last row of this result is read later, so the order of sqlst1 decides which
        ' record gets copied.
        da1.Fill(ds1, tname1)


        CnStr2 = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & App_Path() & "\sample.mdb;Jet OLEDB:Database Password=YOUR_DB_PASSWORD"
        CN2 = New OleDbConnection(CnStr2)
        ds2 = New DataSet()
        da2 = New OleDbDataAdapter(sqlst2, CnStr2)

        ' The builder derives the INSERT that Update runs from sqlst2, so that query must select
        ' from a single table.
        Dim cb As New OleDbCommandBuilder(da2)

        da2.Fill(ds2, tname2)

        dt_temp = New DataTable()

        dr = ds2.Tables(tname2).newrow

        ' Under On Error Resume Next, any column whose assignment raises an error keeps the new
        ' row's default value and the copy goes on with the next index.
        For i = 0 To ds1.Tables(tname1).Columns.Count
            On Error Resume Next
            dr(i) = ds1.Tables(tname1).Rows(ds1.Tables(tname1).Rows.Count - 1).Item(i)
        Next


        ds2.Tables(tname2).Rows.Add(dr)

        ' The only pending change is the one added row, so this sends a single INSERT.
        da2.Update(ds2, tname2)

    End Sub
    Sub addclientmaster(ByVal sqlst, ByVal tn, ByVal sqlst1, ByVal tn1)
        Try
            Dim CN, CN2 As OleDbConnection
            Dim da, da2 As OleDbDataAdapter
            Dim ds, ds2 As DataSet
            Dim dr As DataRow
            Dim dr_cnt, j, K As Integer
            Dim CnStr As String
            Dim cb, cb2 As OleDbCommandBuilder
            CnStr = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & App_Path() & "\sample.mdb;Jet OLEDB:Database Password=YOUR_DB_PASSWORD"
            CN = New OleDbConnection(CnStr)
            ds2 = New DataSet()
            da = New OleDbDataAdapter(sqlst, CnStr)
            cb = New OleDbCommandBuilder(da)
            da.Fill(ds2, tn)


            CN2 = New OleDbConnection()
            ' The target connection string is read from m1.CN2, and the connection stays open for
            ' the adapter's Fill and Update.
            CN2.ConnectionString = m1.CN2
            CN2.Open()
            ds = New DataSet()
            da2 = New OleDbDataAdapter(sqlst1, CN2)
            da2.Fill(ds, tn1)
            cb2 = New OleDbCommandBuilder(da2)


            For K = 0 To ds2.Tables(tn).Rows.Count - 1
                dr = ds.Tables(tn1).NewRow
                ' Column j of source row K fills column j of the new row, so a source with 5
                ' columns fills target columns 0 to 4.
                For j = 0 To ds2.Tables(tn).Columns.Count - 1
                    dr(j) = ds2.Tables(tn).Rows(K).Item(j)
                Next


                ' Each row has its own Try, so a failed insert reports F11.5 and the loop goes on
                ' to the next row without clearing that row's flag. The failed row is taken back
                ' out of the table, so the next Update does not send it again.
                Try
                    ds.Tables(tn1).Rows.Add(dr)
                    da2.Update(ds, tn1)
                    ' The flag is cleared only after the insert succeeded, using the value in
                    ' column position 89 as regno, with any single quotes doubled.
                    updatesqlclient("update cTableMirror set centdown=0 where regno= '" & Replace(ds2.Tables(tn).Rows(K).Item(89) & "", "'", "''") & "'", "cTableMirror")

                Catch ex As Exception
                    dr.RejectChanges()
                    MsgBox(ex.Message & "F11.5")
                End Try

            Next
        Catch ex As Exception
            MsgBox(ex.Message & "F11.4")
        End Try

    End Sub
    Sub updateclientmaster(ByVal sqlst, ByVal tn, ByVal sqlst1, ByVal tn1)
        Try
            Dim CN, CN2 As OleDbConnection
            Dim da, da2 As OleDbDataAdapter
            Dim ds, ds2 As DataSet
            Dim dr As DataRow
            Dim dr_cnt, j, K As Integer
            Dim CnStr As String
            Dim cb, cb2 As OleDbCommandBuilder
            CnStr = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & App_Path() & "\sample.mdb;Jet OLEDB:Database Password=YOUR_DB_PASSWORD"
            CN = New OleDbConnection(CnStr)
            ds2 = New DataSet()
            da = New OleDbDataAdapter(sqlst, CnStr)
            cb = New OleDbCommandBuilder(da)
            da.Fill(ds2, tn)


            CN2 = New OleDbConnection()
            CN2.ConnectionString = m1.CN2
            CN2.Open()
            ds = New DataSet()
            da2 = New OleDbDataAdapter(sqlst1, CN2)
            da2.Fill(ds, tn1)
            cb2 = New OleDbCommandBuilder(da2)

            ' Only the first row returned by sqlst1 is changed, so that query decides which target
            ' record gets overwritten.
            dr = ds.Tables(tn1).rows(0)


            For j = 0 To ds2.Tables(tn).Columns.Count - 1
                ' A null source value is skipped, so the target keeps whatever it already held in
                ' that column.
                If Not IsDBNull(ds2.Tables(tn).Rows(K).Item(j)) Then
                    dr(j) = ds2.Tables(tn).Rows(K).Item(j)
                End If

            Next
            Try
                da2.Update(ds, tn1)
                ' Once the update has gone through, the row is marked unchanged so it is not sent
                ' again.
                dr.AcceptChanges()
            Catch ex As Exception
                MsgBox(ex.Message & "F11.5")

            End Try

        Catch ex As Exception
            MsgBox(ex.Message & "F11.4")
        End Try

    End Sub



End Module
