' Stand-in for the licensing library QlmLicenseLib and its licence server, which can't be had
' here. It refuses every key, always: no key, date or setting makes it report a key valid.

<Flags()> _
Public Enum ELicenseStatus
    EKeyInvalid = 1
    EKeyDemo = 2
    EKeyExpired = 4
    EKeyNeedsActivation = 8
End Enum

Public Class QlmLicense

    ''' <summary>The keys stored on this computer: none is.</summary>
    Public Sub ReadKeys(ByRef activationKey As String, ByRef computerKey As String)
        activationKey = String.Empty
        computerKey = String.Empty
    End Sub

    ''' <summary>Validates a key and returns the server's message; the key is always refused.</summary>
    Public Function ValidateLicenseEx(ByVal licenseKey As String, ByVal computerID As String) As String
        Return "The license key is invalid."
    End Function

    Public Function GetStatus() As ELicenseStatus
        Return ELicenseStatus.EKeyInvalid
    End Function

End Class
