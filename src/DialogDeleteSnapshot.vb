'*********************************************************************
'*                                                                   *    
'* Description : Dialog for delete Snapshot form                     *
'*                                                                   *
'*********************************************************************
''' <summary>
''' Lets the user pick a stored snapshot other than the first and deletes it after a Yes/No
''' confirmation.
''' </summary>
Public Class DialogDeleteSnapshot
    Private LocalRM As System.Resources.ResourceManager

    Public Sub New()

        LocalRM = New System.Resources.ResourceManager("CPR.LocalStrings", GetType(DialogDeleteSnapshot).Assembly)

        InitializeComponent()

    End Sub

    Private Sub DialogDeleteSnapshot_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        OK_Button.Enabled = False
        'Load snapshot lists
        LoadSnapshotList()
        ' FindStringExact takes the item with the whole name, ignoring case, so "Snap" does not
        ' preselect "Snap2".
        If (FrmIntrusionIdentikit.LastSelectedViewSnapshot <> "") And (SnapshotList.FindStringExact(FrmIntrusionIdentikit.LastSelectedViewSnapshot) <> -1) Then
            SnapshotList.SelectedIndex = SnapshotList.FindStringExact(FrmIntrusionIdentikit.LastSelectedViewSnapshot)
        Else
            ' No item is selected here, so OK stays disabled until the user picks one.
            SnapshotList.Text = LocalRM.GetString("DialogDeleteSnapshot.SnapshotList_TEXT")
        End If
    End Sub

    ''' <summary>
    ''' Index 0 is left out of the list, so it cannot be deleted here. This needs at least one
    ''' stored snapshot, because with a count of 0 RemoveAt(0) throws. Example: a count of 3 lists
    ''' names 1 and 2.
    ''' </summary>
    Private Sub LoadSnapshotList()

        Dim VarSnapshotName As String
        Dim i As Integer

        'Clears all list box items
        SnapshotList.Items.Clear()

        'Get the number of snapshots in the base
        Dim lastSnapshot As Integer = FrmIntrusionIdentikit.mySnapshotComobj.GetSnapshotCount()

        'For each snapshot in the base get the name and fill This.SnapshotList
        For i = 0 To lastSnapshot - 1
            VarSnapshotName = FrmIntrusionIdentikit.mySnapshotComobj.GetSnapshotName(i)
            SnapshotList.Items.Insert(i, VarSnapshotName)
        Next

        'delete previous defined baseline from the list
        SnapshotList.Items.RemoveAt(0)

    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click

        'Ask the user if he really wants to delete the snapshot
        If MsgBox(String.Format(LocalRM.GetString("DialogDeleteSnapshot.MSG_1"), SnapshotList.Text), MsgBoxStyle.YesNo, LocalRM.GetString("Program_Title")) = MsgBoxResult.Yes Then
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            'Delete the snapshot in the report engine
            FrmIntrusionIdentikit.mySnapshotComobj.DeleteSnapshot(SnapshotList.Text)
            Me.Close()
        Else
            Exit Sub
        End If

    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub SnapshotList_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SnapshotList.SelectedIndexChanged

        If SnapshotList.SelectedItem <> "" Then
            OK_Button.Enabled = True
        End If
    End Sub

End Class
