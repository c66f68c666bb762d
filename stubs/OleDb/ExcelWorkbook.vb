' Stand-in for the Excel part of the ACE 12 / Jet 4 OLE DB providers: reads the sheets of a
' workbook (.xls or .xlsx) with ExcelDataReader and answers the statements the program sends to a
' sheet:  SELECT [TOP n] * FROM [Sheet1$] [WHERE [col] LIKE ? {OR [col] LIKE ?}] [ORDER BY [col]]
' As with the providers: with HDR=YES (the default) the first row gives the column names (an empty
' or repeated name becomes F1, F2 ... by position), sheet and column names ignore case, LIKE takes
' % and _ and ignores case. A column whose cells are all of one kind keeps it (numbers come as
' Double, dates as DateTime); a column that mixes kinds comes as text. Jet 4 reads only .xls.
Imports System.Collections.Generic
Imports System.IO
Imports System.Linq
Imports System.Text.RegularExpressions
Imports ExcelDataReader

Namespace Global
    Partial Public Module OleDb

        Friend Class ExcelWorkbook
            Private ReadOnly _sheets As New Dictionary(Of String, DataTable)(StringComparer.OrdinalIgnoreCase)

            Private Shared ReadOnly SelectStatement As New Regex(
                "^\s*select\s+(?:top\s+(?<top>\d+)\s+)?\*\s+from\s+\[(?<sheet>[^\]]+)\]\s*(?:where\s+(?<where>.+?))?\s*(?:order\s+by\s+(?<order>.+?))?\s*;?\s*$",
                RegexOptions.IgnoreCase Or RegexOptions.Singleline)
            Private Shared ReadOnly LikeCondition As New Regex("^\[?(?<col>[^\]]+?)\]?\s+like\s+\?$", RegexOptions.IgnoreCase)
            Private Shared ReadOnly OrderItem As New Regex("^\[?(?<col>[^\]]+?)\]?$")

            ''' <summary>Jet 4 reads only the binary .xls format (an .xlsx is "not in the expected format"); ACE reads both.</summary>
            Friend Shared Function Read(ByVal path As String, ByVal headerRow As Boolean, ByVal binaryOnly As Boolean) As ExcelWorkbook
                Dim book As New ExcelWorkbook()
                Using stream As FileStream = File.Open(path, FileMode.Open, FileAccess.Read, FileShare.ReadWrite),
                      reader As IExcelDataReader = If(binaryOnly, ExcelReaderFactory.CreateBinaryReader(stream), ExcelReaderFactory.CreateReader(stream))
                    Do
                        book._sheets(reader.Name) = ReadSheet(reader, headerRow)
                    Loop While reader.NextResult()
                End Using
                Return book
            End Function

            ''' <summary>"Sheet1$" for each sheet, in name order; a name with other than letters, digits and _ is quoted: 'My sheet$'.</summary>
            Friend Function TableNames() As List(Of String)
                Dim names As New List(Of String)
                For Each name As String In _sheets.Keys.OrderBy(Function(n) n, StringComparer.OrdinalIgnoreCase)
                    names.Add(If(Regex.IsMatch(name, "^\w+$"), name & "$", "'" & name & "$'"))
                Next
                Return names
            End Function

            Friend Function Query(ByVal statement As String, ByVal parameters As Object()) As DataTable
                Dim m As Match = SelectStatement.Match(If(statement, ""))
                If Not m.Success Then
                    Throw New OleDbException("Only SELECT * FROM [sheet$] with optional TOP, WHERE [col] LIKE ? and ORDER BY is served on a workbook: " & statement)
                End If
                Dim sheetName As String = m.Groups("sheet").Value.Trim()
                If sheetName.Length > 1 AndAlso sheetName.StartsWith("'") AndAlso sheetName.EndsWith("'") Then sheetName = sheetName.Substring(1, sheetName.Length - 2)
                Dim sheet As DataTable = Nothing
                If Not sheetName.EndsWith("$") OrElse Not _sheets.TryGetValue(sheetName.Substring(0, sheetName.Length - 1), sheet) Then
                    Throw New OleDbException("The Microsoft Access database engine could not find the object '" & sheetName & "'. Make sure the object exists and that you spell its name and the path name correctly.")
                End If

                ' WHERE: OR of "[col] LIKE ?", the n-th ? taking the n-th parameter.
                Dim conditions As New List(Of KeyValuePair(Of String, Regex))
                If m.Groups("where").Success Then
                    For Each orPart As String In Regex.Split(m.Groups("where").Value, "\s+or\s+", RegexOptions.IgnoreCase)
                        Dim c As Match = LikeCondition.Match(orPart.Trim())
                        If Not c.Success Then Throw New OleDbException("Only [column] LIKE ? conditions are served on a workbook: " & orPart.Trim())
                        Dim column As String = c.Groups("col").Value.Trim()
                        If Not sheet.Columns.Contains(column) OrElse conditions.Count >= parameters.Length Then
                            Throw New OleDbException("No value given for one or more required parameters.")
                        End If
                        conditions.Add(New KeyValuePair(Of String, Regex)(column, LikePattern(parameters(conditions.Count))))
                    Next
                End If

                Dim result As DataTable = sheet.Clone()
                For Each row As DataRow In sheet.Rows
                    If conditions.Count = 0 OrElse conditions.Any(Function(c) IsLike(row(c.Key), c.Value)) Then result.ImportRow(row)
                Next

                If m.Groups("order").Success Then
                    Dim o As Match = OrderItem.Match(m.Groups("order").Value.Trim())
                    If Not o.Success OrElse Not sheet.Columns.Contains(o.Groups("col").Value.Trim()) Then
                        Throw New OleDbException("No value given for one or more required parameters.")
                    End If
                    result = New DataView(result) With {.Sort = "[" & o.Groups("col").Value.Trim().Replace("]", "\]") & "]"}.ToTable()
                End If

                If m.Groups("top").Success Then
                    Dim top As Integer = Integer.Parse(m.Groups("top").Value)
                    While result.Rows.Count > top
                        result.Rows.RemoveAt(result.Rows.Count - 1)
                    End While
                End If
                result.AcceptChanges()
                Return result
            End Function

            Private Shared Function LikePattern(ByVal value As Object) As Regex
                If value Is Nothing OrElse IsDBNull(value) Then Return Nothing
                Dim pattern As New System.Text.StringBuilder("^")
                For Each c As Char In Convert.ToString(value)
                    pattern.Append(If(c = "%"c, ".*", If(c = "_"c, ".", Regex.Escape(c.ToString()))))
                Next
                Return New Regex(pattern.Append("$").ToString(), RegexOptions.IgnoreCase Or RegexOptions.Singleline)
            End Function

            Private Shared Function IsLike(ByVal cell As Object, ByVal pattern As Regex) As Boolean
                Return pattern IsNot Nothing AndAlso Not IsDBNull(cell) AndAlso pattern.IsMatch(Convert.ToString(cell))
            End Function

            Private Shared Function IsEmpty(ByVal value As Object) As Boolean
                Return value Is Nothing OrElse IsDBNull(value) OrElse (TypeOf value Is String AndAlso CStr(value) = "")
            End Function

            ''' <summary>One sheet as a table: trailing empty rows and columns dropped, header row as names.</summary>
            Private Shared Function ReadSheet(ByVal reader As IExcelDataReader, ByVal headerRow As Boolean) As DataTable
                Dim rows As New List(Of Object())
                While reader.Read()
                    Dim values(reader.FieldCount - 1) As Object
                    For i As Integer = 0 To reader.FieldCount - 1
                        values(i) = reader.GetValue(i)
                    Next
                    rows.Add(values)
                End While
                While rows.Count > 0 AndAlso rows(rows.Count - 1).All(AddressOf IsEmpty)
                    rows.RemoveAt(rows.Count - 1)
                End While
                Dim width As Integer = 0
                For Each values As Object() In rows
                    For i As Integer = values.Length - 1 To width Step -1
                        If Not IsEmpty(values(i)) Then width = i + 1 : Exit For
                    Next
                Next

                Dim table As New DataTable(reader.Name)
                Dim first As Integer = If(headerRow AndAlso rows.Count > 0, 1, 0)
                For i As Integer = 0 To width - 1
                    Dim name As String = "F" & (i + 1)
                    If first = 1 AndAlso i < rows(0).Length AndAlso Not IsEmpty(rows(0)(i)) Then
                        Dim header As String = Convert.ToString(rows(0)(i)).Trim()
                        If Not table.Columns.Contains(header) Then name = header
                    End If
                    ' One kind for all the column's cells, or text when they mix kinds.
                    Dim kind As Type = Nothing
                    For r As Integer = first To rows.Count - 1
                        Dim v As Object = If(i < rows(r).Length, rows(r)(i), Nothing)
                        If IsEmpty(v) Then Continue For
                        If kind Is Nothing Then
                            kind = v.GetType()
                        ElseIf kind IsNot v.GetType() Then
                            kind = GetType(String)
                        End If
                    Next
                    table.Columns.Add(name, If(kind, GetType(String)))
                Next

                For r As Integer = first To rows.Count - 1
                    Dim row As DataRow = table.NewRow()
                    For i As Integer = 0 To width - 1
                        Dim v As Object = If(i < rows(r).Length, rows(r)(i), Nothing)
                        If v Is Nothing OrElse IsDBNull(v) Then
                            row(i) = DBNull.Value
                        ElseIf table.Columns(i).DataType Is GetType(String) Then
                            row(i) = Convert.ToString(v)
                        Else
                            row(i) = v
                        End If
                    Next
                    table.Rows.Add(row)
                Next
                table.AcceptChanges()
                Return table
            End Function
        End Class

    End Module
End Namespace
