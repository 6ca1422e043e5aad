' Stand-in for the LogicNP.CryptoLicensing licence library, which cannot be had here. It can verify
' no licence code, so it always refuses: Load reads the stored code and returns False, and Status is
' never Valid. Save stores LicenseCode in a file or in the registry, as StorageMode says.
Imports Microsoft.Win32

Namespace LogicNP.CryptoLicensing

    Public Enum LicenseStorageMode
        ToFile
        ToRegistry
    End Enum

    Public Enum LicenseStatus
        Valid
        NotLoaded
        NoLicenseCode
        SignatureNotVerified
    End Enum

    Public Class CryptoLicense

        Private Const RegistryKeyPath As String = "Software\CryptoLicensing"

        Public Property ValidationKey As String
        Public Property StorageMode As LicenseStorageMode
        Public Property FileStoragePath As String
        Public Property LicenseCode As String
        Public Property LicenseServiceURL As String
        Public ReadOnly Property Status As LicenseStatus = LicenseStatus.NotLoaded
        Public ReadOnly Property IsEvaluationLicense As Boolean

        ''' <summary>Reads the stored code. No code can be verified here, so this always returns False.</summary>
        Public Function Load() As Boolean
            If StorageMode = LicenseStorageMode.ToFile Then
                LicenseCode = If(IO.File.Exists(FileStoragePath), IO.File.ReadAllText(FileStoragePath).Trim(), Nothing)
            Else
                Using key As RegistryKey = Registry.CurrentUser.OpenSubKey(RegistryKeyPath)
                    LicenseCode = If(key Is Nothing, Nothing, CStr(key.GetValue(ValidationKey)))
                End Using
            End If
            _Status = If(String.IsNullOrEmpty(LicenseCode), LicenseStatus.NoLicenseCode, LicenseStatus.SignatureNotVerified)
            Return False
        End Function

        Public Sub Save()
            If StorageMode = LicenseStorageMode.ToFile Then
                IO.File.WriteAllText(FileStoragePath, LicenseCode)
            Else
                Using key As RegistryKey = Registry.CurrentUser.CreateSubKey(RegistryKeyPath)
                    key.SetValue(ValidationKey, LicenseCode)
                End Using
            End If
        End Sub

    End Class

End Namespace
