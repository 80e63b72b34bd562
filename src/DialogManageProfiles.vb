''' <summary>
''' Shows and edits the maximum snapshot count held by the shared snapshot object on
''' FrmIntrusionIdentikit. Load reads the "MaxShaphots" profile property into the text box. OK
''' checks the text, writes the value back, reads it again and closes with OK. Cancel closes without
''' writing anything.
''' </summary>
Public Class DialogManageProfiles

    ' Form-level variable to contain a reference to
    ' the application's ResourceManager object.
    Private LocalRM As New System.Resources.ResourceManager( _
        "CPR.LocalStrings", _
        GetType(DialogManageProfiles).Assembly)

    Private Sub DialogManageProfiles_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' This property key must match the one written in the OK handler, or the box and the
        ' stored value would refer to different properties.
        Me.TxtMngProMaxSnap.Text = FrmIntrusionIdentikit.mySnapshotComobj.GetProfileProperty("MaxShaphots").ToString()

    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Dim VarMaxSnapshots As Short
        ' Text that is not a number from 0 to 32767 is refused and the dialog stays open.
        If Not Short.TryParse(Me.TxtMngProMaxSnap.Text, VarMaxSnapshots) OrElse VarMaxSnapshots < 0 Then
            MsgBox(LocalRM.GetString("DialogManageProfiles.MSG_1"), MsgBoxStyle.OkOnly, LocalRM.GetString("Program_Title"))
            Exit Sub
        End If
        FrmIntrusionIdentikit.mySnapshotComobj.SetProfileProperty("MaxShaphots", VarMaxSnapshots)
        ' The value is read back after the write, so the box shows what the snapshot object holds
        ' rather than the text that was typed.
        Me.TxtMngProMaxSnap.Text = FrmIntrusionIdentikit.mySnapshotComobj.GetProfileProperty("MaxShaphots").ToString()

        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

End Class
