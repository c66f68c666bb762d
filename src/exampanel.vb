Imports System.Drawing.Drawing2D
Imports System.Drawing.Text
Imports System.Data.OleDb
Imports System.Security.Cryptography
Imports System.Text
Imports System.Convert
Partial Public Class exampanel

    ''' <summary>
    ''' Holds the panel's control fields plus two independent functions that share no state and
    ''' never call each other: a passphrase-based string encryptor and a routine that turns a
    ''' registration number into a digit code. EncryptString derives a TripleDES key from the MD5
    ''' hash of the passphrase and returns Base64 text. webcode takes fixed character positions of
    ''' the registration number and complements the digits. It pairs them by parity into six
    ''' numbers, joins them, and strips every 0 and 1 from the result.
    ''' </summary>
    Friend WithEvents Panel10 As System.Windows.Forms.Panel
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents searchtext As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ctest As System.Windows.Forms.ComboBox
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblstatus As System.Windows.Forms.Label
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents Button8 As System.Windows.Forms.Button

    ''' <summary>
    ''' Decrypting the result needs the same passphrase hashed with MD5 over its UTF-8 bytes, ECB
    ''' mode and PKCS7 padding, or decryption fails. Being Shared, it needs no form instance.
    ''' </summary>
    Public Shared Function EncryptString(ByVal Message As String, ByVal Passphrase As String) As String
        Dim Results() As Byte
        Dim Utf8 As UTF8Encoding = New UTF8Encoding
        Dim HashProvider As MD5CryptoServiceProvider = New MD5CryptoServiceProvider
        ' The 16-byte MD5 digest is used directly as the TripleDES key, so any passphrase, even an
        ' empty one, yields a key of valid length.
        Dim TDESKey() As Byte = HashProvider.ComputeHash(Utf8.GetBytes(Passphrase))

        Dim TDESAlgorithm As TripleDESCryptoServiceProvider = New TripleDESCryptoServiceProvider
        TDESAlgorithm.Key = TDESKey
        ' ECB uses no initialization vector, so none is set, and the same message and passphrase
        ' always give the same output.
        TDESAlgorithm.Mode = CipherMode.ECB
        ' PKCS7 pads to the 8-byte block size, so even an empty message produces one full
        ' encrypted block.
        TDESAlgorithm.Padding = PaddingMode.PKCS7

        Dim DataToEncrypt() As Byte = Utf8.GetBytes(Message)

        Try
            Dim Encryptor As ICryptoTransform = TDESAlgorithm.CreateEncryptor
            Results = Encryptor.TransformFinalBlock(DataToEncrypt, 0, DataToEncrypt.Length)
        Finally
            ' Clearing in Finally releases key material even when encryption throws; the exception
            ' then propagates and nothing is returned.
            TDESAlgorithm.Clear()
            HashProvider.Clear()
        End Try
        ' Base64 turns the ciphertext bytes into text that can be stored or shown.
        Return Convert.ToBase64String(Results)
    End Function

    ''' <summary>
    ''' Every position from 1 to 19 of regno is passed to CInt through 1-based Mid, so a shorter
    ''' string or a non-digit there throws.
    ''' </summary>
    Function webcode(ByVal regno)  'formula to get a webcode from registration number
        Dim digit1, digit10, digit11, digit12, digit13, digit2, digit3, digit4, digit5, digit6, digit7, digit8, digit9, padded
        Dim code, part1, part2, part3, part4, part5, part6 As String
        Dim total, partitial1

        ' Sums the digits at positions 10 to 15, then adds those at 5 and 6; for
        ' 1234567890123456789 the total is 15 + 5 + 6 = 26.
        total = CInt(Mid(regno, 10, 1)) + CInt(Mid(regno, 11, 1)) + CInt(Mid(regno, 12, 1)) + _
            CInt(Mid(regno, 13, 1)) + CInt(Mid(regno, 14, 1)) + CInt(Mid(regno, 15, 1))

        total = total + CInt(Mid(regno, 5, 1)) + CInt(Mid(regno, 6, 1))
        ' Prefixing two zeros and keeping the last two characters turns 7 into 07; the total is at
        ' most 72, so no digit is lost.
        padded = "00" & total.ToString

        ' partitial1 has 13 characters: positions 1-4, the two-digit total, positions 7-9 and
        ' 16-19; the example gives 1234267896789.
        partitial1 = Mid(regno, 1, 4) & padded.Substring((padded.Length - 2)) & Mid(regno, 7, 3) & Mid(regno, 16, 4)

        digit1 = CStr(9 - CInt(Mid(partitial1, 1, 1)))  'complement each value to 9
        digit2 = CStr(9 - CInt(Mid(partitial1, 2, 1)))
        digit3 = CStr(9 - CInt(Mid(partitial1, 3, 1)))
        digit4 = CStr(9 - CInt(Mid(partitial1, 4, 1)))
        digit5 = CStr(9 - CInt(Mid(partitial1, 5, 1)))
        digit6 = CStr(9 - CInt(Mid(partitial1, 6, 1)))
        digit7 = CStr(9 - CInt(Mid(partitial1, 7, 1)))
        digit8 = CStr(9 - CInt(Mid(partitial1, 8, 1)))
        digit9 = CStr(9 - CInt(Mid(partitial1, 9, 1)))

        ' Subtracting from 1, 7 and 3 can go negative, e.g. 1 - 6 = -5; a negative value later
        ' counts as odd because its Mod 2 is -1.
        digit10 = CStr(1 - CInt(Mid(partitial1, 10, 1)))
        digit11 = CStr(7 - CInt(Mid(partitial1, 11, 1)))
        digit12 = CStr(3 - CInt(Mid(partitial1, 12, 1)))
        digit13 = CStr(9 - CInt(Mid(partitial1, 13, 1)))

        '------complete formular for webcode
        code = ""
        ' Each of the six blocks pairs two digits: both even gives their absolute difference, both
        ' odd their sum, mixed parity the first plus twice the second; an offset digit is then
        ' added.
        If (CInt(digit11) Mod 2 = 0) And (CInt(digit7) Mod 2 = 0) Then
            If CInt(digit11) - CInt(digit7) >= 0 Then
                code = CInt(digit11) - CInt(digit7)  'same even signs , get the remaining number
            End If
            If CInt(digit11) - CInt(digit7) < 0 Then
                code = -1 * (CInt(digit11) - CInt(digit7))
            End If
        Else : If (CInt(digit11) Mod 2) <> 0 And (CInt(digit7) Mod 2) <> 0 Then
                code = CInt(digit11) + CInt(digit7)  '------- same odd signs so ADD
            Else
                code = CInt(digit11) + 2 * CInt(digit7)  '-----------opposite sign so the second digit is doubled and added
            End If
        End If

        ' In the example digit11 = 0 and digit7 = 2 are both even, so part1 = 2 + digit13 (0) = 2.
        part1 = CInt(code) + CInt(digit13)

        If (CInt(digit1) Mod 2) = 0 And (CInt(digit9) Mod 2 = 0) Then
            If CInt(digit1) - CInt(digit9) >= 0 Then
                code = CInt(digit1) - CInt(digit9)  'same even signs so need remaning number
            End If
            If CInt(digit1) - CInt(digit9) < 0 Then
                code = -1 * (CInt(digit1) - CInt(digit9))
            End If
        Else : If (CInt(digit1) Mod 2) <> 0 And (CInt(digit9) Mod 2 <> 0) Then
                code = CInt(digit1) + CInt(digit9)  'same odd signs so  ----ADD
            Else
                code = CInt(digit1) + 2 * CInt(digit9)
            End If
        End If

        part2 = CInt(code) + CInt(digit11)

        If (CInt(digit2) Mod 2) = 0 And (CInt(digit6) Mod 2 = 0) Then
            If CInt(digit2) - CInt(digit6) >= 0 Then
                code = CInt(digit2) - CInt(digit6)
            End If
            If CInt(digit2) - CInt(digit6) < 0 Then
                code = -1 * (CInt(digit2) - CInt(digit6))
            End If
        Else : If (CInt(digit2) Mod 2) <> 0 And (CInt(digit6) Mod 2 <> 0) Then
                code = CInt(digit2) + CInt(digit6)
            Else
                code = CInt(digit2) + 2 * CInt(digit6)
            End If
        End If

        part3 = CInt(code) + CInt(digit12)
        If (CInt(digit8) Mod 2) = 0 And (CInt(digit13) Mod 2 = 0) Then
            If CInt(digit8) - CInt(digit13) >= 0 Then
                code = CInt(digit8) - CInt(digit13)
            End If
            If CInt(digit8) - CInt(digit13) < 0 Then
                code = -1 * (CInt(digit8) - CInt(digit13))
            End If
        Else : If (CInt(digit8) Mod 2) <> 0 And (CInt(digit13) Mod 2 <> 0) Then
                code = CInt(digit8) + CInt(digit13)
            Else
                code = CInt(digit8) + 2 * CInt(digit13)
            End If
        End If

        part4 = CInt(code) + CInt(digit13)
        If (CInt(digit3) Mod 2) = 0 And (CInt(digit4) Mod 2 = 0) Then
            If CInt(digit3) - CInt(digit4) >= 0 Then
                code = CInt(digit3) - CInt(digit4)
            End If
            If CInt(digit3) - CInt(digit4) < 0 Then
                code = -1 * (CInt(digit3) - CInt(digit4))
            End If
        Else : If (CInt(digit3) Mod 2) <> 0 And (CInt(digit4) Mod 2 <> 0) Then
                code = CInt(digit3) + CInt(digit4)
            Else
                code = CInt(digit3) + 2 * CInt(digit4)
            End If
        End If

        part5 = CInt(code) + CInt(digit12)

        ' In the example digit12 = -5 counts as odd alongside digit5 = 7, so their sum is 2.
        If (CInt(digit12) Mod 2) = 0 And (CInt(digit5) Mod 2 = 0) Then
            If CInt(digit12) - CInt(digit5) >= 0 Then
                code = CInt(digit12) - CInt(digit5)
            End If
            If CInt(digit12) - CInt(digit5) < 0 Then
                code = -1 * (CInt(digit12) - CInt(digit5))
            End If
        Else : If (CInt(digit12) Mod 2) <> 0 And (CInt(digit5) Mod 2 <> 0) Then
                code = CInt(digit12) + CInt(digit5)
            Else
                code = CInt(digit12) + 2 * CInt(digit5)
            End If
        End If

        part6 = CInt(code) + CInt(digit11)

        ' Parts are joined as decimal text, so one part may add several characters or a minus
        ' sign; the example joins 2, 8, 5, 1, 11, 2 and -5 into 2851112-5.
        code = Trim(part1) & Trim(part2) & Trim(part3) & Trim(part4) & Trim(part5) & Trim(part6) & Trim(digit10)

        ' Removing every 0 and 1 makes the length vary, 2852-5 in the example, and can leave an
        ' empty string.
        code = Replace(code, "0", "")
        code = Replace(code, "1", "")
        Return code
    End Function

End Class
