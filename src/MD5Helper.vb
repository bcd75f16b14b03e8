Module MD5Helper
    ' MD5 of the text taken as one byte a Char (Latin-1), as upper-case hex.
    Friend Function DigestStrToHexStr(str As String) As String
        Return Convert.ToHexString(System.Security.Cryptography.MD5.HashData(System.Text.Encoding.Latin1.GetBytes(str)))
    End Function
End Module
