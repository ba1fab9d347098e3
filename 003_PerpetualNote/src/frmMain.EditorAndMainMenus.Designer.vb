Partial Class frmMain
    Inherits System.Windows.Forms.Form


    Friend WithEvents SplitContainer1 As SplitContainer
    Friend WithEvents MenuStrip1 As MenuStrip
    Friend WithEvents mnuFile As ToolStripMenuItem
    Friend WithEvents mnuFileOpen As ToolStripMenuItem
    Friend WithEvents mnuFileExit As ToolStripMenuItem
    Friend WithEvents mnuHelp As ToolStripMenuItem
    Friend WithEvents mnuHelpAbout As ToolStripMenuItem
    Friend WithEvents mnuEdit As ToolStripMenuItem
    Friend WithEvents mnuSaveTarget As ToolStripMenuItem
    Friend WithEvents OpenFileDialog1 As OpenFileDialog
    Friend WithEvents FontDialog1 As FontDialog
    Friend WithEvents SaveFileDialog1 As SaveFileDialog
    Friend WithEvents ContextMenuStrip1 As ContextMenuStrip
    Friend WithEvents kmCut As ToolStripMenuItem
    Friend WithEvents kmCopy As ToolStripMenuItem
    Friend WithEvents kmPaste As ToolStripMenuItem
    Friend WithEvents mnuFormat As ToolStripMenuItem
    Friend WithEvents mnuFormatBold As ToolStripMenuItem
    Friend WithEvents mnuFormatItalic As ToolStripMenuItem
    Friend WithEvents mnuFormatUnderline As ToolStripMenuItem
    Friend WithEvents mnuFormatFont As ToolStripMenuItem
    Friend WithEvents mnuFontColor As ToolStripMenuItem
    Friend WithEvents mnuFormatBullet As ToolStripMenuItem
    Friend WithEvents mnuEditCut As ToolStripMenuItem
    Friend WithEvents mnuEditCopy As ToolStripMenuItem
    Friend WithEvents mnuEditPaste As ToolStripMenuItem
    Friend WithEvents mnuEditFind As ToolStripMenuItem
    Friend WithEvents mnuFileNew As ToolStripMenuItem
    Friend WithEvents btnShowAll As Button
    Friend WithEvents btnSearch As Button
    Friend WithEvents rtb As RichTextBox
    Friend WithEvents StatusStrip1 As StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As ToolStripStatusLabel
    Friend WithEvents StatusStrip2 As StatusStrip
    Friend WithEvents ToolStripStatusLabel2 As ToolStripStatusLabel
    Friend WithEvents timSave As Timer
    Friend WithEvents mnuFormatStrikethru As ToolStripMenuItem
    Friend WithEvents mnuFormatRegular As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents mnuFileSave As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As ToolStripSeparator
    Friend WithEvents kmNoteStats As ToolStripMenuItem
    Friend WithEvents kmSelectAll As ToolStripMenuItem
    Friend WithEvents mnuHelpDisplay As ToolStripMenuItem
    Friend WithEvents mnuEditUndo As ToolStripMenuItem
    Friend WithEvents mnuEditReplace As ToolStripMenuItem
    Friend WithEvents mnuWordWrap As ToolStripMenuItem
End Class
