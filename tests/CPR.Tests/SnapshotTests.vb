Imports System.IO
Imports Xunit

Public Class SnapshotTests

    ''' <summary>
    ''' Takes a snapshot through the engine alone, with the profile's default store and policy
    ''' document. With the default policy, only the data folder's System folder is copied.
    ''' </summary>
    Private Shared Sub Take(ByVal name As String)
        Dim engine = Ui.Main.mySnapshotComobj
        engine.CreateSnapshot(name, engine.GetProfileProperty("DefStoreLocation"), engine.GetProfileProperty("DefPlicyDoc"), 0)
    End Sub

    Private Shared Function Listed() As String()
        ' The names exactly as the main window's list shows them.
        Return Ui.Main.LstSnapshotList.Items.Cast(Of String)().ToArray()
    End Function

    <Fact>
    Public Sub MainWindowListsStoredSnapshotsWithTheirTimesAndNotTheLiveSystem()
        Ui.Run(Sub()
                   ' Both snapshots exist before the window loads, so loading alone must list
                   ' them.
                   Take("Monday")
                   Take("Tuesday")
                   ' The info file beside the engine is removed first. Since getVerNum returns
                   ' Nothing for a missing file, reading 8.6.3 after loading shows that loading
                   ' wrote the file again.
                   File.Delete(Ui.Main.CStringToVBString(Ui.Main.mySnapshotComobj.GetModulePath("CSComObject.dll")) & "CPR2010Info.xml")
                   Ui.LoadBehindLicence()
                   Assert.Equal("8.6.3", Ui.CallPrivate(Ui.Main, "getVerNum"))
                   ' Substring(0, 3) keeps the first three characters of ObjPath, and CPR.bat is
                   ' expected there.
                   Assert.True(File.Exists(FrmIntrusionIdentikit.ObjPath.Substring(0, 3) & "CPR.bat"))
                   ' Engine entry 0, the live system, is left out; only the stored snapshots
                   ' appear, oldest first.
                   Assert.Equal({"Monday", "Tuesday"}, Listed())
                   ' Times are compared with the engine's CreationTime, because the snapshot takes
                   ' the clock's value when it is created.
                   Assert.Equal(Ui.Main.mySnapshotComobj.GetSnapshotProperty("Tuesday", "CreationTime"), Ui.Main.LstSnapshotTime.Items(1))
                   Assert.Equal(2, Ui.Main.LstSnapshotTime.Items.Count)
               End Sub)
    End Sub

    <Fact>
    Public Sub TakeSnapshotRefusesEmptyAndMarkupNamesThenTakesAGoodOne()
        Ui.Run(Sub()
                   Ui.LoadBehindLicence()
                   Dim said As New List(Of String)
                   Dim typeAndOk = Function(name As String) CType(Sub(f As Form)
                                                                       Dim dialog = CType(f, DialogCreateSnapshot)
                                                                       ' Text goes to 'x' first, so the box's content
                                                                       ' changes even when the name is empty.
                                                                       dialog.TxtSnapshotName.Text = "x"
                                                                       dialog.TxtSnapshotName.Text = name
                                                                       dialog.OK_Button.PerformClick()
                                                                   End Sub, Action(Of Form))
                   ' The empty name gives MSG_1 and 'Mon & Tue' gives MSG_2, each answered with OK
                   ' while the dialog stays open. Only 'Monday' is taken.
                   Assert.True(Ui.Answer(Sub() Ui.Main.ToolStripTakeSystemSnapshot.PerformClick(),
                                         typeAndOk(""), Ui.Reply(said, DialogResult.OK),
                                         typeAndOk("Mon & Tue"), Ui.Reply(said, DialogResult.OK),
                                         typeAndOk("Monday")))
                   Assert.Equal({Ui.Strings("DialogCreateSnapshot.MSG_1"), Ui.Strings("DialogCreateSnapshot.MSG_2")}, said)
                   Assert.Equal({"Monday"}, Listed())
                   ' The stored copy sits in DefStoreLocation under the snapshot's name, as
                   ' CreateSnapshot builds it.
                   Assert.True(Directory.Exists(Path.Combine(Ui.Main.mySnapshotComobj.GetProfileProperty("DefStoreLocation"), "Monday")))
               End Sub)
    End Sub

    <Fact>
    Public Sub RestorePutsTheSystemFoldersBackAsTheyWere()
        Ui.Run(Sub()
                   ' The default policy document lists this folder, so Take copies it into the
                   ' snapshot.
                   Dim system As String = Path.Combine(Ui.Main.mySnapshotComobj.GetDataFolder(), "System")
                   Directory.CreateDirectory(Path.Combine(system, "sub"))
                   File.WriteAllText(Path.Combine(system, "sub", "a.txt"), "one")
                   File.WriteAllText(Path.Combine(system, "gone.txt"), "kept")
                   Take("Before")
                   ' After the snapshot, one file is changed, one added and one deleted. Restore
                   ' must undo all three, because it deletes the folder before copying the stored
                   ' one back.
                   File.WriteAllText(Path.Combine(system, "sub", "a.txt"), "changed")
                   File.WriteAllText(Path.Combine(system, "added.txt"), "new")
                   File.Delete(Path.Combine(system, "gone.txt"))
                   Ui.LoadBehindLicence()
                   Assert.True(Ui.Answer(Sub() Ui.Main.ToolStripRestoreSystemSnapshot.PerformClick(),
                                         Sub(f)
                                             Dim dialog = CType(f, DialogRestoreSnapshot)
                                             ' The snapshot is picked by its exact text rather
                                             ' than an index.
                                             dialog.SnapshotList.SelectedIndex = dialog.SnapshotList.FindStringExact("Before")
                                             dialog.OK_Button.PerformClick()
                                         End Sub))
                   Assert.Equal("one", File.ReadAllText(Path.Combine(system, "sub", "a.txt")))
                   Assert.Equal("kept", File.ReadAllText(Path.Combine(system, "gone.txt")))
                   Assert.False(File.Exists(Path.Combine(system, "added.txt")))
               End Sub)
    End Sub

    <Fact>
    Public Sub DeleteAsksFirstAndOnlyYesDeletes()
        Ui.Run(Sub()
                   Take("Monday")
                   Take("Tuesday")
                   Ui.LoadBehindLicence()
                   Dim said As New List(Of String)
                   Dim listedAfterNo As String() = Nothing
                   ' Answering No leaves the dialog open. The next answer reads the engine's names
                   ' before pressing OK again, so nothing was deleted by No; Yes then deletes
                   ' Monday.
                   Assert.True(Ui.Answer(Sub() Ui.Main.ToolStripButton2.PerformClick(),
                                         Sub(f)
                                             Dim dialog = CType(f, DialogDeleteSnapshot)
                                             dialog.SnapshotList.SelectedIndex = dialog.SnapshotList.FindStringExact("Monday")
                                             dialog.OK_Button.PerformClick()
                                         End Sub,
                                         Ui.Reply(said, DialogResult.No),
                                         Sub(f)
                                             ' Index 0 is the live system, so the names start at
                                             ' 1, and the count minus one covers each stored
                                             ' snapshot.
                                             listedAfterNo = Enumerable.Range(1, Ui.Main.mySnapshotComobj.GetSnapshotCount() - 1).Select(Function(i) Ui.Main.mySnapshotComobj.GetSnapshotName(i)).ToArray()
                                             CType(f, DialogDeleteSnapshot).OK_Button.PerformClick()
                                         End Sub,
                                         Ui.Reply(said, DialogResult.Yes)))
                   Assert.Equal({"Monday", "Tuesday"}, listedAfterNo)
                   ' The first confirmation names the picked snapshot.
                   Assert.Equal(String.Format(Ui.Strings("DialogDeleteSnapshot.MSG_1"), "Monday"), said(0))
                   Assert.Equal({"Tuesday"}, Listed())
               End Sub)
    End Sub

    <Fact>
    Public Sub MaximumIsShownStoredAndHeldTo()
        Ui.Run(Sub()
                   Take("One")
                   Take("Two")
                   Take("Three")
                   Ui.LoadBehindLicence()
                   Dim shown As New List(Of String)
                   Dim said As New List(Of String)
                   Dim typeAndOk = Function(maximum As String) CType(Sub(f As Form)
                                                                          Dim dialog = CType(f, DialogManageProfiles)
                                                                          shown.Add(dialog.TxtMngProMaxSnap.Text)
                                                                          dialog.TxtMngProMaxSnap.Text = maximum
                                                                          dialog.OK_Button.PerformClick()
                                                                      End Sub, Action(Of Form))
                   ' 'abc' and '-1' are each refused with MSG_1 and the dialog stays open; '2' is
                   ' accepted and stored as the maximum.
                   Assert.True(Ui.Answer(Sub() Ui.Main.ManageMaximumToolStripMenuItem.PerformClick(),
                                         typeAndOk("abc"), Ui.Reply(said, DialogResult.OK),
                                         typeAndOk("-1"), Ui.Reply(said, DialogResult.OK),
                                         typeAndOk("2")))
                   ' The box first shows the profile default, 10, and then the refused text still
                   ' in it.
                   Assert.Equal({"10", "abc", "-1"}, shown)
                   Assert.Equal({Ui.Strings("DialogManageProfiles.MSG_1"), Ui.Strings("DialogManageProfiles.MSG_1")}, said)
                   ' Storing 2 makes SetProfileProperty call HoldToMaximum. With three stored
                   ' snapshots, 3 − 2 = 1 oldest one, One, is deleted.
                   Assert.Equal({"Two", "Three"}, Listed())
                   ' A fourth snapshot makes three stored, so HoldToMaximum deletes Two. Three and
                   ' Four remain, and the count of 3 includes the live entry at index 0.
                   Take("Four")
                   Assert.Equal(3, Ui.Main.mySnapshotComobj.GetSnapshotCount())
                   Assert.Equal("Three", Ui.Main.mySnapshotComobj.GetSnapshotName(1))
               End Sub)
    End Sub

    <Fact>
    Public Sub HelpOpensTheHelpFileBesideTheEngine()
        Ui.Run(Sub()
                   ' A folder holding an xdg-open script that writes its first argument to
                   ' opened.txt. Put first on PATH, it is started by FileExecute in place of the
                   ' desktop's handler.
                   Dim handler As String = Ui.NewFolder()
                   Dim opened As String = Path.Combine(handler, "opened.txt")
                   File.WriteAllText(Path.Combine(handler, "xdg-open"), "#!/bin/sh" & vbLf & "echo ""$1"" > """ & opened & """" & vbLf)
                   ' The script must be executable before Process.Start can run it.
                   Process.Start("chmod", "+x """ & Path.Combine(handler, "xdg-open") & """").WaitForExit()
                   Dim oldPath As String = Environment.GetEnvironmentVariable("PATH")
                   Environment.SetEnvironmentVariable("PATH", handler & ":" & oldPath)
                   Try
                       Ui.Main.CSHelp.PerformClick()
                       ' FileExecute doesn't wait for the process, so the test polls up to 50 ×
                       ' 100 ms = 5 s for the file.
                       For wait = 1 To 50
                           If File.Exists(opened) Then Exit For
                           Threading.Thread.Sleep(100)
                       Next
                   Finally
                       ' PATH is restored even if the click throws.
                       Environment.SetEnvironmentVariable("PATH", oldPath)
                   End Try
                   ' Help must open CPR.chm from the folder of the assembly holding
                   ' SnapshotManager. Trim drops the newline that echo adds.
                   Assert.Equal(Path.Combine(Path.GetDirectoryName(GetType(CSCOMOBJECTLib.SnapshotManager).Assembly.Location), "CPR.chm"), File.ReadAllText(opened).Trim())
               End Sub)
    End Sub

    <Fact>
    Public Sub EnginePathsEndAtTheFirstNulAndAMissingOrUnreadableInfoFileGivesNoVersion()
        Ui.Run(Sub()
                   ' The text is cut at the first Chr(0), and a string without one comes back
                   ' unchanged.
                   Assert.Equal("C:\App\", Ui.Main.CStringToVBString("C:\App\" & Chr(0) & "xx"))
                   Assert.Equal("C:\App\", Ui.Main.CStringToVBString("C:\App\"))
                   Ui.LoadBehindLicence()
                   ' Both an unparsable info file and a missing one make getVerNum return Nothing
                   ' rather than throw.
                   File.WriteAllText(FrmIntrusionIdentikit.ObjPath & "CPR2010Info.xml", "not xml")
                   Assert.Null(Ui.CallPrivate(Ui.Main, "getVerNum"))
                   File.Delete(FrmIntrusionIdentikit.ObjPath & "CPR2010Info.xml")
                   Assert.Null(Ui.CallPrivate(Ui.Main, "getVerNum"))
               End Sub)
    End Sub

End Class
