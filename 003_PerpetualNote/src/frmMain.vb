' Holds the form-level state of a Windows Forms window: font and zoom settings, search progress,
' note file and folder paths, a log writer, an SQLite connection, print position and toolbar,
' menu, timer and combo box references. Fields declared with Dim are private to the class, while
' the Public ones can be read and set from other classes.
Imports System.Security.Cryptography
Imports System.IO.Compression
Imports System.IO
Imports System.Drawing.Text
Imports System.Drawing.Printing
Imports System.Threading

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmMain
	Inherits System.Windows.Forms.Form

	Public ProgVersion As String

	''' <summary>
	''' One Dim can declare several names, each with its own type; gFont starts as Nothing and
	''' gFontSize as 0 until assigned.
	''' </summary>
	Dim gFont As String, gFontSize As Integer
	Public gAutoSaveEnabled As Boolean
	Public gContentChanged As Boolean
	Public FolderPathForNotes As String 'Full window path
	Public CurrentlySelectedFile As String
	Dim gZoomFactor As Single
	Dim gWordToFind As String, gLastFindPos As Integer
	Dim gbSearchCancel As Boolean
	Dim bToolbarVisible As Boolean
	Dim gDbg As Integer
	Dim LogFile As System.IO.StreamWriter
	Dim MyPassPhrase As String
	Public SearchHistoryLog As String

	Dim dict As Dictionary(Of String, String)
	Dim DictContextMenu As ContextMenuStrip

	Dim SelectedFont As System.Drawing.Font
	Dim SelectedColor As System.Drawing.Color

	Dim gLastCharPrinted As Integer

	Dim gIniFile As String
	Dim gNonTextExtn As List(Of String)

	Dim URL As String

	Dim gHighlightTempColor As Color
	Public gFastSearchEnabled As Integer

	''' <summary>
	''' A ReadOnly field with no initializer can be set only in a constructor of this class;
	''' otherwise it stays Nothing.
	''' </summary>
	Public ReadOnly DBfilepath As String

	Dim sqlite_conn As SQLite.SQLiteConnection
	Private ReadOnly FileExt As String
	Public NewFolderPathChosen As Boolean
	Dim gSortMostRecent As Boolean
	Dim LinkedNoteClick As Boolean
	Dim RefererNote As String
	Dim ReferredNote As String

	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer

	''' <summary>
	''' WithEvents lets methods handle these controls' events through Handles clauses, and assigning
	''' a new object to the field moves those handlers to it.
	''' </summary>
	Friend WithEvents timAlarm As System.Windows.Forms.Timer
    Friend WithEvents ToolStripStatusLabel4 As ToolStripStatusLabel
    Friend WithEvents kmWebSearch As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator20 As ToolStripSeparator
    Friend WithEvents mnuImport As ToolStripMenuItem
    Friend WithEvents mnuImportDocx As ToolStripMenuItem
    Friend WithEvents mnuExport As ToolStripMenuItem
    Friend WithEvents mnuImportHtml As ToolStripMenuItem
    Friend WithEvents mnuExportHtml As ToolStripMenuItem
    Friend WithEvents mnuInsertObject As ToolStripMenuItem
    Friend WithEvents mnuHeadingTree As ToolStripMenuItem
    Friend WithEvents tlbFavFont1 As ToolStripMenuItem
    Friend WithEvents tlbFavFont2 As ToolStripMenuItem
    Friend WithEvents tlbFavFont3 As ToolStripMenuItem
    Friend WithEvents tlbRefererNote As ToolStripButton
    Friend WithEvents NoteBoardToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents cboAllAny As ComboBox
    Friend WithEvents mnuDelimTextTable As ToolStripMenuItem
    Friend WithEvents mnuCheckedBox As ToolStripMenuItem

End Class
