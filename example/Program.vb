' Usage: productSKU serialKey rfc series folioFrom folioTo; prints True or False.
Module Program
    Sub Main(args As String())
        Console.WriteLine(Dramerel.Security.Licensing.LicenseValidator.Validate(args(0), args(1), args(2), args(3), CLng(args(4)), CLng(args(5))))
    End Sub
End Module
