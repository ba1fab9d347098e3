<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDoodl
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDoodl))
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.pix = New System.Windows.Forms.PictureBox()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripPN = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripNewClear = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripOpen = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSaveAs = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButtonQuit = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripUndo = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripCopy = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripPaste = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripAlpha = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripPgbAlpha = New System.Windows.Forms.ToolStripProgressBar()
        Me.ToolStripPenColor = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripPenWidth = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripPgbWidth = New System.Windows.Forms.ToolStripProgressBar()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripDrawShape = New System.Windows.Forms.ToolStripDropDownButton()
        Me.DrawDoodle = New System.Windows.Forms.ToolStripMenuItem()
        Me.DrawLine = New System.Windows.Forms.ToolStripMenuItem()
        Me.DrawRectangle = New System.Windows.Forms.ToolStripMenuItem()
        Me.DrawEllipse = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripDrawColor = New System.Windows.Forms.ToolStripDropDownButton()
        Me.ToolStripColorBlack = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripColorBlue = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripColorGreen = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripColorOrange = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripColorRed = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripColorYellow = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripAddText = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripEraser = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripAbout = New System.Windows.Forms.ToolStripButton()
        CType(Me.pix, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusStrip1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'pix
        '
        Me.pix.BackColor = System.Drawing.Color.White
        Me.pix.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pix.Location = New System.Drawing.Point(0, 0)
        Me.pix.Margin = New System.Windows.Forms.Padding(2)
        Me.pix.Name = "pix"
        Me.pix.Size = New System.Drawing.Size(650, 475)
        Me.pix.TabIndex = 2
        Me.pix.TabStop = False
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 453)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Padding = New System.Windows.Forms.Padding(1, 0, 10, 0)
        Me.StatusStrip1.Size = New System.Drawing.Size(650, 22)
        Me.StatusStrip1.TabIndex = 3
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(23, 17)
        Me.ToolStripStatusLabel1.Text = "OK"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripPN, Me.ToolStripNewClear, Me.ToolStripOpen, Me.ToolStripSaveAs, Me.ToolStripButtonQuit, Me.ToolStripSeparator3, Me.ToolStripUndo, Me.ToolStripCopy, Me.ToolStripPaste, Me.ToolStripSeparator1, Me.ToolStripAlpha, Me.ToolStripPgbAlpha, Me.ToolStripPenColor, Me.ToolStripPenWidth, Me.ToolStripPgbWidth, Me.ToolStripSeparator2, Me.ToolStripDrawShape, Me.ToolStripDrawColor, Me.ToolStripAddText, Me.ToolStripEraser, Me.ToolStripSeparator4, Me.ToolStripAbout})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(650, 25)
        Me.ToolStrip1.TabIndex = 4
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'ToolStripPN
        '
        Me.ToolStripPN.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripPN.Image = CType(resources.GetObject("ToolStripPN.Image"), System.Drawing.Image)
        Me.ToolStripPN.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripPN.Name = "ToolStripPN"
        Me.ToolStripPN.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripPN.Text = "Copy image to clipboard and return to Perpetual Notes"
        '
        'ToolStripNewClear
        '
        Me.ToolStripNewClear.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripNewClear.Image = CType(resources.GetObject("ToolStripNewClear.Image"), System.Drawing.Image)
        Me.ToolStripNewClear.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripNewClear.Name = "ToolStripNewClear"
        Me.ToolStripNewClear.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripNewClear.Text = "[!] Clear All"
        '
        'ToolStripOpen
        '
        Me.ToolStripOpen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripOpen.Image = CType(resources.GetObject("ToolStripOpen.Image"), System.Drawing.Image)
        Me.ToolStripOpen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripOpen.Name = "ToolStripOpen"
        Me.ToolStripOpen.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripOpen.Text = "Open image"
        '
        'ToolStripSaveAs
        '
        Me.ToolStripSaveAs.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripSaveAs.Image = CType(resources.GetObject("ToolStripSaveAs.Image"), System.Drawing.Image)
        Me.ToolStripSaveAs.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripSaveAs.Name = "ToolStripSaveAs"
        Me.ToolStripSaveAs.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripSaveAs.Text = "Save image"
        '
        'ToolStripButtonQuit
        '
        Me.ToolStripButtonQuit.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonQuit.Image = CType(resources.GetObject("ToolStripButtonQuit.Image"), System.Drawing.Image)
        Me.ToolStripButtonQuit.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonQuit.Name = "ToolStripButtonQuit"
        Me.ToolStripButtonQuit.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButtonQuit.Text = "Exit"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripUndo
        '
        Me.ToolStripUndo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripUndo.Image = CType(resources.GetObject("ToolStripUndo.Image"), System.Drawing.Image)
        Me.ToolStripUndo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripUndo.Name = "ToolStripUndo"
        Me.ToolStripUndo.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripUndo.Text = "Undo"
        '
        'ToolStripCopy
        '
        Me.ToolStripCopy.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripCopy.Image = CType(resources.GetObject("ToolStripCopy.Image"), System.Drawing.Image)
        Me.ToolStripCopy.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripCopy.Name = "ToolStripCopy"
        Me.ToolStripCopy.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripCopy.Text = "Copy to clipboard"
        '
        'ToolStripPaste
        '
        Me.ToolStripPaste.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripPaste.Image = CType(resources.GetObject("ToolStripPaste.Image"), System.Drawing.Image)
        Me.ToolStripPaste.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripPaste.Name = "ToolStripPaste"
        Me.ToolStripPaste.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripPaste.Text = "Paste from clipboard"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripAlpha
        '
        Me.ToolStripAlpha.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripAlpha.Image = CType(resources.GetObject("ToolStripAlpha.Image"), System.Drawing.Image)
        Me.ToolStripAlpha.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripAlpha.Name = "ToolStripAlpha"
        Me.ToolStripAlpha.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripAlpha.Text = "Adjust Alpha/Opacity"
        '
        'ToolStripPgbAlpha
        '
        Me.ToolStripPgbAlpha.AutoSize = False
        Me.ToolStripPgbAlpha.Maximum = 255
        Me.ToolStripPgbAlpha.Name = "ToolStripPgbAlpha"
        Me.ToolStripPgbAlpha.Size = New System.Drawing.Size(38, 12)
        Me.ToolStripPgbAlpha.ToolTipText = "Alpha / Opacity"
        Me.ToolStripPgbAlpha.Value = 200
        '
        'ToolStripPenColor
        '
        Me.ToolStripPenColor.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripPenColor.Image = CType(resources.GetObject("ToolStripPenColor.Image"), System.Drawing.Image)
        Me.ToolStripPenColor.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripPenColor.Name = "ToolStripPenColor"
        Me.ToolStripPenColor.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripPenColor.Text = "Choose Pen color"
        '
        'ToolStripPenWidth
        '
        Me.ToolStripPenWidth.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripPenWidth.Image = CType(resources.GetObject("ToolStripPenWidth.Image"), System.Drawing.Image)
        Me.ToolStripPenWidth.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripPenWidth.Name = "ToolStripPenWidth"
        Me.ToolStripPenWidth.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripPenWidth.Text = "Pen width"
        Me.ToolStripPenWidth.ToolTipText = "Adjust Pen Width"
        '
        'ToolStripPgbWidth
        '
        Me.ToolStripPgbWidth.AutoSize = False
        Me.ToolStripPgbWidth.Maximum = 20
        Me.ToolStripPgbWidth.Name = "ToolStripPgbWidth"
        Me.ToolStripPgbWidth.Size = New System.Drawing.Size(38, 12)
        Me.ToolStripPgbWidth.Step = 1
        Me.ToolStripPgbWidth.ToolTipText = "Pen width"
        Me.ToolStripPgbWidth.Value = 5
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripDrawShape
        '
        Me.ToolStripDrawShape.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripDrawShape.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DrawDoodle, Me.DrawLine, Me.DrawRectangle, Me.DrawEllipse})
        Me.ToolStripDrawShape.Image = CType(resources.GetObject("ToolStripDrawShape.Image"), System.Drawing.Image)
        Me.ToolStripDrawShape.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripDrawShape.Name = "ToolStripDrawShape"
        Me.ToolStripDrawShape.Size = New System.Drawing.Size(29, 22)
        Me.ToolStripDrawShape.Text = "Choose Shape"
        '
        'DrawDoodle
        '
        Me.DrawDoodle.Image = CType(resources.GetObject("DrawDoodle.Image"), System.Drawing.Image)
        Me.DrawDoodle.Name = "DrawDoodle"
        Me.DrawDoodle.Size = New System.Drawing.Size(126, 22)
        Me.DrawDoodle.Text = "Doodle"
        '
        'DrawLine
        '
        Me.DrawLine.Image = CType(resources.GetObject("DrawLine.Image"), System.Drawing.Image)
        Me.DrawLine.Name = "DrawLine"
        Me.DrawLine.Size = New System.Drawing.Size(126, 22)
        Me.DrawLine.Text = "Line"
        '
        'DrawRectangle
        '
        Me.DrawRectangle.Image = CType(resources.GetObject("DrawRectangle.Image"), System.Drawing.Image)
        Me.DrawRectangle.Name = "DrawRectangle"
        Me.DrawRectangle.Size = New System.Drawing.Size(126, 22)
        Me.DrawRectangle.Text = "Rectangle"
        '
        'DrawEllipse
        '
        Me.DrawEllipse.Image = CType(resources.GetObject("DrawEllipse.Image"), System.Drawing.Image)
        Me.DrawEllipse.Name = "DrawEllipse"
        Me.DrawEllipse.Size = New System.Drawing.Size(126, 22)
        Me.DrawEllipse.Text = "Ellipse"
        '
        'ToolStripDrawColor
        '
        Me.ToolStripDrawColor.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripDrawColor.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripColorBlack, Me.ToolStripColorBlue, Me.ToolStripColorGreen, Me.ToolStripColorOrange, Me.ToolStripColorRed, Me.ToolStripColorYellow})
        Me.ToolStripDrawColor.Image = CType(resources.GetObject("ToolStripDrawColor.Image"), System.Drawing.Image)
        Me.ToolStripDrawColor.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripDrawColor.Name = "ToolStripDrawColor"
        Me.ToolStripDrawColor.Size = New System.Drawing.Size(29, 22)
        Me.ToolStripDrawColor.Text = "Quick Color"
        '
        'ToolStripColorBlack
        '
        Me.ToolStripColorBlack.Name = "ToolStripColorBlack"
        Me.ToolStripColorBlack.Size = New System.Drawing.Size(113, 22)
        Me.ToolStripColorBlack.Text = "Black"
        '
        'ToolStripColorBlue
        '
        Me.ToolStripColorBlue.Name = "ToolStripColorBlue"
        Me.ToolStripColorBlue.Size = New System.Drawing.Size(113, 22)
        Me.ToolStripColorBlue.Text = "Blue"
        '
        'ToolStripColorGreen
        '
        Me.ToolStripColorGreen.Name = "ToolStripColorGreen"
        Me.ToolStripColorGreen.Size = New System.Drawing.Size(113, 22)
        Me.ToolStripColorGreen.Text = "Green"
        '
        'ToolStripColorOrange
        '
        Me.ToolStripColorOrange.Name = "ToolStripColorOrange"
        Me.ToolStripColorOrange.Size = New System.Drawing.Size(113, 22)
        Me.ToolStripColorOrange.Text = "Orange"
        '
        'ToolStripColorRed
        '
        Me.ToolStripColorRed.Name = "ToolStripColorRed"
        Me.ToolStripColorRed.Size = New System.Drawing.Size(113, 22)
        Me.ToolStripColorRed.Text = "Red"
        '
        'ToolStripColorYellow
        '
        Me.ToolStripColorYellow.Name = "ToolStripColorYellow"
        Me.ToolStripColorYellow.Size = New System.Drawing.Size(113, 22)
        Me.ToolStripColorYellow.Text = "Yellow"
        '
        'ToolStripAddText
        '
        Me.ToolStripAddText.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripAddText.Image = CType(resources.GetObject("ToolStripAddText.Image"), System.Drawing.Image)
        Me.ToolStripAddText.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripAddText.Name = "ToolStripAddText"
        Me.ToolStripAddText.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripAddText.Text = "Add Text"
        '
        'ToolStripEraser
        '
        Me.ToolStripEraser.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripEraser.Image = CType(resources.GetObject("ToolStripEraser.Image"), System.Drawing.Image)
        Me.ToolStripEraser.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripEraser.Name = "ToolStripEraser"
        Me.ToolStripEraser.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripEraser.Text = "Eraser"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripAbout
        '
        Me.ToolStripAbout.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripAbout.Image = CType(resources.GetObject("ToolStripAbout.Image"), System.Drawing.Image)
        Me.ToolStripAbout.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripAbout.Name = "ToolStripAbout"
        Me.ToolStripAbout.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripAbout.Text = "About"
        '
        'frmDoodl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(650, 475)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.pix)
        Me.DoubleBuffered = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.Name = "frmDoodl"
        Me.Text = "Doodl"
        CType(Me.pix, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents pix As System.Windows.Forms.PictureBox
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripOpen As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSaveAs As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripPenWidth As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripPenColor As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripAlpha As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButtonQuit As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripCopy As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripPaste As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripDrawColor As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents ToolStripColorBlue As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripColorBlack As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripColorGreen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripColorRed As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripColorOrange As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripEraser As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripAbout As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripDrawShape As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents DrawRectangle As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DrawEllipse As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DrawLine As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripNewClear As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripColorYellow As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripPgbWidth As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents ToolStripPgbAlpha As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents ToolStripUndo As System.Windows.Forms.ToolStripButton
    Friend WithEvents DrawDoodle As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripAddText As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripPN As System.Windows.Forms.ToolStripButton

End Class
