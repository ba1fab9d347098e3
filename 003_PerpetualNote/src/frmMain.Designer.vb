Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.cboAllAny = New System.Windows.Forms.ComboBox()
        Me.StatusStrip2 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lvFiles = New System.Windows.Forms.ListView()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.txtSearch = New System.Windows.Forms.TextBox()
        Me.btnShowAll = New System.Windows.Forms.Button()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.box = New System.Windows.Forms.TextBox()
        Me.rtb = New System.Windows.Forms.RichTextBox()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.kmWebSearch = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator20 = New System.Windows.Forms.ToolStripSeparator()
        Me.kmCut = New System.Windows.Forms.ToolStripMenuItem()
        Me.kmCopy = New System.Windows.Forms.ToolStripMenuItem()
        Me.kmPaste = New System.Windows.Forms.ToolStripMenuItem()
        Me.kmPastePlainText = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.kmSelectAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.kmNoteStats = New System.Windows.Forms.ToolStripMenuItem()
        Me.tlb = New System.Windows.Forms.ToolStrip()
        Me.tlbNewRTF = New System.Windows.Forms.ToolStripButton()
        Me.tlbUndo = New System.Windows.Forms.ToolStripButton()
        Me.tlbSortModified = New System.Windows.Forms.ToolStripButton()
        Me.tlbSortName = New System.Windows.Forms.ToolStripButton()
        Me.tlbBold = New System.Windows.Forms.ToolStripButton()
        Me.tlbItalic = New System.Windows.Forms.ToolStripButton()
        Me.tlbUnderline = New System.Windows.Forms.ToolStripButton()
        Me.tlbStrikethru = New System.Windows.Forms.ToolStripButton()
        Me.tlbHeading1 = New System.Windows.Forms.ToolStripButton()
        Me.tlbHeading2 = New System.Windows.Forms.ToolStripButton()
        Me.tlbParagraph = New System.Windows.Forms.ToolStripButton()
        Me.tlbMonospace = New System.Windows.Forms.ToolStripButton()
        Me.tlbFontPreset = New System.Windows.Forms.ToolStripDropDownButton()
        Me.tlbFavFont1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tlbFavFont2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tlbFavFont3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tlbFont = New System.Windows.Forms.ToolStripButton()
        Me.tlbFontColor = New System.Windows.Forms.ToolStripButton()
        Me.tlbFormatPainter = New System.Windows.Forms.ToolStripButton()
        Me.tlbList = New System.Windows.Forms.ToolStripButton()
        Me.tlbNumList = New System.Windows.Forms.ToolStripButton()
        Me.tlbTable = New System.Windows.Forms.ToolStripButton()
        Me.tlbDraw = New System.Windows.Forms.ToolStripButton()
        Me.tlbImage = New System.Windows.Forms.ToolStripButton()
        Me.tlbAlign = New System.Windows.Forms.ToolStripDropDownButton()
        Me.tlbAlignLeft = New System.Windows.Forms.ToolStripMenuItem()
        Me.tlbAlignCenter = New System.Windows.Forms.ToolStripMenuItem()
        Me.tlbAlignRight = New System.Windows.Forms.ToolStripMenuItem()
        Me.tlbHighlight = New System.Windows.Forms.ToolStripButton()
        Me.tlbFind = New System.Windows.Forms.ToolStripButton()
        Me.tlbCalculator = New System.Windows.Forms.ToolStripButton()
        Me.tlbSpelling = New System.Windows.Forms.ToolStripButton()
        Me.tlbClearBackColor = New System.Windows.Forms.ToolStripButton()
        Me.tlbExplorer = New System.Windows.Forms.ToolStripButton()
        Me.tlbRefererNote = New System.Windows.Forms.ToolStripButton()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripProgressBar1 = New System.Windows.Forms.ToolStripProgressBar()
        Me.ToolStripStatusLabel3 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel4 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileNew = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuNewRTF = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuNewPTN = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileOpen = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileSave = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSaveTarget = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuChangeNotesFolder = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRecentFolder = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRecentFolder0 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRecentFolder1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRecentFolder2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator18 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuNoteOps = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuArchiveNote = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileBackup = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDeleteNote = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRenameNote = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFilePrint = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuImport = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuImportDocx = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuImportHtml = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuExport = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuExportHtml = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuFileExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEdit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEditUndo = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEditRedo = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEditCut = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEditCopy = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEditPaste = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuDraw = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuInsert = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFormatTable = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuInsertImage = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuInsertObject = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCheckedBox = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuUncheckedBox = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuLine = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFavSymbol = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFormatPainter = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuFind = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFindNext = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEditFind = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEditReplace = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuView = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSort = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSortLastWriteTime = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSortName = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator19 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuReadOnly = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuReadWrite = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator16 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuResetSplitter = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuViewShowSelectedFontName = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuSearchInFiles = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuShowAllFiles = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAdvanced = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEditConfig = New System.Windows.Forms.ToolStripMenuItem()
        Me.UsingOtherApplicationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuBuildIndex = New System.Windows.Forms.ToolStripMenuItem()
        Me.TagListToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHeadingTree = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDelimTextTable = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCopyPasteRtfCode = New System.Windows.Forms.ToolStripMenuItem()
        Me.CopyRTFCodeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PasteRTFCodeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuSpellCheck = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuUserDictionary = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuClearBackColor = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDarkMode = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuTools = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCalendar = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTimer = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCalc = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuExplorer = New System.Windows.Forms.ToolStripMenuItem()
        Me.NoteBoardToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileCount = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFormat = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFormatBold = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFormatItalic = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFormatUnderline = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFormatStrikethru = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFormatRegular = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuFormatFont = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFontColor = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAlign = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAlignLeft = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAlignCenter = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAlignRight = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuIncreaseFont = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDecreaseFont = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFormatPreset = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPresetColor = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPresetGreen = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPresetOrange = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPresetRed = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPresetBlue = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPresetBlack = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFormatPresetHighlight = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuFormatPresetTitle = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFormatPresetHeading = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFormatPresetPara = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuFormatPresetMonospaced = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuFormatBullet = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFormatNumList = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEquation = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSuperscript = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSubscript = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuWordWrap = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSecure = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEncrypt = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDecrypt = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelpAbout = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelpDisplay = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator17 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuDonate = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.FontDialog1 = New System.Windows.Forms.FontDialog()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.timSave = New System.Windows.Forms.Timer(Me.components)
        Me.timClock = New System.Windows.Forms.Timer(Me.components)
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
        Me.PrintPreviewDialog1 = New System.Windows.Forms.PrintPreviewDialog()
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
        Me.PageSetupDialog1 = New System.Windows.Forms.PageSetupDialog()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.pixSave = New System.Windows.Forms.PictureBox()
        Me.bgWB = New System.ComponentModel.BackgroundWorker()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.StatusStrip2.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.tlb.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        CType(Me.pixSave, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 24)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.cboAllAny)
        Me.SplitContainer1.Panel1.Controls.Add(Me.StatusStrip2)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lvFiles)
        Me.SplitContainer1.Panel1.Controls.Add(Me.txtSearch)
        Me.SplitContainer1.Panel1.Controls.Add(Me.btnShowAll)
        Me.SplitContainer1.Panel1.Controls.Add(Me.btnSearch)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.box)
        Me.SplitContainer1.Panel2.Controls.Add(Me.rtb)
        Me.SplitContainer1.Panel2.Controls.Add(Me.tlb)
        Me.SplitContainer1.Panel2.Controls.Add(Me.StatusStrip1)
        Me.SplitContainer1.Size = New System.Drawing.Size(837, 477)
        Me.SplitContainer1.SplitterDistance = 221
        Me.SplitContainer1.TabIndex = 0
        '
        'cboAllAny
        '
        Me.cboAllAny.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboAllAny.FormattingEnabled = True
        Me.cboAllAny.Items.AddRange(New Object() {"All", "Any"})
        Me.cboAllAny.Location = New System.Drawing.Point(182, 58)
        Me.cboAllAny.MaxDropDownItems = 3
        Me.cboAllAny.Name = "cboAllAny"
        Me.cboAllAny.Size = New System.Drawing.Size(31, 21)
        Me.cboAllAny.TabIndex = 7
        '
        'StatusStrip2
        '
        Me.StatusStrip2.AutoSize = False
        Me.StatusStrip2.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.StatusStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel2})
        Me.StatusStrip2.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Flow
        Me.StatusStrip2.Location = New System.Drawing.Point(0, 457)
        Me.StatusStrip2.Name = "StatusStrip2"
        Me.StatusStrip2.Padding = New System.Windows.Forms.Padding(1, 0, 10, 0)
        Me.StatusStrip2.Size = New System.Drawing.Size(221, 20)
        Me.StatusStrip2.TabIndex = 5
        Me.StatusStrip2.Text = "StatusStrip2"
        '
        'ToolStripStatusLabel2
        '
        Me.ToolStripStatusLabel2.Name = "ToolStripStatusLabel2"
        Me.ToolStripStatusLabel2.Size = New System.Drawing.Size(120, 15)
        Me.ToolStripStatusLabel2.Text = "ToolStripStatusLabel2"
        Me.ToolStripStatusLabel2.ToolTipText = "Notes folder path"
        '
        'lvFiles
        '
        Me.lvFiles.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lvFiles.FullRowSelect = True
        Me.lvFiles.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.lvFiles.HideSelection = False
        Me.lvFiles.Location = New System.Drawing.Point(9, 83)
        Me.lvFiles.Margin = New System.Windows.Forms.Padding(2)
        Me.lvFiles.Name = "lvFiles"
        Me.lvFiles.Size = New System.Drawing.Size(205, 372)
        Me.lvFiles.SmallImageList = Me.ImageList1
        Me.lvFiles.TabIndex = 1
        Me.lvFiles.UseCompatibleStateImageBehavior = False
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "D.ico")
        Me.ImageList1.Images.SetKeyName(1, "W.ico")
        Me.ImageList1.Images.SetKeyName(2, "M.ico")
        Me.ImageList1.Images.SetKeyName(3, "Q.ico")
        Me.ImageList1.Images.SetKeyName(4, "Y.ico")
        Me.ImageList1.Images.SetKeyName(5, "down arrow.ico")
        Me.ImageList1.Images.SetKeyName(6, "clip.png")
        Me.ImageList1.Images.SetKeyName(7, "N.ico")
        Me.ImageList1.Images.SetKeyName(8, "c.ico")
        Me.ImageList1.Images.SetKeyName(9, "H.ico")
        Me.ImageList1.Images.SetKeyName(10, "F.ico")
        Me.ImageList1.Images.SetKeyName(11, "find.ico")
        '
        'txtSearch
        '
        Me.txtSearch.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.txtSearch.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSearch.Location = New System.Drawing.Point(9, 31)
        Me.txtSearch.Margin = New System.Windows.Forms.Padding(2)
        Me.txtSearch.MaxLength = 60
        Me.txtSearch.Name = "txtSearch"
        Me.txtSearch.Size = New System.Drawing.Size(205, 23)
        Me.txtSearch.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.txtSearch, "Search filename or content")
        '
        'btnShowAll
        '
        Me.btnShowAll.Location = New System.Drawing.Point(8, 58)
        Me.btnShowAll.Margin = New System.Windows.Forms.Padding(2)
        Me.btnShowAll.Name = "btnShowAll"
        Me.btnShowAll.Size = New System.Drawing.Size(82, 20)
        Me.btnShowAll.TabIndex = 4
        Me.btnShowAll.Text = "Show All"
        Me.btnShowAll.UseVisualStyleBackColor = True
        '
        'btnSearch
        '
        Me.btnSearch.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSearch.Location = New System.Drawing.Point(94, 58)
        Me.btnSearch.Margin = New System.Windows.Forms.Padding(2)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(82, 20)
        Me.btnSearch.TabIndex = 3
        Me.btnSearch.Text = "Search"
        Me.btnSearch.UseVisualStyleBackColor = True
        '
        'box
        '
        Me.box.AcceptsTab = True
        Me.box.Font = New System.Drawing.Font("Consolas", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.box.Location = New System.Drawing.Point(94, 75)
        Me.box.MaxLength = 0
        Me.box.Multiline = True
        Me.box.Name = "box"
        Me.box.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.box.Size = New System.Drawing.Size(294, 203)
        Me.box.TabIndex = 2
        '
        'rtb
        '
        Me.rtb.ContextMenuStrip = Me.ContextMenuStrip1
        Me.rtb.Dock = System.Windows.Forms.DockStyle.Fill
        Me.rtb.Location = New System.Drawing.Point(0, 27)
        Me.rtb.Margin = New System.Windows.Forms.Padding(2)
        Me.rtb.Name = "rtb"
        Me.rtb.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.ForcedVertical
        Me.rtb.Size = New System.Drawing.Size(612, 430)
        Me.rtb.TabIndex = 0
        Me.rtb.Text = ""
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.kmWebSearch, Me.ToolStripSeparator20, Me.kmCut, Me.kmCopy, Me.kmPaste, Me.kmPastePlainText, Me.ToolStripSeparator10, Me.kmSelectAll, Me.ToolStripSeparator11, Me.kmNoteStats})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(231, 204)
        '
        'kmWebSearch
        '
        Me.kmWebSearch.Image = My.Resources.Resources.find
        Me.kmWebSearch.Name = "kmWebSearch"
        Me.kmWebSearch.ShortcutKeys = System.Windows.Forms.Keys.F2
        Me.kmWebSearch.Size = New System.Drawing.Size(230, 26)
        Me.kmWebSearch.Text = "Web search"
        '
        'ToolStripSeparator20
        '
        Me.ToolStripSeparator20.Name = "ToolStripSeparator20"
        Me.ToolStripSeparator20.Size = New System.Drawing.Size(227, 6)
        '
        'kmCut
        '
        Me.kmCut.Image = My.Resources.Resources.cut
        Me.kmCut.Name = "kmCut"
        Me.kmCut.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.kmCut.Size = New System.Drawing.Size(230, 26)
        Me.kmCut.Text = "Cut"
        '
        'kmCopy
        '
        Me.kmCopy.Image = My.Resources.Resources.copy
        Me.kmCopy.Name = "kmCopy"
        Me.kmCopy.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.kmCopy.Size = New System.Drawing.Size(230, 26)
        Me.kmCopy.Text = "Copy"
        '
        'kmPaste
        '
        Me.kmPaste.Image = My.Resources.Resources.paste
        Me.kmPaste.Name = "kmPaste"
        Me.kmPaste.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.V), System.Windows.Forms.Keys)
        Me.kmPaste.Size = New System.Drawing.Size(230, 26)
        Me.kmPaste.Text = "Paste"
        '
        'kmPastePlainText
        '
        Me.kmPastePlainText.Image = My.Resources.Resources.paste
        Me.kmPastePlainText.Name = "kmPastePlainText"
        Me.kmPastePlainText.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
            Or System.Windows.Forms.Keys.V), System.Windows.Forms.Keys)
        Me.kmPastePlainText.Size = New System.Drawing.Size(230, 26)
        Me.kmPastePlainText.Text = "Paste plain text"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(227, 6)
        '
        'kmSelectAll
        '
        Me.kmSelectAll.Image = My.Resources.Resources.select_all
        Me.kmSelectAll.Name = "kmSelectAll"
        Me.kmSelectAll.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.A), System.Windows.Forms.Keys)
        Me.kmSelectAll.Size = New System.Drawing.Size(230, 26)
        Me.kmSelectAll.Text = "Select All"
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(227, 6)
        '
        'kmNoteStats
        '
        Me.kmNoteStats.Image = My.Resources.Resources.info
        Me.kmNoteStats.Name = "kmNoteStats"
        Me.kmNoteStats.Size = New System.Drawing.Size(230, 26)
        Me.kmNoteStats.Text = "Note stats"
        '
        'tlb
        '
        Me.tlb.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.tlb.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tlbNewRTF, Me.tlbUndo, Me.tlbSortModified, Me.tlbSortName, Me.tlbBold, Me.tlbItalic, Me.tlbUnderline, Me.tlbStrikethru, Me.tlbHeading1, Me.tlbHeading2, Me.tlbParagraph, Me.tlbMonospace, Me.tlbFontPreset, Me.tlbFont, Me.tlbFontColor, Me.tlbFormatPainter, Me.tlbList, Me.tlbNumList, Me.tlbTable, Me.tlbDraw, Me.tlbImage, Me.tlbAlign, Me.tlbHighlight, Me.tlbFind, Me.tlbCalculator, Me.tlbSpelling, Me.tlbClearBackColor, Me.tlbExplorer, Me.tlbRefererNote})
        Me.tlb.Location = New System.Drawing.Point(0, 0)
        Me.tlb.Name = "tlb"
        Me.tlb.Padding = New System.Windows.Forms.Padding(0, 0, 2, 0)
        Me.tlb.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.tlb.Size = New System.Drawing.Size(612, 27)
        Me.tlb.TabIndex = 3
        Me.tlb.Text = "ToolStrip1"
        '
        'tlbNewRTF
        '
        Me.tlbNewRTF.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tlbNewRTF.Image = My.Resources.Resources.rtf
        Me.tlbNewRTF.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlbNewRTF.Name = "tlbNewRTF"
        Me.tlbNewRTF.Size = New System.Drawing.Size(24, 24)
        Me.tlbNewRTF.Text = "New RTF note"
        '
        'tlbUndo
        '
        Me.tlbUndo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tlbUndo.Image = My.Resources.Resources.undo
        Me.tlbUndo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlbUndo.Name = "tlbUndo"
        Me.tlbUndo.Size = New System.Drawing.Size(24, 24)
        Me.tlbUndo.Text = "Undo"
        '
        'tlbSortModified
        '
        Me.tlbSortModified.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tlbSortModified.Image = My.Resources.Resources.Sort_Time_2
        Me.tlbSortModified.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlbSortModified.Name = "tlbSortModified"
        Me.tlbSortModified.Size = New System.Drawing.Size(24, 24)
        Me.tlbSortModified.Text = "Sort fies by modified time"
        '
        'tlbSortName
        '
        Me.tlbSortName.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tlbSortName.Image = My.Resources.Resources.Sort_A_Z
        Me.tlbSortName.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlbSortName.Name = "tlbSortName"
        Me.tlbSortName.Size = New System.Drawing.Size(24, 24)
        Me.tlbSortName.Text = "Sort files by name"
        '
        'tlbBold
        '
        Me.tlbBold.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tlbBold.Image = My.Resources.Resources.bold
        Me.tlbBold.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlbBold.Name = "tlbBold"
        Me.tlbBold.Size = New System.Drawing.Size(24, 24)
        Me.tlbBold.Text = "Bold"
        '
        'tlbItalic
        '
        Me.tlbItalic.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tlbItalic.Image = My.Resources.Resources.italic
        Me.tlbItalic.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlbItalic.Name = "tlbItalic"
        Me.tlbItalic.Size = New System.Drawing.Size(24, 24)
        Me.tlbItalic.Text = "Italic"
        '
        'tlbUnderline
        '
        Me.tlbUnderline.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tlbUnderline.Image = My.Resources.Resources.underline2
        Me.tlbUnderline.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlbUnderline.Name = "tlbUnderline"
        Me.tlbUnderline.Size = New System.Drawing.Size(24, 24)
        Me.tlbUnderline.Text = "Underline"
        '
        'tlbStrikethru
        '
        Me.tlbStrikethru.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tlbStrikethru.Image = My.Resources.Resources.strikethru2
        Me.tlbStrikethru.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlbStrikethru.Name = "tlbStrikethru"
        Me.tlbStrikethru.Size = New System.Drawing.Size(24, 24)
        Me.tlbStrikethru.Text = "Strikethru"
        '
        'tlbHeading1
        '
        Me.tlbHeading1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tlbHeading1.Image = My.Resources.Resources.Title
        Me.tlbHeading1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlbHeading1.Name = "tlbHeading1"
        Me.tlbHeading1.Size = New System.Drawing.Size(24, 24)
        Me.tlbHeading1.Text = "Heading 1"
        '
        'tlbHeading2
        '
        Me.tlbHeading2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tlbHeading2.Image = My.Resources.Resources.Heading
        Me.tlbHeading2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlbHeading2.Name = "tlbHeading2"
        Me.tlbHeading2.Size = New System.Drawing.Size(24, 24)
        Me.tlbHeading2.Text = "Heading 2"
        '
        'tlbParagraph
        '
        Me.tlbParagraph.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tlbParagraph.Image = My.Resources.Resources.Body_Font
        Me.tlbParagraph.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlbParagraph.Name = "tlbParagraph"
        Me.tlbParagraph.Size = New System.Drawing.Size(24, 24)
        Me.tlbParagraph.Text = "Paragraph / Body Text"
        '
        'tlbMonospace
        '
        Me.tlbMonospace.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tlbMonospace.Image = My.Resources.Resources.monospaced
        Me.tlbMonospace.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlbMonospace.Name = "tlbMonospace"
        Me.tlbMonospace.Size = New System.Drawing.Size(24, 24)
        Me.tlbMonospace.Text = "Monospace"
        '
        'tlbFontPreset
        '
        Me.tlbFontPreset.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tlbFontPreset.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tlbFavFont1, Me.tlbFavFont2, Me.tlbFavFont3})
        Me.tlbFontPreset.Image = My.Resources.Resources.font_preference
        Me.tlbFontPreset.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlbFontPreset.Name = "tlbFontPreset"
        Me.tlbFontPreset.Size = New System.Drawing.Size(33, 24)
        Me.tlbFontPreset.Text = "Fonts preset"
        '
        'tlbFavFont1
        '
        Me.tlbFavFont1.Name = "tlbFavFont1"
        Me.tlbFavFont1.Size = New System.Drawing.Size(122, 22)
        Me.tlbFavFont1.Text = "FavFont1"
        '
        'tlbFavFont2
        '
        Me.tlbFavFont2.Name = "tlbFavFont2"
        Me.tlbFavFont2.Size = New System.Drawing.Size(122, 22)
        Me.tlbFavFont2.Text = "FavFont2"
        '
        'tlbFavFont3
        '
        Me.tlbFavFont3.Name = "tlbFavFont3"
        Me.tlbFavFont3.Size = New System.Drawing.Size(122, 22)
        Me.tlbFavFont3.Text = "FavFont3"
        '
        'tlbFont
        '
        Me.tlbFont.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tlbFont.Image = CType(resources.GetObject("tlbFont.Image"), System.Drawing.Image)
        Me.tlbFont.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlbFont.Name = "tlbFont"
        Me.tlbFont.Size = New System.Drawing.Size(24, 24)
        Me.tlbFont.Text = "Font dialog"
        '
        'tlbFontColor
        '
        Me.tlbFontColor.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tlbFontColor.Image = My.Resources.Resources.color
        Me.tlbFontColor.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlbFontColor.Name = "tlbFontColor"
        Me.tlbFontColor.Size = New System.Drawing.Size(24, 24)
        Me.tlbFontColor.Text = "Font Color dialog"
        '
        'tlbFormatPainter
        '
        Me.tlbFormatPainter.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tlbFormatPainter.Image = My.Resources.Resources.brush
        Me.tlbFormatPainter.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlbFormatPainter.Name = "tlbFormatPainter"
        Me.tlbFormatPainter.Size = New System.Drawing.Size(24, 24)
        Me.tlbFormatPainter.Text = "Format painter"
        '
        'tlbList
        '
        Me.tlbList.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tlbList.Image = My.Resources.Resources.list
        Me.tlbList.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlbList.Name = "tlbList"
        Me.tlbList.Size = New System.Drawing.Size(24, 24)
        Me.tlbList.Text = "Bullet"
        '
        'tlbNumList
        '
        Me.tlbNumList.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tlbNumList.Image = My.Resources.Resources.number_list
        Me.tlbNumList.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlbNumList.Name = "tlbNumList"
        Me.tlbNumList.Size = New System.Drawing.Size(24, 24)
        Me.tlbNumList.Text = "Numbered List"
        '
        'tlbTable
        '
        Me.tlbTable.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tlbTable.Image = My.Resources.Resources.table1
        Me.tlbTable.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlbTable.Name = "tlbTable"
        Me.tlbTable.Size = New System.Drawing.Size(24, 24)
        Me.tlbTable.Text = "Insert table"
        '
        'tlbDraw
        '
        Me.tlbDraw.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tlbDraw.Image = My.Resources.Resources.draw
        Me.tlbDraw.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlbDraw.Name = "tlbDraw"
        Me.tlbDraw.Size = New System.Drawing.Size(24, 24)
        Me.tlbDraw.Text = "Draw freehand"
        '
        'tlbImage
        '
        Me.tlbImage.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tlbImage.Image = My.Resources.Resources.image
        Me.tlbImage.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlbImage.Name = "tlbImage"
        Me.tlbImage.Size = New System.Drawing.Size(24, 24)
        Me.tlbImage.Text = "Insert image"
        '
        'tlbAlign
        '
        Me.tlbAlign.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tlbAlign.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tlbAlignLeft, Me.tlbAlignCenter, Me.tlbAlignRight})
        Me.tlbAlign.Image = My.Resources.Resources.Align_Left
        Me.tlbAlign.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlbAlign.Name = "tlbAlign"
        Me.tlbAlign.Size = New System.Drawing.Size(33, 24)
        Me.tlbAlign.Text = "Alignment"
        '
        'tlbAlignLeft
        '
        Me.tlbAlignLeft.Image = My.Resources.Resources.Align_Left
        Me.tlbAlignLeft.Name = "tlbAlignLeft"
        Me.tlbAlignLeft.Size = New System.Drawing.Size(140, 22)
        Me.tlbAlignLeft.Text = "Align Left"
        '
        'tlbAlignCenter
        '
        Me.tlbAlignCenter.Image = My.Resources.Resources.Align_Center
        Me.tlbAlignCenter.Name = "tlbAlignCenter"
        Me.tlbAlignCenter.Size = New System.Drawing.Size(140, 22)
        Me.tlbAlignCenter.Text = "Align Center"
        '
        'tlbAlignRight
        '
        Me.tlbAlignRight.Image = My.Resources.Resources.Align_Right
        Me.tlbAlignRight.Name = "tlbAlignRight"
        Me.tlbAlignRight.Size = New System.Drawing.Size(140, 22)
        Me.tlbAlignRight.Text = "Align Right"
        '
        'tlbHighlight
        '
        Me.tlbHighlight.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tlbHighlight.Image = My.Resources.Resources.highlight_yellow
        Me.tlbHighlight.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlbHighlight.Name = "tlbHighlight"
        Me.tlbHighlight.Size = New System.Drawing.Size(24, 24)
        Me.tlbHighlight.Text = "Highlight"
        '
        'tlbFind
        '
        Me.tlbFind.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tlbFind.Image = My.Resources.Resources.find
        Me.tlbFind.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlbFind.Name = "tlbFind"
        Me.tlbFind.Size = New System.Drawing.Size(24, 24)
        Me.tlbFind.Text = "Find in current note"
        '
        'tlbCalculator
        '
        Me.tlbCalculator.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tlbCalculator.Image = My.Resources.Resources.calculator
        Me.tlbCalculator.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlbCalculator.Name = "tlbCalculator"
        Me.tlbCalculator.Size = New System.Drawing.Size(24, 24)
        Me.tlbCalculator.Text = "Inline Calculator"
        Me.tlbCalculator.ToolTipText = "Evaluates selected expression"
        '
        'tlbSpelling
        '
        Me.tlbSpelling.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tlbSpelling.Image = My.Resources.Resources.spelling
        Me.tlbSpelling.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlbSpelling.Name = "tlbSpelling"
        Me.tlbSpelling.Size = New System.Drawing.Size(24, 24)
        Me.tlbSpelling.Text = "Spell check"
        '
        'tlbClearBackColor
        '
        Me.tlbClearBackColor.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tlbClearBackColor.Image = My.Resources.Resources.Clear
        Me.tlbClearBackColor.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlbClearBackColor.Name = "tlbClearBackColor"
        Me.tlbClearBackColor.Size = New System.Drawing.Size(24, 24)
        Me.tlbClearBackColor.Text = "Clear back color"
        '
        'tlbExplorer
        '
        Me.tlbExplorer.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tlbExplorer.Image = My.Resources.Resources.Windows_Folder
        Me.tlbExplorer.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlbExplorer.Name = "tlbExplorer"
        Me.tlbExplorer.Size = New System.Drawing.Size(24, 24)
        Me.tlbExplorer.Text = "Windows Explorer"
        '
        'tlbRefererNote
        '
        Me.tlbRefererNote.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tlbRefererNote.Image = My.Resources.Resources.left_arrow
        Me.tlbRefererNote.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlbRefererNote.Name = "tlbRefererNote"
        Me.tlbRefererNote.Size = New System.Drawing.Size(24, 24)
        Me.tlbRefererNote.Text = "Go back to Referer Note"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.AutoSize = False
        Me.StatusStrip1.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripProgressBar1, Me.ToolStripStatusLabel3, Me.ToolStripStatusLabel1, Me.ToolStripStatusLabel4})
        Me.StatusStrip1.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 457)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Padding = New System.Windows.Forms.Padding(1, 0, 10, 0)
        Me.StatusStrip1.Size = New System.Drawing.Size(612, 20)
        Me.StatusStrip1.TabIndex = 1
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripProgressBar1
        '
        Me.ToolStripProgressBar1.Name = "ToolStripProgressBar1"
        Me.ToolStripProgressBar1.Size = New System.Drawing.Size(50, 14)
        Me.ToolStripProgressBar1.Step = 5
        '
        'ToolStripStatusLabel3
        '
        Me.ToolStripStatusLabel3.Name = "ToolStripStatusLabel3"
        Me.ToolStripStatusLabel3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ToolStripStatusLabel3.Size = New System.Drawing.Size(120, 15)
        Me.ToolStripStatusLabel3.Text = "ToolStripStatusLabel3"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(120, 15)
        Me.ToolStripStatusLabel1.Text = "ToolStripStatusLabel1"
        '
        'ToolStripStatusLabel4
        '
        Me.ToolStripStatusLabel4.Name = "ToolStripStatusLabel4"
        Me.ToolStripStatusLabel4.Size = New System.Drawing.Size(34, 15)
        Me.ToolStripStatusLabel4.Text = "Time"
        Me.ToolStripStatusLabel4.ToolTipText = "Current time, click for calendar"
        '
        'MenuStrip1
        '
        Me.MenuStrip1.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.mnuEdit, Me.mnuView, Me.mnuFormat, Me.mnuHelp})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Padding = New System.Windows.Forms.Padding(4, 2, 0, 2)
        Me.MenuStrip1.Size = New System.Drawing.Size(837, 24)
        Me.MenuStrip1.TabIndex = 2
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'mnuFile
        '
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFileNew, Me.mnuFileOpen, Me.mnuFileSave, Me.mnuSaveTarget, Me.ToolStripSeparator6, Me.mnuChangeNotesFolder, Me.mnuRecentFolder, Me.ToolStripSeparator18, Me.mnuNoteOps, Me.mnuFilePrint, Me.mnuImport, Me.mnuExport, Me.ToolStripSeparator7, Me.mnuFileExit})
        Me.mnuFile.Name = "mnuFile"
        Me.mnuFile.Size = New System.Drawing.Size(37, 20)
        Me.mnuFile.Text = "&File"
        '
        'mnuFileNew
        '
        Me.mnuFileNew.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuNewRTF, Me.mnuNewPTN})
        Me.mnuFileNew.Image = My.Resources.Resources._new
        Me.mnuFileNew.Name = "mnuFileNew"
        Me.mnuFileNew.Size = New System.Drawing.Size(194, 22)
        Me.mnuFileNew.Text = "&New"
        '
        'mnuNewRTF
        '
        Me.mnuNewRTF.Image = My.Resources.Resources.rtf
        Me.mnuNewRTF.Name = "mnuNewRTF"
        Me.mnuNewRTF.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
            Or System.Windows.Forms.Keys.N), System.Windows.Forms.Keys)
        Me.mnuNewRTF.Size = New System.Drawing.Size(228, 22)
        Me.mnuNewRTF.Text = "&Rich  Text Note"
        '
        'mnuNewPTN
        '
        Me.mnuNewPTN.Image = My.Resources.Resources.txt
        Me.mnuNewPTN.Name = "mnuNewPTN"
        Me.mnuNewPTN.Size = New System.Drawing.Size(228, 22)
        Me.mnuNewPTN.Text = "&Plain Text Note"
        '
        'mnuFileOpen
        '
        Me.mnuFileOpen.Image = My.Resources.Resources.open
        Me.mnuFileOpen.Name = "mnuFileOpen"
        Me.mnuFileOpen.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
            Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
        Me.mnuFileOpen.Size = New System.Drawing.Size(194, 22)
        Me.mnuFileOpen.Text = "&Open..."
        Me.mnuFileOpen.ToolTipText = "To open file outside of notes folder"
        '
        'mnuFileSave
        '
        Me.mnuFileSave.Image = My.Resources.Resources.save
        Me.mnuFileSave.Name = "mnuFileSave"
        Me.mnuFileSave.ShortcutKeys = System.Windows.Forms.Keys.F10
        Me.mnuFileSave.Size = New System.Drawing.Size(194, 22)
        Me.mnuFileSave.Text = "&Save"
        Me.mnuFileSave.ToolTipText = "To save currently active note"
        '
        'mnuSaveTarget
        '
        Me.mnuSaveTarget.Image = My.Resources.Resources.save
        Me.mnuSaveTarget.Name = "mnuSaveTarget"
        Me.mnuSaveTarget.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.W), System.Windows.Forms.Keys)
        Me.mnuSaveTarget.Size = New System.Drawing.Size(194, 22)
        Me.mnuSaveTarget.Text = "Save &As..."
        Me.mnuSaveTarget.ToolTipText = "To save currently active note as new note file"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(191, 6)
        '
        'mnuChangeNotesFolder
        '
        Me.mnuChangeNotesFolder.Image = My.Resources.Resources.folder_green
        Me.mnuChangeNotesFolder.Name = "mnuChangeNotesFolder"
        Me.mnuChangeNotesFolder.Size = New System.Drawing.Size(194, 22)
        Me.mnuChangeNotesFolder.Text = "Change Notes &Folder..."
        Me.mnuChangeNotesFolder.ToolTipText = "Temporarily change notes folder"
        '
        'mnuRecentFolder
        '
        Me.mnuRecentFolder.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuRecentFolder0, Me.mnuRecentFolder1, Me.mnuRecentFolder2})
        Me.mnuRecentFolder.Image = My.Resources.Resources.Folder_teal_recent
        Me.mnuRecentFolder.Name = "mnuRecentFolder"
        Me.mnuRecentFolder.Size = New System.Drawing.Size(194, 22)
        Me.mnuRecentFolder.Text = "Recent Folders"
        '
        'mnuRecentFolder0
        '
        Me.mnuRecentFolder0.Name = "mnuRecentFolder0"
        Me.mnuRecentFolder0.Size = New System.Drawing.Size(117, 22)
        Me.mnuRecentFolder0.Text = "<none>"
        '
        'mnuRecentFolder1
        '
        Me.mnuRecentFolder1.Name = "mnuRecentFolder1"
        Me.mnuRecentFolder1.Size = New System.Drawing.Size(117, 22)
        Me.mnuRecentFolder1.Text = "<none>"
        '
        'mnuRecentFolder2
        '
        Me.mnuRecentFolder2.Name = "mnuRecentFolder2"
        Me.mnuRecentFolder2.Size = New System.Drawing.Size(117, 22)
        Me.mnuRecentFolder2.Text = "<none>"
        '
        'ToolStripSeparator18
        '
        Me.ToolStripSeparator18.Name = "ToolStripSeparator18"
        Me.ToolStripSeparator18.Size = New System.Drawing.Size(191, 6)
        '
        'mnuNoteOps
        '
        Me.mnuNoteOps.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuArchiveNote, Me.mnuFileBackup, Me.mnuDeleteNote, Me.mnuRenameNote})
        Me.mnuNoteOps.Image = My.Resources.Resources.move
        Me.mnuNoteOps.Name = "mnuNoteOps"
        Me.mnuNoteOps.Size = New System.Drawing.Size(194, 22)
        Me.mnuNoteOps.Text = "F&ile operations"
        '
        'mnuArchiveNote
        '
        Me.mnuArchiveNote.Image = My.Resources.Resources.Archive
        Me.mnuArchiveNote.Name = "mnuArchiveNote"
        Me.mnuArchiveNote.Size = New System.Drawing.Size(189, 22)
        Me.mnuArchiveNote.Text = "&Archive note..."
        Me.mnuArchiveNote.ToolTipText = "Moves note to Archive folder"
        '
        'mnuFileBackup
        '
        Me.mnuFileBackup.Image = My.Resources.Resources.backup
        Me.mnuFileBackup.Name = "mnuFileBackup"
        Me.mnuFileBackup.Size = New System.Drawing.Size(189, 22)
        Me.mnuFileBackup.Text = "&Backup"
        Me.mnuFileBackup.ToolTipText = "Zips note and moves to backup folder"
        '
        'mnuDeleteNote
        '
        Me.mnuDeleteNote.Image = My.Resources.Resources.delete
        Me.mnuDeleteNote.Name = "mnuDeleteNote"
        Me.mnuDeleteNote.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F4), System.Windows.Forms.Keys)
        Me.mnuDeleteNote.Size = New System.Drawing.Size(189, 22)
        Me.mnuDeleteNote.Text = "&Delete note..."
        Me.mnuDeleteNote.ToolTipText = "Deletes selected note"
        '
        'mnuRenameNote
        '
        Me.mnuRenameNote.Image = My.Resources.Resources.redo
        Me.mnuRenameNote.Name = "mnuRenameNote"
        Me.mnuRenameNote.Size = New System.Drawing.Size(189, 22)
        Me.mnuRenameNote.Text = "Re&name note..."
        '
        'mnuFilePrint
        '
        Me.mnuFilePrint.Image = My.Resources.Resources.print
        Me.mnuFilePrint.Name = "mnuFilePrint"
        Me.mnuFilePrint.Size = New System.Drawing.Size(194, 22)
        Me.mnuFilePrint.Text = "&Print..."
        '
        'mnuImport
        '
        Me.mnuImport.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuImportDocx, Me.mnuImportHtml})
        Me.mnuImport.Image = My.Resources.Resources.right_arrow
        Me.mnuImport.Name = "mnuImport"
        Me.mnuImport.Size = New System.Drawing.Size(194, 22)
        Me.mnuImport.Text = "I&mport"
        '
        'mnuImportDocx
        '
        Me.mnuImportDocx.Name = "mnuImportDocx"
        Me.mnuImportDocx.Size = New System.Drawing.Size(155, 22)
        Me.mnuImportDocx.Text = "Import &DOCX..."
        '
        'mnuImportHtml
        '
        Me.mnuImportHtml.Name = "mnuImportHtml"
        Me.mnuImportHtml.Size = New System.Drawing.Size(155, 22)
        Me.mnuImportHtml.Text = "Import &HTML..."
        '
        'mnuExport
        '
        Me.mnuExport.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuExportHtml})
        Me.mnuExport.Image = My.Resources.Resources.left_arrow
        Me.mnuExport.Name = "mnuExport"
        Me.mnuExport.Size = New System.Drawing.Size(194, 22)
        Me.mnuExport.Text = "E&xport"
        '
        'mnuExportHtml
        '
        Me.mnuExportHtml.Name = "mnuExportHtml"
        Me.mnuExportHtml.Size = New System.Drawing.Size(152, 22)
        Me.mnuExportHtml.Text = "Export &HTML..."
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(191, 6)
        '
        'mnuFileExit
        '
        Me.mnuFileExit.Image = My.Resources.Resources._exit
        Me.mnuFileExit.Name = "mnuFileExit"
        Me.mnuFileExit.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Q), System.Windows.Forms.Keys)
        Me.mnuFileExit.Size = New System.Drawing.Size(194, 22)
        Me.mnuFileExit.Text = "&Quit"
        Me.mnuFileExit.ToolTipText = "Quit this application"
        '
        'mnuEdit
        '
        Me.mnuEdit.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuEditUndo, Me.mnuEditRedo, Me.mnuEditCut, Me.mnuEditCopy, Me.mnuEditPaste, Me.ToolStripSeparator5, Me.mnuDraw, Me.mnuInsert, Me.mnuFormatPainter, Me.ToolStripSeparator3, Me.mnuFind, Me.mnuFindNext, Me.mnuEditFind, Me.mnuEditReplace})
        Me.mnuEdit.Name = "mnuEdit"
        Me.mnuEdit.Size = New System.Drawing.Size(39, 20)
        Me.mnuEdit.Text = "&Edit"
        '
        'mnuEditUndo
        '
        Me.mnuEditUndo.Image = My.Resources.Resources.undo
        Me.mnuEditUndo.Name = "mnuEditUndo"
        Me.mnuEditUndo.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Z), System.Windows.Forms.Keys)
        Me.mnuEditUndo.Size = New System.Drawing.Size(195, 22)
        Me.mnuEditUndo.Text = "&Undo"
        '
        'mnuEditRedo
        '
        Me.mnuEditRedo.Image = My.Resources.Resources.redo
        Me.mnuEditRedo.Name = "mnuEditRedo"
        Me.mnuEditRedo.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Y), System.Windows.Forms.Keys)
        Me.mnuEditRedo.Size = New System.Drawing.Size(195, 22)
        Me.mnuEditRedo.Text = "R&edo"
        '
        'mnuEditCut
        '
        Me.mnuEditCut.Image = My.Resources.Resources.cut
        Me.mnuEditCut.Name = "mnuEditCut"
        Me.mnuEditCut.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.mnuEditCut.Size = New System.Drawing.Size(195, 22)
        Me.mnuEditCut.Text = "Cu&t"
        '
        'mnuEditCopy
        '
        Me.mnuEditCopy.Image = My.Resources.Resources.copy
        Me.mnuEditCopy.Name = "mnuEditCopy"
        Me.mnuEditCopy.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Insert), System.Windows.Forms.Keys)
        Me.mnuEditCopy.Size = New System.Drawing.Size(195, 22)
        Me.mnuEditCopy.Text = "&Copy"
        '
        'mnuEditPaste
        '
        Me.mnuEditPaste.Image = My.Resources.Resources.paste
        Me.mnuEditPaste.Name = "mnuEditPaste"
        Me.mnuEditPaste.ShortcutKeys = CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.Insert), System.Windows.Forms.Keys)
        Me.mnuEditPaste.Size = New System.Drawing.Size(195, 22)
        Me.mnuEditPaste.Text = "&Paste"
        Me.mnuEditPaste.ToolTipText = "Text or image from clipboard can be pasted in note."
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(192, 6)
        '
        'mnuDraw
        '
        Me.mnuDraw.Image = My.Resources.Resources.draw
        Me.mnuDraw.Name = "mnuDraw"
        Me.mnuDraw.Size = New System.Drawing.Size(195, 22)
        Me.mnuDraw.Text = "Dra&w..."
        Me.mnuDraw.ToolTipText = "Launch Doodl app for sketch"
        '
        'mnuInsert
        '
        Me.mnuInsert.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFormatTable, Me.mnuInsertImage, Me.mnuInsertObject, Me.mnuCheckedBox, Me.mnuUncheckedBox, Me.mnuLine, Me.mnuFavSymbol})
        Me.mnuInsert.Image = My.Resources.Resources.objects
        Me.mnuInsert.Name = "mnuInsert"
        Me.mnuInsert.Size = New System.Drawing.Size(195, 22)
        Me.mnuInsert.Text = "&Insert"
        '
        'mnuFormatTable
        '
        Me.mnuFormatTable.Image = My.Resources.Resources.table1
        Me.mnuFormatTable.Name = "mnuFormatTable"
        Me.mnuFormatTable.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.T), System.Windows.Forms.Keys)
        Me.mnuFormatTable.Size = New System.Drawing.Size(212, 22)
        Me.mnuFormatTable.Text = "&Table..."
        '
        'mnuInsertImage
        '
        Me.mnuInsertImage.Image = My.Resources.Resources.image
        Me.mnuInsertImage.Name = "mnuInsertImage"
        Me.mnuInsertImage.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
            Or System.Windows.Forms.Keys.M), System.Windows.Forms.Keys)
        Me.mnuInsertImage.Size = New System.Drawing.Size(212, 22)
        Me.mnuInsertImage.Text = "I&mage file..."
        '
        'mnuInsertObject
        '
        Me.mnuInsertObject.Image = My.Resources.Resources.clip
        Me.mnuInsertObject.Name = "mnuInsertObject"
        Me.mnuInsertObject.Size = New System.Drawing.Size(212, 22)
        Me.mnuInsertObject.Text = "&Attachment..."
        Me.mnuInsertObject.ToolTipText = "Insert object or file from disk"
        '
        'mnuCheckedBox
        '
        Me.mnuCheckedBox.Image = My.Resources.Resources.check
        Me.mnuCheckedBox.Name = "mnuCheckedBox"
        Me.mnuCheckedBox.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D7), System.Windows.Forms.Keys)
        Me.mnuCheckedBox.Size = New System.Drawing.Size(212, 22)
        Me.mnuCheckedBox.Text = "Checked box"
        '
        'mnuUncheckedBox
        '
        Me.mnuUncheckedBox.Image = My.Resources.Resources.Rectangle
        Me.mnuUncheckedBox.Name = "mnuUncheckedBox"
        Me.mnuUncheckedBox.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D8), System.Windows.Forms.Keys)
        Me.mnuUncheckedBox.Size = New System.Drawing.Size(212, 22)
        Me.mnuUncheckedBox.Text = "Unchecked box"
        '
        'mnuLine
        '
        Me.mnuLine.Image = My.Resources.Resources.line_horizontal
        Me.mnuLine.Name = "mnuLine"
        Me.mnuLine.Size = New System.Drawing.Size(212, 22)
        Me.mnuLine.Text = "&Line"
        '
        'mnuFavSymbol
        '
        Me.mnuFavSymbol.Name = "mnuFavSymbol"
        Me.mnuFavSymbol.ShortcutKeys = CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F6), System.Windows.Forms.Keys)
        Me.mnuFavSymbol.Size = New System.Drawing.Size(212, 22)
        Me.mnuFavSymbol.Text = "Fa&vorite Symbol"
        Me.mnuFavSymbol.ToolTipText = "As defined in configuration file"
        '
        'mnuFormatPainter
        '
        Me.mnuFormatPainter.Image = My.Resources.Resources.brush
        Me.mnuFormatPainter.Name = "mnuFormatPainter"
        Me.mnuFormatPainter.ShortcutKeys = System.Windows.Forms.Keys.F11
        Me.mnuFormatPainter.Size = New System.Drawing.Size(195, 22)
        Me.mnuFormatPainter.Text = "F&ormat Painter"
        Me.mnuFormatPainter.ToolTipText = "Copy current format to apply elsewhere in note"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(192, 6)
        '
        'mnuFind
        '
        Me.mnuFind.Image = My.Resources.Resources.find
        Me.mnuFind.Name = "mnuFind"
        Me.mnuFind.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F), System.Windows.Forms.Keys)
        Me.mnuFind.Size = New System.Drawing.Size(195, 22)
        Me.mnuFind.Text = "&Find..."
        '
        'mnuFindNext
        '
        Me.mnuFindNext.Image = My.Resources.Resources.find
        Me.mnuFindNext.Name = "mnuFindNext"
        Me.mnuFindNext.ShortcutKeys = System.Windows.Forms.Keys.F3
        Me.mnuFindNext.Size = New System.Drawing.Size(195, 22)
        Me.mnuFindNext.Text = "Find &Next"
        '
        'mnuEditFind
        '
        Me.mnuEditFind.Image = My.Resources.Resources.binoculars
        Me.mnuEditFind.Name = "mnuEditFind"
        Me.mnuEditFind.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
            Or System.Windows.Forms.Keys.F), System.Windows.Forms.Keys)
        Me.mnuEditFind.Size = New System.Drawing.Size(195, 22)
        Me.mnuEditFind.Text = "Find A&ll..."
        Me.mnuEditFind.ToolTipText = "Highlight all occurrences of searched string in current note"
        '
        'mnuEditReplace
        '
        Me.mnuEditReplace.Image = My.Resources.Resources.replace
        Me.mnuEditReplace.Name = "mnuEditReplace"
        Me.mnuEditReplace.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.R), System.Windows.Forms.Keys)
        Me.mnuEditReplace.Size = New System.Drawing.Size(195, 22)
        Me.mnuEditReplace.Text = "&Replace..."
        Me.mnuEditReplace.ToolTipText = "Replace all occurrences of searched string in current note"
        '
        'mnuView
        '
        Me.mnuView.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuSort, Me.ToolStripSeparator19, Me.mnuReadOnly, Me.mnuReadWrite, Me.ToolStripSeparator16, Me.mnuResetSplitter, Me.mnuViewShowSelectedFontName, Me.ToolStripSeparator8, Me.mnuSearchInFiles, Me.mnuShowAllFiles, Me.mnuAdvanced, Me.ToolStripSeparator15, Me.mnuSpellCheck, Me.mnuUserDictionary, Me.mnuClearBackColor, Me.mnuDarkMode, Me.ToolStripSeparator9, Me.mnuTools, Me.mnuFileCount})
        Me.mnuView.Name = "mnuView"
        Me.mnuView.Size = New System.Drawing.Size(44, 20)
        Me.mnuView.Text = "&View"
        '
        'mnuSort
        '
        Me.mnuSort.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuSortLastWriteTime, Me.mnuSortName})
        Me.mnuSort.Image = My.Resources.Resources.sort
        Me.mnuSort.Name = "mnuSort"
        Me.mnuSort.Size = New System.Drawing.Size(222, 26)
        Me.mnuSort.Text = "Sort &files"
        '
        'mnuSortLastWriteTime
        '
        Me.mnuSortLastWriteTime.Image = My.Resources.Resources.Sort_Time_2
        Me.mnuSortLastWriteTime.Name = "mnuSortLastWriteTime"
        Me.mnuSortLastWriteTime.ShortcutKeys = System.Windows.Forms.Keys.F7
        Me.mnuSortLastWriteTime.Size = New System.Drawing.Size(170, 22)
        Me.mnuSortLastWriteTime.Text = "&Last write time"
        '
        'mnuSortName
        '
        Me.mnuSortName.Image = My.Resources.Resources.Sort_A_Z
        Me.mnuSortName.Name = "mnuSortName"
        Me.mnuSortName.ShortcutKeys = System.Windows.Forms.Keys.F8
        Me.mnuSortName.Size = New System.Drawing.Size(170, 22)
        Me.mnuSortName.Text = "&Name"
        '
        'ToolStripSeparator19
        '
        Me.ToolStripSeparator19.Name = "ToolStripSeparator19"
        Me.ToolStripSeparator19.Size = New System.Drawing.Size(219, 6)
        '
        'mnuReadOnly
        '
        Me.mnuReadOnly.Name = "mnuReadOnly"
        Me.mnuReadOnly.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F5), System.Windows.Forms.Keys)
        Me.mnuReadOnly.Size = New System.Drawing.Size(222, 26)
        Me.mnuReadOnly.Text = "Read &Only"
        '
        'mnuReadWrite
        '
        Me.mnuReadWrite.Checked = True
        Me.mnuReadWrite.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mnuReadWrite.Name = "mnuReadWrite"
        Me.mnuReadWrite.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F6), System.Windows.Forms.Keys)
        Me.mnuReadWrite.Size = New System.Drawing.Size(222, 26)
        Me.mnuReadWrite.Text = "Read &Write"
        '
        'ToolStripSeparator16
        '
        Me.ToolStripSeparator16.Name = "ToolStripSeparator16"
        Me.ToolStripSeparator16.Size = New System.Drawing.Size(219, 6)
        '
        'mnuResetSplitter
        '
        Me.mnuResetSplitter.Image = My.Resources.Resources.layout
        Me.mnuResetSplitter.Name = "mnuResetSplitter"
        Me.mnuResetSplitter.ShortcutKeys = System.Windows.Forms.Keys.F4
        Me.mnuResetSplitter.Size = New System.Drawing.Size(222, 26)
        Me.mnuResetSplitter.Text = "&Reset Splitter"
        '
        'mnuViewShowSelectedFontName
        '
        Me.mnuViewShowSelectedFontName.Image = My.Resources.Resources.Font1
        Me.mnuViewShowSelectedFontName.Name = "mnuViewShowSelectedFontName"
        Me.mnuViewShowSelectedFontName.ShortcutKeys = CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F11), System.Windows.Forms.Keys)
        Me.mnuViewShowSelectedFontName.Size = New System.Drawing.Size(222, 26)
        Me.mnuViewShowSelectedFontName.Text = "Show font name"
        Me.mnuViewShowSelectedFontName.ToolTipText = "Show selected font name"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(219, 6)
        '
        'mnuSearchInFiles
        '
        Me.mnuSearchInFiles.Image = My.Resources.Resources.binoculars
        Me.mnuSearchInFiles.Name = "mnuSearchInFiles"
        Me.mnuSearchInFiles.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F3), System.Windows.Forms.Keys)
        Me.mnuSearchInFiles.Size = New System.Drawing.Size(222, 26)
        Me.mnuSearchInFiles.Text = "&Search in files"
        Me.mnuSearchInFiles.ToolTipText = "Same as clicking Search button"
        '
        'mnuShowAllFiles
        '
        Me.mnuShowAllFiles.Image = My.Resources.Resources.folder
        Me.mnuShowAllFiles.Name = "mnuShowAllFiles"
        Me.mnuShowAllFiles.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.J), System.Windows.Forms.Keys)
        Me.mnuShowAllFiles.Size = New System.Drawing.Size(222, 26)
        Me.mnuShowAllFiles.Text = "Sho&w All files"
        Me.mnuShowAllFiles.ToolTipText = "Same as clicking Show All button"
        '
        'mnuAdvanced
        '
        Me.mnuAdvanced.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuEditConfig, Me.UsingOtherApplicationToolStripMenuItem, Me.mnuBuildIndex, Me.TagListToolStripMenuItem, Me.mnuHeadingTree, Me.mnuDelimTextTable, Me.mnuCopyPasteRtfCode})
        Me.mnuAdvanced.Image = My.Resources.Resources.warning
        Me.mnuAdvanced.Name = "mnuAdvanced"
        Me.mnuAdvanced.Size = New System.Drawing.Size(222, 26)
        Me.mnuAdvanced.Text = "A&dvanced"
        '
        'mnuEditConfig
        '
        Me.mnuEditConfig.Image = My.Resources.Resources.exclaim
        Me.mnuEditConfig.Name = "mnuEditConfig"
        Me.mnuEditConfig.Size = New System.Drawing.Size(211, 22)
        Me.mnuEditConfig.Text = "Edit &Configuration..."
        '
        'UsingOtherApplicationToolStripMenuItem
        '
        Me.UsingOtherApplicationToolStripMenuItem.Image = My.Resources.Resources.Apps
        Me.UsingOtherApplicationToolStripMenuItem.Name = "UsingOtherApplicationToolStripMenuItem"
        Me.UsingOtherApplicationToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F5
        Me.UsingOtherApplicationToolStripMenuItem.Size = New System.Drawing.Size(211, 22)
        Me.UsingOtherApplicationToolStripMenuItem.Text = "&Open in external app..."
        Me.UsingOtherApplicationToolStripMenuItem.ToolTipText = "Open selected note using external appilication"
        '
        'mnuBuildIndex
        '
        Me.mnuBuildIndex.Image = My.Resources.Resources.replace
        Me.mnuBuildIndex.Name = "mnuBuildIndex"
        Me.mnuBuildIndex.Size = New System.Drawing.Size(211, 22)
        Me.mnuBuildIndex.Text = "Build Search Inde&x..."
        Me.mnuBuildIndex.ToolTipText = "Rebuild search index database"
        '
        'TagListToolStripMenuItem
        '
        Me.TagListToolStripMenuItem.Image = My.Resources.Resources.tag
        Me.TagListToolStripMenuItem.Name = "TagListToolStripMenuItem"
        Me.TagListToolStripMenuItem.Size = New System.Drawing.Size(211, 22)
        Me.TagListToolStripMenuItem.Text = "&Tag list..."
        '
        'mnuHeadingTree
        '
        Me.mnuHeadingTree.Image = My.Resources.Resources.tree1
        Me.mnuHeadingTree.Name = "mnuHeadingTree"
        Me.mnuHeadingTree.ShortcutKeys = System.Windows.Forms.Keys.F9
        Me.mnuHeadingTree.Size = New System.Drawing.Size(211, 22)
        Me.mnuHeadingTree.Text = "&Heading Tree"
        Me.mnuHeadingTree.ToolTipText = "See note headings as tree"
        '
        'mnuDelimTextTable
        '
        Me.mnuDelimTextTable.Image = My.Resources.Resources.table1
        Me.mnuDelimTextTable.Name = "mnuDelimTextTable"
        Me.mnuDelimTextTable.Size = New System.Drawing.Size(211, 22)
        Me.mnuDelimTextTable.Text = "Delimited text to table"
        Me.mnuDelimTextTable.ToolTipText = "Convert delimited clipboard text to table"
        '
        'mnuCopyPasteRtfCode
        '
        Me.mnuCopyPasteRtfCode.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CopyRTFCodeToolStripMenuItem, Me.PasteRTFCodeToolStripMenuItem})
        Me.mnuCopyPasteRtfCode.Image = My.Resources.Resources.wrench
        Me.mnuCopyPasteRtfCode.Name = "mnuCopyPasteRtfCode"
        Me.mnuCopyPasteRtfCode.Size = New System.Drawing.Size(211, 22)
        Me.mnuCopyPasteRtfCode.Text = "Co&py/Paste RTF code"
        '
        'CopyRTFCodeToolStripMenuItem
        '
        Me.CopyRTFCodeToolStripMenuItem.Image = My.Resources.Resources.copy
        Me.CopyRTFCodeToolStripMenuItem.Name = "CopyRTFCodeToolStripMenuItem"
        Me.CopyRTFCodeToolStripMenuItem.Size = New System.Drawing.Size(153, 22)
        Me.CopyRTFCodeToolStripMenuItem.Text = "Copy RTF code"
        Me.CopyRTFCodeToolStripMenuItem.ToolTipText = "Copies selected text's RTF code to clipboard for debugging"
        '
        'PasteRTFCodeToolStripMenuItem
        '
        Me.PasteRTFCodeToolStripMenuItem.Image = My.Resources.Resources.paste
        Me.PasteRTFCodeToolStripMenuItem.Name = "PasteRTFCodeToolStripMenuItem"
        Me.PasteRTFCodeToolStripMenuItem.Size = New System.Drawing.Size(153, 22)
        Me.PasteRTFCodeToolStripMenuItem.Text = "Paste RTF code"
        Me.PasteRTFCodeToolStripMenuItem.ToolTipText = "Pastes RTF code from clipboard"
        '
        'ToolStripSeparator15
        '
        Me.ToolStripSeparator15.Name = "ToolStripSeparator15"
        Me.ToolStripSeparator15.Size = New System.Drawing.Size(219, 6)
        '
        'mnuSpellCheck
        '
        Me.mnuSpellCheck.Image = My.Resources.Resources.spelling
        Me.mnuSpellCheck.Name = "mnuSpellCheck"
        Me.mnuSpellCheck.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F7), System.Windows.Forms.Keys)
        Me.mnuSpellCheck.Size = New System.Drawing.Size(222, 26)
        Me.mnuSpellCheck.Text = "S&pell check"
        '
        'mnuUserDictionary
        '
        Me.mnuUserDictionary.Image = My.Resources.Resources.dictionary
        Me.mnuUserDictionary.Name = "mnuUserDictionary"
        Me.mnuUserDictionary.Size = New System.Drawing.Size(222, 26)
        Me.mnuUserDictionary.Text = "&User Dictionary"
        '
        'mnuClearBackColor
        '
        Me.mnuClearBackColor.Image = My.Resources.Resources.Clear
        Me.mnuClearBackColor.Name = "mnuClearBackColor"
        Me.mnuClearBackColor.ShortcutKeys = System.Windows.Forms.Keys.F12
        Me.mnuClearBackColor.Size = New System.Drawing.Size(222, 26)
        Me.mnuClearBackColor.Text = "Clear &Back Color"
        '
        'mnuDarkMode
        '
        Me.mnuDarkMode.Image = My.Resources.Resources.black_and_white
        Me.mnuDarkMode.Name = "mnuDarkMode"
        Me.mnuDarkMode.Size = New System.Drawing.Size(222, 26)
        Me.mnuDarkMode.Text = "Dark &mode"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(219, 6)
        '
        'mnuTools
        '
        Me.mnuTools.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuCalendar, Me.mnuTimer, Me.mnuCalc, Me.mnuExplorer, Me.NoteBoardToolStripMenuItem})
        Me.mnuTools.Image = My.Resources.Resources.Tools
        Me.mnuTools.Name = "mnuTools"
        Me.mnuTools.Size = New System.Drawing.Size(222, 26)
        Me.mnuTools.Text = "T&ools"
        '
        'mnuCalendar
        '
        Me.mnuCalendar.Image = My.Resources.Resources.calendar
        Me.mnuCalendar.Name = "mnuCalendar"
        Me.mnuCalendar.Size = New System.Drawing.Size(212, 22)
        Me.mnuCalendar.Text = "&Calendar"
        '
        'mnuTimer
        '
        Me.mnuTimer.Image = My.Resources.Resources.Clock_Forward
        Me.mnuTimer.Name = "mnuTimer"
        Me.mnuTimer.Size = New System.Drawing.Size(212, 22)
        Me.mnuTimer.Text = "&Timer"
        '
        'mnuCalc
        '
        Me.mnuCalc.Image = My.Resources.Resources.calculator
        Me.mnuCalc.Name = "mnuCalc"
        Me.mnuCalc.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F11), System.Windows.Forms.Keys)
        Me.mnuCalc.Size = New System.Drawing.Size(212, 22)
        Me.mnuCalc.Text = "Inline Calculator"
        Me.mnuCalc.ToolTipText = "Evaluates selected expression"
        '
        'mnuExplorer
        '
        Me.mnuExplorer.Image = My.Resources.Resources.Windows_Folder
        Me.mnuExplorer.Name = "mnuExplorer"
        Me.mnuExplorer.Size = New System.Drawing.Size(212, 22)
        Me.mnuExplorer.Text = "Windows E&xplorer"
        Me.mnuExplorer.ToolTipText = "Launch Windows Explorer"
        '
        'NoteBoardToolStripMenuItem
        '
        Me.NoteBoardToolStripMenuItem.Image = My.Resources.Resources.layout
        Me.NoteBoardToolStripMenuItem.Name = "NoteBoardToolStripMenuItem"
        Me.NoteBoardToolStripMenuItem.Size = New System.Drawing.Size(212, 22)
        Me.NoteBoardToolStripMenuItem.Text = "Note &Board"
        Me.NoteBoardToolStripMenuItem.ToolTipText = "View other notes while working on current note"
        '
        'mnuFileCount
        '
        Me.mnuFileCount.Image = My.Resources.Resources.count
        Me.mnuFileCount.Name = "mnuFileCount"
        Me.mnuFileCount.Size = New System.Drawing.Size(222, 26)
        Me.mnuFileCount.Text = "F&ile count"
        '
        'mnuFormat
        '
        Me.mnuFormat.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFormatBold, Me.mnuFormatItalic, Me.mnuFormatUnderline, Me.mnuFormatStrikethru, Me.mnuFormatRegular, Me.ToolStripSeparator1, Me.mnuFormatFont, Me.mnuFontColor, Me.mnuAlign, Me.mnuIncreaseFont, Me.mnuDecreaseFont, Me.mnuFormatPreset, Me.ToolStripSeparator2, Me.mnuFormatBullet, Me.mnuFormatNumList, Me.mnuEquation, Me.ToolStripSeparator14, Me.mnuWordWrap, Me.mnuSecure})
        Me.mnuFormat.Name = "mnuFormat"
        Me.mnuFormat.Size = New System.Drawing.Size(57, 20)
        Me.mnuFormat.Text = "For&mat"
        '
        'mnuFormatBold
        '
        Me.mnuFormatBold.Image = My.Resources.Resources.bold
        Me.mnuFormatBold.Name = "mnuFormatBold"
        Me.mnuFormatBold.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.B), System.Windows.Forms.Keys)
        Me.mnuFormatBold.Size = New System.Drawing.Size(242, 22)
        Me.mnuFormatBold.Text = "&Bold"
        '
        'mnuFormatItalic
        '
        Me.mnuFormatItalic.Image = My.Resources.Resources.italic
        Me.mnuFormatItalic.Name = "mnuFormatItalic"
        Me.mnuFormatItalic.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.I), System.Windows.Forms.Keys)
        Me.mnuFormatItalic.Size = New System.Drawing.Size(242, 22)
        Me.mnuFormatItalic.Text = "&Italic"
        '
        'mnuFormatUnderline
        '
        Me.mnuFormatUnderline.Image = My.Resources.Resources.underline2
        Me.mnuFormatUnderline.Name = "mnuFormatUnderline"
        Me.mnuFormatUnderline.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.U), System.Windows.Forms.Keys)
        Me.mnuFormatUnderline.Size = New System.Drawing.Size(242, 22)
        Me.mnuFormatUnderline.Text = "&Underline"
        '
        'mnuFormatStrikethru
        '
        Me.mnuFormatStrikethru.Image = My.Resources.Resources.strikethru2
        Me.mnuFormatStrikethru.Name = "mnuFormatStrikethru"
        Me.mnuFormatStrikethru.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.K), System.Windows.Forms.Keys)
        Me.mnuFormatStrikethru.Size = New System.Drawing.Size(242, 22)
        Me.mnuFormatStrikethru.Text = "Stri&kethru"
        '
        'mnuFormatRegular
        '
        Me.mnuFormatRegular.Image = My.Resources.Resources.Body_Font
        Me.mnuFormatRegular.Name = "mnuFormatRegular"
        Me.mnuFormatRegular.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D0), System.Windows.Forms.Keys)
        Me.mnuFormatRegular.Size = New System.Drawing.Size(242, 22)
        Me.mnuFormatRegular.Text = "Re&gular"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(239, 6)
        '
        'mnuFormatFont
        '
        Me.mnuFormatFont.Image = My.Resources.Resources.Font1
        Me.mnuFormatFont.Name = "mnuFormatFont"
        Me.mnuFormatFont.Size = New System.Drawing.Size(242, 22)
        Me.mnuFormatFont.Text = "&Font..."
        '
        'mnuFontColor
        '
        Me.mnuFontColor.Image = My.Resources.Resources.color
        Me.mnuFontColor.Name = "mnuFontColor"
        Me.mnuFontColor.Size = New System.Drawing.Size(242, 22)
        Me.mnuFontColor.Text = "Font &Color..."
        '
        'mnuAlign
        '
        Me.mnuAlign.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuAlignLeft, Me.mnuAlignCenter, Me.mnuAlignRight})
        Me.mnuAlign.Image = My.Resources.Resources.Align_Left
        Me.mnuAlign.Name = "mnuAlign"
        Me.mnuAlign.Size = New System.Drawing.Size(242, 22)
        Me.mnuAlign.Text = "&Alighment"
        '
        'mnuAlignLeft
        '
        Me.mnuAlignLeft.Image = My.Resources.Resources.Align_Left
        Me.mnuAlignLeft.Name = "mnuAlignLeft"
        Me.mnuAlignLeft.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
            Or System.Windows.Forms.Keys.L), System.Windows.Forms.Keys)
        Me.mnuAlignLeft.Size = New System.Drawing.Size(183, 22)
        Me.mnuAlignLeft.Text = "Left"
        '
        'mnuAlignCenter
        '
        Me.mnuAlignCenter.Image = My.Resources.Resources.Align_Center
        Me.mnuAlignCenter.Name = "mnuAlignCenter"
        Me.mnuAlignCenter.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
            Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.mnuAlignCenter.Size = New System.Drawing.Size(183, 22)
        Me.mnuAlignCenter.Text = "Center"
        '
        'mnuAlignRight
        '
        Me.mnuAlignRight.Image = My.Resources.Resources.Align_Right
        Me.mnuAlignRight.Name = "mnuAlignRight"
        Me.mnuAlignRight.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
            Or System.Windows.Forms.Keys.R), System.Windows.Forms.Keys)
        Me.mnuAlignRight.Size = New System.Drawing.Size(183, 22)
        Me.mnuAlignRight.Text = "Right"
        '
        'mnuIncreaseFont
        '
        Me.mnuIncreaseFont.Image = My.Resources.Resources.up_arrow
        Me.mnuIncreaseFont.Name = "mnuIncreaseFont"
        Me.mnuIncreaseFont.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
            Or System.Windows.Forms.Keys.I), System.Windows.Forms.Keys)
        Me.mnuIncreaseFont.Size = New System.Drawing.Size(242, 22)
        Me.mnuIncreaseFont.Text = "Increase font size"
        '
        'mnuDecreaseFont
        '
        Me.mnuDecreaseFont.Image = My.Resources.Resources.down_arrow
        Me.mnuDecreaseFont.Name = "mnuDecreaseFont"
        Me.mnuDecreaseFont.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
            Or System.Windows.Forms.Keys.D), System.Windows.Forms.Keys)
        Me.mnuDecreaseFont.Size = New System.Drawing.Size(242, 22)
        Me.mnuDecreaseFont.Text = "Decrease font size"
        '
        'mnuFormatPreset
        '
        Me.mnuFormatPreset.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuPresetColor, Me.mnuFormatPresetHighlight, Me.ToolStripSeparator12, Me.mnuFormatPresetTitle, Me.mnuFormatPresetHeading, Me.mnuFormatPresetPara, Me.ToolStripSeparator13, Me.mnuFormatPresetMonospaced})
        Me.mnuFormatPreset.Image = My.Resources.Resources.font_preference
        Me.mnuFormatPreset.Name = "mnuFormatPreset"
        Me.mnuFormatPreset.Size = New System.Drawing.Size(242, 22)
        Me.mnuFormatPreset.Text = "&Preset Styles"
        '
        'mnuPresetColor
        '
        Me.mnuPresetColor.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuPresetGreen, Me.mnuPresetOrange, Me.mnuPresetRed, Me.mnuPresetBlue, Me.mnuPresetBlack})
        Me.mnuPresetColor.Image = My.Resources.Resources.color
        Me.mnuPresetColor.Name = "mnuPresetColor"
        Me.mnuPresetColor.Size = New System.Drawing.Size(244, 22)
        Me.mnuPresetColor.Text = "C&olor"
        '
        'mnuPresetGreen
        '
        Me.mnuPresetGreen.Image = My.Resources.Resources.green
        Me.mnuPresetGreen.Name = "mnuPresetGreen"
        Me.mnuPresetGreen.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D1), System.Windows.Forms.Keys)
        Me.mnuPresetGreen.Size = New System.Drawing.Size(153, 22)
        Me.mnuPresetGreen.Text = "Green"
        '
        'mnuPresetOrange
        '
        Me.mnuPresetOrange.Image = My.Resources.Resources.orange
        Me.mnuPresetOrange.Name = "mnuPresetOrange"
        Me.mnuPresetOrange.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D2), System.Windows.Forms.Keys)
        Me.mnuPresetOrange.Size = New System.Drawing.Size(153, 22)
        Me.mnuPresetOrange.Text = "Orange"
        '
        'mnuPresetRed
        '
        Me.mnuPresetRed.Image = My.Resources.Resources.red
        Me.mnuPresetRed.Name = "mnuPresetRed"
        Me.mnuPresetRed.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D3), System.Windows.Forms.Keys)
        Me.mnuPresetRed.Size = New System.Drawing.Size(153, 22)
        Me.mnuPresetRed.Text = "Red"
        '
        'mnuPresetBlue
        '
        Me.mnuPresetBlue.Image = My.Resources.Resources.blue
        Me.mnuPresetBlue.Name = "mnuPresetBlue"
        Me.mnuPresetBlue.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D4), System.Windows.Forms.Keys)
        Me.mnuPresetBlue.Size = New System.Drawing.Size(153, 22)
        Me.mnuPresetBlue.Text = "Blue"
        '
        'mnuPresetBlack
        '
        Me.mnuPresetBlack.Image = My.Resources.Resources.black
        Me.mnuPresetBlack.Name = "mnuPresetBlack"
        Me.mnuPresetBlack.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D5), System.Windows.Forms.Keys)
        Me.mnuPresetBlack.Size = New System.Drawing.Size(153, 22)
        Me.mnuPresetBlack.Text = "Black"
        '
        'mnuFormatPresetHighlight
        '
        Me.mnuFormatPresetHighlight.Image = My.Resources.Resources.highlight_yellow
        Me.mnuFormatPresetHighlight.Name = "mnuFormatPresetHighlight"
        Me.mnuFormatPresetHighlight.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D6), System.Windows.Forms.Keys)
        Me.mnuFormatPresetHighlight.Size = New System.Drawing.Size(244, 22)
        Me.mnuFormatPresetHighlight.Text = "&Highlight"
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(241, 6)
        '
        'mnuFormatPresetTitle
        '
        Me.mnuFormatPresetTitle.Image = My.Resources.Resources.Title
        Me.mnuFormatPresetTitle.Name = "mnuFormatPresetTitle"
        Me.mnuFormatPresetTitle.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.G), System.Windows.Forms.Keys)
        Me.mnuFormatPresetTitle.Size = New System.Drawing.Size(244, 22)
        Me.mnuFormatPresetTitle.Text = "&Title/Heading 1"
        '
        'mnuFormatPresetHeading
        '
        Me.mnuFormatPresetHeading.Image = My.Resources.Resources.Heading
        Me.mnuFormatPresetHeading.Name = "mnuFormatPresetHeading"
        Me.mnuFormatPresetHeading.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.H), System.Windows.Forms.Keys)
        Me.mnuFormatPresetHeading.Size = New System.Drawing.Size(244, 22)
        Me.mnuFormatPresetHeading.Text = "Sub &Heading/Heading 2"
        '
        'mnuFormatPresetPara
        '
        Me.mnuFormatPresetPara.Image = My.Resources.Resources.Body_Font
        Me.mnuFormatPresetPara.Name = "mnuFormatPresetPara"
        Me.mnuFormatPresetPara.ShortcutKeys = System.Windows.Forms.Keys.F6
        Me.mnuFormatPresetPara.Size = New System.Drawing.Size(244, 22)
        Me.mnuFormatPresetPara.Text = "&Paragraph/Body Text"
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(241, 6)
        '
        'mnuFormatPresetMonospaced
        '
        Me.mnuFormatPresetMonospaced.Image = My.Resources.Resources.monospaced
        Me.mnuFormatPresetMonospaced.Name = "mnuFormatPresetMonospaced"
        Me.mnuFormatPresetMonospaced.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.M), System.Windows.Forms.Keys)
        Me.mnuFormatPresetMonospaced.Size = New System.Drawing.Size(244, 22)
        Me.mnuFormatPresetMonospaced.Text = "&Monospaced/Code"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(239, 6)
        '
        'mnuFormatBullet
        '
        Me.mnuFormatBullet.Image = My.Resources.Resources.list
        Me.mnuFormatBullet.Name = "mnuFormatBullet"
        Me.mnuFormatBullet.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.L), System.Windows.Forms.Keys)
        Me.mnuFormatBullet.Size = New System.Drawing.Size(242, 22)
        Me.mnuFormatBullet.Text = "Bull&et"
        '
        'mnuFormatNumList
        '
        Me.mnuFormatNumList.Image = My.Resources.Resources.number_list
        Me.mnuFormatNumList.Name = "mnuFormatNumList"
        Me.mnuFormatNumList.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.L), System.Windows.Forms.Keys)
        Me.mnuFormatNumList.Size = New System.Drawing.Size(242, 22)
        Me.mnuFormatNumList.Text = "Numbered &List"
        Me.mnuFormatNumList.ToolTipText = "Assigns numbers to selected lines"
        '
        'mnuEquation
        '
        Me.mnuEquation.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuSuperscript, Me.mnuSubscript})
        Me.mnuEquation.Image = My.Resources.Resources.pi
        Me.mnuEquation.Name = "mnuEquation"
        Me.mnuEquation.Size = New System.Drawing.Size(242, 22)
        Me.mnuEquation.Text = "E&quation"
        '
        'mnuSuperscript
        '
        Me.mnuSuperscript.Image = My.Resources.Resources.up_arrow
        Me.mnuSuperscript.Name = "mnuSuperscript"
        Me.mnuSuperscript.Size = New System.Drawing.Size(133, 22)
        Me.mnuSuperscript.Text = "Superscript"
        '
        'mnuSubscript
        '
        Me.mnuSubscript.Image = My.Resources.Resources.down_arrow
        Me.mnuSubscript.Name = "mnuSubscript"
        Me.mnuSubscript.Size = New System.Drawing.Size(133, 22)
        Me.mnuSubscript.Text = "Subscript"
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.ToolStripSeparator14.Size = New System.Drawing.Size(239, 6)
        '
        'mnuWordWrap
        '
        Me.mnuWordWrap.Checked = True
        Me.mnuWordWrap.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mnuWordWrap.Name = "mnuWordWrap"
        Me.mnuWordWrap.Size = New System.Drawing.Size(242, 22)
        Me.mnuWordWrap.Text = "&Word wrap"
        '
        'mnuSecure
        '
        Me.mnuSecure.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuEncrypt, Me.mnuDecrypt})
        Me.mnuSecure.Image = My.Resources.Resources.shield
        Me.mnuSecure.Name = "mnuSecure"
        Me.mnuSecure.Size = New System.Drawing.Size(242, 22)
        Me.mnuSecure.Text = "Secure te&xt"
        '
        'mnuEncrypt
        '
        Me.mnuEncrypt.Image = My.Resources.Resources.lock
        Me.mnuEncrypt.Name = "mnuEncrypt"
        Me.mnuEncrypt.Size = New System.Drawing.Size(124, 22)
        Me.mnuEncrypt.Text = "E&ncrypt..."
        Me.mnuEncrypt.ToolTipText = "Encrypt selected text"
        '
        'mnuDecrypt
        '
        Me.mnuDecrypt.Image = My.Resources.Resources.unlock
        Me.mnuDecrypt.Name = "mnuDecrypt"
        Me.mnuDecrypt.Size = New System.Drawing.Size(124, 22)
        Me.mnuDecrypt.Text = "&Decrypt..."
        Me.mnuDecrypt.ToolTipText = "Decrypt selected text"
        '
        'mnuHelp
        '
        Me.mnuHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuHelpAbout, Me.mnuHelpDisplay, Me.ToolStripSeparator17, Me.mnuDonate})
        Me.mnuHelp.Name = "mnuHelp"
        Me.mnuHelp.Size = New System.Drawing.Size(44, 20)
        Me.mnuHelp.Text = "&Help"
        '
        'mnuHelpAbout
        '
        Me.mnuHelpAbout.Image = My.Resources.Resources.info
        Me.mnuHelpAbout.Name = "mnuHelpAbout"
        Me.mnuHelpAbout.Size = New System.Drawing.Size(176, 22)
        Me.mnuHelpAbout.Text = "&About"
        '
        'mnuHelpDisplay
        '
        Me.mnuHelpDisplay.Image = My.Resources.Resources.book
        Me.mnuHelpDisplay.Name = "mnuHelpDisplay"
        Me.mnuHelpDisplay.ShortcutKeys = System.Windows.Forms.Keys.F1
        Me.mnuHelpDisplay.Size = New System.Drawing.Size(176, 22)
        Me.mnuHelpDisplay.Text = "&Display help file"
        '
        'ToolStripSeparator17
        '
        Me.ToolStripSeparator17.Name = "ToolStripSeparator17"
        Me.ToolStripSeparator17.Size = New System.Drawing.Size(173, 6)
        '
        'mnuDonate
        '
        Me.mnuDonate.Image = My.Resources.Resources.Food_Coffee
        Me.mnuDonate.Name = "mnuDonate"
        Me.mnuDonate.Size = New System.Drawing.Size(176, 22)
        Me.mnuDonate.Text = "Donate..."
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'timSave
        '
        Me.timSave.Interval = 30000
        '
        'timClock
        '
        Me.timClock.Enabled = True
        Me.timClock.Interval = 1000
        '
        'PrintDialog1
        '
        Me.PrintDialog1.UseEXDialog = True
        '
        'PrintPreviewDialog1
        '
        Me.PrintPreviewDialog1.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog1.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog1.ClientSize = New System.Drawing.Size(400, 300)
        Me.PrintPreviewDialog1.Enabled = True
        Me.PrintPreviewDialog1.Icon = CType(resources.GetObject("PrintPreviewDialog1.Icon"), System.Drawing.Icon)
        Me.PrintPreviewDialog1.Name = "PrintPreviewDialog1"
        Me.PrintPreviewDialog1.ShowIcon = False
        Me.PrintPreviewDialog1.Visible = False
        '
        'pixSave
        '
        Me.pixSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pixSave.BackColor = System.Drawing.Color.LimeGreen
        Me.pixSave.Location = New System.Drawing.Point(815, 5)
        Me.pixSave.Name = "pixSave"
        Me.pixSave.Size = New System.Drawing.Size(16, 16)
        Me.pixSave.TabIndex = 3
        Me.pixSave.TabStop = False
        Me.ToolTip1.SetToolTip(Me.pixSave, "Orange = unsaved changes, Green = saved")
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(837, 501)
        Me.Controls.Add(Me.pixSave)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MinimumSize = New System.Drawing.Size(596, 387)
        Me.Name = "frmMain"
        Me.Text = "Perpetual Notes"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.StatusStrip2.ResumeLayout(False)
        Me.StatusStrip2.PerformLayout()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.tlb.ResumeLayout(False)
        Me.tlb.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        CType(Me.pixSave, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
