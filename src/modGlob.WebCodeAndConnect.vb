' Scales a form's controls to new screen factors, sets a back colour, derives a short code string
' from a digit string, and reopens a set of module-level database connections.
' Resize_For_Resolution walks the form's direct children, multiplies position and size by per-axis
' factors, hands panels and group boxes to Resize_Encapsulations with the same factors, and scales
' fonts by the mean factor. webcode builds a 13-digit intermediate from regno, subtracts each
' digit from a constant, folds six pairs through a parity rule, then joins the results and strips
' every 0 and 1. Each connect routine closes its connection if open, assigns a connection string,
' opens it and records the outcome in the shared SERVERALIVE flag, so the flag reflects only the
' most recent call.
Partial Module modGlob
    ''' <summary>
    ''' Current Left, Top, Width and Height are multiplied in place, so calling this twice on one
    ''' form compounds the factors: 1.25 twice gives 1.5625. Any exception ends the loop silently
    ''' and leaves controls already changed as they are.
    ''' </summary>
    Public Sub Resize_For_Resolution(ByVal sin_SFX As Single, ByVal sin_SFY As Single, ByVal def_MyForm As Form)
        Dim lint_Index As Integer, lsng_ScaleRatio As Single, i As Integer = 0

        Try

            ' Averaging means factors 1.25 and 0.75 give 1.0, so fonts keep their size even though
            ' bounds change.
            lsng_ScaleRatio = (sin_SFX + sin_SFY) / 2    ' What scale factor to resize font size by 
            With def_MyForm
                For lint_Index = 0 To .Controls.Count - 1
                    ' Combo boxes get position and width scaled but keep their Height.
                    If TypeOf .Controls(lint_Index) Is ComboBox Then
                        ' CInt rounds halves to the even integer, so Left 10 at 1.25 (12.5)
                        ' becomes 12 while 30 (37.5) becomes 38.
                        .Controls(lint_Index).Left = CInt(.Controls(lint_Index).Left * sin_SFX)
                        .Controls(lint_Index).Top = CInt(.Controls(lint_Index).Top * sin_SFY)
                        .Controls(lint_Index).Width = CInt(.Controls(lint_Index).Width * sin_SFX)
                    ElseIf TypeOf .Controls(lint_Index) Is Panel Then
                        .Controls(lint_Index).Left = CInt(.Controls(lint_Index).Left * sin_SFX)
                        .Controls(lint_Index).Top = CInt(.Controls(lint_Index).Top * sin_SFY)
                        .Controls(lint_Index).Width = CInt(.Controls(lint_Index).Width * sin_SFX)
                        .Controls(lint_Index).Height = CInt(.Controls(lint_Index).Height * sin_SFY)
                        ' changed to allow for resizing of buttons in panels
                        Resize_Encapsulations(.Controls(lint_Index), sin_SFX, sin_SFY)
                    ElseIf TypeOf .Controls(lint_Index) Is GroupBox Then
                        .Controls(lint_Index).Left = CInt(.Controls(lint_Index).Left * sin_SFX)
                        .Controls(lint_Index).Top = CInt(.Controls(lint_Index).Top * sin_SFY)
                        .Controls(lint_Index).Width = CInt(.Controls(lint_Index).Width * sin_SFX)
                        .Controls(lint_Index).Height = CInt(.Controls(lint_Index).Height * sin_SFY)
                        ' Group boxes, like panels, are resized and then passed to
                        ' Resize_Encapsulations, since this loop reaches only the form's direct
                        ' children.
                        Resize_Encapsulations(.Controls(lint_Index), sin_SFX, sin_SFY)
                    Else
                        ' Every other control type has all four bounds scaled.
                        .Controls(lint_Index).Left = CInt(.Controls(lint_Index).Left * sin_SFX)
                        .Controls(lint_Index).Top = CInt(.Controls(lint_Index).Top * sin_SFY)
                        .Controls(lint_Index).Width = CInt(.Controls(lint_Index).Width * sin_SFX)
                        .Controls(lint_Index).Height = CInt(.Controls(lint_Index).Height * sin_SFY)
                    End If
                    ' Runs for every branch after the bounds; for example 8.25 pt at ratio 1.2
                    ' becomes 9.9 pt.
                    .Controls(lint_Index).Font = New Font(.Controls(lint_Index).Font.Name, .Controls(lint_Index).Font.Size * lsng_ScaleRatio)
                Next
            End With
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' BackColor is set through late binding, so any object may be passed, but one without a
    ''' BackColor member throws at run time.
    ''' </summary>
    Public Sub setcolour(ByVal fm1 As Object)
        fm1.BackColor = Color.OldLace
    End Sub

    ''' <summary>
    ''' regno needs digits at positions 1 to 19; a shorter string or a non-digit makes CInt throw,
    ''' and nothing here catches it. The result is a String returned as Object.
    ''' </summary>
    Public Function webcode(regno) As Object

        ' All working values are Strings; numeric results are stored as text and read back with
        ' CInt, which needs Option Strict Off.
        Dim no6, nopart1, nobit1, nopart2, nobit2, nobit3, nobit4, nobit5, nobit6, nopart3, nopart4, nopart5, nopart6, nopart7, nopart8, nopart9, noBit10, noBit11, noBit12, noBit13 As String
        Dim rno As String
        Dim digitsum As Object
        ' Eight digits sum to 0 to 72, so Right("00" & digitsum, 2) always gives two digits. For
        ' "1234567890123456789": 0+1+2+3+4+5 = 15, plus 5 and 6 gives 26.
        digitsum = CInt(Mid(regno, 10, 1)) + CInt(Mid(regno, 11, 1)) + CInt(Mid(regno, 12, 1)) + CInt(Mid(regno, 13, 1)) + CInt(Mid(regno, 14, 1)) + CInt(Mid(regno, 15, 1))
        digitsum = digitsum + CInt(Mid(regno, 5, 1)) + CInt(Mid(regno, 6, 1))
        ' rno has 13 characters: positions 1 to 4, the two-digit sum, positions 7 to 9 and 16 to
        ' 19; the example gives "1234" & "26" & "789" & "6789" = "1234267896789".
        rno = Mid(regno, 1, 4) + Right("00" & digitsum, 2) + Mid(regno, 7, 3) + Mid(regno, 16, 4)

        ' Most digits are taken from 9, giving 0 to 9, but rno digits 10, 11 and 12 are taken from
        ' 1, 7 and 3, so those can be negative. Example: noBit10 to noBit13 are 8, 7, 6, 5; nobit1
        ' to nobit5 are 7, 3, 2, 1, 0; no6 is -5, nopart1 0, nopart2 -5, nobit6 0.
        noBit10 = 9 - CInt(Mid(rno, 1, 1))
        noBit11 = 9 - CInt(Mid(rno, 2, 1))
        noBit12 = 9 - CInt(Mid(rno, 3, 1))
        noBit13 = 9 - CInt(Mid(rno, 4, 1))
        nobit1 = 9 - CInt(Mid(rno, 5, 1))
        nobit2 = 9 - CInt(Mid(rno, 6, 1))
        nobit3 = 9 - CInt(Mid(rno, 7, 1))
        nobit4 = 9 - CInt(Mid(rno, 8, 1))
        nobit5 = 9 - CInt(Mid(rno, 9, 1))
        no6 = 1 - CInt(Mid(rno, 10, 1))
        nopart1 = 7 - CInt(Mid(rno, 11, 1))
        nopart2 = 3 - CInt(Mid(rno, 12, 1))
        nobit6 = 9 - CInt(Mid(rno, 13, 1))

        ' nopart3 is scratch shared by the six pair blocks; each block assigns it on every path,
        ' and at the end it holds the result text.
        nopart3 = ""

        ' This pair rule is used six times. Both even gives the difference without its sign (0
        ' when equal), both odd gives the sum, and mixed gives the first plus twice the second: 4
        ' and 8 give 4, 3 and 5 give 8, 4 and 3 give 10. VB Mod keeps the sign of the dividend,
        ' so -3 Mod 2 is -1 and a negative odd value counts as odd.
        If CInt(nopart1) Mod 2 = 0 And CInt(nobit3) Mod 2 = 0 Then
            If (CInt(nopart1) - CInt(nobit3)) >= 0 Then
                nopart3 = CInt(nopart1) - CInt(nobit3)
            End If
            If (CInt(nopart1) - CInt(nobit3)) < 0 Then
                nopart3 = -1 * (CInt(nopart1) - CInt(nobit3))
            End If
        ElseIf (Not CInt(nopart1) Mod 2 = 0) And (Not CInt(nobit3) Mod 2 = 0) Then
            nopart3 = CInt(nopart1) + CInt(nobit3)
        Else
            nopart3 = CInt(nopart1) + (2 * CInt(nobit3))
        End If

        ' Each pair result gets one offset added (nobit6, nopart1 or nopart2). Example: 0 and 2
        ' are both even, giving 2, plus nobit6 0 makes nopart4 2.
        nopart4 = CInt(nopart3) + CInt(nobit6)

        If CInt(noBit10) Mod 2 = 0 And CInt(nobit5) Mod 2 = 0 Then
            If (CInt(noBit10) - CInt(nobit5)) >= 0 Then
                nopart3 = CInt(noBit10) - CInt(nobit5)
            End If
            If (CInt(noBit10) - CInt(nobit5)) < 0 Then
                nopart3 = -1 * (CInt(noBit10) - CInt(nobit5))
            End If
        ElseIf (Not CInt(noBit10) Mod 2 = 0) And (Not CInt(nobit5) Mod 2 = 0) Then
            nopart3 = CInt(noBit10) + CInt(nobit5)
        Else
            nopart3 = CInt(noBit10) + (2 * CInt(nobit5))
        End If

        ' Example: 8 and 0 both even give 8, plus nopart1 0, so nopart5 is 8.
        nopart5 = CInt(nopart3) + CInt(nopart1)

        If CInt(noBit11) Mod 2 = 0 And CInt(nobit2) Mod 2 = 0 Then
            If (CInt(noBit11) - CInt(nobit2)) >= 0 Then
                nopart3 = CInt(noBit11) - CInt(nobit2)
            End If
            If (CInt(noBit11) - CInt(nobit2)) < 0 Then
                nopart3 = -1 * (CInt(noBit11) - CInt(nobit2))
            End If
        ElseIf (Not CInt(noBit11) Mod 2 = 0) And (Not CInt(nobit2) Mod 2 = 0) Then
            nopart3 = CInt(noBit11) + CInt(nobit2)
        Else
            nopart3 = CInt(noBit11) + (2 * CInt(nobit2))
        End If

        ' Example: 7 and 3 both odd give 10, plus nopart2 -5, so nopart6 is 5.
        nopart6 = CInt(nopart3) + CInt(nopart2)

        If CInt(nobit4) Mod 2 = 0 And CInt(nobit6) Mod 2 = 0 Then
            If (CInt(nobit4) - CInt(nobit6)) >= 0 Then
                nopart3 = CInt(nobit4) - CInt(nobit6)
            End If
            If (CInt(nobit4) - CInt(nobit6)) < 0 Then
                nopart3 = -1 * (CInt(nobit4) - CInt(nobit6))
            End If
        ElseIf (Not CInt(nobit4) Mod 2 = 0) And (Not CInt(nobit6) Mod 2 = 0) Then
            nopart3 = CInt(nobit4) + CInt(nobit6)
        Else
            nopart3 = CInt(nobit4) + (2 * CInt(nobit6))
        End If

        ' Example: 1 and 0 are mixed, giving 1 + 0 = 1, plus nobit6 0, so nopart7 is 1.
        nopart7 = CInt(nopart3) + CInt(nobit6)

        If CInt(noBit12) Mod 2 = 0 And CInt(noBit13) Mod 2 = 0 Then
            If (CInt(noBit12) - CInt(noBit13)) >= 0 Then
                nopart3 = CInt(noBit12) - CInt(noBit13)
            End If
            If (CInt(noBit12) - CInt(noBit13)) < 0 Then
                nopart3 = -1 * (CInt(noBit12) - CInt(noBit13))
            End If
        ElseIf (Not CInt(noBit12) Mod 2 = 0) And (Not CInt(noBit13) Mod 2 = 0) Then
            nopart3 = CInt(noBit12) + CInt(noBit13)
        Else
            nopart3 = CInt(noBit12) + (2 * CInt(noBit13))
        End If

        ' Example: 6 and 5 are mixed, giving 6 + 10 = 16, plus -5, so nopart8 is 11.
        nopart8 = CInt(nopart3) + CInt(nopart2)

        ' Example: -5 Mod 2 is -1, so -5 and 7 count as both odd and give 2; plus nopart1 0,
        ' nopart9 is 2.
        If CInt(nopart2) Mod 2 = 0 And CInt(nobit1) Mod 2 = 0 Then
            If (CInt(nopart2) - CInt(nobit1)) >= 0 Then
                nopart3 = CInt(nopart2) - CInt(nobit1)
            End If
            If (CInt(nopart2) - CInt(nobit1)) < 0 Then
                nopart3 = -1 * (CInt(nopart2) - CInt(nobit1))
            End If
        ElseIf (Not CInt(nopart2) Mod 2 = 0) And (Not CInt(nobit1) Mod 2 = 0) Then
            nopart3 = CInt(nopart2) + CInt(nobit1)
        Else
            nopart3 = CInt(nopart2) + (2 * CInt(nobit1))
        End If

        nopart9 = CInt(nopart3) + CInt(nopart1)

        ' A minus sign on any value is carried into the text; the example joins "2", "8", "5",
        ' "1", "11", "2" and "-5" into "2851112-5".
        nopart3 = Trim(nopart4) & Trim(nopart5) & Trim(nopart6) & Trim(nopart7) & Trim(nopart8) & Trim(nopart9) & Trim(no6)
        ' Removing every 0 and 1 makes the result length vary; the example ends as "2852-5".
        nopart3 = Replace(nopart3, "0", "")
        nopart3 = Replace(nopart3, "1", "")
        Return nopart3

    End Function
    ''' <summary>
    ''' ADO.NET connection classes reject a ConnectionString change while open, hence the close
    ''' first. Any exception, from a bad string or an unreachable server, sets SERVERALIVE False.
    ''' </summary>
    Public Sub connectMstse()
        Try
            If conMstse.State = ConnectionState.Open Then
                conMstse.Close()
            End If
            conMstse.ConnectionString = My.Settings.mstse
            conMstse.Open()
            ' The flag is set only after Open returns; a failed open lands in the Catch instead.
            If conMstse.State = ConnectionState.Open Then
                SERVERALIVE = True
            Else
                SERVERALIVE = False
            End If
        Catch ex As Exception
            SERVERALIVE = False
        End Try
    End Sub
    ''' <summary>
    ''' conMaster50 and conMaster51 also use CN3, so these three routines reach the same target
    ''' through separate connection objects.
    ''' </summary>
    Public Sub connectMasterDatabase()
        Try
            If conMaster.State = ConnectionState.Open Then
                conMaster.Close()
            End If
            conMaster.ConnectionString = CN3
            conMaster.Open()
            If conMaster.State = ConnectionState.Open Then
                SERVERALIVE = True
            Else
                SERVERALIVE = False
            End If
        Catch ex As Exception
            SERVERALIVE = False
        End Try
    End Sub
    ''' <summary>
    ''' Uses CN6, the same string as connectMasterDatabase12.
    ''' </summary>
    Public Sub connectMasterDatabase13()
        Try
            If conMaster13.State = ConnectionState.Open Then
                conMaster13.Close()
            End If
            conMaster13.ConnectionString = CN6
            conMaster13.Open()
            If conMaster13.State = ConnectionState.Open Then
                SERVERALIVE = True
            Else
                SERVERALIVE = False
            End If
        Catch ex As Exception
            SERVERALIVE = False
        End Try
    End Sub
    Public Sub connectMasterDatabase50()
        Try
            If conMaster50.State = ConnectionState.Open Then
                conMaster50.Close()
            End If
            conMaster50.ConnectionString = CN3
            conMaster50.Open()
            If conMaster50.State = ConnectionState.Open Then
                SERVERALIVE = True
            Else
                SERVERALIVE = False
            End If
        Catch ex As Exception
            SERVERALIVE = False
        End Try
    End Sub
    Public Sub connectMasterDatabase51()
        Try
            If conMaster51.State = ConnectionState.Open Then
                conMaster51.Close()
            End If
            conMaster51.ConnectionString = CN3
            conMaster51.Open()
            If conMaster51.State = ConnectionState.Open Then
                SERVERALIVE = True
            Else
                SERVERALIVE = False
            End If
        Catch ex As Exception
            SERVERALIVE = False
        End Try
    End Sub
    ''' <summary>
    ''' Uses CN7, shared with connectMasterDatabase11.
    ''' </summary>
    Public Sub connectMasterDatabase14()
        Try
            If conMaster14.State = ConnectionState.Open Then
                conMaster14.Close()
            End If
            conMaster14.ConnectionString = CN7
            conMaster14.Open()
            If conMaster14.State = ConnectionState.Open Then
                SERVERALIVE = True
            Else
                SERVERALIVE = False
            End If
        Catch ex As Exception
            SERVERALIVE = False
        End Try
    End Sub
    Public Sub connectMasterDatabase12()
        Try
            If conMaster12.State = ConnectionState.Open Then
                conMaster12.Close()
            End If
            conMaster12.ConnectionString = CN6
            conMaster12.Open()
            If conMaster12.State = ConnectionState.Open Then
                SERVERALIVE = True
            Else
                SERVERALIVE = False
            End If
        Catch ex As Exception
            SERVERALIVE = False
        End Try
    End Sub
    Public Sub connectMasterDatabase11()
        Try
            If conMaster11.State = ConnectionState.Open Then
                conMaster11.Close()
            End If
            conMaster11.ConnectionString = CN7
            conMaster11.Open()
            If conMaster11.State = ConnectionState.Open Then
                SERVERALIVE = True
            Else
                SERVERALIVE = False
            End If
        Catch ex As Exception
            SERVERALIVE = False
        End Try
    End Sub
    ''' <summary>
    ''' conMaster16 and conMaster15 both use CN8; calling both leaves two open connections, and
    ''' SERVERALIVE reports only the second call.
    ''' </summary>
    Public Sub connectMaster16Database()
        Try
            If conMaster16.State = ConnectionState.Open Then
                conMaster16.Close()
            End If
            conMaster16.ConnectionString = CN8
            conMaster16.Open()
            If conMaster16.State = ConnectionState.Open Then
                SERVERALIVE = True
            Else
                SERVERALIVE = False
            End If
        Catch ex As Exception
            SERVERALIVE = False
        End Try
    End Sub
    Public Sub connectMaster15Database()
        Try
            If conMaster15.State = ConnectionState.Open Then
                conMaster15.Close()
            End If
            conMaster15.ConnectionString = CN8
            conMaster15.Open()
            If conMaster15.State = ConnectionState.Open Then
                SERVERALIVE = True
            Else
                SERVERALIVE = False
            End If
        Catch ex As Exception
            SERVERALIVE = False
        End Try
    End Sub
End Module
