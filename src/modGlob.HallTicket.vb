' Draws a candidate's hall ticket, with fee details, onto one printed page from a PrintPage event,
' using one row looked up by registration number. printhallticket1 queries offlinehallview into
' table p1 of the shared dsMaster2 data set and checks that exactly one row came back. It then
' draws each field at fixed page coordinates, moving a running vertical cursor down the page. The
' page has three parts: a two-column summary, a one-column fee block with a barcode, and a detail
' block. The detail block's test rows appear only when the registration number does not start with
' one of four listed prefixes. The values commontoall.DEFAULTRCCODE, defaultrsname, defaultrname
' and strno, and the webcode helper, supply the centre, tax and access-code lines.
Partial Module modGlob

    ''' <summary>
    ''' The result tells the caller what happened. It is 2 when the lookup does not give exactly one
    ''' row, 1 when any exception is raised while drawing, and 0 once the page is complete. The
    ''' first two cases also show a message box. modep is printed as the mode value, and "REPRINT"
    ''' in any letter case adds a reprint mark under the barcode.
    ''' </summary>
    Public Function printhallticket1(ByVal modep As String, ByVal regno As String, ByVal sender As Object, ByVal ev As System.Drawing.Printing.PrintPageEventArgs) As Object


        ' Single quotes in regno are doubled so the value stays inside the SQL string literal.
        ' Every later field is read from dsMaster2.Tables("p1").Rows(0).
        tempsql("Select * from offlinehallview where regno='" & Replace(regno, "'", "''") & "'", "p1")

        ' Both zero rows and duplicate rows are rejected here, so every Rows(0) below refers to
        ' the single match.
        If dsMaster2.Tables("p1").Rows.Count <> 1 Then
            MsgBox("Error in retrieving data.")
            Return 2
        End If

        Try

            Dim yy As Integer, xx As Single
            Dim linesPerPage As Single = 0
            Dim count As Integer = 0
            Dim varrsname As String = ""
            Dim leftMargin As Single = ev.MarginBounds.Left
            Dim topMargin As Single = ev.MarginBounds.Top
            Dim line As String = Nothing


            Dim printFont As System.Drawing.Font = New System.Drawing.Font("Tahoma", 10)

            Dim printColor As System.Drawing.Brush = New System.Drawing.SolidBrush(Drawing.Color.Black)

            Dim Print_Height As Single
            linesPerPage = ev.MarginBounds.Height / printFont.GetHeight(ev.Graphics)


            ' These are the x positions of the four columns: left label, left value, right label
            ' and right value. The summary block uses all four, and the later blocks use only the
            ' first two.
            Dim myspace1, myspace2, myspace3, myspace4 As Integer
            myspace1 = 30
            myspace2 = 220
            myspace3 = 450
            myspace4 = 610


            ' yy is measured from the top of the page, not from the margins. Each printed row adds
            ' 16, and larger gaps separate the blocks.
            yy = 10

            ev.Graphics.DrawString("Name of the Student", printFont, printColor, myspace1, yy)
            ev.Graphics.DrawString(dsMaster2.Tables("p1").Rows(0).Item("candidatename").ToString, printFont, printColor, myspace2, yy)

            ev.Graphics.DrawString("Reference Number ", printFont, printColor, myspace3, yy)

            If Not IsDBNull(dsMaster2.Tables("p1").Rows(0).Item("reference")) Then
                ev.Graphics.DrawString(dsMaster2.Tables("p1").Rows(0).Item("reference"), printFont, printColor, myspace4, yy)
            Else
                ev.Graphics.DrawString("NIL", printFont, printColor, myspace4, yy)
            End If

            yy = yy + 16
            ev.Graphics.DrawString("solrenor_azure No.", printFont, printColor, myspace1, yy)
            ' regno must have at least 19 characters, or Substring throws and the Catch returns 1.
            ' The first 19 characters are split into groups of 4, 5, 6 and 4 with spaces between
            ' them. For example, ABCDEFGHIJKLMNOPQRS becomes "ABCD EFGHI JKLMNO PQRS".
            Dim str1 As String = dsMaster2.Tables("p1").Rows(0).Item("regno").Substring(0, 4) & " " & _
                            dsMaster2.Tables("p1").Rows(0).Item("regno").Substring(4, 5) & " " & _
                            dsMaster2.Tables("p1").Rows(0).Item("regno").Substring(9, 6) & " " & _
                            dsMaster2.Tables("p1").Rows(0).Item("regno").Substring(15, 4)
            ev.Graphics.DrawString(str1, printFont, printColor, myspace2, yy)

            ' str1 starts with the same four characters as regno. The same four-prefix test is
            ' repeated at each point where the test fields are shown or hidden, so changing the
            ' prefix set means editing every copy of it.
            If str1.Substring(0, 4) <> "6081" And str1.Substring(0, 4) <> "7081" And str1.Substring(0, 4) <> "8081" And str1.Substring(0, 4) <> "9081" Then
                ev.Graphics.DrawString("Test Fee ", printFont, printColor, myspace3, yy)
            Else
                ev.Graphics.DrawString("Course Fee ", printFont, printColor, myspace3, yy)
            End If


            Dim amount As String
            ' The fee is converted to Integer once and printed in both the summary and the fee
            ' block. A DBNull value cannot be converted and would end in the Catch.
            Dim fee As Integer = CType(dsMaster2.Tables("p1").Rows(0).Item("testfee"), Integer)
            ev.Graphics.DrawString(fee.ToString, printFont, printColor, myspace4, yy)

            yy = yy + 16
            ev.Graphics.DrawString("Program", printFont, printColor, myspace1, yy)
            ' The value is cut to 30 characters so it does not run into the right-hand label
            ' column at x = 450.
            ev.Graphics.DrawString(Microsoft.VisualBasic.Left(dsMaster2.Tables("p1").Rows(0).Item("program"), 30), printFont, printColor, myspace2, yy)

            ev.Graphics.DrawString("Tax / Ed.Cess ", printFont, printColor, myspace3, yy)
            ev.Graphics.DrawString(dsMaster2.Tables("p1").Rows(0).Item("tax").ToString, printFont, printColor, myspace4, yy)


            yy = yy + 16
            If str1.Substring(0, 4) <> "6081" And str1.Substring(0, 4) <> "7081" And str1.Substring(0, 4) <> "8081" And str1.Substring(0, 4) <> "9081" Then
                ev.Graphics.DrawString("Test Date", printFont, printColor, myspace1, yy)
                ev.Graphics.DrawString(dsMaster2.Tables("p1").Rows(0).Item("testdate"), printFont, printColor, myspace2, yy)
            End If

            ev.Graphics.DrawString("Caution Deposit ", printFont, printColor, myspace3, yy)
            If Not IsDBNull(dsMaster2.Tables("p1").Rows(0).Item("cautiondeposit")) Then
                ev.Graphics.DrawString(dsMaster2.Tables("p1").Rows(0).Item("cautiondeposit"), printFont, printColor, myspace4, yy)
            Else
                ev.Graphics.DrawString("NIL", printFont, printColor, myspace4, yy)
            End If


            yy = yy + 16
            If str1.Substring(0, 4) <> "6081" And str1.Substring(0, 4) <> "7081" And str1.Substring(0, 4) <> "8081" And str1.Substring(0, 4) <> "9081" Then
                ev.Graphics.DrawString("Test Centre", printFont, printColor, myspace1, yy)
                ev.Graphics.DrawString(Microsoft.VisualBasic.Left(dsMaster2.Tables("p1").Rows(0).Item("testcentre"), 30), printFont, printColor, myspace2, yy)
            End If

            ev.Graphics.DrawString("Amount Collected ", printFont, printColor, myspace3, yy)
            ev.Graphics.DrawString(dsMaster2.Tables("p1").Rows(0).Item("amount"), printFont, printColor, myspace4, yy)


            yy = yy + 16
            ev.Graphics.DrawString("solrenor_azure Centre", printFont, printColor, myspace1, yy)
            ev.Graphics.DrawString(commontoall.DEFAULTRCCODE & "-" & defaultrsname, printFont, printColor, myspace2, yy)

            ev.Graphics.DrawString("Mode of Payment ", printFont, printColor, myspace3, yy)
            If Not IsDBNull(dsMaster2.Tables("p1").Rows(0).Item("mode")) Then
                ev.Graphics.DrawString(dsMaster2.Tables("p1").Rows(0).Item("mode").ToString, printFont, printColor, myspace4, yy)
            Else
                ev.Graphics.DrawString("NIL", printFont, printColor, myspace4, yy)
            End If

            yy = yy + 16
            ev.Graphics.DrawString("Date of Regn.", printFont, printColor, myspace1, yy)
            ev.Graphics.DrawString(dsMaster2.Tables("p1").Rows(0).Item("dateregd"), printFont, printColor, myspace2, yy)

            ev.Graphics.DrawString("solrenor_azure Mode ", printFont, printColor, myspace3, yy)
            ev.Graphics.DrawString(modep, printFont, printColor, myspace4, yy)

            yy = yy + 16
            ev.Graphics.DrawString("Service Tax Reg.No.", printFont, printColor, myspace1, yy)
            ev.Graphics.DrawString(strno.ToString, printFont, printColor, myspace2, yy)

            ev.Graphics.DrawString("Regby/Remark ", printFont, printColor, myspace3, yy)
            ' When regby is null, no placeholder is drawn and the value cell stays blank.
            If Not IsDBNull(dsMaster2.Tables("p1").Rows(0).Item("regby")) Then
                ev.Graphics.DrawString(dsMaster2.Tables("p1").Rows(0).Item("regby"), printFont, printColor, myspace4, yy)

            End If

            yy = yy + 16

            ' The registration number is wrapped in "!" on both sides. It is drawn further down in
            ' a barcode font at size 8.
            Dim barcode As Object = "!" & regno & "!"
            ev.Graphics.DrawString("Form Number", printFont, printColor, myspace1, yy)
            ev.Graphics.DrawString(dsMaster2.Tables("p1").Rows(0).Item("applicationno").ToString, printFont, printColor, myspace2, yy)

            yy = yy + 16
            ev.Graphics.DrawString("Student ID (SID)", printFont, printColor, myspace1, yy)
            ev.Graphics.DrawString(dsMaster2.Tables("p1").Rows(0).Item("sid").ToString, printFont, printColor, myspace2, yy)

            ' The 80-unit gap separates the two-column summary from the one-column fee block below
            ' it.
            yy = yy + 80
            ev.Graphics.DrawString("Reference Number ", printFont, printColor, myspace1, yy)
            If Not IsDBNull(dsMaster2.Tables("p1").Rows(0).Item("reference")) Then
                ev.Graphics.DrawString(dsMaster2.Tables("p1").Rows(0).Item("reference").ToString, printFont, printColor, myspace2, yy)
            Else
                ev.Graphics.DrawString("NIL", printFont, printColor, myspace2, yy)
            End If

            yy = yy + 16
            If str1.Substring(0, 4) <> "6081" And str1.Substring(0, 4) <> "7081" And str1.Substring(0, 4) <> "8081" And str1.Substring(0, 4) <> "9081" Then
                ev.Graphics.DrawString("Test Fee ", printFont, printColor, myspace1, yy)
            Else
                ev.Graphics.DrawString("Course Fee ", printFont, printColor, myspace1, yy)
            End If

            ev.Graphics.DrawString(fee.ToString, printFont, printColor, myspace2, yy)

            yy = yy + 16
            ev.Graphics.DrawString("Tax / Ed.Cess ", printFont, printColor, myspace1, yy)
            ' Here the tax is rounded to a whole number with Math.Round, which rounds midpoints to
            ' even (12.5 gives 12). The summary block prints the unrounded value.
            ev.Graphics.DrawString(Math.Round(dsMaster2.Tables("p1").Rows(0).Item("tax")).ToString, printFont, printColor, myspace2, yy)


            yy = yy + 16
            ev.Graphics.DrawString("Caution Deposit ", printFont, printColor, myspace1, yy)
            If Not IsDBNull(dsMaster2.Tables("p1").Rows(0).Item("cautiondeposit")) Then
                ev.Graphics.DrawString(dsMaster2.Tables("p1").Rows(0).Item("cautiondeposit").ToString, printFont, printColor, myspace2, yy)
            Else
                ev.Graphics.DrawString("NIL", printFont, printColor, myspace2, yy)
            End If

            yy = yy + 16
            ev.Graphics.DrawString("Amount Collected ", printFont, printColor, myspace1, yy)
            ev.Graphics.DrawString(dsMaster2.Tables("p1").Rows(0).Item("amount").ToString, printFont, printColor, myspace2, yy)

            yy = yy + 16
            ev.Graphics.DrawString("Service Tax Reg.No.", printFont, printColor, myspace1, yy)
            ev.Graphics.DrawString(strno.ToString, printFont, printColor, myspace2, yy)
            yy = yy + 32

            ev.Graphics.DrawString(barcode, New System.Drawing.Font("IDAutomationHC39M", 8), printColor, myspace1, yy)

            ' The reprint mark goes one row below the barcode without moving yy. The next step
            ' adds 48, which leaves room for it.
            If UCase(modep) = "REPRINT" Then
                ev.Graphics.DrawString("REPRINT", printFont, printColor, myspace1, yy + 16)
            End If

            yy = yy + 48
            ev.Graphics.DrawString("solrenor_azure No.", printFont, printColor, myspace1, yy)
            ' The formatted number is repeated in a 12-point font, followed by a note that its
            ' spaces are only for readability.
            ev.Graphics.DrawString(str1, New System.Drawing.Font("Tahoma", 12), printColor, myspace2, yy)
            yy = yy + 16
            ev.Graphics.DrawString("( NB:    Space provided in the solrenor_azure Number is only to ease readability )", New System.Drawing.Font("Tahoma", 8), printColor, myspace1, yy)

            yy = yy + 16
            ev.Graphics.DrawString("( Web Access Code is  " & webcode(regno) & " )", New System.Drawing.Font("Tahoma", 8), printColor, myspace1, yy)

            yy = yy + 16
            ev.Graphics.DrawString("Student ID (SID)", printFont, printColor, myspace1, yy)
            ev.Graphics.DrawString(dsMaster2.Tables("p1").Rows(0).Item("sid").ToString, printFont, printColor, myspace2, yy)

            yy = yy + 16
            ev.Graphics.DrawString("Program", printFont, printColor, myspace1, yy)
            ev.Graphics.DrawString(dsMaster2.Tables("p1").Rows(0).Item("programname").ToString, printFont, printColor, myspace2, yy)

            yy = yy + 16
            ev.Graphics.DrawString("Candidate Name", printFont, printColor, myspace1, yy)
            ev.Graphics.DrawString(dsMaster2.Tables("p1").Rows(0).Item("candidatename").ToString, printFont, printColor, myspace2, yy)

            yy = yy + 16
            ev.Graphics.DrawString("Contact Details", printFont, printColor, myspace1, yy)
            ev.Graphics.DrawString(dsMaster2.Tables("p1").Rows(0).Item("contact1").ToString, printFont, printColor, myspace2, yy)

            yy = yy + 16
            ev.Graphics.DrawString(dsMaster2.Tables("p1").Rows(0).Item("contact2").ToString, printFont, printColor, myspace2, yy)
            yy = yy + 16
            ev.Graphics.DrawString(dsMaster2.Tables("p1").Rows(0).Item("contact3").ToString, printFont, printColor, myspace2, yy)
            yy = yy + 16
            ev.Graphics.DrawString(dsMaster2.Tables("p1").Rows(0).Item("contact4").ToString, printFont, printColor, myspace2, yy)
            yy = yy + 16
            If str1.Substring(0, 4) <> "6081" And str1.Substring(0, 4) <> "7081" And str1.Substring(0, 4) <> "8081" And str1.Substring(0, 4) <> "9081" Then
                ev.Graphics.DrawString("Type of Test", printFont, printColor, myspace1, yy)
                ev.Graphics.DrawString(dsMaster2.Tables("p1").Rows(0).Item("typeoftest").ToString, printFont, printColor, myspace2, yy)

                yy = yy + 16
                ev.Graphics.DrawString("Test Centre", printFont, printColor, myspace1, yy)
                ev.Graphics.DrawString(dsMaster2.Tables("p1").Rows(0).Item("testcentrename").ToString, New System.Drawing.Font("Tahoma", 8, System.Drawing.FontStyle.Bold), printColor, myspace2, yy)

                yy = yy + 16
                ev.Graphics.DrawString("Test Date", printFont, printColor, myspace1, yy)
                ev.Graphics.DrawString(dsMaster2.Tables("p1").Rows(0).Item("testdatename").ToString, printFont, printColor, myspace2, yy)

                yy = yy + 16
                ev.Graphics.DrawString("Exam Schedule", printFont, printColor, myspace1, yy)
                ' testplandetails is split on commas, and each trimmed piece goes on its own row
                ' in the value column. yy moves after every piece, so "Reporting Time" lands on
                ' the row after the last one. An empty value still gives one blank row.
                Dim str As Object = dsMaster2.Tables("p1").Rows(0).Item("testplandetails").ToString
                Dim strArray As String() = str.Split(New Char() {","c})
                For Each sValue As String In strArray
                    ev.Graphics.DrawString(Trim(sValue), printFont, printColor, myspace2, yy)
                    yy = yy + 16
                Next
                ev.Graphics.DrawString("Reporting Time ", printFont, printColor, myspace1, yy)
                ev.Graphics.DrawString("45 Minutes before the start of first Exam.", printFont, printColor, myspace2, yy)
            End If

            yy = yy + 16
            ev.Graphics.DrawString("solrenor_azure Date", printFont, printColor, myspace1, yy)
            ev.Graphics.DrawString(dsMaster2.Tables("p1").Rows(0).Item("dateregd").ToString, printFont, printColor, myspace2, yy)

            yy = yy + 16
            ev.Graphics.DrawString("solrenor_azure Centre", printFont, printColor, myspace1, yy)
            ev.Graphics.DrawString(commontoall.DEFAULTRCCODE & "-" & defaultrname.ToString, New System.Drawing.Font("Tahoma", 8, System.Drawing.FontStyle.Bold), printColor, myspace2, yy)

            yy = yy + 16
            ev.Graphics.DrawString("Controlling SOLRENOR Centre", printFont, printColor, myspace1, yy)
            ' Names over 70 characters are wrapped once, at the last space at or before position
            ' 70. z holds that 1-based position, and z = 1 means the name is printed on one line.
            Dim z As Integer = 0
            Dim y = dsMaster2.Tables("p1").Rows(0).Item("studycentrename").ToString
            If Len(y) > 70 Then
                z = 70
                ' The scan stops at a space or when z reaches 1. If there is no space in positions
                ' 2 to 70, z ends at 1 and the whole name goes on one line.
                While z > 1
                    If Mid(y, z, 1) <> " " Then
                        z = z - 1
                    Else
                        Exit While
                    End If
                End While
            Else
                z = 1
            End If

