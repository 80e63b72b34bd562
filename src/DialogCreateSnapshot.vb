''' <summary>
''' Asks for a snapshot name and creates the snapshot with the profile's default store location and
''' policy document.
''' </summary>
Public Class DialogCreateSnapshot

    Private LocalRM As System.Resources.ResourceManager

    'Round to ensure that whatever the Windows Arch, strings are displayed correctly
    Public Sub New()

        LocalRM = New System.Resources.ResourceManager("CPR.LocalStrings", GetType(DialogCreateSnapshot).Assembly)

        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().

    End Sub

    Private Sub DialogCreateSnapshot_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'Disable OK button until the snapshot name is not empty
        OK_Button.Enabled = False
        'Clears snapshot name
        TxtSnapshotName.Text = ""
        ' Focuses the name box so the user can type straight away.
        TxtSnapshotName.Select()

    End Sub

    Private Sub TxtSnapshotName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtSnapshotName.TextChanged

        'Enable OK button when the snapshot name is not empty
        If TxtSnapshotName.Text <> "" Then
            ' OK is never disabled again, so clearing the box leaves it enabled; the click handler
            ' checks again for an empty name.
            OK_Button.Enabled = True
        End If
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click

        'Defines variables related to snapshot creation
        Dim varDefStoreLocation As String
        Dim varDefPlicyDoc As String
        Dim varDefcolMarkedFiles As Short

        'Get values for snapshots settings (Default snapshot location and default policy file)
        varDefStoreLocation = FrmIntrusionIdentikit.mySnapshotComobj.GetProfileProperty("DefStoreLocation")
        varDefPlicyDoc = FrmIntrusionIdentikit.mySnapshotComobj.GetProfileProperty("DefPlicyDoc")

        'checkbox checked if the restore point must be stored
        varDefcolMarkedFiles = 0

        'If the snapshot name is empty MsgBox Message
        If TxtSnapshotName.Text = "" Then
            MsgBox(LocalRM.GetString("DialogCreateSnapshot.MSG_1"), MsgBoxStyle.OkOnly, LocalRM.GetString("Program_Title"))
        ElseIf TxtSnapshotName.Text.Contains("<") Or TxtSnapshotName.Text.Contains(">") Or _
            TxtSnapshotName.Text.Contains("&") Or TxtSnapshotName.Text.Contains("""") Or _
            TxtSnapshotName.Text.Contains("'") Then
            ' Names containing < > & " or ' are refused, for example "Mon & Tue". The dialog stays
            ' open for correction, as it does for an empty name.
            MsgBox(LocalRM.GetString("DialogCreateSnapshot.MSG_2"), MsgBoxStyle.OkOnly, LocalRM.GetString("Program_Title"))
            Exit Sub
        Else
            ' Else create a snapshot in the report engine
            Me.Enabled = False
            ' The form is disabled during the call so the name and buttons cannot be used again
            ' until it returns, whether or not the call succeeds.
            Try
                FrmIntrusionIdentikit.mySnapshotComobj.CreateSnapshot(TxtSnapshotName.Text, varDefStoreLocation, varDefPlicyDoc, varDefcolMarkedFiles)
            Finally
                Me.Enabled = True
            End Try
            'Clear snapshot name in txtbox
            TxtSnapshotName.Text = ""
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        End If

    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

End Class
