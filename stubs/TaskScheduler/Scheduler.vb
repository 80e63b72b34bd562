' Stand-in for the TaskScheduler library and the system's scheduler service, which this machine
' doesn't have. Each task is a file in the tasks folder that the environment variable CPR_TASKS
' names (by default a CPR Tasks folder in the user's local application data), so every Scheduler
' sees the same tasks. It runs nothing.
Imports System.IO

Public Class Scheduler
    Public ReadOnly Property Tasks As New Tasks
End Class

Public Class Tasks
    Implements IEnumerable

    Private Shared Function Folder() As String
        Dim tasksFolder As String = Environment.GetEnvironmentVariable("CPR_TASKS")
        If String.IsNullOrEmpty(tasksFolder) Then
            tasksFolder = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "CPR Tasks")
        End If
        Return Directory.CreateDirectory(tasksFolder).FullName
    End Function

    Friend Shared Function TaskFile(ByVal name As String) As String
        Return Path.Combine(Folder(), name & ".job")
    End Function

    ''' <summary>The saved task of that name, or Nothing.</summary>
    Public Function Item(ByVal name As String) As Task
        If Not File.Exists(TaskFile(name)) Then Return Nothing
        Dim lines = File.ReadAllLines(TaskFile(name))
        Dim saved As New Task(name) With {.ApplicationName = lines(0)}
        For Each time In lines.Skip(1)
            saved.Triggers.Add(New DailyTrigger(CShort(time.Substring(0, 2)), CShort(time.Substring(3, 2))))
        Next
        Return saved
    End Function

    Public Function NewTask(ByVal name As String) As Task
        Return New Task(name)
    End Function

    Public Sub Delete(ByVal name As String)
        File.Delete(TaskFile(name))
    End Sub

    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        Return Directory.GetFiles(Folder(), "*.job").Select(Function(f) Item(Path.GetFileNameWithoutExtension(f))).GetEnumerator()
    End Function
End Class

Public Class Task
    Public ReadOnly Property Name As String
    Public Property ApplicationName As String
    Public ReadOnly Property Triggers As New List(Of DailyTrigger)

    Public Sub New(ByVal name As String)
        Me.Name = name
    End Sub

    ''' <summary>Writes the program, then each daily start time as HH:mm, one a line.</summary>
    Public Sub Save()
        File.WriteAllLines(Tasks.TaskFile(Name), {ApplicationName}.Concat(Triggers.Select(Function(t) String.Format("{0:00}:{1:00}", t.StartHour, t.StartMinute))))
    End Sub
End Class

Public Class DailyTrigger
    Public ReadOnly Property StartHour As Short
    Public ReadOnly Property StartMinute As Short

    Public Sub New(ByVal hour As Short, ByVal minute As Short)
        StartHour = hour
        StartMinute = minute
    End Sub
End Class
