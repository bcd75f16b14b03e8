''' <summary>
''' Checks a 32-digit hex key for a checksum in its first four digits and a match with an MD5 of the
''' lower-cased user and project names, then recovers a 16-bit value from its last four digits;
''' ExtractKeyFBits returns 0 unless ValidateKeyCode passes.
''' </summary>
Module KeyHelper
    Friend Function ValidateKeyCode(KeyCode As String, ByRef UserName As String, ByRef ProjName As String) As Boolean
        Dim Check As Boolean
        Dim HalfBin, VerifyBin As String
        Dim HHash As String

        Check = False

        If Len(KeyCode) = 32 Then
            HalfBin = StringHelper.HexStrToBinStr(KeyCode)
            ' 105 \ 8 + 1 is 14, so the checksum covers the last 14 decoded characters.
            VerifyBin = Right(HalfBin, (105 \ 8) + 1)
            HHash = MD5Helper.DigestStrToHexStr(VerifyBin)
            ' The digest's first two and last two hex digits must equal the key's first four
            ' digits.
            HHash = Left(HHash, 2) & Right(HHash, 2)
            VerifyBin = Left(KeyCode, 4)
            If VerifyBin = HHash Then
                Check = True
            Else
                Check = False
            End If
            If Check Then

                Dim Str As String
                Str = LCase(UserName) & LCase(ProjName)
                HHash = MD5Helper.DigestStrToHexStr(Str)
                ' 192 \ 8 is 24, so key digits 5 to 28 must equal digits 5 to 28 of the name
                ' digest; names are lower-cased first, so their case never matters.
                VerifyBin = Mid(KeyCode, 5, (192 \ 8))
                HHash = Mid(HHash, 5, (192 \ 8))
                If VerifyBin = HHash Then Check = True Else Check = False
            End If
        Else
            Check = False
        End If
        ValidateKeyCode = Check
    End Function

    Friend Function ExtractKeyFBits(KeyCode As Object, ByRef UserName As Object, ByRef ProjName As String)
        Dim HalfBin, HalfBin2 As String
        Dim KeyB1, KeyB2, KeyB3 As Byte
        Dim KeyW1 As Integer
        Dim VerifyBin As String
        Dim HashTail, HHash As String
        Dim KeyFBits As Integer
        Dim LeftBit, RightBit As Integer

        KeyFBits = 0
        If ValidateKeyCode(KeyCode, UserName, ProjName) Then
            HHash = LCase(UserName) & LCase(ProjName)
            HHash = MD5Helper.DigestStrToHexStr(HHash)
            ' The last four digits, outside that comparison, are XORed character by character with
            ' the digest's last four.
            VerifyBin = Right(KeyCode, 4)
            HashTail = Right(HHash, 4)
            HalfBin = StringHelper.HexStrToBinStr(VerifyBin)
            HalfBin2 = StringHelper.HexStrToBinStr(HashTail)

            KeyB1 = Asc(Mid(HalfBin, 1, 1))
            KeyW1 = Asc(Mid(HalfBin, 2, 1))
            KeyB2 = Asc(Mid(HalfBin2, 1, 1))
            KeyB3 = Asc(Mid(HalfBin2, 2, 1))

            RightBit = KeyB1 Xor KeyB2
            LeftBit = KeyW1 Xor KeyB3

            ' The first XOR becomes the high byte, so 0x12 and 0x34 give 0x1234.
            KeyFBits = (RightBit * 256) Or LeftBit
        Else
            KeyFBits = 0
        End If
        Return KeyFBits
    End Function
End Module
