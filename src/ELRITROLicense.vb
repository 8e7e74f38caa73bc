Imports LogicNP.CryptoLicensing

''' <summary>
''' The licence: the code saved in the registry is checked by the licence library, and GoodLicense
''' is set from that check alone.
''' </summary>
Public Class ELRITROLicense

    ''' <summary>Checks the saved licence code and sets GoodLicense from it.</summary>
    Public Shared Sub ValidateLicense()
        Dim sCode As String = GetSetting("ELRITRO+", "Registration", "LicenseCode", "")
        GoodLicense = IsGoodELRITROLicense(sCode)
    End Sub

    ''' <summary>Asks the licence library for a new code of that type; a code it gives is saved.</summary>
    Public Shared Function GenerateNewLicense(ByVal sLicenseType As String, ByVal sUserID As String) As String
        Try
            Dim sCode As String = New CryptoLicenseGenerator().Generate(sLicenseType, sUserID)
            If sCode <> "" Then SaveSetting("ELRITRO+", "Registration", "LicenseCode", sCode)
            Return sCode
        Catch ex As Exception
            Return ""
        End Try
    End Function

    Public Shared Function IsGoodELRITROLicense(ByVal sLicenseCode As String) As Boolean
        If sLicenseCode Is Nothing OrElse sLicenseCode.Trim = "" Then Return False
        Return New CryptoLicense(sLicenseCode).Status = LicenseStatus.Valid
    End Function

End Class
