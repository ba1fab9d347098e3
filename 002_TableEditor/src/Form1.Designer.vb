<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.rtb = New System.Windows.Forms.RichTextBox()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.tlbPaste = New System.Windows.Forms.ToolStripButton()
        Me.tlbAddNewTable = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tlbInsertRowAbove = New System.Windows.Forms.ToolStripButton()
        Me.tlbInsertRowBelow = New System.Windows.Forms.ToolStripButton()
        Me.tlbDuplicateRow = New System.Windows.Forms.ToolStripButton()
        Me.tlbDeleteRow = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tlbInsertColumnLeft = New System.Windows.Forms.ToolStripButton()
        Me.tlbInsertColumnRight = New System.Windows.Forms.ToolStripButton()
        Me.tlbDuplicateColumn = New System.Windows.Forms.ToolStripButton()
        Me.tlbDeleteColumn = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tlbHelp = New System.Windows.Forms.ToolStripButton()
        Me.tlbExit = New System.Windows.Forms.ToolStripButton()
        Me.StatusStrip1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'StatusStrip1
        '
        Me.StatusStrip1.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 541)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Padding = New System.Windows.Forms.Padding(1, 0, 19, 0)
        Me.StatusStrip1.Size = New System.Drawing.Size(912, 26)
        Me.StatusStrip1.SizingGrip = False
        Me.StatusStrip1.TabIndex = 1
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Enabled = False
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(220, 20)
        Me.ToolStripStatusLabel1.Text = "Table editor for Perpetual Notes"
        '
        'rtb
        '
        Me.rtb.AcceptsTab = True
        Me.rtb.Dock = System.Windows.Forms.DockStyle.Fill
        Me.rtb.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtb.Location = New System.Drawing.Point(0, 27)
        Me.rtb.Margin = New System.Windows.Forms.Padding(4)
        Me.rtb.Name = "rtb"
        Me.rtb.Size = New System.Drawing.Size(912, 514)
        Me.rtb.TabIndex = 2
        Me.rtb.Text = ""
        '
        'ToolStrip1
        '
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tlbPaste, Me.tlbAddNewTable, Me.ToolStripSeparator1, Me.tlbInsertRowAbove, Me.tlbInsertRowBelow, Me.tlbDuplicateRow, Me.tlbDeleteRow, Me.ToolStripSeparator2, Me.tlbInsertColumnLeft, Me.tlbInsertColumnRight, Me.tlbDuplicateColumn, Me.tlbDeleteColumn, Me.ToolStripSeparator3, Me.tlbHelp, Me.tlbExit})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(912, 27)
        Me.ToolStrip1.TabIndex = 3
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'tlbPaste
        '
        Me.tlbPaste.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tlbPaste.Image = CType(resources.GetObject("tlbPaste.Image"), System.Drawing.Image)
        Me.tlbPaste.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlbPaste.Name = "tlbPaste"
        Me.tlbPaste.Size = New System.Drawing.Size(29, 24)
        Me.tlbPaste.Text = "Paste content from clipboard"
        '
        'tlbAddNewTable
        '
        Me.tlbAddNewTable.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tlbAddNewTable.Image = CType(resources.GetObject("tlbAddNewTable.Image"), System.Drawing.Image)
        Me.tlbAddNewTable.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlbAddNewTable.Name = "tlbAddNewTable"
        Me.tlbAddNewTable.Size = New System.Drawing.Size(29, 24)
        Me.tlbAddNewTable.Text = "Add new table"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 27)
        '
        'tlbInsertRowAbove
        '
        Me.tlbInsertRowAbove.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tlbInsertRowAbove.Image = CType(resources.GetObject("tlbInsertRowAbove.Image"), System.Drawing.Image)
        Me.tlbInsertRowAbove.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlbInsertRowAbove.Name = "tlbInsertRowAbove"
        Me.tlbInsertRowAbove.Size = New System.Drawing.Size(29, 24)
        Me.tlbInsertRowAbove.Text = "Insert row above"
        '
        'tlbInsertRowBelow
        '
        Me.tlbInsertRowBelow.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tlbInsertRowBelow.Image = CType(resources.GetObject("tlbInsertRowBelow.Image"), System.Drawing.Image)
        Me.tlbInsertRowBelow.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlbInsertRowBelow.Name = "tlbInsertRowBelow"
        Me.tlbInsertRowBelow.Size = New System.Drawing.Size(29, 24)
        Me.tlbInsertRowBelow.Text = "Insert row below"
        '
        'tlbDuplicateRow
        '
        Me.tlbDuplicateRow.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tlbDuplicateRow.Image = CType(resources.GetObject("tlbDuplicateRow.Image"), System.Drawing.Image)
        Me.tlbDuplicateRow.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlbDuplicateRow.Name = "tlbDuplicateRow"
        Me.tlbDuplicateRow.Size = New System.Drawing.Size(29, 24)
        Me.tlbDuplicateRow.Text = "Duplicate row"
        '
        'tlbDeleteRow
        '
        Me.tlbDeleteRow.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tlbDeleteRow.Image = CType(resources.GetObject("tlbDeleteRow.Image"), System.Drawing.Image)
        Me.tlbDeleteRow.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlbDeleteRow.Name = "tlbDeleteRow"
        Me.tlbDeleteRow.Size = New System.Drawing.Size(29, 24)
        Me.tlbDeleteRow.Text = "Delete row"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 27)
        '
        'tlbInsertColumnLeft
        '
        Me.tlbInsertColumnLeft.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tlbInsertColumnLeft.Image = CType(resources.GetObject("tlbInsertColumnLeft.Image"), System.Drawing.Image)
        Me.tlbInsertColumnLeft.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlbInsertColumnLeft.Name = "tlbInsertColumnLeft"
        Me.tlbInsertColumnLeft.Size = New System.Drawing.Size(29, 24)
        Me.tlbInsertColumnLeft.Text = "Insert column left"
        '
        'tlbInsertColumnRight
        '
        Me.tlbInsertColumnRight.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tlbInsertColumnRight.Image = CType(resources.GetObject("tlbInsertColumnRight.Image"), System.Drawing.Image)
        Me.tlbInsertColumnRight.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlbInsertColumnRight.Name = "tlbInsertColumnRight"
        Me.tlbInsertColumnRight.Size = New System.Drawing.Size(29, 24)
        Me.tlbInsertColumnRight.Text = "Insert column right"
        '
        'tlbDuplicateColumn
        '
        Me.tlbDuplicateColumn.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tlbDuplicateColumn.Image = CType(resources.GetObject("tlbDuplicateColumn.Image"), System.Drawing.Image)
        Me.tlbDuplicateColumn.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlbDuplicateColumn.Name = "tlbDuplicateColumn"
        Me.tlbDuplicateColumn.Size = New System.Drawing.Size(29, 24)
        Me.tlbDuplicateColumn.Text = "Duplicate column"
        '
        'tlbDeleteColumn
        '
        Me.tlbDeleteColumn.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tlbDeleteColumn.Image = CType(resources.GetObject("tlbDeleteColumn.Image"), System.Drawing.Image)
        Me.tlbDeleteColumn.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlbDeleteColumn.Name = "tlbDeleteColumn"
        Me.tlbDeleteColumn.Size = New System.Drawing.Size(29, 24)
        Me.tlbDeleteColumn.Text = "Delete column"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 27)
        '
        'tlbHelp
        '
        Me.tlbHelp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tlbHelp.Image = CType(resources.GetObject("tlbHelp.Image"), System.Drawing.Image)
        Me.tlbHelp.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlbHelp.Name = "tlbHelp"
        Me.tlbHelp.Size = New System.Drawing.Size(29, 24)
        Me.tlbHelp.Text = "Help"
        Me.tlbHelp.ToolTipText = "Help"
        '
        'tlbExit
        '
        Me.tlbExit.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tlbExit.Image = CType(resources.GetObject("tlbExit.Image"), System.Drawing.Image)
        Me.tlbExit.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlbExit.Name = "tlbExit"
        Me.tlbExit.Size = New System.Drawing.Size(29, 24)
        Me.tlbExit.Text = "Copy content to clipboard and exit"
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(912, 567)
        Me.Controls.Add(Me.rtb)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(527, 358)
        Me.Name = "Form1"
        Me.Text = "Table Editor for Perpetual Notes"
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents StatusStrip1 As StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As ToolStripStatusLabel
    Friend WithEvents rtb As RichTextBox
    Friend WithEvents ToolStrip1 As ToolStrip
    Friend WithEvents tlbAddNewTable As ToolStripButton
    Friend WithEvents tlbInsertRowAbove As ToolStripButton
    Friend WithEvents tlbInsertRowBelow As ToolStripButton
    Friend WithEvents tlbDuplicateRow As ToolStripButton
    Friend WithEvents tlbDeleteRow As ToolStripButton
    Friend WithEvents tlbInsertColumnLeft As ToolStripButton
    Friend WithEvents tlbInsertColumnRight As ToolStripButton
    Friend WithEvents tlbDuplicateColumn As ToolStripButton
    Friend WithEvents tlbDeleteColumn As ToolStripButton
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator3 As ToolStripSeparator
    Friend WithEvents tlbExit As ToolStripButton
    Friend WithEvents tlbPaste As ToolStripButton
    Friend WithEvents tlbHelp As ToolStripButton
End Class
