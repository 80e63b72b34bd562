' Main window of a snapshot manager. On load it reads optional trial contact strings from a text
' file next to the executable and runs license validation. It then asks the COM SnapshotManager
' for the module, data and restore folders, and fills two parallel list boxes with snapshot names
' and creation times. On first run, shown by a missing info XML file, it also writes that XML and
' a batch launcher. Each toolbar or menu handler hides the lists, shows a modal dialog and reloads
' the lists through ViewRegistry, usually only when the dialog returns OK.
Imports System.IO
Imports System.Xml
Imports Microsoft.Win32
Imports TaskScheduler
Imports QlmLicenseLib

Public Class FrmIntrusionIdentikit

    ''' <summary>
    ''' Created together with the form. Every snapshot query, folder lookup, process check and file
    ''' launch in this form goes through this single instance.
    ''' </summary>
    Public mySnapshotComobj As CSCOMOBJECTLib.SnapshotManager = New CSCOMOBJECTLib.SnapshotManagerClass

    'Expose these properties to the main form.  These are set by the license form.
    Public LastSelectedViewSnapshot As String
    Public EvalKey As Boolean = False
    Public PermKey As Boolean = False

    ''' <summary>
    ''' These are defaults for the trial form's links and contact. On load they are replaced by the
    ''' three lines of the trial URL file when that file exists.
    ''' </summary>
    Public trialproduct As String = "http://www.vendor.example/"
    Public trialpurchase As String = "http://www.vendor.example/shop/"
    Public trialEmail As String = "info@vendor.example"
    Public tmpTrialExpiredFlag As Boolean = False
    ''' <summary>
    ''' Begins with a backslash because it is appended directly to Application.StartupPath, which
    ''' has no trailing separator.
    ''' </summary>
    Dim trialURL As String = "\trialurl.txt"

    'To handle various dialog actions
    Dim DlgDeleteSnapshot As New DialogDeleteSnapshot
    ''' <summary>
    ''' Each dialog is built once with the form and reused. A form shown with ShowDialog is not
    ''' disposed when closed, so whatever it holds carries over to the next opening.
    ''' </summary>
    Dim DlgCreateSnapshot As New DialogCreateSnapshot
    Dim DlgManageProfiles As New DialogManageProfiles
    Dim DlgSchedule As New DialogSchedule
    Dim DlgDeleteSchedule As New DialogDeleteSchedule
    Dim DlgRestoreSnapshot As New DialogRestoreSnapshot
    Dim DlgAbout As New About_CPR_V8

    'Version#
    Dim VersionNum As String = "8.6.3"

    Dim ElementStroeLocation As String
    Dim DifferenceStroeLocation As String

    'Using hidden filename as LId
    Dim LastSelectedCompareSnapshot As String

    Dim fnLists As New ArrayList

    ''' <summary>
    ''' Set to True in the constructor. The Load handler closes the form when it is False.
    ''' </summary>
    Dim Initialized As Boolean

    Dim IEversion7 As Boolean = False

    Protected license As QLM.LicenseValidator
    ''' <summary>
    ''' Lookups resolve through the current UI culture, which the constructor sets before any string
    ''' is read.
    ''' </summary>
    Dim LocalRM As New System.Resources.ResourceManager("CPR.localStrings", GetType(FrmIntrusionIdentikit).Assembly)
    Dim infoLOC As String
    Dim CPRpath As String
    Dim CPRbin As String

    ''' <summary>
    ''' Shared, so there is one value per process rather than per form instance. All three are
    ''' filled in the Load handler before CreateInstallerXml writes them.
    ''' </summary>
    Public Shared ObjPath As String
    Public Shared CurrentPath As String
    Public Shared RestorePath As String

    ' Profile Information
    Dim ActionItemNum As Int16
    ''' <summary>
    ''' These are codes for ActionItemNum. Only NumViewRegistry is ever assigned, by ViewRegistry,
    ''' and ToolStripButton2 reloads the lists only while that mode is set.
    ''' </summary>
    Dim NumDeleteSnapshot As Int16 = 1
    Dim NumRestoreSystemSnapshot As Int16 = 2
    Dim NumViewRegistry As Int16 = 3
    Dim NumCompareDifferences As Int16 = 4

    ''' <summary>
    ''' Values for the switch argument of LoadSnapshotList. LiveSystemOFF drops the first entry the
    ''' COM object reports; LiveSystemON keeps it.
    ''' </summary>
    Dim LiveSystemOFF As Int16 = 1
    Dim LiveSystemON As Int16 = 0

    Dim LstMySnapshot As CSCOMOBJECTLib.Snapshot
    Dim LstMyElementGroup As CSCOMOBJECTLib.ElementGroup


    Dim ElementGroupIndex As Int32
    Dim MyElementGroup As CSCOMOBJECTLib.ElementGroup


    'Turning the C-style string (null terminated) into a Visual Basic String
    Public Function CStringToVBString(ByVal psCString As String) As String
        ' InStr is 1-based. For "abc" & Chr(0) & "xyz" it returns 4, and Left(..., 3) gives "abc".
        ' Without a null character, InStr gives 0 and the string comes back unchanged.
        Dim lInstr As Integer
        lInstr = InStr(psCString, Chr(0))
        If lInstr > 0 Then
            CStringToVBString = Microsoft.VisualBasic.Left(psCString, lInstr - 1)
        Else
            CStringToVBString = psCString
        End If
    End Function

    ''' <summary>
    ''' There are three outcomes. A valid time-based license shows the trial form. An expired
    ''' evaluation key shows the trial form and ends the process unless a permanent key was entered.
    ''' A key marked invalid is validated again with the stored evaluation key, and if that also
    ''' fails an error is shown and the process ends. A valid license that is not time-based falls
    ''' through without any UI. The LicenseModule flags are read right after each validator call.
    ''' </summary>
    Private Sub LicenseProcess()

        Dim bValidCap As Boolean = False
        LicenseModule.MainreturnMessage = String.Empty
        Dim mycaps As String = String.Empty

        If license.ValidateLicenseAtStartup(String.Empty, bValidCap, mycaps) Then
            'Valid license found on system.  
            'Check to see if time-based.
            If LicenseModule.QKeyEval Then 'QKeyEval indicates that a time-based license is being utilized.
                LicenseModule.trialFormMsg = mycaps
                tmpTrialExpiredFlag = LicenseModule.QKeyExpired
                DisplayTrialForm()
                ' Here Close is called without End, so Load keeps running after LicenseProcess
                ' returns. The other refusing branches add End, which stops the process at once.
                If LicenseModule.trialClick = 3 Then
                    Me.Close()
                End If

                Exit Sub
            End If
        Else
            'License was invalid.
            If LicenseModule.QKeyExpired Then
                ' A time-based key has expired
                If LicenseModule.QKeyEval Then
                    LicenseModule.trialFormMsg = mycaps
                    tmpTrialExpiredFlag = LicenseModule.QKeyExpired
                    DisplayTrialForm()
                    If LicenseModule.trialClick = 3 Or LicenseModule.QKeyPermanent = False Then
                        Me.Close()
                        End
                    End If

                    Exit Sub

                End If

                Exit Sub
            End If
            ' Check if the Invalid license isn't due to a corrupted time based key
            If LicenseModule.QKeyInvalid Then
                ' The stored evaluation key is checked again, and any message is written into
                ' MainreturnMessage, which then becomes the trial form's text.
                If license.ValidateLicense(LicenseModule.QevalKey, _
                             String.Empty, String.Empty, bValidCap, _
                             LicenseModule.MainreturnMessage) Then
                    LicenseModule.trialFormMsg = LicenseModule.MainreturnMessage
                    If LicenseModule.QKeyEval Then
                        DisplayTrialForm()
                        If LicenseModule.trialClick = 3 Then
                            Me.Close()
                            End
                        End If

                        Exit Sub

                    End If

                    Exit Sub
                Else ' key is not valid do not start application after displaying the form below.
                    MessageBox.Show(LocalRM.GetString("QlmLicenseFrm.MSG_4"), LocalRM.GetString("QlmLicenseFrm.MSG_1"), MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Me.Close()
                    End
                End If
            End If
        End If
    End Sub


    Private Sub DisplayTrialForm()
        ' Shown modally. The caller reads the user's choice afterwards from
        ' LicenseModule.trialClick, where 3 leads to closing.
        Dim trialform As New TrialForm()
        trialform.ShowDialog()

    End Sub

    Public Sub DisplayLicenseForm()
        Dim licensefrm As New QlmLicenseFrm(license)

        licensefrm.ShowDialog()

    End Sub


    Public Sub New()

        ' The culture is set before InitializeComponent, so any culture-specific resources it
        ' loads, and every later LocalRM lookup, use Japanese.
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo("ja-JP")
        Initialized = True

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        SetTitleBar()
        ' The validator is created here, after the UI is built and before Load runs, because
        ' LicenseProcess needs it.
        license = New QLM.LicenseValidator
    End Sub
    Private Sub SetTitleBar()
        Dim vers As Version = New Version(Application.ProductVersion)
        Me.Text = String.Format("CPR V8  {0}.{1}.{2}", vers.Major, vers.Minor, vers.Build)
    End Sub

    Private Sub FrmIntrusionIdentikit_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim mystr0 As String = String.Empty
        Dim mystr7 As String = String.Empty

        mystr7 = Application.StartupPath
        mystr0 = mystr7 & trialURL

        ' Each of the three lines is read in order: product link, purchase link, email. Only the
        ' text after the first "=" is kept. For "x=abc", idx is 1 and Substring(2, 3) gives "abc".
        ' A line without "=" gives idx -1, so the whole line is used.
        If File.Exists(mystr0) Then
            Dim oFS As FileStream = File.OpenRead(mystr0)
            Dim idx As Integer
            Dim oSR As New StreamReader(oFS)
            Dim sInput As String = oSR.ReadLine
            idx = sInput.IndexOf("=")
            trialproduct = sInput.Substring(idx + 1, sInput.Length - idx - 1)
            sInput = oSR.ReadLine
            idx = sInput.IndexOf("=")
            trialpurchase = sInput.Substring(idx + 1, sInput.Length - idx - 1)
            sInput = oSR.ReadLine
            idx = sInput.IndexOf("=")
            trialEmail = sInput.Substring(idx + 1, sInput.Length - idx - 1)
        End If

        LicenseProcess()

        If Initialized = True Then

            ' Setup continues only while the scheduler process is not running. Otherwise the user
            ' sees a message and the form closes.
            If Not mySnapshotComobj.FindProcess("CPRScheduler.exe") Then
                ObjPath = CStringToVBString(mySnapshotComobj.GetModulePath("CSComObject.dll"))
                CPRbin = ObjPath
                ' Keeps the drive root. For "C:\Tools\CPR\Bin\" this gives "C:\", which is where
                ' CreatePlugin writes the batch file.
                CPRpath = ObjPath.Substring(0, 3)
                CurrentPath = CStringToVBString(mySnapshotComobj.GetDataFolder)
                RestorePath = CStringToVBString(mySnapshotComobj.GetRestoreFolder)
                'to check if its Bin or not
                Dim partEnumerator As System.Collections.IEnumerator
                Dim pathParts() As String

                Dim lastPart As String

                ' The last segment after splitting on backslashes is what gets tested. For
                ' "D:\Data\Bin" it is "Bin", and cutting four characters leaves "D:\Data". A path
                ' ending in "\" has an empty last segment and is left unchanged.
                pathParts = CurrentPath.Split("\")
                partEnumerator = pathParts.GetEnumerator
                lastPart = ""


                While partEnumerator.MoveNext
                    lastPart = partEnumerator.Current.ToString
                End While

                If lastPart = "Bin" Then
                    CurrentPath = CurrentPath.Substring(0, CurrentPath.Length - 4)
                End If

                'check if its Bin or not end

                infoLOC = ObjPath & "CPR2010Info.xml"
                ' A missing info file marks a first run: the install path is registered with the
                ' COM object, then the XML and the batch launcher are created. When the file
                ' exists, only its version is read.
                If Not File.Exists(infoLOC) Then

                    mySnapshotComobj.SetInstallPath(1, CurrentPath)
                    CreateInstallerXml()
                Else
                    If Not VersionNum = getVerNum() Then

                    End If
                End If

                'Initialize LastSelectedProfile String-Remember the last profile the selected
                LastSelectedViewSnapshot = ""
                Me.MaximizeBox = False

                ' Fills the lists with the first entry dropped and sets view mode, which
                ' ToolStripButton2 checks later.
                ViewRegistry()
                Dim ieversion As String = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\Microsoft\Internet Explorer", "Version", Nothing)
                ' Only the first character of the version value is checked. Any value starting
                ' with "7" sets the flag; an absent value leaves it unset.
                If ieversion <> "" AndAlso ieversion.Substring(0, 1) = "7" Then
                    IEversion7 = True
                End If

            Else
                MsgBox(LocalRM.GetString("FrmIntrusionIdentikit.MSG_1"), MsgBoxStyle.OkOnly, LocalRM.GetString("Program_Title"))
                Me.Close()
            End If

        Else

            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Returns the Ver attribute of the first ApplicationInfo child of InstallerData. It returns
    ''' Nothing when the file is absent or fails to load, when InstallerData has no children, or
    ''' when no such attribute exists.
    ''' </summary>
    Private Function getVerNum() As String

        Dim infoLoc As String
        Dim infoDoc As XmlDocument
        Dim infoDataNode As XmlNode

        infoLoc = ObjPath & "CPR2010Info.xml"
        ' Does the xml file exist?
        If My.Computer.FileSystem.FileExists(infoLoc) = False Then
            Return Nothing
        End If
        ' Load the xml file.
        Try
            infoDoc = New XmlDocument
            infoDoc.Load(infoLoc)
        Catch ex As Exception
            infoDoc = Nothing
            getVerNum = Nothing
            Exit Function
        End Try
        ' Retrieve the InstallerData section.
        infoDataNode = Nothing
        Dim cnt As Int16 = 0
        ' This first pass only counts child nodes, so an empty InstallerData element returns
        ' Nothing before the attribute search starts.
        For Each infoDataNode In infoDoc.Item("InstallerData")
            cnt = cnt + 1
        Next
        ' File exists, but it doesn't have any data.
        If cnt = 0 Then
            Return Nothing
        End If

        Try

            For Each infoDataNode In infoDoc.Item("InstallerData")

                If infoDataNode.Name = "ApplicationInfo" Then

                    ' Traverse attributes of current infoDataNode
                    If (infoDataNode.Attributes.Count > 0) Then

                        Dim x As XmlAttribute
                        For Each x In infoDataNode.Attributes

                            If x.Name = "Ver" Then
                                Return x.Value
                            End If
                        Next
                    End If

                End If
            Next

        Catch exInstallerDataNode As Exception
            getVerNum = Nothing
        End Try
        Return Nothing
    End Function
    Private Sub CreatePlugin()

        ' With CPRpath "C:\" this is "C:\CPR.bat". The file is written only when absent, so an
        ' existing launcher is kept even if CPRbin has changed.
        Dim filepath As String = CPRpath & "CPR.bat"

        If Not System.IO.File.Exists(filepath) Then
            Dim sw As StreamWriter = File.CreateText(filepath)

            sw.WriteLine("cd " & CPRbin.ToString)
            sw.WriteLine("CPRPlugin.exe")
            sw.Flush()
            sw.Close()
        End If

    End Sub
    ''' <summary>
    ''' Writes a declaration followed by an InstallerData root with four children. InstallPath,
    ''' ModulePath and RestorePath each carry a Path attribute; ApplicationInfo carries Name and
    ''' Ver, which getVerNum reads back. Save errors are swallowed, so without the file the next
    ''' launch runs first-run setup again. CreatePlugin runs either way.
    ''' </summary>
    Private Sub CreateInstallerXml()

        ' Xml document and elements
        Dim infoDoc As XmlDocument
        Dim infoDocDec As XmlDeclaration
        Dim infoDocElement As XmlElement
        Dim infoDataElement As XmlElement

        ' Create a new xml document.
        infoDoc = New XmlDocument
        ' Save xml signature
        infoDocDec = infoDoc.CreateXmlDeclaration("1.0", Nothing, String.Empty)
        ' There is no DocumentElement yet, so the reference node is Nothing and InsertBefore
        ' appends the declaration. The root element is then placed after it.
        infoDoc.InsertBefore(infoDocDec, infoDoc.DocumentElement)
        ' Installer data section.
        infoDataElement = infoDoc.CreateElement("InstallerData")
        infoDoc.InsertAfter(infoDataElement, infoDocDec)
        ' Installation path
        infoDocElement = infoDoc.CreateElement("InstallPath")
        infoDocElement.SetAttribute("Path", CurrentPath)
        infoDataElement.AppendChild(infoDocElement)
        ' Module path
        infoDocElement = infoDoc.CreateElement("ModulePath")
        infoDocElement.SetAttribute("Path", ObjPath)
        infoDataElement.AppendChild(infoDocElement)
        ' Restore path
        infoDocElement = infoDoc.CreateElement("RestorePath")
        infoDocElement.SetAttribute("Path", RestorePath)
        infoDataElement.AppendChild(infoDocElement)
        infoDocElement = infoDoc.CreateElement("ApplicationInfo")
        infoDocElement.SetAttribute("Name", "CPR V8")
        infoDocElement.SetAttribute("Ver", VersionNum)
        infoDataElement.AppendChild(infoDocElement)
        ' Save the xml document.
        Try
            infoDoc.Save(infoLOC)
        Catch ex As Exception
            ' Failed to save xml.
        End Try

        CreatePlugin()

    End Sub
    ''' <summary>
    ''' Entry i of the name list and entry i of the time list describe the same snapshot, so both
    ''' lists are cleared, filled and trimmed together. A CreationTime of "0" is shown blank. With
    ''' LiveSystemOFF the COM object must report at least one snapshot, because index 0 is removed
    ''' from both lists.
    ''' </summary>
    Private Sub LoadSnapshotList(ByVal switch As Int16)

        Dim i As Integer
        Dim snapshotName As String
        Dim creationTime As String
        LstSnapshotList.Items.Clear()
        LstSnapshotTime.Items.Clear()

        Dim mySnapshotCount As Integer = mySnapshotComobj.GetSnapshotCount()


        For i = 0 To mySnapshotCount - 1
            snapshotName = mySnapshotComobj.GetSnapshotName(i)
            LstSnapshotList.Items.Insert(i, snapshotName)
            creationTime = mySnapshotComobj.GetSnapshotProperty(snapshotName, "CreationTime")
            If creationTime = "0" Then
                creationTime = ""
            End If
            LstSnapshotTime.Items.Insert(i, creationTime)

        Next

        If switch = LiveSystemOFF Then
            LstSnapshotList.Items.RemoveAt(0)
            LstSnapshotTime.Items.RemoveAt(0)
        End If

    End Sub
    Private Sub ViewRegistry()
        ' Marks view mode, the only value ToolStripButton2 reloads on.
        ActionItemNum = NumViewRegistry

        LoadSnapshotList(LiveSystemOFF)
        LstSnapshotList.Enabled = True

        'Re select snapshot if snapshot was selected
        If LastSelectedViewSnapshot <> "" And LstSnapshotList.FindStringExact(LastSelectedViewSnapshot) <> -1 Then

            LstSnapshotList.SetSelected(LstSnapshotList.FindStringExact(LastSelectedViewSnapshot), True)
        End If


    End Sub
    Private Sub ToolStripTakeSystemSnapshot_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripTakeSystemSnapshot.Click
        'Hide the list controls under the dialog
        LstSnapshotList.Visible = False
        LstSnapshotTime.Visible = False
        TxtSnapshotName.Visible = False
        TxtSnapshotTime.Visible = False

        If DlgCreateSnapshot.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ViewRegistry()
        End If
        'Show the list controls again
        LstSnapshotList.Visible = True
        LstSnapshotTime.Visible = True
        TxtSnapshotName.Visible = True
        TxtSnapshotTime.Visible = True
    End Sub

    Private Sub ToolStripRestoreSystemSnapshot_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripRestoreSystemSnapshot.Click
        'Hide the list controls under the dialog
        LstSnapshotList.Visible = False
        LstSnapshotTime.Visible = False
        TxtSnapshotName.Visible = False
        TxtSnapshotTime.Visible = False

        If DlgRestoreSnapshot.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ViewRegistry()
        End If
        'Show the list controls again
        LstSnapshotList.Visible = True
        LstSnapshotTime.Visible = True
        TxtSnapshotName.Visible = True
        TxtSnapshotTime.Visible = True
    End Sub

    Private Sub ToolStripDeleteSystemSnapshot_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'Hide the list controls under the dialog
        LstSnapshotList.Visible = False
        LstSnapshotTime.Visible = False
        TxtSnapshotName.Visible = False
        TxtSnapshotTime.Visible = False

        ' Unlike the other dialog handlers, this one reloads the list whatever the dialog result
        ' was.
        If DlgDeleteSnapshot.ShowDialog() = Windows.Forms.DialogResult.OK Then

        End If
        ViewRegistry()
        'Show the list controls again
        LstSnapshotList.Visible = True
        LstSnapshotTime.Visible = True
        TxtSnapshotName.Visible = True
        TxtSnapshotTime.Visible = True
    End Sub
    Private Sub ToolStripMenuItemScheduleSnapshots_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemScheduleSnapshots.Click
        'Hide the list controls under the dialog
        LstSnapshotList.Visible = False
        LstSnapshotTime.Visible = False
        TxtSnapshotName.Visible = False
        TxtSnapshotTime.Visible = False

        If DlgSchedule.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ViewRegistry()
        End If

        'Show the list controls again
        LstSnapshotList.Visible = True
        LstSnapshotTime.Visible = True
        TxtSnapshotName.Visible = True
        TxtSnapshotTime.Visible = True
    End Sub

    Private Sub ToolStripMenuItemDeleteSnapshotSchedule_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemDeleteSnapshotSchedule.Click
        'Hide the list controls under the dialog
        LstSnapshotList.Visible = False
        LstSnapshotTime.Visible = False
        TxtSnapshotName.Visible = False
        TxtSnapshotTime.Visible = False

        If DlgDeleteSchedule.ShowDialog() = Windows.Forms.DialogResult.OK Then

            ViewRegistry()
        End If

        'Show the list controls again
        LstSnapshotList.Visible = True
        LstSnapshotTime.Visible = True
        TxtSnapshotName.Visible = True
        TxtSnapshotTime.Visible = True
    End Sub
    Private Sub CSHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CSHelp.Click
        Dim filename As String
        ' The help file path is the COM module folder plus the file name with no separator added,
        ' so it depends on that folder ending in a backslash, as the XML path and batch file
        ' building also do.
        filename = CStringToVBString(mySnapshotComobj.GetModulePath("CSComObject.dll")) + "CPR.chm"
        mySnapshotComobj.FileExecute(filename)
    End Sub

    Private Sub ToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem2.Click
        'Hide the list controls under the dialog
        LstSnapshotList.Visible = False
        LstSnapshotTime.Visible = False
        TxtSnapshotName.Visible = False
        TxtSnapshotTime.Visible = False

        DlgAbout.ShowDialog()

        'Show the list controls again
        LstSnapshotList.Visible = True
        LstSnapshotTime.Visible = True
        TxtSnapshotName.Visible = True
        TxtSnapshotTime.Visible = True
    End Sub


    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click

        'Hide the list controls under the dialog
        LstSnapshotList.Visible = False
        LstSnapshotTime.Visible = False
        TxtSnapshotName.Visible = False
        TxtSnapshotTime.Visible = False

        If DlgDeleteSnapshot.ShowDialog() = Windows.Forms.DialogResult.OK Then

        End If
        ' ActionItemNum is only ever set by ViewRegistry, which Load calls, so once the form has
        ' loaded this reload always takes place.
        If ActionItemNum = NumViewRegistry Then

            ViewRegistry()
        End If

        'Show the list controls again
        LstSnapshotList.Visible = True
        LstSnapshotTime.Visible = True
        TxtSnapshotName.Visible = True
        TxtSnapshotTime.Visible = True
    End Sub

    Private Sub ManageMaximumToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ManageMaximumToolStripMenuItem.Click
        'Hide the list controls under the dialog
        LstSnapshotList.Visible = False
        LstSnapshotTime.Visible = False
        TxtSnapshotName.Visible = False
        TxtSnapshotTime.Visible = False

        If DlgManageProfiles.ShowDialog() = Windows.Forms.DialogResult.OK Then

            ViewRegistry()
        End If


        'Show the list controls again
        LstSnapshotList.Visible = True
        LstSnapshotTime.Visible = True
        TxtSnapshotName.Visible = True
        TxtSnapshotTime.Visible = True

    End Sub

    ''' <summary>
    ''' Pairs the text shown for an entry with the file name kept behind it, so both can travel
    ''' together in an ArrayList.
    ''' </summary>
    Public Class fnList

        Private displayNodeText As String
        Private hidenFilename As String

        ''' <summary>
        ''' The hidden file name comes first, then the display text.
        ''' </summary>
        Public Sub New(ByVal fileName As String, ByVal nodeText As String)

            displayNodeText = nodeText
            hidenFilename = fileName

        End Sub
        Public ReadOnly Property realNodeName() As String
            Get
                Return displayNodeText
            End Get
        End Property
        Public ReadOnly Property realHiddenFN() As String
            Get
                Return hidenFilename
            End Get
        End Property
        'Since this is the class that will be added into arraylists, define ToString override so 
        'that the correct label is displayed everytime.  Otherwise the string comparisons of 
        'INDEXOF will throw an error workaround.
        Public Overrides Function ToString() As String

            ' For fnList("a.dat", "Run") this returns "Run - a.dat". Two entries differing in
            ' either part therefore produce different labels.
            Return realNodeName & " - " & realHiddenFN

        End Function


    End Class



End Class
