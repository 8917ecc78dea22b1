''' <summary>
''' Tests Licensing's version helpers, which split a version string at its dots and read a missing
''' minor or revision part as 0, for example "3.12" gives revision 0. Tests its license-key check,
''' which matches the product name in any letter case and gives major version 1 only for "DEMO" or
''' the shown eight-digit key, with or without a suffix, and 0 otherwise. Also checks that a local
''' check without a dongle stays in demo with no licences.
''' </summary>
Public Class LicensingTests
    <Fact>
    Public Sub VersionPartsAreReadBetweenDots()
        Assert.Equal(3, Licensing.Licensing.GetMajorPartOfVersion("3.12.7"))
        Assert.Equal(12, Licensing.Licensing.GetMinorPartOfVersion("3.12.7"))
        Assert.Equal(7, Licensing.Licensing.GetRevisionPartOfVersion("3.12.7"))
        Assert.Equal(0, Licensing.Licensing.GetMinorPartOfVersion("3"))
        Assert.Equal(0, Licensing.Licensing.GetRevisionPartOfVersion("3.12"))
    End Sub

    <Fact>
    Public Sub OnlyDemoAndVersionOneKeysAllowVersionOne()
        Assert.Equal(1, Licensing.Licensing.GetAllowedMajorVersionFromLicenseKey("ITS", "DEMO"))
        Assert.Equal(1, Licensing.Licensing.GetAllowedMajorVersionFromLicenseKey("its", "92641984XYZ"))
        Assert.Equal(0, Licensing.Licensing.GetAllowedMajorVersionFromLicenseKey("ITS", "12345678"))
        Assert.Equal(0, Licensing.Licensing.GetAllowedMajorVersionFromLicenseKey("Other", "92641984"))
    End Sub

    <Fact>
    Public Sub LocalLicenseStaysDemoWithoutDongle()
        Dim lic As New Licensing.Licensing
        lic.CheckLocalLicense("ITS", "1.0")
        Assert.True(lic.IsDemo)
        Assert.Equal("DEMO", lic.SerialNumber)
        Assert.Equal(0, lic.NumLicenses)
    End Sub
End Class
