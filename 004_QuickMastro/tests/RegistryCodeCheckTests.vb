' Checks the registry validators behind the invoicing screens against known good and bad samples:
' fiscal code, VAT number and IBAN.
Imports AmountTools

' The registry checks the invoicing screens rest on (fiscal code, VAT number, IBAN).
Public Class RegistryCodeCheckTests

    <Fact>
    Public Sub FiscalCodeIsCheckedByItsControlLetterAndNumericCodesAsVatNumbers()
        ' A lowercase code passes, a wrong control letter or a 15-character code fails, and an
        ' 11-digit code is checked as a VAT number.
        Assert.Equal("", AppHelpers.CheckFiscalCode("rssmra85t10a562s"))
        Assert.NotEqual("", AppHelpers.CheckFiscalCode("RSSMRA85T10A562T"))
        Assert.NotEqual("", AppHelpers.CheckFiscalCode("RSSMRA85T10A562"))
        Assert.Equal("", AppHelpers.CheckFiscalCode("01234567897"))
        Assert.NotEqual("", AppHelpers.CheckFiscalCode("01234567890"))
    End Sub

    <Fact>
    Public Sub VatNumberTellsWrongLengthFromWrongCheckDigit()
        ' Result 0 means valid after trimming, with the country case-insensitive; 1 means wrong
        ' length, including empty; 2 means wrong check digit.
        Assert.Equal(0, AppHelpers.CheckVatNumber(" 01234567897 ", "it"))
        Assert.Equal(1, AppHelpers.CheckVatNumber("0123456789", "IT"))
        Assert.Equal(2, AppHelpers.CheckVatNumber("01234567890", "IT"))
        Assert.Equal(1, AppHelpers.CheckVatNumber("", "DE"))
    End Sub

    <Fact>
    Public Sub IbanIsCheckedByItsMod97Digits()
        ' Spaces are ignored, and changing only the last digit breaks the mod 97 check.
        Assert.True(Data.BatchRunner.fNOCheckCodeIban("IT60 X054 2811 1010 0000 0123 456", False))
        Assert.False(Data.BatchRunner.fNOCheckCodeIban("IT60X0542811101000000123457", False))
    End Sub
End Class
