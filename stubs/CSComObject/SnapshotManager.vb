' Stand-in for the COM snapshot engine CSComObject.dll (CSCOMOBJECTLib), which needs COM and can't
' be had here. It keeps its profile, its snapshot list and the stored copies as plain files in the
' data folder, which the environment variable CPR_DATA names (by default a CPR folder in the
' user's local application data).
Imports System.IO

Public Interface Snapshot
End Interface

Public Interface ElementGroup
End Interface

Public Interface SnapshotManager
    Function FindProcess(ByVal name As String) As Boolean
    Function GetModulePath(ByVal moduleName As String) As String
    Function GetDataFolder() As String
    Function GetRestoreFolder() As String
    Sub SetInstallPath(ByVal kind As Integer, ByVal path As String)
    Function GetProfileProperty(ByVal name As String) As Object
    Sub SetProfileProperty(ByVal name As String, ByVal value As Object)
    Function GetSnapshotCount() As Integer
    Function GetSnapshotName(ByVal index As Integer) As String
    Function GetSnapshotProperty(ByVal name As String, ByVal propertyName As String) As String
    Sub CreateSnapshot(ByVal name As String, ByVal storeLocation As String, ByVal policyDoc As String, ByVal markedFiles As Short)
    Sub RestoreSnapshot(ByVal name As String)
    Sub DeleteSnapshot(ByVal name As String)
    Sub FileExecute(ByVal file As String)
End Interface

