''' <summary>
''' Takes a licence key and validates it. A refused key shows the validator's message and the form
''' stays; an accepted one sets the main form's EvalKey or PermKey.
''' </summary>
Public Class QlmLicenseFrm

    Private license As QLM.LicenseValidator
    Private LocalRM As System.Resources.ResourceManager

    Public Sub New(ByVal license As QLM.LicenseValidator)

        LocalRM = New System.Resources.ResourceManager("CPR.LocalStrings", GetType(QlmLicenseFrm).Assembly)
        Me.license = license

        ' This call is required by the designer.
        InitializeComponent()

    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Dim needsActivation As Boolean = False
        Dim returnMsg As String = String.Empty

        If license.ValidateLicense(TxtLicenseKey.Text, String.Empty, String.Empty, needsActivation, returnMsg) Then
            If LicenseModule.QKeyEval Then
                FrmIntrusionIdentikit.EvalKey = True
            Else
                FrmIntrusionIdentikit.PermKey = True
            End If
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        Else
            MsgBox(returnMsg, MsgBoxStyle.OkOnly, LocalRM.GetString("QlmLicenseFrm.MSG_1"))
        End If
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

End Class
