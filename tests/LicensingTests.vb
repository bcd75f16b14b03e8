''' <summary>
''' Checks that unissued keys fail validation and that the base32, hex and MD5 helpers decode and
''' encode as described.
''' </summary>
Public Class LicensingTests
    ' Keys that were never issued: one whose bytes are all 255, and an empty one.
    <Fact>
    Public Sub ValidateRefusesKeysNeverIssued()
        ' Every "7" decodes to 31, with all five bits set.
        Assert.False(LicenseValidator.Validate("SKU1", "77777-77777-77777-77777-777777", "ABC-010101-XY1", "A", 1, 100))
        Assert.False(LicenseValidator.Validate("SKU1", "", "ABC-010101-XY1", "A", 1, 100))
    End Sub

    <Fact>
    Public Sub Base32DecSkipsPaddingAndLeftoverBits()
        ' Ten data Chars give 50 bits, which make six bytes; the two leftover bits and the "="
        ' padding are dropped.
        Assert.Equal("foobar", StringHelper.Base32Dec("MZXW6YTBOI======"))
    End Sub

    <Fact>
    Public Sub HexStringsRoundTripUpperCase()
        Dim bin As String = StringHelper.HexStrToBinStr("0aff")
        Assert.Equal(ChrW(10) & ChrW(255), bin)
        Assert.Equal("0AFF", StringHelper.BinStrToHexStr(bin))
    End Sub

    <Fact>
    Public Sub DigestTakesEachCharAsOneByte()
        Assert.Equal("900150983CD24FB0D6963F7D28E17F72", MD5Helper.DigestStrToHexStr("abc"))
        ' Latin-1 turns ChrW(241) into the single byte 241, not two UTF-8 bytes.
        Assert.Equal("EDB907361219FB8D50279EABAB0B83B1", MD5Helper.DigestStrToHexStr(ChrW(241)))
    End Sub
End Class
