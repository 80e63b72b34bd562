Imports System.Collections.Concurrent
Imports System.IO
Imports System.Reflection
Imports System.Threading

''' <summary>
''' Runs each test on one UI thread, as the program runs, with fresh data and task folders, and
''' answers the program's dialogs and message boxes the way a user would.
''' </summary>
Friend Module Ui

    Private ReadOnly Work As New BlockingCollection(Of Action)
    Private ReadOnly UiThread As Thread = StartUiThread()

    Private Function StartUiThread() As Thread
        Environment.SetEnvironmentVariable("MONO_REGISTRY_PATH", Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "registry"))
        Dim t As New Thread(Sub()
                                For Each body In Work.GetConsumingEnumerable()
                                    body()
                                Next
                            End Sub)
        t.SetApartmentState(ApartmentState.STA)
        t.IsBackground = True
        t.Start()
        Return t
    End Function

    ''' <summary>The main window, the program's default instance.</summary>
    Public ReadOnly Property Main As FrmIntrusionIdentikit
        Get
            Return CPR.My.MyProject.Forms.FrmIntrusionIdentikit
        End Get
    End Property

    ''' <summary>What Load does once the licence check has passed, which no key passes here.</summary>
    Sub LoadBehindLicence()
        Dim engine = Main.mySnapshotComobj
        FrmIntrusionIdentikit.ObjPath = Main.CStringToVBString(engine.GetModulePath("CSComObject.dll"))
        SetPrivate(Main, "CPRbin", FrmIntrusionIdentikit.ObjPath)
        SetPrivate(Main, "CPRpath", FrmIntrusionIdentikit.ObjPath.Substring(0, 3))
        SetPrivate(Main, "infoLOC", FrmIntrusionIdentikit.ObjPath & "CPR2010Info.xml")
        FrmIntrusionIdentikit.CurrentPath = Main.CStringToVBString(engine.GetDataFolder())
        FrmIntrusionIdentikit.RestorePath = Main.CStringToVBString(engine.GetRestoreFolder())
        If Not File.Exists(FrmIntrusionIdentikit.ObjPath & "CPR2010Info.xml") Then
            engine.SetInstallPath(1, FrmIntrusionIdentikit.CurrentPath)
            CallPrivate(Main, "CreateInstallerXml")
        End If
        Main.LastSelectedViewSnapshot = ""
        CallPrivate(Main, "ViewRegistry")
        ' Load then takes the first character of this registry value, which stubs/registry holds.
        Xunit.Assert.NotEmpty(CStr(CPR.My.MyProject.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\Microsoft\Internet Explorer", "Version", Nothing)))
    End Sub

    Public Function NewFolder() As String
        Return Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "cpr-tests", Guid.NewGuid().ToString("N"))).FullName
    End Function

    Sub Run(ByVal body As Action)
        Dim failure As Exception = Nothing
        Using done As New ManualResetEventSlim
            Work.Add(Sub()
                         Try
                             Environment.SetEnvironmentVariable("CPR_DATA", NewFolder())
                             Environment.SetEnvironmentVariable("CPR_TASKS", NewFolder())
                             body()
                         Catch ex As Exception
                             failure = ex
                         Finally
                             done.Set()
                         End Try
                     End Sub)
            done.Wait()
        End Using
        If failure IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(failure).Throw()
    End Sub

    ''' <summary>
    ''' Calls start and, while its dialogs are open, does each step on the newest visible form
    ''' once it is not the form of the step before. Returns whether every step ran.
    ''' </summary>
    Function Answer(ByVal start As Action, ByVal ParamArray steps As Action(Of Form)()) As Boolean
        Dim pending As New Queue(Of Action(Of Form))(steps)
        Dim last As Form = Nothing
        Dim waited As Integer = 0
        Using timer As New System.Windows.Forms.Timer With {.Interval = 50}
            AddHandler timer.Tick, Sub()
                                       Dim top = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(f) f.Visible)
                                       waited += 1
                                       If pending.Count > 0 AndAlso top IsNot Nothing AndAlso top IsNot last Then
                                           Dim nextStep = pending.Dequeue()
                                           last = top
                                           waited = 0
                                           top.BeginInvoke(Sub() nextStep(top))
                                       ElseIf waited > 200 AndAlso top IsNot Nothing Then
                                           top.Close()
                                       End If
                                   End Sub
            timer.Start()
            start()
        End Using
        Return pending.Count = 0
    End Function

    ''' <summary>The text of a message box.</summary>
    Function MessageOf(ByVal box As Form) As String
        Return CStr(box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box))
    End Function

    ''' <summary>Reads a message box into said, then answers it.</summary>
    Function Reply(ByVal said As List(Of String), ByVal answer As DialogResult) As Action(Of Form)
        Return Sub(box)
                   said.Add(MessageOf(box))
                   box.DialogResult = answer
               End Sub
    End Function

    Function Strings(ByVal name As String) As String
        Return New Resources.ResourceManager("CPR.LocalStrings", GetType(FrmIntrusionIdentikit).Assembly).GetString(name)
    End Function

    ''' <summary>Calls a private member of the program's object.</summary>
    Function CallPrivate(ByVal target As Object, ByVal name As String, ByVal ParamArray args As Object()) As Object
        Return target.GetType().GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, args)
    End Function

    Function PrivateField(ByVal target As Object, ByVal name As String) As Object
        Return target.GetType().GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(target)
    End Function

    Sub SetPrivate(ByVal target As Object, ByVal name As String, ByVal value As Object)
        target.GetType().GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(target, value)
    End Sub

End Module
