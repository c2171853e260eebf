''' <summary>
''' Hides a string by adding the code of a cycling key character to each character's code and
''' writing every result as two hex digits. decrypt reverses this by reading the digit pairs back
''' through FromHex and HexToLong and subtracting the same key sequence, so both must walk the key
''' identically. All routines except HexToLong use On Error Resume Next.
''' </summary>
Module Crypto
    Public Function encrypt(ByVal datastring As String) As String
        On Error Resume Next
        Dim curchar As Integer, currkey As Integer
        Dim x As Integer
        Dim e_datastring As String
        Dim strKey As String
        Dim bytKeyLen As Integer
        strKey = "HUYTGKIJZ47205TXWS"
        currkey = 1
        e_datastring = ""

        'ENCRYPT the datasting
        For curchar = 1 To Len(datastring)
            ' For example, a character with code 65 and a key character with code 66 give code
            ' 131, which ToHex writes as "83".
            e_datastring = e_datastring + Chr(Asc(Mid(datastring, curchar, 1)) + Asc(Mid(strKey, currkey, 1)))
            currkey = currkey + 1
            ' The wrap fires when currkey equals the key length, so only the first 17 of the 18
            ' key characters are used; decrypt wraps the same way.
            If currkey = Len(strKey) Then currkey = 1
        Next

        'Convert encrypted string to hex
        Return ToHex(e_datastring)
    End Function

    Public Function decrypt(ByVal datastring As String) As String
        On Error Resume Next
        Dim curchar As Integer, currkey As Integer, x_datastring As String
        Dim newstring As String
        Dim strKey As String
        Dim bytKeyLen As Integer
        x_datastring = ""
        newstring = ""

        'Convert hex to string
        x_datastring = datastring
        strKey = "HUYTGKIJZ47205TXWS"
        currkey = 1
        'check lenght is divisible by 2(bytes)for hex format
        If Len(x_datastring) Mod 2 <> 0 Then
            ' Hex text always has two digits per character, so an odd length returns an empty
            ' string.
            decrypt = ""
            Exit Function
        End If

        'Convert hex to normal string
        x_datastring = FromHex(x_datastring)

        'DECRYPT the datasting
        For curchar = 1 To Len(x_datastring)
            newstring = newstring + Chr(Asc(Mid(x_datastring, curchar, 1)) - Asc(Mid(strKey, currkey, 1)))
            currkey = currkey + 1
            If currkey = Len(strKey) Then currkey = 1
        Next

        Return newstring
    End Function

    Public Function ToHex(ByVal datastring As String) As String
        On Error Resume Next
        Dim curchar As Integer
        Dim tempstring As String
        Dim x_datastring As String
        tempstring = ""

        For curchar = 1 To Len(datastring)
            x_datastring = Hex(Asc(Mid(datastring, curchar, 1)))
            ' Pads single digits, so code 10 becomes "0A", because FromHex reads fixed two-digit
            ' pairs.
            If (Len(x_datastring) = 1) Then
                tempstring = tempstring + "0" + x_datastring
            Else
                tempstring = tempstring + x_datastring
            End If
        Next
        Return tempstring
    End Function

    Public Function FromHex(ByVal datastring As String) As String
        On Error Resume Next
        Dim curchar As Integer
        Dim newstring As String
        newstring = ""

        For curchar = 1 To Len(datastring) Step 2
            newstring = newstring + Chr(HexToLong(Mid(datastring, curchar, 2)))
        Next
        Return newstring
    End Function

    Public Function HexToLong(ByVal sHex As String) As Long
        Dim l As Long
        l = Val("&H" & sHex & "&")
        Return l
    End Function
End Module
