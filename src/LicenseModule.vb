''' <summary>
''' The licence state that LicenseProcess, the validator, TrialForm and QlmLicenseFrm share.
''' </summary>
Module LicenseModule

    Public MainreturnMessage As String = String.Empty
    Public trialFormMsg As String = String.Empty

    Public QKeyEval As Boolean = False
    Public QKeyExpired As Boolean = False
    Public QKeyInvalid As Boolean = False
    Public QKeyPermanent As Boolean = False

    ''' <summary>The TrialForm button chosen: 1 continue the trial, 2 enter a key, 3 exit.</summary>
    Public trialClick As Integer = 0

    ''' <summary>The built-in evaluation key: this build carries none.</summary>
    Public QevalKey As String = String.Empty

End Module
