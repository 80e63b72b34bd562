''' <summary>
''' Lists the scheduler tasks whose names contain "CPR" and deletes the one picked.
''' </summary>
Public Class DialogDeleteSchedule
    'sched variable usage
    Dim sched As New TaskScheduler.Scheduler
    Private LocalRM As System.Resources.ResourceManager

    'Round to ensure that whatever the Windows Arch, strings are displayed correctly
    Public Sub New()

        LocalRM = New System.Resources.ResourceManager("CPR.LocalStrings", GetType(DialogDeleteSchedule).Assembly)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub DialogDeleteSchedule_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' OK stays disabled until an entry with text is selected; nothing here disables it again.
        OK_Button.Enabled = False
        LoadCmbTasks()
    End Sub

    Private Sub LoadCmbTasks()

        'Load list with the Tasks list on the computer
        LstTasks.Items.Clear()
        LstTasks.Text = ""
        Dim task As TaskScheduler.Task
        For Each task In sched.Tasks
            ' Case-sensitive substring test, so "MyCPRJob" is listed but "cpr-job" is not.
            If task.Name.Contains("CPR") Then
                LstTasks.Items.Add(task.Name)
            End If
        Next

    End Sub

    'Delete a tasks in Windows 7 Scheduler
    Private Sub DeleteTask(ByVal TaskName As String)

        'create Task variable
        Dim t As TaskScheduler.Task

        ' The name may no longer exist if the task was removed after the list loaded.
        t = sched.Tasks.Item(TaskName)
        If Not t Is Nothing Then
            sched.Tasks.Delete(TaskName)
            'reload list
            LstTasks.Items.Clear()
            LoadCmbTasks()
        Else
            MsgBox(String.Format(LocalRM.GetString("DialogDeleteSchedule.MSG_1"), TaskName), MsgBoxStyle.OkOnly, LocalRM.GetString("Program_Title"))
            Exit Sub
        End If
    End Sub

    Private Sub LstTasks_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LstTasks.SelectedIndexChanged
        If LstTasks.Text <> "" Then
            OK_Button.Enabled = True
        End If
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click

        ' The dialog closes with OK even when the task was missing and only the message was shown.
        DeleteTask(LstTasks.Text)
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

End Class
