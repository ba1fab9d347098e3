<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmHeadingTree
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmHeadingTree))
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.mnuTree = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRefresh = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFindAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelpTree = New System.Windows.Forms.ToolStripMenuItem()
        Me.mvw = New System.Windows.Forms.TreeView()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.timRefresh = New System.Windows.Forms.Timer(Me.components)
        Me.mnuManualRefresh = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuAutoRefresh = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCopyTree = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuStrip1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuTree})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(280, 24)
        Me.MenuStrip1.TabIndex = 0
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'mnuTree
        '
        Me.mnuTree.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuRefresh, Me.mnuManualRefresh, Me.mnuAutoRefresh, Me.ToolStripSeparator1, Me.mnuFindAll, Me.mnuCopyTree, Me.mnuHelpTree})
        Me.mnuTree.Name = "mnuTree"
        Me.mnuTree.Size = New System.Drawing.Size(41, 20)
        Me.mnuTree.Text = "&Tree"
        '
        'mnuRefresh
        '
        Me.mnuRefresh.Image = Global.PerpetualNote.My.Resources.Resources.tree1
        Me.mnuRefresh.Name = "mnuRefresh"
        Me.mnuRefresh.ShortcutKeys = System.Windows.Forms.Keys.F4
        Me.mnuRefresh.Size = New System.Drawing.Size(180, 22)
        Me.mnuRefresh.Text = "&Refresh Tree"
        Me.mnuRefresh.ToolTipText = "Re-load the tree"
        '
        'mnuFindAll
        '
        Me.mnuFindAll.Image = Global.PerpetualNote.My.Resources.Resources.binoculars
        Me.mnuFindAll.Name = "mnuFindAll"
        Me.mnuFindAll.ShortcutKeys = System.Windows.Forms.Keys.F3
        Me.mnuFindAll.Size = New System.Drawing.Size(180, 22)
        Me.mnuFindAll.Text = "&Find All..."
        Me.mnuFindAll.ToolTipText = "Find in nodes"
        '
        'mnuHelpTree
        '
        Me.mnuHelpTree.Image = Global.PerpetualNote.My.Resources.Resources.info
        Me.mnuHelpTree.Name = "mnuHelpTree"
        Me.mnuHelpTree.Size = New System.Drawing.Size(180, 22)
        Me.mnuHelpTree.Text = "&Help"
        '
        'mvw
        '
        Me.mvw.Dock = System.Windows.Forms.DockStyle.Fill
        Me.mvw.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mvw.Location = New System.Drawing.Point(0, 24)
        Me.mvw.Name = "mvw"
        Me.mvw.Size = New System.Drawing.Size(280, 539)
        Me.mvw.TabIndex = 1
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1})
        Me.StatusStrip1.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Flow
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 563)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(280, 20)
        Me.StatusStrip1.TabIndex = 2
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(120, 15)
        Me.ToolStripStatusLabel1.Text = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'timRefresh
        '
        Me.timRefresh.Enabled = True
        Me.timRefresh.Interval = 10000
        '
        'mnuManualRefresh
        '
        Me.mnuManualRefresh.Name = "mnuManualRefresh"
        Me.mnuManualRefresh.Size = New System.Drawing.Size(180, 22)
        Me.mnuManualRefresh.Text = "&Manual Refresh"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(177, 6)
        '
        'mnuAutoRefresh
        '
        Me.mnuAutoRefresh.Name = "mnuAutoRefresh"
        Me.mnuAutoRefresh.Size = New System.Drawing.Size(180, 22)
        Me.mnuAutoRefresh.Text = "&Auto Refresh"
        '
        'mnuCopyTree
        '
        Me.mnuCopyTree.Image = Global.PerpetualNote.My.Resources.Resources.copy
        Me.mnuCopyTree.Name = "mnuCopyTree"
        Me.mnuCopyTree.Size = New System.Drawing.Size(180, 22)
        Me.mnuCopyTree.Text = "&Copy Tree"
        '
        'frmHeadingTree
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(280, 583)
        Me.Controls.Add(Me.mvw)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MaximizeBox = False
        Me.Name = "frmHeadingTree"
        Me.Text = "Heading Tree"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents MenuStrip1 As MenuStrip
    Friend WithEvents mvw As TreeView
    Friend WithEvents StatusStrip1 As StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As ToolStripStatusLabel
    Friend WithEvents mnuTree As ToolStripMenuItem
    Friend WithEvents mnuRefresh As ToolStripMenuItem
    Friend WithEvents mnuFindAll As ToolStripMenuItem
    Friend WithEvents mnuHelpTree As ToolStripMenuItem
    Friend WithEvents timRefresh As Timer
    Friend WithEvents mnuManualRefresh As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents mnuAutoRefresh As ToolStripMenuItem
    Friend WithEvents mnuCopyTree As ToolStripMenuItem
End Class
