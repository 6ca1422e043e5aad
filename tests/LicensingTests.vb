' Jobs 8 and 9: the licence object that CreateLicense builds, and the resolver that serves the
' licensing assembly from the embedded resource.
Imports FolderExport
Imports FolderExport.FolderExport
Imports LogicNP.CryptoLicensing
Imports Xunit

Public Class LicensingTests

    <Fact>
    Public Sub CreateLicense_ReadsTheLicenceFileBesideTheAssemblyOrTheRegistryAndRefuses()
        ' The licence file is looked for next to the FolderExport assembly; CodeBase is a URI, so
        ' LocalPath gives the real directory.
        Dim licenseFile As String = IO.Path.Combine(IO.Path.GetDirectoryName(New Uri(GetType(ObjectSerializer).Assembly.CodeBase).LocalPath), "activity.license")
        ' With no file, CreateLicense takes the registry route and leaves FileStoragePath unset.
        IO.File.Delete(licenseFile)
        Dim fromRegistry As CryptoLicense = LicenseModule.CreateLicense()
        Assert.Null(fromRegistry.FileStoragePath)

        IO.File.WriteAllText(licenseFile, "some code")
        Try
            Dim fromFile As CryptoLicense = LicenseModule.CreateLicense()
            ' With the file present, FileStoragePath names a file holding the same text, yet
            ' StorageMode is ToRegistry; Load still refuses, so Status is never Valid.
            Assert.Equal(IO.File.ReadAllText(licenseFile), IO.File.ReadAllText(fromFile.FileStoragePath))
            Assert.Equal(LicenseStorageMode.ToRegistry, fromFile.StorageMode)
            Assert.NotEqual(LicenseStatus.Valid, fromFile.Status)
        Finally
            IO.File.Delete(licenseFile)
        End Try
        Assert.NotEqual(LicenseStatus.Valid, LicenseModule.CreateLicense().Status)
    End Sub

    <Fact>
    Public Sub AssemblyResolve_ServesTheLicensingAssemblyFromTheEmbeddedResourceOnly()
        ' A display name that carries a version still resolves by its simple name, while any other
        ' name yields Nothing, which leaves the runtime to keep searching.
        Dim served As Reflection.Assembly = FolderExportActivity.CurrentDomain_AssemblyResolve(Nothing, New ResolveEventArgs("LogicNP.CryptoLicensing, Version=1.0.0.0"))
        Assert.Equal("LogicNP.CryptoLicensing", served.GetName().Name)
        Assert.NotNull(served.GetType("LogicNP.CryptoLicensing.CryptoLicense"))
        Assert.Null(FolderExportActivity.CurrentDomain_AssemblyResolve(Nothing, New ResolveEventArgs("Other.Library")))
    End Sub

End Class