Public Class SnapshotManagerClass
    Implements SnapshotManager

    ' Entry 0 of the snapshot list: the system as it is now.
    Const LiveSystem As String = "Live system"

    Public Function FindProcess(ByVal name As String) As Boolean Implements SnapshotManager.FindProcess
        Return Process.GetProcessesByName(Path.GetFileNameWithoutExtension(name)).Length > 0
    End Function

    ''' <summary>The folder of the loaded module of that file name, ending in the separator.</summary>
    Public Function GetModulePath(ByVal moduleName As String) As String Implements SnapshotManager.GetModulePath
        For Each loaded In AppDomain.CurrentDomain.GetAssemblies()
            If Not loaded.IsDynamic AndAlso String.Equals(Path.GetFileName(loaded.Location), moduleName, StringComparison.OrdinalIgnoreCase) Then
                Return Path.GetDirectoryName(loaded.Location) & Path.DirectorySeparatorChar
            End If
        Next
        Return String.Empty
    End Function

    Public Function GetDataFolder() As String Implements SnapshotManager.GetDataFolder
        Dim folder As String = Environment.GetEnvironmentVariable("CPR_DATA")
        If String.IsNullOrEmpty(folder) Then
            folder = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "CPR")
        End If
        Return Directory.CreateDirectory(folder).FullName
    End Function

    Public Function GetRestoreFolder() As String Implements SnapshotManager.GetRestoreFolder
        Return Directory.CreateDirectory(Path.Combine(GetDataFolder(), "Restore")).FullName
    End Function

    Public Sub SetInstallPath(ByVal kind As Integer, ByVal path As String) Implements SnapshotManager.SetInstallPath
        SetProfileProperty("InstallPath" & kind, path)
    End Sub

    ''' <summary>
    ''' The profile, one Name=Value a line. On first use it gets the defaults: snapshots stored in
    ''' a Snapshots folder, and a policy document that lists the System folder of the data folder.
    ''' </summary>
    Private Function ReadProfile() As Dictionary(Of String, String)
        Dim data As String = GetDataFolder()
        Dim profile As New Dictionary(Of String, String)
        Dim profileFile As String = Path.Combine(data, "profile.txt")
        If Not File.Exists(profileFile) Then
            profile("DefStoreLocation") = Path.Combine(data, "Snapshots")
            profile("DefPlicyDoc") = Path.Combine(data, "policy.txt")
            profile("MaxShaphots") = "10"
            File.WriteAllText(profile("DefPlicyDoc"), Path.Combine(data, "System") & Environment.NewLine)
            WriteProfile(profile)
        End If
        For Each line In File.ReadAllLines(profileFile)
            profile(line.Substring(0, line.IndexOf("="c))) = line.Substring(line.IndexOf("="c) + 1)
        Next
        Return profile
    End Function

    Private Sub WriteProfile(ByVal profile As Dictionary(Of String, String))
        File.WriteAllLines(Path.Combine(GetDataFolder(), "profile.txt"), profile.Select(Function(p) p.Key & "=" & p.Value))
    End Sub

    Public Function GetProfileProperty(ByVal name As String) As Object Implements SnapshotManager.GetProfileProperty
        Return ReadProfile()(name)
    End Function

    Public Sub SetProfileProperty(ByVal name As String, ByVal value As Object) Implements SnapshotManager.SetProfileProperty
        Dim profile = ReadProfile()
        profile(name) = value.ToString()
        WriteProfile(profile)
        HoldToMaximum()
    End Sub

    ''' <summary>The stored snapshots, oldest first: name, creation time and stored copy.</summary>
    Private Function ReadSnapshots() As List(Of String())
        Dim index As String = Path.Combine(GetDataFolder(), "snapshots.txt")
        If Not File.Exists(index) Then Return New List(Of String())
        Return File.ReadAllLines(index).Select(Function(line) line.Split(ControlChars.Tab)).ToList()
    End Function

    Private Sub WriteSnapshots(ByVal snapshots As List(Of String()))
        File.WriteAllLines(Path.Combine(GetDataFolder(), "snapshots.txt"), snapshots.Select(Function(s) String.Join(ControlChars.Tab, s)))
    End Sub

    Private Function FindSnapshot(ByVal name As String) As String()
        Dim found = ReadSnapshots().Find(Function(s) s(0) = name)
        If found Is Nothing Then Throw New ArgumentException("No snapshot is named " & name)
        Return found
    End Function

    Public Function GetSnapshotCount() As Integer Implements SnapshotManager.GetSnapshotCount
        Return ReadSnapshots().Count + 1
    End Function

    Public Function GetSnapshotName(ByVal index As Integer) As String Implements SnapshotManager.GetSnapshotName
        If index = 0 Then Return LiveSystem
        Return ReadSnapshots()(index - 1)(0)
    End Function

    Public Function GetSnapshotProperty(ByVal name As String, ByVal propertyName As String) As String Implements SnapshotManager.GetSnapshotProperty
        If propertyName <> "CreationTime" Then Return String.Empty
        If name = LiveSystem Then Return "0"
        Return FindSnapshot(name)(1)
    End Function

    ''' <summary>
    ''' Copies each folder that the policy document lists into storeLocation\name\(its line
    ''' number), beside a list of the folders, and drops the oldest snapshots past MaxShaphots.
    ''' </summary>
    Public Sub CreateSnapshot(ByVal name As String, ByVal storeLocation As String, ByVal policyDoc As String, ByVal markedFiles As Short) Implements SnapshotManager.CreateSnapshot
        Dim snapshots = ReadSnapshots()
        Dim store As String = Path.Combine(storeLocation, name)
        Dim folders = File.ReadAllLines(policyDoc).Where(Function(line) line.Trim() <> "").ToArray()
        snapshots.RemoveAll(Function(s) s(0) = name)
        If Directory.Exists(store) Then Directory.Delete(store, True)
        Directory.CreateDirectory(store)
        File.WriteAllLines(Path.Combine(store, "folders.txt"), folders)
        For i = 0 To folders.Length - 1
            If Directory.Exists(folders(i)) Then FileIO.FileSystem.CopyDirectory(folders(i), Path.Combine(store, i.ToString()))
        Next
        snapshots.Add({name, DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss"), store})
        WriteSnapshots(snapshots)
        HoldToMaximum()
    End Sub

    Private Sub HoldToMaximum()
        Dim snapshots = ReadSnapshots()
        For Each oldest In snapshots.Take(snapshots.Count - CInt(GetProfileProperty("MaxShaphots")))
            DeleteSnapshot(oldest(0))
        Next
    End Sub

    ''' <summary>Puts each folder back as it was, so what was changed, added or deleted since goes.</summary>
    Public Sub RestoreSnapshot(ByVal name As String) Implements SnapshotManager.RestoreSnapshot
        Dim store As String = FindSnapshot(name)(2)
        Dim folders = File.ReadAllLines(Path.Combine(store, "folders.txt"))
        For i = 0 To folders.Length - 1
            If Directory.Exists(folders(i)) Then Directory.Delete(folders(i), True)
            If Directory.Exists(Path.Combine(store, i.ToString())) Then FileIO.FileSystem.CopyDirectory(Path.Combine(store, i.ToString()), folders(i))
        Next
    End Sub

    Public Sub DeleteSnapshot(ByVal name As String) Implements SnapshotManager.DeleteSnapshot
        Dim snapshots = ReadSnapshots()
        Dim store As String = FindSnapshot(name)(2)
        If Directory.Exists(store) Then Directory.Delete(store, True)
        snapshots.RemoveAll(Function(s) s(0) = name)
        WriteSnapshots(snapshots)
    End Sub

    ''' <summary>Opens the file with the desktop's default handler, xdg-open; where there is none, nothing opens.</summary>
    Public Sub FileExecute(ByVal file As String) Implements SnapshotManager.FileExecute
        Try
            Process.Start("xdg-open", """" & file & """")
        Catch ex As ComponentModel.Win32Exception
        End Try
    End Sub

End Class
