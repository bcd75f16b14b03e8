''' <summary>
''' Converts between base32 or hex text and strings holding one Char per byte, and strips dashes or
''' spaces.
''' </summary>
Module StringHelper
    Friend Function RemoveDashes(str As String) As String
        Return str.Replace("-", "")
    End Function

    Friend Function RemoveSpaces(str As String) As String
        Return str.Replace(" ", "")
    End Function

    ' RFC 4648 base32 to one Char per byte; padding and leftover bits are dropped.
    Friend Function Base32Dec(str As String) As String
        Dim bits, count, value As Integer
        Dim result As String = ""
        For Each c As Char In str
            ' InStr is 1-based and gives 0 for Chars outside the alphabet, such as "=" or lower
            ' case, which are then skipped.
            value = InStr("ABCDEFGHIJKLMNOPQRSTUVWXYZ234567", c) - 1
            If value >= 0 Then
                bits = (bits << 5) Or value
                count += 5
                If count >= 8 Then
                    count -= 8
                    ' For "MZ", M=12 then Z=25 give bits=409 and count=10; count drops to 2, and
                    ' 409>>2=102 yields "f".
                    result &= ChrW((bits >> count) And 255)
                End If
            End If
        Next
        Return result
    End Function

    Friend Function BinStrToHexStr(str As String) As String
        Dim result As String = ""
        For Each c As Char In str
            result &= AscW(c).ToString("X2")
        Next
        Return result
    End Function

    Friend Function HexStrToBinStr(str As String) As String
        Dim result As String = ""
        ' Pairs start at 1 and stop by Len-1, so an odd trailing digit is dropped.
        For i As Integer = 1 To Len(str) - 1 Step 2
            result &= ChrW(Convert.ToInt32(Mid(str, i, 2), 16))
        Next
        Return result
    End Function
End Module
