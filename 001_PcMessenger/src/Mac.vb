''' <summary>
''' Maps each character of a string through a fixed 38-character substitution alphabet, one
''' character at a time, with the operation repeatable several times. EncryptMessage and
''' DecryptMessage are exact inverses: each one's lookup string is the other's output table. Encrypt
''' and Decrypt apply them repeatedly, so a round trip only restores the text when both use the same
''' count.
''' </summary>
Module Mac


    Public Function EncryptMessage(ByVal sKey As String) As String
        Dim sCipher() As String
        ReDim sCipher(38)
        Dim Cipher As String
        Dim i As Integer
        Dim sValue As String = "0123456789ABCDEFGHIJKLMNOPQRSTUVWXYZ/."

        ' Index k here is the output for the kth character of sValue, so '0'..'9','A'..'Z','/','.'
        ' map in that order.
        sCipher(0) = "A"
        sCipher(1) = "D"
        sCipher(2) = "G"
        sCipher(3) = "J"
        sCipher(4) = "M"
        sCipher(5) = "O"
        sCipher(6) = "Q"
        sCipher(7) = "S"
        sCipher(8) = "0"
        sCipher(9) = "2"
        sCipher(10) = "V"
        sCipher(11) = "X"
        sCipher(12) = "Z"
        sCipher(13) = "1"
        sCipher(14) = "5"
        sCipher(15) = "9"
        sCipher(16) = "B"
        sCipher(17) = "E"
        sCipher(18) = "H"
        sCipher(19) = "N"
        sCipher(20) = "3"
        sCipher(21) = "8"
        sCipher(22) = "C"
        sCipher(23) = "F"
        sCipher(24) = "I"
        sCipher(25) = "U"
        sCipher(26) = "7"
        sCipher(27) = "T"
        sCipher(28) = "W"
        sCipher(29) = "K"
        sCipher(30) = "Y"
        sCipher(31) = "R"
        sCipher(32) = "6"
        sCipher(33) = "P"
        sCipher(34) = "L"
        sCipher(35) = "/"
        sCipher(36) = "4"
        sCipher(37) = "."

        Cipher = ""
        For i = 0 To Len(sKey) - 1
            ' InStr is 1-based, hence the -1; for example 'A' sits at position 11, index 10 gives
            ' "V". Matching is case-insensitive, so 'a' also gives "V". A character not in sValue
            ' makes InStr return 0, and index -1 throws. Empty input returns "".
            Cipher = Cipher & sCipher(InStr(1, sValue, Mid(sKey, i + 1, 1), vbTextCompare) - 1)
        Next
        EncryptMessage = Cipher
    End Function

    Public Function DecryptMessage(ByVal sKey As String) As String
        Dim sCipher() As String
        ReDim sCipher(38)
        Dim Cipher As String
        Dim i As Integer
        ' This is EncryptMessage's output table in index order, so looking up "V" at position 11
        ' yields index 10, "A", undoing the mapping.
        Dim sValue As String = "ADGJMOQS02VXZ159BEHN38CFIU7TWKYR6PL/4."

        sCipher(0) = "0"
        sCipher(1) = "1"
        sCipher(2) = "2"
        sCipher(3) = "3"
        sCipher(4) = "4"
        sCipher(5) = "5"
        sCipher(6) = "6"
        sCipher(7) = "7"
        sCipher(8) = "8"
        sCipher(9) = "9"
        sCipher(10) = "A"
        sCipher(11) = "B"
        sCipher(12) = "C"
        sCipher(13) = "D"
        sCipher(14) = "E"
        sCipher(15) = "F"
        sCipher(16) = "G"
        sCipher(17) = "H"
        sCipher(18) = "I"
        sCipher(19) = "J"
        sCipher(20) = "K"
        sCipher(21) = "L"
        sCipher(22) = "M"
        sCipher(23) = "N"
        sCipher(24) = "O"
        sCipher(25) = "P"
        sCipher(26) = "Q"
        sCipher(27) = "R"
        sCipher(28) = "S"
        sCipher(29) = "T"
        sCipher(30) = "U"
        sCipher(31) = "V"
        sCipher(32) = "W"
        sCipher(33) = "X"
        sCipher(34) = "Y"
        sCipher(35) = "Z"
        sCipher(36) = "/"
        sCipher(37) = "."

        Cipher = ""
        For i = 0 To Len(sKey) - 1
            Cipher = Cipher & sCipher(InStr(1, sValue, Mid(sKey, i + 1, 1), vbTextCompare) - 1)
        Next
        DecryptMessage = Cipher
    End Function

    Public Function Decrypt(ByVal str As String, ByVal NoOfTimes As Integer) As String
        Dim i As Integer
        ' The loop runs NoOfTimes + 1 passes, for example 3 passes when NoOfTimes is 2, and 1 pass
        ' when it is 0.
        For i = 0 To NoOfTimes
            str = DecryptMessage(str)
        Next
        Return str
    End Function

    Public Function Encrypt(ByVal str As String, ByVal NoOfTimes As Integer) As String
        Dim i As Integer
        ' It uses the same NoOfTimes + 1 pass count as Decrypt, so an equal count on both sides
        ' reverses cleanly.
        For i = 0 To NoOfTimes
            str = EncryptMessage(str)
        Next
        Return str
    End Function

End Module