20:
            If z = 1 Then
                ev.Graphics.DrawString(y, New System.Drawing.Font("Tahoma", 8, System.Drawing.FontStyle.Bold), printColor, myspace2, yy)
            Else
                ' Because z is the 1-based position of the space, Substring(0, z) ends with that
                ' space and the second line starts just after it. For example, a 90-character name
                ' with a space at position 64 prints 64 characters, then characters 65 to 90.
                ev.Graphics.DrawString(y.Substring(0, z), New System.Drawing.Font("Tahoma", 8, System.Drawing.FontStyle.Bold), printColor, myspace2, yy)
                yy = yy + 16
                ev.Graphics.DrawString(y.Substring(z), New System.Drawing.Font("Tahoma", 8, System.Drawing.FontStyle.Bold), printColor, myspace2, yy)
            End If

            ' Remarks are wrapped into lines of at most 139 characters.
            y = Trim(dsMaster2.Tables("p1").Rows(0).Item("remarks").ToString)

            Dim i, j As Object
            i = 0
            Dim x As Object
            Dim k As Object
            j = Len(y)
            ' i is the number of lines, which is the length divided by 140 and rounded up. For
            ' example, 300 characters give Int(2.14) = 2 with x = 20, so i = 3.
            i = Int(j / 140)
            x = j Mod 140
            If x > 0 Then
                i = i + 1
            End If

            ' When there are no remarks, the "Note:" heading and the remark lines are skipped.
            If j = 0 Then
                GoTo s14
            End If
            yy = yy + 32
            ev.Graphics.DrawString("Note:", New Font("Tahoma", 8, FontStyle.Bold), printColor, myspace1, yy)
            ' This loop prints i - 1 lines, each cut at the last space at or before position 139.
            ' In the 300-character example it runs twice, and the remaining text is drawn after
            ' the loop because x > 0.
            For k = 0 To i - 2
                yy = yy + 16
                ' If no space is found down to position 2, z ends at 1 and that line holds a
                ' single character.
                z = 139
                Do While z > 1
                    If Mid(y, z, 1) <> " " Then
                        z = z - 1
                    Else
                        Exit Do
                    End If
                Loop
