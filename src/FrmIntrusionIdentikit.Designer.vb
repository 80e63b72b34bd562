<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmIntrusionIdentikit
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmIntrusionIdentikit))
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.LstSnapshotTime = New System.Windows.Forms.ListBox
        Me.LstSnapshotList = New System.Windows.Forms.ListBox
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.ToolStripTakeSystemSnapshot = New System.Windows.Forms.ToolStripButton
        Me.ToolStripRestoreSystemSnapshot = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton2 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSchedule = New System.Windows.Forms.ToolStripDropDownButton
        Me.ToolStripMenuItemScheduleSnapshots = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItemDeleteSnapshotSchedule = New System.Windows.Forms.ToolStripMenuItem
        Me.ManageMaximumToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripDropDownButton1 = New System.Windows.Forms.ToolStripDropDownButton
        Me.CSHelp = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem
        Me.TxtSnapshotTime = New System.Windows.Forms.TextBox
        Me.TxtSnapshotName = New System.Windows.Forms.TextBox
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        Me.SplitContainer1.AccessibleDescription = Nothing
        Me.SplitContainer1.AccessibleName = Nothing
        resources.ApplyResources(Me.SplitContainer1, "SplitContainer1")
        Me.SplitContainer1.BackgroundImage = Nothing
        Me.SplitContainer1.Font = Nothing
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.AccessibleDescription = Nothing
        Me.SplitContainer1.Panel1.AccessibleName = Nothing
        resources.ApplyResources(Me.SplitContainer1.Panel1, "SplitContainer1.Panel1")
        Me.SplitContainer1.Panel1.BackColor = System.Drawing.Color.Black
        Me.SplitContainer1.Panel1.BackgroundImage = Nothing
        Me.SplitContainer1.Panel1.Controls.Add(Me.LstSnapshotTime)
        Me.SplitContainer1.Panel1.Controls.Add(Me.LstSnapshotList)
        Me.SplitContainer1.Panel1.Font = Nothing
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.AccessibleDescription = Nothing
        Me.SplitContainer1.Panel2.AccessibleName = Nothing
        resources.ApplyResources(Me.SplitContainer1.Panel2, "SplitContainer1.Panel2")
        Me.SplitContainer1.Panel2.BackColor = System.Drawing.Color.Black
        Me.SplitContainer1.Panel2.BackgroundImage = Nothing
        Me.SplitContainer1.Panel2.Font = Nothing
        '
        'LstSnapshotTime
        '
        Me.LstSnapshotTime.AccessibleDescription = Nothing
        Me.LstSnapshotTime.AccessibleName = Nothing
        resources.ApplyResources(Me.LstSnapshotTime, "LstSnapshotTime")
        Me.LstSnapshotTime.BackColor = System.Drawing.Color.SteelBlue
        Me.LstSnapshotTime.BackgroundImage = Nothing
        Me.LstSnapshotTime.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.LstSnapshotTime.FormattingEnabled = True
        Me.LstSnapshotTime.Name = "LstSnapshotTime"
        Me.LstSnapshotTime.SelectionMode = System.Windows.Forms.SelectionMode.None
        '
        'LstSnapshotList
        '
        Me.LstSnapshotList.AccessibleDescription = Nothing
        Me.LstSnapshotList.AccessibleName = Nothing
        resources.ApplyResources(Me.LstSnapshotList, "LstSnapshotList")
        Me.LstSnapshotList.BackColor = System.Drawing.Color.SteelBlue
        Me.LstSnapshotList.BackgroundImage = Nothing
        Me.LstSnapshotList.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.LstSnapshotList.FormattingEnabled = True
        Me.LstSnapshotList.Name = "LstSnapshotList"
        Me.LstSnapshotList.SelectionMode = System.Windows.Forms.SelectionMode.None
        '
        'ToolStrip1
        '
        Me.ToolStrip1.AccessibleDescription = Nothing
        Me.ToolStrip1.AccessibleName = Nothing
        resources.ApplyResources(Me.ToolStrip1, "ToolStrip1")
        Me.ToolStrip1.BackgroundImage = Nothing
        Me.ToolStrip1.Font = Nothing
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(48, 48)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripTakeSystemSnapshot, Me.ToolStripRestoreSystemSnapshot, Me.ToolStripButton2, Me.ToolStripSchedule, Me.ToolStripDropDownButton1})
        Me.ToolStrip1.Name = "ToolStrip1"
        '
        'ToolStripTakeSystemSnapshot
        '
        Me.ToolStripTakeSystemSnapshot.AccessibleDescription = Nothing
        Me.ToolStripTakeSystemSnapshot.AccessibleName = Nothing
        resources.ApplyResources(Me.ToolStripTakeSystemSnapshot, "ToolStripTakeSystemSnapshot")
        Me.ToolStripTakeSystemSnapshot.BackgroundImage = Nothing
        Me.ToolStripTakeSystemSnapshot.ForeColor = System.Drawing.Color.RoyalBlue
        Me.ToolStripTakeSystemSnapshot.Name = "ToolStripTakeSystemSnapshot"
        '
        'ToolStripRestoreSystemSnapshot
        '
        Me.ToolStripRestoreSystemSnapshot.AccessibleDescription = Nothing
        Me.ToolStripRestoreSystemSnapshot.AccessibleName = Nothing
        resources.ApplyResources(Me.ToolStripRestoreSystemSnapshot, "ToolStripRestoreSystemSnapshot")
        Me.ToolStripRestoreSystemSnapshot.BackgroundImage = Nothing
        Me.ToolStripRestoreSystemSnapshot.ForeColor = System.Drawing.Color.RoyalBlue
        Me.ToolStripRestoreSystemSnapshot.Name = "ToolStripRestoreSystemSnapshot"
        '
        'ToolStripButton2
        '
        Me.ToolStripButton2.AccessibleDescription = Nothing
        Me.ToolStripButton2.AccessibleName = Nothing
        resources.ApplyResources(Me.ToolStripButton2, "ToolStripButton2")
        Me.ToolStripButton2.BackgroundImage = Nothing
        Me.ToolStripButton2.ForeColor = System.Drawing.Color.RoyalBlue
        Me.ToolStripButton2.Name = "ToolStripButton2"
        '
        'ToolStripSchedule
        '
        Me.ToolStripSchedule.AccessibleDescription = Nothing
        Me.ToolStripSchedule.AccessibleName = Nothing
        resources.ApplyResources(Me.ToolStripSchedule, "ToolStripSchedule")
        Me.ToolStripSchedule.BackgroundImage = Nothing
        Me.ToolStripSchedule.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItemScheduleSnapshots, Me.ToolStripMenuItemDeleteSnapshotSchedule, Me.ManageMaximumToolStripMenuItem})
        Me.ToolStripSchedule.ForeColor = System.Drawing.Color.RoyalBlue
        Me.ToolStripSchedule.Name = "ToolStripSchedule"
        '
        'ToolStripMenuItemScheduleSnapshots
        '
        Me.ToolStripMenuItemScheduleSnapshots.AccessibleDescription = Nothing
        Me.ToolStripMenuItemScheduleSnapshots.AccessibleName = Nothing
        resources.ApplyResources(Me.ToolStripMenuItemScheduleSnapshots, "ToolStripMenuItemScheduleSnapshots")
        Me.ToolStripMenuItemScheduleSnapshots.BackgroundImage = Nothing
        Me.ToolStripMenuItemScheduleSnapshots.ForeColor = System.Drawing.Color.RoyalBlue
        Me.ToolStripMenuItemScheduleSnapshots.Name = "ToolStripMenuItemScheduleSnapshots"
        Me.ToolStripMenuItemScheduleSnapshots.ShortcutKeyDisplayString = Nothing
        '
        'ToolStripMenuItemDeleteSnapshotSchedule
        '
        Me.ToolStripMenuItemDeleteSnapshotSchedule.AccessibleDescription = Nothing
        Me.ToolStripMenuItemDeleteSnapshotSchedule.AccessibleName = Nothing
        resources.ApplyResources(Me.ToolStripMenuItemDeleteSnapshotSchedule, "ToolStripMenuItemDeleteSnapshotSchedule")
        Me.ToolStripMenuItemDeleteSnapshotSchedule.BackgroundImage = Nothing
        Me.ToolStripMenuItemDeleteSnapshotSchedule.ForeColor = System.Drawing.Color.RoyalBlue
        Me.ToolStripMenuItemDeleteSnapshotSchedule.Name = "ToolStripMenuItemDeleteSnapshotSchedule"
        Me.ToolStripMenuItemDeleteSnapshotSchedule.ShortcutKeyDisplayString = Nothing
        '
        'ManageMaximumToolStripMenuItem
        '
        Me.ManageMaximumToolStripMenuItem.AccessibleDescription = Nothing
        Me.ManageMaximumToolStripMenuItem.AccessibleName = Nothing
        resources.ApplyResources(Me.ManageMaximumToolStripMenuItem, "ManageMaximumToolStripMenuItem")
        Me.ManageMaximumToolStripMenuItem.BackgroundImage = Nothing
        Me.ManageMaximumToolStripMenuItem.ForeColor = System.Drawing.Color.RoyalBlue
        Me.ManageMaximumToolStripMenuItem.Name = "ManageMaximumToolStripMenuItem"
        Me.ManageMaximumToolStripMenuItem.ShortcutKeyDisplayString = Nothing
        '
        'ToolStripDropDownButton1
        '
        Me.ToolStripDropDownButton1.AccessibleDescription = Nothing
        Me.ToolStripDropDownButton1.AccessibleName = Nothing
        resources.ApplyResources(Me.ToolStripDropDownButton1, "ToolStripDropDownButton1")
        Me.ToolStripDropDownButton1.BackgroundImage = Nothing
        Me.ToolStripDropDownButton1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CSHelp, Me.ToolStripMenuItem2})
        Me.ToolStripDropDownButton1.ForeColor = System.Drawing.Color.RoyalBlue
        Me.ToolStripDropDownButton1.Name = "ToolStripDropDownButton1"
        '
        'CSHelp
        '
        Me.CSHelp.AccessibleDescription = Nothing
        Me.CSHelp.AccessibleName = Nothing
        resources.ApplyResources(Me.CSHelp, "CSHelp")
        Me.CSHelp.BackgroundImage = Nothing
        Me.CSHelp.ForeColor = System.Drawing.Color.RoyalBlue
        Me.CSHelp.Name = "CSHelp"
        Me.CSHelp.ShortcutKeyDisplayString = Nothing
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.AccessibleDescription = Nothing
        Me.ToolStripMenuItem2.AccessibleName = Nothing
        resources.ApplyResources(Me.ToolStripMenuItem2, "ToolStripMenuItem2")
        Me.ToolStripMenuItem2.BackgroundImage = Nothing
        Me.ToolStripMenuItem2.ForeColor = System.Drawing.Color.RoyalBlue
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.ShortcutKeyDisplayString = Nothing
        '
        'TxtSnapshotTime
        '
        Me.TxtSnapshotTime.AccessibleDescription = Nothing
        Me.TxtSnapshotTime.AccessibleName = Nothing
        resources.ApplyResources(Me.TxtSnapshotTime, "TxtSnapshotTime")
        Me.TxtSnapshotTime.BackColor = System.Drawing.Color.SteelBlue
        Me.TxtSnapshotTime.BackgroundImage = Nothing
        Me.TxtSnapshotTime.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.TxtSnapshotTime.Name = "TxtSnapshotTime"
        '
        'TxtSnapshotName
        '
        Me.TxtSnapshotName.AccessibleDescription = Nothing
        Me.TxtSnapshotName.AccessibleName = Nothing
        resources.ApplyResources(Me.TxtSnapshotName, "TxtSnapshotName")
        Me.TxtSnapshotName.BackColor = System.Drawing.Color.SteelBlue
        Me.TxtSnapshotName.BackgroundImage = Nothing
        Me.TxtSnapshotName.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.TxtSnapshotName.Name = "TxtSnapshotName"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        resources.ApplyResources(Me.OpenFileDialog1, "OpenFileDialog1")
        '
        'FrmIntrusionIdentikit
        '
        Me.AccessibleDescription = Nothing
        Me.AccessibleName = Nothing
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Black
        Me.BackgroundImage = Nothing
        Me.Controls.Add(Me.TxtSnapshotTime)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.TxtSnapshotName)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Font = Nothing
        Me.Name = "FrmIntrusionIdentikit"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripTakeSystemSnapshot As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripRestoreSystemSnapshot As System.Windows.Forms.ToolStripButton
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents LstSnapshotList As System.Windows.Forms.ListBox
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents LstSnapshotTime As System.Windows.Forms.ListBox
    Friend WithEvents ToolStripSchedule As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents ToolStripMenuItemScheduleSnapshots As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemDeleteSnapshotSchedule As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TxtSnapshotName As System.Windows.Forms.TextBox
    Friend WithEvents TxtSnapshotTime As System.Windows.Forms.TextBox
    Friend WithEvents ToolStripButton2 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripDropDownButton1 As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents CSHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ManageMaximumToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

End Class
