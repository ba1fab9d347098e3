Partial Class frmMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents mnuChangeNotesFolder As ToolStripMenuItem
    Friend WithEvents box As TextBox
    Friend WithEvents mnuDarkMode As ToolStripMenuItem
    Friend WithEvents mnuAdvanced As ToolStripMenuItem
    Friend WithEvents TagListToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents UsingOtherApplicationToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents mnuEditConfig As ToolStripMenuItem
    Friend WithEvents mnuAlign As ToolStripMenuItem
    Friend WithEvents mnuAlignLeft As ToolStripMenuItem
    Friend WithEvents mnuAlignCenter As ToolStripMenuItem
    Friend WithEvents mnuAlignRight As ToolStripMenuItem
    Friend WithEvents lvFiles As ListView

    Friend WithEvents ImageList1 As ImageList
    Friend WithEvents txtSearch As TextBox
    Friend WithEvents mnuEquation As ToolStripMenuItem
    Friend WithEvents mnuSuperscript As ToolStripMenuItem
    Friend WithEvents mnuSubscript As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As ToolStripSeparator
    Friend WithEvents mnuDraw As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator16 As ToolStripSeparator
    Friend WithEvents mnuFormatPainter As ToolStripMenuItem
    Friend WithEvents PrintDialog1 As PrintDialog
    Friend WithEvents PrintPreviewDialog1 As PrintPreviewDialog
    Friend WithEvents PrintDocument1 As Printing.PrintDocument
    Friend WithEvents PageSetupDialog1 As PageSetupDialog
    Friend WithEvents mnuTools As ToolStripMenuItem
    Friend WithEvents mnuCalendar As ToolStripMenuItem
    Friend WithEvents mnuTimer As ToolStripMenuItem
    Friend WithEvents mnuCalc As ToolStripMenuItem
    Friend WithEvents mnuExplorer As ToolStripMenuItem
    Friend WithEvents mnuNewRTF As ToolStripMenuItem
    Friend WithEvents mnuNewPTN As ToolStripMenuItem
    Friend WithEvents tlb As ToolStrip
    Friend WithEvents tlbNewRTF As ToolStripButton
    Friend WithEvents tlbUndo As ToolStripButton
    Friend WithEvents tlbSortModified As ToolStripButton
    Friend WithEvents tlbSortName As ToolStripButton
    Friend WithEvents tlbBold As ToolStripButton
    Friend WithEvents tlbItalic As ToolStripButton
    Friend WithEvents tlbUnderline As ToolStripButton
    Friend WithEvents tlbStrikethru As ToolStripButton
    Friend WithEvents tlbHeading1 As ToolStripButton
    Friend WithEvents tlbHeading2 As ToolStripButton
    Friend WithEvents tlbParagraph As ToolStripButton
    Friend WithEvents tlbMonospace As ToolStripButton
End Class
