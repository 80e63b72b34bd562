''' <summary>
''' Schedules a daily snapshot: adds a scheduler task, named with "CPR" and the time picked, that
''' runs CPRScheduler.exe from the engine's module folder every day at that time.
''' </summary>
Public Class DialogSchedule
    'sched variable usage
    Dim sched As New TaskScheduler.Scheduler
    Private LocalRM As System.Resources.ResourceManager

    'Round to ensure that whatever the Windows Arch, strings are displayed correctly
    Public Sub New()

        LocalRM = New System.Resources.ResourceManager("CPR.LocalStrings", GetType(DialogSchedule).Assembly)

        ' This call is required by the designer.
        InitializeComponent()

    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click

        Dim TaskName As String = "CPR Snapshot " & DtpTime.Value.ToString("HH-mm")
        Dim t As TaskScheduler.Task

        ' One task a time of day: a time that is already scheduled is refused and the dialog stays.
        If Not sched.Tasks.Item(TaskName) Is Nothing Then
            MsgBox(String.Format(LocalRM.GetString("DialogSchedule.MSG_1"), TaskName), MsgBoxStyle.OkOnly, LocalRM.GetString("Program_Title"))
            Exit Sub
        End If

        t = sched.Tasks.NewTask(TaskName)
        t.ApplicationName = FrmIntrusionIdentikit.ObjPath & "CPRScheduler.exe"
        t.Triggers.Add(New TaskScheduler.DailyTrigger(DtpTime.Value.Hour, DtpTime.Value.Minute))
        t.Save()

        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

End Class
