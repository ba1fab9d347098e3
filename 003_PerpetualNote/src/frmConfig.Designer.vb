<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConfig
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmConfig))
        Me.tbcConfig = New System.Windows.Forms.TabControl()
        Me.tpFiles = New System.Windows.Forms.TabPage()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.nudHeight = New System.Windows.Forms.NumericUpDown()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.nudWidth = New System.Windows.Forms.NumericUpDown()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.nudAutoSaveInterval = New System.Windows.Forms.NumericUpDown()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.btnBrowse = New System.Windows.Forms.Button()
        Me.txtExtnList = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtFolderPath = New System.Windows.Forms.TextBox()
        Me.tpFonts = New System.Windows.Forms.TabPage()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.nudListFontSize = New System.Windows.Forms.NumericUpDown()
        Me.nudNoteFontSize = New System.Windows.Forms.NumericUpDown()
        Me.txtListFont = New System.Windows.Forms.TextBox()
        Me.txtPlainTextFont = New System.Windows.Forms.TextBox()
        Me.txtRichTextFont = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.tpDictionary = New System.Windows.Forms.TabPage()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.txtFavSym = New System.Windows.Forms.TextBox()
        Me.txtUserDictionary = New System.Windows.Forms.TextBox()
        Me.txtPrimaryDictionary = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.tpFastSearch = New System.Windows.Forms.TabPage()
        Me.txtFastSearch = New System.Windows.Forms.TextBox()
        Me.chkFastSearch = New System.Windows.Forms.CheckBox()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnUpdate = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.tpHeading = New System.Windows.Forms.TabPage()
        Me.tpWeb = New System.Windows.Forms.TabPage()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.txtHeadingFont = New System.Windows.Forms.TextBox()
        Me.txtTitleFont = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.txtWebSearchURL = New System.Windows.Forms.TextBox()
        Me.tbcConfig.SuspendLayout()
        Me.tpFiles.SuspendLayout()
        CType(Me.nudHeight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudWidth, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudAutoSaveInterval, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpFonts.SuspendLayout()
        CType(Me.nudListFontSize, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudNoteFontSize, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpDictionary.SuspendLayout()
        Me.tpFastSearch.SuspendLayout()
        Me.tpHeading.SuspendLayout()
        Me.tpWeb.SuspendLayout()
        Me.SuspendLayout()
        '
        'tbcConfig
        '
        Me.tbcConfig.Controls.Add(Me.tpFiles)
        Me.tbcConfig.Controls.Add(Me.tpFonts)
        Me.tbcConfig.Controls.Add(Me.tpHeading)
        Me.tbcConfig.Controls.Add(Me.tpDictionary)
        Me.tbcConfig.Controls.Add(Me.tpFastSearch)
        Me.tbcConfig.Controls.Add(Me.tpWeb)
        Me.tbcConfig.Location = New System.Drawing.Point(12, 3)
        Me.tbcConfig.Name = "tbcConfig"
        Me.tbcConfig.SelectedIndex = 0
        Me.tbcConfig.Size = New System.Drawing.Size(416, 171)
        Me.tbcConfig.TabIndex = 0
        '
        'tpFiles
        '
        Me.tpFiles.Controls.Add(Me.Label8)
        Me.tpFiles.Controls.Add(Me.nudHeight)
        Me.tpFiles.Controls.Add(Me.Label7)
        Me.tpFiles.Controls.Add(Me.nudWidth)
        Me.tpFiles.Controls.Add(Me.Label6)
        Me.tpFiles.Controls.Add(Me.nudAutoSaveInterval)
        Me.tpFiles.Controls.Add(Me.Label5)
        Me.tpFiles.Controls.Add(Me.Label4)
        Me.tpFiles.Controls.Add(Me.btnBrowse)
        Me.tpFiles.Controls.Add(Me.txtExtnList)
        Me.tpFiles.Controls.Add(Me.Label2)
        Me.tpFiles.Controls.Add(Me.Label1)
        Me.tpFiles.Controls.Add(Me.txtFolderPath)
        Me.tpFiles.Location = New System.Drawing.Point(4, 22)
        Me.tpFiles.Name = "tpFiles"
        Me.tpFiles.Padding = New System.Windows.Forms.Padding(3)
        Me.tpFiles.Size = New System.Drawing.Size(408, 145)
        Me.tpFiles.TabIndex = 0
        Me.tpFiles.Text = "Files"
        Me.tpFiles.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(264, 117)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(14, 13)
        Me.Label8.TabIndex = 12
        Me.Label8.Text = "X"
        '
        'nudHeight
        '
        Me.nudHeight.Location = New System.Drawing.Point(284, 115)
        Me.nudHeight.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.nudHeight.Minimum = New Decimal(New Integer() {400, 0, 0, 0})
        Me.nudHeight.Name = "nudHeight"
        Me.nudHeight.Size = New System.Drawing.Size(56, 20)
        Me.nudHeight.TabIndex = 11
        Me.nudHeight.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudHeight.Value = New Decimal(New Integer() {600, 0, 0, 0})
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(12, 117)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(169, 13)
        Me.Label7.TabIndex = 10
        Me.Label7.Text = "Start up window Width and Height"
        '
        'nudWidth
        '
        Me.nudWidth.Location = New System.Drawing.Point(199, 115)
        Me.nudWidth.Maximum = New Decimal(New Integer() {1920, 0, 0, 0})
        Me.nudWidth.Minimum = New Decimal(New Integer() {500, 0, 0, 0})
        Me.nudWidth.Name = "nudWidth"
        Me.nudWidth.Size = New System.Drawing.Size(59, 20)
        Me.nudWidth.TabIndex = 9
        Me.nudWidth.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudWidth.Value = New Decimal(New Integer() {1000, 0, 0, 0})
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(176, 90)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(42, 13)
        Me.Label6.TabIndex = 8
        Me.Label6.Text = "second"
        '
        'nudAutoSaveInterval
        '
        Me.nudAutoSaveInterval.Increment = New Decimal(New Integer() {10, 0, 0, 0})
        Me.nudAutoSaveInterval.Location = New System.Drawing.Point(120, 87)
        Me.nudAutoSaveInterval.Maximum = New Decimal(New Integer() {60, 0, 0, 0})
        Me.nudAutoSaveInterval.Minimum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.nudAutoSaveInterval.Name = "nudAutoSaveInterval"
        Me.nudAutoSaveInterval.Size = New System.Drawing.Size(47, 20)
        Me.nudAutoSaveInterval.TabIndex = 7
        Me.nudAutoSaveInterval.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudAutoSaveInterval.Value = New Decimal(New Integer() {30, 0, 0, 0})
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(12, 89)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(92, 13)
        Me.Label5.TabIndex = 6
        Me.Label5.Text = "Auto save interval"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(70, 67)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(298, 13)
        Me.Label4.TabIndex = 5
        Me.Label4.Text = "Update values as shown. Do not remove *.rtf|*.txt from the list."
        '
        'btnBrowse
        '
        Me.btnBrowse.Location = New System.Drawing.Point(326, 11)
        Me.btnBrowse.Name = "btnBrowse"
        Me.btnBrowse.Size = New System.Drawing.Size(64, 24)
        Me.btnBrowse.TabIndex = 4
        Me.btnBrowse.Text = "&Browse..."
        Me.btnBrowse.UseVisualStyleBackColor = True
        '
        'txtExtnList
        '
        Me.txtExtnList.Location = New System.Drawing.Point(117, 44)
        Me.txtExtnList.Name = "txtExtnList"
        Me.txtExtnList.Size = New System.Drawing.Size(274, 20)
        Me.txtExtnList.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 47)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(86, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "File extension list"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 14)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(88, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Main notes folder"
        '
        'txtFolderPath
        '
        Me.txtFolderPath.Location = New System.Drawing.Point(117, 11)
        Me.txtFolderPath.Name = "txtFolderPath"
        Me.txtFolderPath.ReadOnly = True
        Me.txtFolderPath.Size = New System.Drawing.Size(198, 20)
        Me.txtFolderPath.TabIndex = 0
        '
        'tpFonts
        '
        Me.tpFonts.Controls.Add(Me.Label14)
        Me.tpFonts.Controls.Add(Me.nudListFontSize)
        Me.tpFonts.Controls.Add(Me.nudNoteFontSize)
        Me.tpFonts.Controls.Add(Me.txtListFont)
        Me.tpFonts.Controls.Add(Me.txtPlainTextFont)
        Me.tpFonts.Controls.Add(Me.txtRichTextFont)
        Me.tpFonts.Controls.Add(Me.Label13)
        Me.tpFonts.Controls.Add(Me.Label12)
        Me.tpFonts.Controls.Add(Me.Label11)
        Me.tpFonts.Controls.Add(Me.Label10)
        Me.tpFonts.Controls.Add(Me.Label9)
        Me.tpFonts.Location = New System.Drawing.Point(4, 22)
        Me.tpFonts.Name = "tpFonts"
        Me.tpFonts.Padding = New System.Windows.Forms.Padding(3)
        Me.tpFonts.Size = New System.Drawing.Size(408, 145)
        Me.tpFonts.TabIndex = 1
        Me.tpFonts.Text = "Fonts"
        Me.tpFonts.UseVisualStyleBackColor = True
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(13, 61)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(347, 13)
        Me.Label14.TabIndex = 10
        Me.Label14.Text = "Ensure font names are spelled correctly and fonts exist in your computer."
        '
        'nudListFontSize
        '
        Me.nudListFontSize.Location = New System.Drawing.Point(152, 109)
        Me.nudListFontSize.Maximum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.nudListFontSize.Minimum = New Decimal(New Integer() {8, 0, 0, 0})
        Me.nudListFontSize.Name = "nudListFontSize"
        Me.nudListFontSize.Size = New System.Drawing.Size(40, 20)
        Me.nudListFontSize.TabIndex = 9
        Me.nudListFontSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudListFontSize.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'nudNoteFontSize
        '
        Me.nudNoteFontSize.Location = New System.Drawing.Point(340, 33)
        Me.nudNoteFontSize.Maximum = New Decimal(New Integer() {36, 0, 0, 0})
        Me.nudNoteFontSize.Minimum = New Decimal(New Integer() {8, 0, 0, 0})
        Me.nudNoteFontSize.Name = "nudNoteFontSize"
        Me.nudNoteFontSize.Size = New System.Drawing.Size(47, 20)
        Me.nudNoteFontSize.TabIndex = 8
        Me.nudNoteFontSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudNoteFontSize.Value = New Decimal(New Integer() {14, 0, 0, 0})
        '
        'txtListFont
        '
        Me.txtListFont.Location = New System.Drawing.Point(152, 83)
        Me.txtListFont.Name = "txtListFont"
        Me.txtListFont.Size = New System.Drawing.Size(138, 20)
        Me.txtListFont.TabIndex = 7
        '
        'txtPlainTextFont
        '
        Me.txtPlainTextFont.Location = New System.Drawing.Point(152, 38)
        Me.txtPlainTextFont.Name = "txtPlainTextFont"
        Me.txtPlainTextFont.Size = New System.Drawing.Size(140, 20)
        Me.txtPlainTextFont.TabIndex = 6
        '
        'txtRichTextFont
        '
        Me.txtRichTextFont.Location = New System.Drawing.Point(152, 10)
        Me.txtRichTextFont.Name = "txtRichTextFont"
        Me.txtRichTextFont.Size = New System.Drawing.Size(140, 20)
        Me.txtRichTextFont.TabIndex = 5
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(13, 112)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(65, 13)
        Me.Label13.TabIndex = 4
        Me.Label13.Text = "List font size"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(13, 86)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(71, 13)
        Me.Label12.TabIndex = 3
        Me.Label12.Text = "Notes list font"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(337, 10)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(49, 13)
        Me.Label11.TabIndex = 2
        Me.Label11.Text = "Font size"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(13, 38)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(107, 13)
        Me.Label10.TabIndex = 1
        Me.Label10.Text = "Default plain text font"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(13, 13)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(102, 13)
        Me.Label9.TabIndex = 0
        Me.Label9.Text = "Default rich text font"
        '
        'tpDictionary
        '
        Me.tpDictionary.Controls.Add(Me.Label18)
        Me.tpDictionary.Controls.Add(Me.txtFavSym)
        Me.tpDictionary.Controls.Add(Me.txtUserDictionary)
        Me.tpDictionary.Controls.Add(Me.txtPrimaryDictionary)
        Me.tpDictionary.Controls.Add(Me.Label17)
        Me.tpDictionary.Controls.Add(Me.Label16)
        Me.tpDictionary.Controls.Add(Me.Label15)
        Me.tpDictionary.Location = New System.Drawing.Point(4, 22)
        Me.tpDictionary.Name = "tpDictionary"
        Me.tpDictionary.Padding = New System.Windows.Forms.Padding(3)
        Me.tpDictionary.Size = New System.Drawing.Size(408, 145)
        Me.tpDictionary.TabIndex = 2
        Me.tpDictionary.Text = "Dictionary"
        Me.tpDictionary.UseVisualStyleBackColor = True
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(53, 108)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(301, 13)
        Me.Label18.TabIndex = 6
        Me.Label18.Text = "Relative paths are with respect to application executable path."
        '
        'txtFavSym
        '
        Me.txtFavSym.Location = New System.Drawing.Point(141, 74)
        Me.txtFavSym.MaxLength = 1
        Me.txtFavSym.Name = "txtFavSym"
        Me.txtFavSym.Size = New System.Drawing.Size(28, 20)
        Me.txtFavSym.TabIndex = 5
        '
        'txtUserDictionary
        '
        Me.txtUserDictionary.Location = New System.Drawing.Point(141, 43)
        Me.txtUserDictionary.Name = "txtUserDictionary"
        Me.txtUserDictionary.Size = New System.Drawing.Size(186, 20)
        Me.txtUserDictionary.TabIndex = 4
        '
        'txtPrimaryDictionary
        '
        Me.txtPrimaryDictionary.Location = New System.Drawing.Point(141, 15)
        Me.txtPrimaryDictionary.Name = "txtPrimaryDictionary"
        Me.txtPrimaryDictionary.Size = New System.Drawing.Size(187, 20)
        Me.txtPrimaryDictionary.TabIndex = 3
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(20, 74)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(82, 13)
        Me.Label17.TabIndex = 2
        Me.Label17.Text = "Favorite Symbol"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(20, 43)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(79, 13)
        Me.Label16.TabIndex = 1
        Me.Label16.Text = "User Dictionary"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(20, 15)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(91, 13)
        Me.Label15.TabIndex = 0
        Me.Label15.Text = "Primary Dictionary"
        '
        'tpFastSearch
        '
        Me.tpFastSearch.Controls.Add(Me.txtFastSearch)
        Me.tpFastSearch.Controls.Add(Me.chkFastSearch)
        Me.tpFastSearch.Location = New System.Drawing.Point(4, 22)
        Me.tpFastSearch.Name = "tpFastSearch"
        Me.tpFastSearch.Padding = New System.Windows.Forms.Padding(3)
        Me.tpFastSearch.Size = New System.Drawing.Size(408, 145)
        Me.tpFastSearch.TabIndex = 3
        Me.tpFastSearch.Text = "Fast Search"
        Me.tpFastSearch.UseVisualStyleBackColor = True
        '
        'txtFastSearch
        '
        Me.txtFastSearch.Location = New System.Drawing.Point(37, 45)
        Me.txtFastSearch.Multiline = True
        Me.txtFastSearch.Name = "txtFastSearch"
        Me.txtFastSearch.ReadOnly = True
        Me.txtFastSearch.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtFastSearch.Size = New System.Drawing.Size(330, 76)
        Me.txtFastSearch.TabIndex = 1
        '
        'chkFastSearch
        '
        Me.chkFastSearch.AutoSize = True
        Me.chkFastSearch.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkFastSearch.Location = New System.Drawing.Point(37, 22)
        Me.chkFastSearch.Name = "chkFastSearch"
        Me.chkFastSearch.Size = New System.Drawing.Size(244, 17)
        Me.chkFastSearch.TabIndex = 0
        Me.chkFastSearch.Text = "Fast Search (checked means enabled)"
        Me.chkFastSearch.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(12, 196)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(115, 36)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "&Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnUpdate
        '
        Me.btnUpdate.Location = New System.Drawing.Point(308, 196)
        Me.btnUpdate.Name = "btnUpdate"
        Me.btnUpdate.Size = New System.Drawing.Size(115, 36)
        Me.btnUpdate.TabIndex = 2
        Me.btnUpdate.Text = "&Update"
        Me.btnUpdate.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(58, 177)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(326, 13)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Updates will take effect upon restarting Perpetual Notes"
        '
        'Label19
        '
        Me.Label19.ForeColor = System.Drawing.Color.Red
        Me.Label19.Location = New System.Drawing.Point(143, 196)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(141, 32)
        Me.Label19.TabIndex = 4
        Me.Label19.Text = "Corrupting config may stop application from working."
        '
        'tpHeading
        '
        Me.tpHeading.Controls.Add(Me.Label22)
        Me.tpHeading.Controls.Add(Me.txtTitleFont)
        Me.tpHeading.Controls.Add(Me.txtHeadingFont)
        Me.tpHeading.Controls.Add(Me.Label21)
        Me.tpHeading.Controls.Add(Me.Label20)
        Me.tpHeading.Location = New System.Drawing.Point(4, 22)
        Me.tpHeading.Name = "tpHeading"
        Me.tpHeading.Padding = New System.Windows.Forms.Padding(3)
        Me.tpHeading.Size = New System.Drawing.Size(408, 145)
        Me.tpHeading.TabIndex = 4
        Me.tpHeading.Text = "Heading"
        Me.tpHeading.UseVisualStyleBackColor = True
        '
        'tpWeb
        '
        Me.tpWeb.Controls.Add(Me.txtWebSearchURL)
        Me.tpWeb.Controls.Add(Me.Label23)
        Me.tpWeb.Location = New System.Drawing.Point(4, 22)
        Me.tpWeb.Name = "tpWeb"
        Me.tpWeb.Size = New System.Drawing.Size(408, 145)
        Me.tpWeb.TabIndex = 5
        Me.tpWeb.Text = "Web"
        Me.tpWeb.UseVisualStyleBackColor = True
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(13, 13)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(48, 13)
        Me.Label20.TabIndex = 0
        Me.Label20.Text = "Title font"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(13, 38)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(68, 13)
        Me.Label21.TabIndex = 1
        Me.Label21.Text = "Heading font"
        '
        'txtHeadingFont
        '
        Me.txtHeadingFont.Location = New System.Drawing.Point(152, 38)
        Me.txtHeadingFont.Name = "txtHeadingFont"
        Me.txtHeadingFont.Size = New System.Drawing.Size(140, 20)
        Me.txtHeadingFont.TabIndex = 2
        '
        'txtTitleFont
        '
        Me.txtTitleFont.Location = New System.Drawing.Point(152, 10)
        Me.txtTitleFont.Name = "txtTitleFont"
        Me.txtTitleFont.Size = New System.Drawing.Size(140, 20)
        Me.txtTitleFont.TabIndex = 3
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(13, 61)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(347, 13)
        Me.Label22.TabIndex = 11
        Me.Label22.Text = "Ensure font names are spelled correctly and fonts exist in your computer."
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(16, 12)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(90, 13)
        Me.Label23.TabIndex = 0
        Me.Label23.Text = "Web search URL"
        '
        'txtWebSearchURL
        '
        Me.txtWebSearchURL.Location = New System.Drawing.Point(19, 39)
        Me.txtWebSearchURL.Name = "txtWebSearchURL"
        Me.txtWebSearchURL.Size = New System.Drawing.Size(286, 20)
        Me.txtWebSearchURL.TabIndex = 1
        '
        'frmConfig
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(440, 237)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.btnUpdate)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.tbcConfig)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmConfig"
        Me.Text = "Config Settings"
        Me.tbcConfig.ResumeLayout(False)
        Me.tpFiles.ResumeLayout(False)
        Me.tpFiles.PerformLayout()
        CType(Me.nudHeight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudWidth, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudAutoSaveInterval, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpFonts.ResumeLayout(False)
        Me.tpFonts.PerformLayout()
        CType(Me.nudListFontSize, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudNoteFontSize, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpDictionary.ResumeLayout(False)
        Me.tpDictionary.PerformLayout()
        Me.tpFastSearch.ResumeLayout(False)
        Me.tpFastSearch.PerformLayout()
        Me.tpHeading.ResumeLayout(False)
        Me.tpHeading.PerformLayout()
        Me.tpWeb.ResumeLayout(False)
        Me.tpWeb.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tbcConfig As TabControl
    Friend WithEvents tpFiles As TabPage
    Friend WithEvents tpFonts As TabPage
    Friend WithEvents btnCancel As Button
    Friend WithEvents btnUpdate As Button
    Friend WithEvents txtExtnList As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents txtFolderPath As TextBox
    Friend WithEvents btnBrowse As Button
    Friend WithEvents Label3 As Label
    Friend WithEvents nudAutoSaveInterval As NumericUpDown
    Friend WithEvents Label5 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents nudWidth As NumericUpDown
    Friend WithEvents Label8 As Label
    Friend WithEvents nudHeight As NumericUpDown
    Friend WithEvents nudListFontSize As NumericUpDown
    Friend WithEvents nudNoteFontSize As NumericUpDown
    Friend WithEvents txtListFont As TextBox
    Friend WithEvents txtPlainTextFont As TextBox
    Friend WithEvents txtRichTextFont As TextBox
    Friend WithEvents Label13 As Label
    Friend WithEvents Label12 As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents tpDictionary As TabPage
    Friend WithEvents Label14 As Label
    Friend WithEvents Label18 As Label
    Friend WithEvents txtFavSym As TextBox
    Friend WithEvents txtUserDictionary As TextBox
    Friend WithEvents txtPrimaryDictionary As TextBox
    Friend WithEvents Label17 As Label
    Friend WithEvents Label16 As Label
    Friend WithEvents Label15 As Label
    Friend WithEvents Label19 As Label
    Friend WithEvents tpFastSearch As TabPage
    Friend WithEvents chkFastSearch As CheckBox
    Friend WithEvents txtFastSearch As TextBox
    Friend WithEvents tpHeading As TabPage
    Friend WithEvents Label22 As Label
    Friend WithEvents txtTitleFont As TextBox
    Friend WithEvents txtHeadingFont As TextBox
    Friend WithEvents Label21 As Label
    Friend WithEvents Label20 As Label
    Friend WithEvents tpWeb As TabPage
    Friend WithEvents txtWebSearchURL As TextBox
    Friend WithEvents Label23 As Label
End Class
