' Stand-in for the licence library (LogicNP.CryptoLicensing), which can't be had here. It holds no
' signing or validation key, so it validates no licence code and generates none: it always refuses.
Namespace LogicNP.CryptoLicensing

    Public Enum LicenseStatus
        Valid = 0
        InValid = 1
    End Enum

    Public Class CryptoLicense
        Public Property LicenseCode As String = ""

        Public Sub New(ByVal licenseCode As String)
            Me.LicenseCode = licenseCode
        End Sub

        Public ReadOnly Property Status As LicenseStatus
            Get
                Return LicenseStatus.InValid
            End Get
        End Property
    End Class

    Public Class CryptoLicenseGenerator
        ''' <summary>Always refuses: there is no signing key here.</summary>
        Public Function Generate(ByVal profileName As String, ByVal userData As String) As String
            Return ""
        End Function
    End Class

End Namespace
