Imports Xunit

Public Class ScheduleTests

    ''' <summary>
    ''' Returns an answer that sets the picker to today at hour:minute and presses OK. Only the hour
    ''' and minute reach the task name and trigger.
    ''' </summary>
    Private Shared Function ScheduleAt(ByVal hour As Integer, ByVal minute As Integer) As Action(Of Form)
        Return Sub(f)
                   Dim dialog = CType(f, DialogSchedule)
                   dialog.DtpTime.Value = Date.Today.AddHours(hour).AddMinutes(minute)
                   dialog.OK_Button.PerformClick()
               End Sub
    End Function

    Private Shared Function TaskNames() As String()
        ' Lists every task file in the shared tasks folder. The names are sorted so the result
        ' doesn't depend on the order in which the files are read.
        Return (New TaskScheduler.Scheduler).Tasks.Cast(Of TaskScheduler.Task)().Select(Function(t) t.Name).OrderBy(Function(n) n).ToArray()
    End Function

    ''' <summary>
    ''' Saves tasks through the scheduler library directly, with no trigger, just as a task made
    ''' outside the dialog would be.
    ''' </summary>
    Private Shared Sub AddTasks(ByVal ParamArray names As String())
        For Each name In names
            Dim t = (New TaskScheduler.Scheduler).Tasks.NewTask(name)
            t.ApplicationName = "CPRScheduler.exe"
            t.Save()
        Next
    End Sub

    <Fact>
    Public Sub ScheduleAddsOneDailyTaskATimeAndRefusesATimeTaken()
        Ui.Run(Sub()
                   Ui.LoadBehindLicence()
                   Dim menu = Ui.Main.ToolStripMenuItemScheduleSnapshots
                   Dim said As New List(Of String)
                   ' The HH-mm format turns 8:30 into 'CPR Snapshot 08-30' and 21:05 into 'CPR
                   ' Snapshot 21-05'. The third request for 8:30 finds its name taken and gets the
                   ' MSG_1 box, and the dialog stays open until Cancel.
                   Assert.True(Ui.Answer(Sub() menu.PerformClick(), ScheduleAt(8, 30)))
                   Assert.True(Ui.Answer(Sub() menu.PerformClick(), ScheduleAt(21, 5)))
                   Assert.True(Ui.Answer(Sub() menu.PerformClick(), ScheduleAt(8, 30), Ui.Reply(said, DialogResult.OK),
                                         Sub(f) CType(f, DialogSchedule).Cancel_Button.PerformClick()))
                   ' Only two tasks exist, because the refused time added none.
                   Assert.Equal({"CPR Snapshot 08-30", "CPR Snapshot 21-05"}, TaskNames())
                   Assert.Equal({String.Format(Ui.Strings("DialogSchedule.MSG_1"), "CPR Snapshot 08-30")}, said)
                   Dim task = (New TaskScheduler.Scheduler).Tasks.Item("CPR Snapshot 21-05")
                   ' The saved task runs CPRScheduler.exe from ObjPath. Its single daily trigger
                   ' holds exactly 21 and 5.
                   Assert.Equal(FrmIntrusionIdentikit.ObjPath & "CPRScheduler.exe", task.ApplicationName)
                   Assert.Equal({21, 5}, {task.Triggers.Single().StartHour, task.Triggers.Single().StartMinute})
               End Sub)
    End Sub

    <Fact>
    Public Sub DeleteScheduleListsOnlyCprTasksAndDeletesThePickedOne()
        Ui.Run(Sub()
                   ' 'Backup cpr' doesn't begin with 'CPR Snapshot'. The dialog must leave it out
                   ' of the list, yet it stays among the task files.
                   AddTasks("CPR Snapshot 08-30", "CPR Snapshot 21-05", "Backup cpr")
                   Dim dialog As DialogDeleteSchedule = Nothing
                   Dim listedFirst As Object() = Nothing
                   Assert.True(Ui.Answer(Sub() Ui.Main.ToolStripMenuItemDeleteSnapshotSchedule.PerformClick(),
                                         Sub(f)
                                             dialog = CType(f, DialogDeleteSchedule)
                                             ' The items are copied before OK, since the picked
                                             ' item is then expected to leave the list.
                                             listedFirst = dialog.LstTasks.Items.Cast(Of Object)().ToArray()
                                             dialog.LstTasks.SelectedItem = "CPR Snapshot 08-30"
                                             dialog.OK_Button.PerformClick()
                                         End Sub))
                   ' The names are sorted before comparing, because the listing follows the
                   ' folder's file order.
                   Assert.Equal({"CPR Snapshot 08-30", "CPR Snapshot 21-05"}, listedFirst.Cast(Of String)().OrderBy(Function(n) n))
                   Assert.Equal({"CPR Snapshot 21-05"}, dialog.LstTasks.Items.Cast(Of String)())
                   ' Only the picked task file is gone; the unlisted one is untouched.
                   Assert.Equal({"Backup cpr", "CPR Snapshot 21-05"}, TaskNames())
               End Sub)
    End Sub

    <Fact>
    Public Sub DeleteScheduleOfATaskRemovedSinceTheListLoadedSaysSo()
        Ui.Run(Sub()
                   AddTasks("CPR Snapshot 08-30")
                   Dim said As New List(Of String)
                   Assert.True(Ui.Answer(Sub() Ui.Main.ToolStripMenuItemDeleteSnapshotSchedule.PerformClick(),
                                         Sub(f)
                                             Dim dialog = CType(f, DialogDeleteSchedule)
                                             dialog.LstTasks.SelectedItem = "CPR Snapshot 08-30"
                                             ' The task is removed after it is selected, so OK
                                             ' meets a missing task. The next answer expects the
                                             ' MSG_1 box naming it.
                                             Call (New TaskScheduler.Scheduler).Tasks.Delete("CPR Snapshot 08-30")
                                             dialog.OK_Button.PerformClick()
                                         End Sub,
                                         Ui.Reply(said, DialogResult.OK)))
                   Assert.Equal({String.Format(Ui.Strings("DialogDeleteSchedule.MSG_1"), "CPR Snapshot 08-30")}, said)
               End Sub)
    End Sub

End Class
