''' <summary>
''' Normalises the caller's inputs into the two name strings KeyHelper expects and checks a Base32
''' serial against them.
''' </summary>
Public Class LicenseValidator
    Public Shared Function Validate(productSKU As String, serialKey As String, rfc As String, series As String, folioFrom As Long, folioTo As Long) As Boolean
        Dim keyHex As String
        Dim licBin As String
        Dim comName As String
        Dim folioInfo As String
        Dim internalRFC As String

        internalRFC = StringHelper.RemoveSpaces(StringHelper.RemoveDashes(rfc))

        comName = String.Format("{0}|{1}", productSKU, Trim(internalRFC))
        ' Spaces are removed, so series "A" with folios 1 to 100 gives "A|1|100".
        folioInfo = String.Format("{0}|{1}|{2}", series, folioFrom, folioTo).Replace(" ", String.Empty)
        licBin = StringHelper.Base32Dec(StringHelper.RemoveDashes(serialKey))
        keyHex = StringHelper.BinStrToHexStr(licBin)
        Return KeyHelper.ValidateKeyCode(keyHex, comName, folioInfo)
    End Function
End Class
