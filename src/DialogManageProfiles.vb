Public Class DialogManageProfiles

    Private Sub DialogManageProfiles_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.TxtMngProMaxSnap.Text = FrmIntrusionIdentikit.mySnapshotComobj.GetProfileProperty("MaxShaphots").ToString()

    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Dim VarTmp As Integer
        ' Convert.ToInt16 throws on non-numeric text or values outside -32768 to 32767, so the
        ' dialog stays open.
        VarTmp = System.Convert.ToInt16(Me.TxtMngProMaxSnap.Text)
        FrmIntrusionIdentikit.mySnapshotComobj.SetProfileProperty("MaxShaphots", VarTmp)
        ' Reading the property back shows the value the COM object actually kept.
        Me.TxtMngProMaxSnap.Text = FrmIntrusionIdentikit.mySnapshotComobj.GetProfileProperty("MaxShaphots").ToString()

        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

End Class
