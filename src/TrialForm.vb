''' <summary>
''' Shown for a time-based licence: the licence message, the product and purchase pages and the
''' e-mail address, and a choice between the trial, a licence key and exit (LicenseModule.trialClick).
''' </summary>
Public Class TrialForm

    Private Sub TrialForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LblMessage.Text = LicenseModule.trialFormMsg
        LnkProduct.Text = FrmIntrusionIdentikit.trialproduct
        LnkPurchase.Text = FrmIntrusionIdentikit.trialpurchase
        LnkEmail.Text = FrmIntrusionIdentikit.trialEmail
        ' An expired trial can't be continued.
        BtnContinue.Enabled = Not FrmIntrusionIdentikit.tmpTrialExpiredFlag
    End Sub

    Private Sub Link_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LnkProduct.LinkClicked, LnkPurchase.LinkClicked, LnkEmail.LinkClicked
        ' The e-mail address opens as a mailto: link.
        FrmIntrusionIdentikit.mySnapshotComobj.FileExecute(If(sender Is LnkEmail, "mailto:", "") & CType(sender, LinkLabel).Text)
    End Sub

    Private Sub BtnContinue_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnContinue.Click
        LicenseModule.trialClick = 1
        Me.Close()
    End Sub

    Private Sub BtnLicense_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnLicense.Click
        LicenseModule.trialClick = 2
        FrmIntrusionIdentikit.DisplayLicenseForm()
        Me.Close()
    End Sub

    Private Sub BtnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnExit.Click
        LicenseModule.trialClick = 3
        Me.Close()
    End Sub

End Class
