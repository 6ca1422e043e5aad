' Builds a CryptoLicensing license object. It uses file storage when an activity.license file sits
' in the folder of the executing assembly and registry storage otherwise, and if loading fails it
' saves a built-in license code to the registry before returning the object.
Imports LogicNP

Module LicenseModule

    Public Function CreateLicense() As CryptoLicensing.CryptoLicense

        Dim obj As CryptoLicensing.CryptoLicense = New CryptoLicensing.CryptoLicense()

        ' CodeBase is a file URI, so LocalPath is needed to get a plain path.
        Dim uriPathToExecutingAssembly As Uri = New Uri(System.Reflection.Assembly.GetExecutingAssembly().CodeBase)

        Dim assemblyFolderPath As String = System.IO.Path.GetDirectoryName(uriPathToExecutingAssembly.LocalPath)

        Dim licenseFilePath As String = assemblyFolderPath & "\activity.license"

        obj.ValidationKey = "<validation-key>"
        If System.IO.File.Exists(licenseFilePath) Then
            obj.StorageMode = CryptoLicensing.LicenseStorageMode.ToFile
            obj.FileStoragePath = licenseFilePath
        Else
            obj.StorageMode = CryptoLicensing.LicenseStorageMode.ToRegistry
        End If

        obj.Load()

        If Not obj.Load Then
            obj.StorageMode = CryptoLicensing.LicenseStorageMode.ToRegistry
            obj.LicenseCode = "<license-code>"
            obj.Save()
        End If
        obj.LicenseServiceURL = ""

        Return obj

    End Function

End Module
