Imports System.IO
Imports Xunit

Public Class LicenceTests

    <Fact>
    Public Sub StartUpCheckRefusesTheStoredAndTheEvaluationKey()
        Ui.Run(Sub()
                   ' The test uses the validator the main window holds, so the LicenseModule flags
                   ' it sets are the ones the window reads.
                   Dim license = CType(Ui.PrivateField(Ui.Main, "license"), QLM.LicenseValidator)
                   Dim needsActivation As Boolean
                   Dim returnMsg As String = String.Empty
                   ' With no stored key, the startup check validates an empty key. GetStatus
                   ' reports EKeyInvalid alone, so only QKeyInvalid ends up True.
                   Assert.False(license.ValidateLicenseAtStartup(String.Empty, needsActivation, returnMsg))
                   Assert.True(LicenseModule.QKeyInvalid)
                   Assert.False(LicenseModule.QKeyExpired Or LicenseModule.QKeyEval)
                   returnMsg = String.Empty
                   ' The evaluation key from LicenseModule is refused the same way. returnMsg was
                   ' cleared just before, so a non-empty value proves the validator filled it
                   ' again.
                   Assert.False(license.ValidateLicense(LicenseModule.QevalKey, String.Empty, String.Empty, needsActivation, returnMsg))
                   Assert.NotEmpty(returnMsg)
                   Assert.True(LicenseModule.QKeyInvalid)
                   ' This only checks that the resource string exists and isn't empty.
                   Assert.NotEmpty(Ui.Strings("QlmLicenseFrm.MSG_4"))
               End Sub)
    End Sub

    <Fact>
    Public Sub LicenceFormRefusesATypedAndAnEmptyKeyAndStaysOpen()
        Ui.Run(Sub()
                   Dim said As New List(Of String)
                   ' Builds an answer that types a key and presses OK. The CType gives the lambda
                   ' the Action(Of Form) type that the other answers have.
                   Dim typeAndOk = Function(key As String) CType(Sub(f As Form)
                                                                      CType(f, QlmLicenseFrm).TxtLicenseKey.Text = key
                                                                      CType(f, QlmLicenseFrm).OK_Button.PerformClick()
                                                                  End Sub, Action(Of Form))
                   ' The answers run in order: typed key, its message box, empty key, its message
                   ' box, then Cancel. A refused OK leaves the form open, which is why the third
                   ' and fifth answers again get a QlmLicenseFrm.
                   Assert.True(Ui.Answer(Sub() Ui.Main.DisplayLicenseForm(),
                                         typeAndOk("ABCD-1234-EFGH"), Ui.Reply(said, DialogResult.OK),
                                         typeAndOk(""), Ui.Reply(said, DialogResult.OK),
                                         Sub(f) CType(f, QlmLicenseFrm).Cancel_Button.PerformClick()))
                   Assert.Equal(2, said.Count)
                   ' Each message is compared with a fresh QlmLicense's own answer rather than a
                   ' literal.
                   Assert.All(said, Sub(m) Assert.Equal((New QlmLicenseLib.QlmLicense).ValidateLicenseEx("", ""), m))
                   ' A refused key must set neither EvalKey nor PermKey.
                   Assert.False(Ui.Main.EvalKey Or Ui.Main.PermKey)
               End Sub)
    End Sub

    <Fact>
    Public Sub TrialFormShowsTheMessageAndTheAddressesOfTrialurlAndRecordsTheChoice()
        Ui.Run(Sub()
                   ' Load reads trialurl.txt from the startup folder. The file is deleted in
                   ' Finally so no other test sees it.
                   Dim urls As String = Path.Combine(Application.StartupPath, "trialurl.txt")
                   Dim license = Ui.PrivateField(Ui.Main, "license")
                   File.WriteAllLines(urls, {"product=http://shop.test/cpr", "purchase=http://shop.test/buy", "email=sales@shop.test"})
                   Try
                       ' Load reads trialurl.txt first; without a validator its licence check stops at once.
                       Ui.SetPrivate(Ui.Main, "license", Nothing)
                       ' Load is called by reflection rather than by showing the window. ThrowsAny
                       ' accepts whatever exception the missing validator causes.
                       Assert.ThrowsAny(Of Exception)(Sub() Ui.CallPrivate(Ui.Main, "FrmIntrusionIdentikit_Load", Ui.Main, EventArgs.Empty))
                   Finally
                       ' The validator is put back before the window is used again.
                       Ui.SetPrivate(Ui.Main, "license", license)
                       File.Delete(urls)
                   End Try
                   ' TrialForm_Load copies this text into LblMessage, so it must be set before the
                   ' form opens.
                   LicenseModule.trialFormMsg = "Your trial ends in 5 days."
                   Dim shown As String() = Nothing
                   Dim continueEnabled As New List(Of Boolean)
                   ' Each answer records the shown texts and whether Continue is enabled. It then
                   ' clicks the named button, searched for through the whole control tree.
                   Dim choose = Function(button As String) CType(Sub(f As Form)
                                                                      Dim trial = CType(f, TrialForm)
                                                                      shown = {trial.LblMessage.Text, trial.LnkProduct.Text, trial.LnkPurchase.Text, trial.LnkEmail.Text}
                                                                      continueEnabled.Add(trial.BtnContinue.Enabled)
                                                                      CType(trial.Controls.Find(button, True)(0), Button).PerformClick()
                                                                  End Sub, Action(Of Form))
                   Dim clicks As New List(Of Integer)
                   For Each button In {"BtnContinue", "BtnExit"}
                       Assert.True(Ui.Answer(Sub() Ui.CallPrivate(Ui.Main, "DisplayTrialForm"), choose(button)))
                       clicks.Add(LicenseModule.trialClick)
                   Next
                   ' With the flag set, Load disables Continue. The License button opens
                   ' QlmLicenseFrm, which Cancel answers, before TrialForm closes with trialClick
                   ' 2. The flag is cleared right after so later tests see an unexpired trial.
                   Ui.Main.tmpTrialExpiredFlag = True
                   Assert.True(Ui.Answer(Sub() Ui.CallPrivate(Ui.Main, "DisplayTrialForm"), choose("BtnLicense"),
                                         Sub(f) CType(f, QlmLicenseFrm).Cancel_Button.PerformClick()))
                   Ui.Main.tmpTrialExpiredFlag = False
                   clicks.Add(LicenseModule.trialClick)
                   ' shown holds only the last form's texts. Each link shows the text after the
                   ' name and '=' of its trialurl.txt line.
                   Assert.Equal({"Your trial ends in 5 days.", "http://shop.test/cpr", "http://shop.test/buy", "sales@shop.test"}, shown)
                   Assert.Equal({1, 3, 2}, clicks)
                   ' Continue is enabled in the Continue and Exit runs and disabled in the expired
                   ' run.
                   Assert.Equal({True, True, False}, continueEnabled)
               End Sub)
    End Sub

End Class