30:
                ' Replace removes every occurrence of the printed text from y, so the next pass
                ' scans the remaining remarks.
                ev.Graphics.DrawString(y.Substring(0, z), New Font("Tahoma", 8, FontStyle.Regular), printColor, myspace1, yy)
                y = Replace(y, y.Substring(0, z), "")
            Next
            ' x > 0 means the length was not an exact multiple of 140, so the text left in y is
            ' drawn on one final line.
            If x > 0 Then
                yy = yy + 16
                ev.Graphics.DrawString(y.Substring(0), New Font("Tahoma", 8, FontStyle.Regular), printColor, myspace1, yy)
            End If
s14:

            ' The samples flag picks the closing notice: a sample-paper message, or otherwise a
            ' request to update contact details online.
            If dsMaster2.Tables("p1").Rows(0).Item("samples") = True Then
                Dim samples = "Candidates registering for a Test can download Free Sample Papers from our website. Log on to https://edu-centre.example/samplepapers.htm with your solrenor_azure Number and Web Access Code as printed on the Hall Ticket."
                yy = yy + 32
                ev.Graphics.DrawString("Sample Papers:", New Font("Tahoma", 8, FontStyle.Bold), printColor, myspace1, yy)
                yy = yy + 16
                ' The message is split at a fixed offset: 0–136 on the first line, then the rest
                ' from 138. The space at 137 is skipped, so editing the text means recomputing
                ' these offsets.
                ev.Graphics.DrawString(samples.Substring(0, 137), New Font("Tahoma", 9, FontStyle.Regular), printColor, myspace1, yy)
                yy = yy + 16
                ev.Graphics.DrawString(samples.Substring(138), New Font("Tahoma", 9, FontStyle.Regular), printColor, myspace1, yy)
            Else
                yy = yy + 32
                ev.Graphics.DrawString("Online Contact Details update:", New Font("Tahoma", 8, FontStyle.Bold), printColor, myspace1, yy)
                yy = yy + 32
                ev.Graphics.DrawString("We Recommend you to update your contact details online at our website https://edu-centre.example/regupdate.htm ", New Font("Tahoma", 9, FontStyle.Regular), printColor, myspace1, yy)
                yy = yy + 16
                ev.Graphics.DrawString("to ensure easy declaration of results / smooth enrollment process.", New Font("Tahoma", 9, FontStyle.Regular), printColor, myspace1, yy)
            End If
            ' The whole ticket fits on one page, so no further PrintPage event is requested.
            ev.HasMorePages = False
            printColor.Dispose()
            Return 0
        Catch ex As Exception
            ' Anything drawn before the exception stays on the page, and the caller gets 1 after
            ' the message box.
            MsgBox(ex.Message)
            Return 1
        End Try


    End Function


End Module
