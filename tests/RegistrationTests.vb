Public Class RegistrationTests

    <Fact>
    Public Sub CreateHardwareIDMakesSixDigits()
        Dim Id As Integer = CInt(CreateHardwareID("Timer", "10"))
        Assert.InRange(Id, 100000, 999998)
    End Sub

    <Fact>
    Public Sub DecodeHardwareIDAddsUpToSixDigits()
        Assert.Equal("133570", DecodeHardwareID("144000", "12"))
    End Sub

    <Fact>
    Public Sub DecodeHardwareIDJoinsDecimalsAndSubtracts()
        Assert.Equal("796700", DecodeHardwareID("123457", "20"))
    End Sub

    ' Keys below have company "AB", product "CD", version "10", platform "W", and none carries a
    ' code that DecodeHardwareID can return, so none is accepted.
    <Theory>
    <InlineData("")>
    <InlineData("ABCD10W002XX0000000000000000")>
    <InlineData("XBCD10W002XX000000000000000")>
    <InlineData("ABXD10W002XX000000000000000")>
    <InlineData("ABCD11W002XX000000000000000")>
    <InlineData("ABCD10X002XX000000000000000")>
    <InlineData("ABCD10W002XX000000000000000")>
    <InlineData("ABCD10W00421000000000000000")>
    Public Sub ValidateLicenseKeyRefuses(ByVal Key As String)
        Assert.Equal("no", ValidateLicenseKey(Key, "CD", "AB", "10", "W", "123456"))
    End Sub

End Class
