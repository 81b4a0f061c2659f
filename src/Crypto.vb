''' <summary>
''' Shifts each character code of a text by the matching character of the uppercased password,
''' wrapping at 256. DecryptText subtracts exactly what EncryptText adds, so text comes back
''' unchanged only with the same password. An empty password leaves the text as it is.
''' </summary>
Module Crypto
    Public Function EncryptText(ByVal strText As String, ByVal strPwd As String)
        Dim i As Integer
        Dim c As Integer
        Dim ConvertedString As String
        strPwd = UCase$(strPwd)
        If Len(strPwd) Then
            For i = 1 To Len(strText)
                c = Asc(Mid$(strText, i, 1))
                ' The password index starts at its second character and cycles: with a 3-character
                ' password, i = 1, 2, 3 use characters 2, 3, 1.
                c = c + Asc(Mid$(strPwd, (i Mod Len(strPwd)) + 1, 1))
                ConvertedString = ConvertedString & Chr(c And 255)
            Next
        Else
            ConvertedString = strText
        End If
        EncryptText = ConvertedString
    End Function
    Public Function DecryptText(ByVal strText As String, ByVal strPwd As String)
        Dim i As Integer
        Dim c As Integer
        Dim ConvertedString As String
        strPwd = UCase$(strPwd)
        If Len(strPwd) Then
            For i = 1 To Len(strText)
                c = Asc(Mid$(strText, i, 1))
                c = c - Asc(Mid$(strPwd, (i Mod Len(strPwd)) + 1, 1))
                ' And 255 wraps negative results back into 0 to 255: 65 minus 70 gives -5, which
                ' becomes 251.
                ConvertedString = ConvertedString & Chr(c And 255)
            Next
        Else
            ConvertedString = strText
        End If
        DecryptText = ConvertedString
    End Function
End Module
