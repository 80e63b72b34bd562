Public Class DialogRestoreSnapshot

    ' Form-level variable to contain a reference to
    ' the application's ResourceManager object.
    Private LocalRM As New System.Resources.ResourceManager( _
        "CPR.LocalStrings", _
        GetType(DialogRestoreSnapshot).Assembly)

    Private Sub DialogRestoreSnapshot_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        OK_Button.Enabled = False
        LoadSnapshotList()

        ' FindStringExact matches the whole name and ignores case, so the item with the stored
        ' name is selected.
        If (CPR.FrmIntrusionIdentikit.LastSelectedViewSnapshot <> "") And (Me.SnapshotList.FindStringExact(CPR.FrmIntrusionIdentikit.LastSelectedViewSnapshot) <> -1) Then
            Me.SnapshotList.SelectedIndex = Me.SnapshotList.FindStringExact(CPR.FrmIntrusionIdentikit.LastSelectedViewSnapshot)
        Else
            ' Without a match, OK stays disabled until the user selects an item.
            Me.SnapshotList.Text = LocalRM.GetString("DialogRestoreSnapshot.SnapshotList_TEXT")
        End If

        Me.SnapshotList.Select()


    End Sub

    Private Sub SnapshotList_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SnapshotList.SelectedIndexChanged
        ' OK is enabled here once and never disabled again.
        If Me.SnapshotList.Text <> "" Then
            OK_Button.Enabled = True
        End If
    End Sub

    Private Sub LoadSnapshotList()
        Dim SnapCount As Integer
        Dim SnapName As String
        Dim I As Integer

        'Clear the ComboBox to avoid duplicate Items after deletion of one or more Snapshots
        Me.SnapshotList.Items.Clear()

        SnapCount = FrmIntrusionIdentikit.mySnapshotComobj.GetSnapshotCount

        For I = 0 To SnapCount - 1
            SnapName = FrmIntrusionIdentikit.mySnapshotComobj.GetSnapshotName(I)
            SnapshotList.Items.Insert(I, SnapName)
        Next I

        ' The first name from the COM list is never shown: with a count of 3, only names 1 and 2
        ' appear.
        SnapshotList.Items.RemoveAt(0)

    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK

        'Disabled form for not select another snapshot during the restore process
        Me.Enabled = False
        ' The restore uses the combo box text, which may have been typed rather than picked.
        Try
            FrmIntrusionIdentikit.mySnapshotComobj.RestoreSnapshot(SnapshotList.Text)
        Finally
            'Enabled form after restore process
            Me.Enabled = True
        End Try

        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
