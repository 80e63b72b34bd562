Imports QlmLicenseLib

Namespace QLM

    ''' <summary>
    ''' Validates licence keys through the licensing library and records its answer in
    ''' LicenseModule.
    ''' </summary>
    Public Class LicenseValidator

        ''' <summary>
        ''' A single library instance serves both methods. ValidateLicense reads GetStatus right
        ''' after ValidateLicenseEx on this instance, so the status always belongs to the key just
        ''' validated.
        ''' </summary>
        Private license As New QlmLicense

        ''' <summary>Validates the key stored on this computer.</summary>
        Public Function ValidateLicenseAtStartup(ByVal computerID As String, ByRef needsActivation As Boolean, ByRef returnMsg As String) As Boolean
            Dim activationKey As String = String.Empty
            Dim computerKey As String = String.Empty
            ' ReadKeys fills both strings by reference. With QlmLicense as shown, both come back
            ' empty, so the startup check validates an empty key.
            license.ReadKeys(activationKey, computerKey)
            Return ValidateLicense(activationKey, computerKey, computerID, needsActivation, returnMsg)
        End Function

        ''' <summary>Validates the key given.</summary>
        Public Function ValidateLicense(ByVal licenseKey As String, ByVal computerKey As String, ByVal computerID As String, ByRef needsActivation As Boolean, ByRef returnMsg As String) As Boolean
            returnMsg = license.ValidateLicenseEx(licenseKey, computerID)
            Dim status As ELicenseStatus = license.GetStatus()
            ' ELicenseStatus is a flag set, so each flag is tested by masking. A status of
            ' EKeyDemo Or EKeyNeedsActivation (2 + 8 = 10) sets QKeyEval and needsActivation and
            ' leaves the other two False.
            LicenseModule.QKeyEval = (status And ELicenseStatus.EKeyDemo) <> 0
            LicenseModule.QKeyExpired = (status And ELicenseStatus.EKeyExpired) <> 0
            LicenseModule.QKeyInvalid = (status And ELicenseStatus.EKeyInvalid) <> 0
            needsActivation = (status And ELicenseStatus.EKeyNeedsActivation) <> 0
            ' An evaluation key, or one still needing activation, returns True; only an invalid or
            ' expired key returns False, for example a status of 1.
            Return Not (LicenseModule.QKeyInvalid Or LicenseModule.QKeyExpired)
        End Function

    End Class

End Namespace
