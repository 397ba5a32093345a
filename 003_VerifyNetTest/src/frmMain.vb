' Declares the state of a DevExpress main form: menus, toolbars, status items, dialogs, image
' collections and a timer, plus counters and import settings that every method of the partial
' class shares. Nothing here runs code. Each field starts at its type's default (Nothing, False or
' 0) until something assigns it, except Timer1, which is created with the form. Option Compare
' Text applies to this file only and makes =, <> and Like on strings ignore case, so "Example.com"
' = "example.com" is True here.
Option Compare Text
Option Strict On
Imports System.ComponentModel
Imports System.Threading
Imports System.Runtime.CompilerServices
Imports System.Security.Cryptography


Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm
    ''' <summary>
    ''' Only declared here, so it is Nothing until assigned; components added to it can be released
    ''' together through the container.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' A WithEvents field is a property in VB. Assigning a new control detaches Handles-clause
    ''' handlers from the old instance and attaches them to the new one, so a control can be swapped
    ''' without rewiring its events.
    ''' </summary>
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents PageSetupDialog1 As System.Windows.Forms.PageSetupDialog
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    ''' <summary>
    ''' BarManager owns the three bars and their items declared below and docks the bars into the
    ''' four barDockControl panels. Items only appear once they are added to its item collection.
    ''' </summary>
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents Bar1 As DevExpress.XtraBars.Bar
    Friend WithEvents BarSubItem7 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarButtonItem31 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem11 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarSubItem3 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarSubItem2 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarButtonItem12 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem13 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem16 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem17 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem18 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem19 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem20 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem25 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem21 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem22 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem23 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem24 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem14 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem4 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem27 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarSubItem6 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarButtonItem15 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem28 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarSubItem1 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarButtonItem3 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem6 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem7 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem8 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem9 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem10 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents Bar2 As DevExpress.XtraBars.Bar
    Friend WithEvents tbStart As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents tbStop As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents tbReset As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents tbPrint As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents tbImport As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents Bar3 As DevExpress.XtraBars.Bar
    Friend WithEvents BarStaticItem1 As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarButtonItem1 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem2 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarSubItem4 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarSubItem5 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarListItem1 As DevExpress.XtraBars.BarListItem
    Friend WithEvents BarToolbarsListItem1 As DevExpress.XtraBars.BarToolbarsListItem
    Friend WithEvents BarStaticItem2 As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents BarStaticItem3 As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents BarStaticItem4 As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents BarStaticItem5 As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents BarStaticItem6 As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents BarStaticItem7 As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents BarStaticItem8 As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents BarStaticItem9 As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents BarButtonItem5 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem26 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarEditItem1 As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemTextEdit2 As DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
    Friend WithEvents BarButtonItem29 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RepositoryItemTextEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
    Friend WithEvents BarSubItem8 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarButtonItem33 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem34 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarSubItem9 As DevExpress.XtraBars.BarSubItem

    ''' <summary>
    ''' Each theme entry is a BarCheckItem, so the menu shows its checked state.
    ''' </summary>
    Friend WithEvents mnuThemeTheAsphaltWorld As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents mnuThemeiMaginary As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents mnuThemeBlack As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents mnuThemeBlue As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents mnuThemeOffice2007Silver As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents mnuThemeOffice2007Black As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents mnuThemeOffice2007Blue As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents mnuThemeLilian As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents mnuThemeCarmel As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents ToolBarImageCollection As DevExpress.Utils.ImageCollection
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents cmdOK As DevExpress.XtraEditors.SimpleButton
    ''' <summary>
    ''' These context-menu entries are standard WinForms ToolStrip items rather than DevExpress bar
    ''' items. They are handled through ToolStrip events, not BarManager.
    ''' </summary>
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PrintVerifyLogToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PrintPreviewVerifyResultsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuLogs As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuExportToExcelFormat As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewCurrentVerifiedResults As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ViewPreviouslySavedVerifiedResults As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tbRemoveLists As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbExclude As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents mnuHelpTips As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents LVcolulumImageCollection As DevExpress.Utils.ImageCollection
    Friend WithEvents mnuCheckOne As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents sbPanel4 As DevExpress.XtraBars.BarStaticItem
    ''' <summary>
    ''' Timer1 is created during field initialization, before the constructor body runs. A
    ''' System.Timers.Timer starts disabled with a 100 ms interval. It raises Elapsed on a
    ''' thread-pool thread unless SynchronizingObject is set, so handlers that touch controls must
    ''' marshal back to the UI thread.
    ''' </summary>
    Friend WithEvents Timer1 As New System.Timers.Timer

    ''' <summary>
    ''' A class-level Dim is Private and a Boolean starts False, so both exclude lists are off until
    ''' a method sets them.
    ''' </summary>
    Dim UseDomainExcludeList As Boolean
    Dim UseWordExcludeList As Boolean
    Dim currentindex As Integer
    ''' <summary>
    ''' In VB an As clause covers every preceding name that has none. DnsServer, Helo and FromEmail
    ''' are therefore all String and start as Nothing, while Threads is Integer and starts at 0.
    ''' </summary>
    Dim Threads As Integer, DnsServer, Helo, FromEmail As String
    ''' <summary>
    ''' Both SmtpTo and DnsTo are Integer and start at 0.
    ''' </summary>
    Dim SmtpTo, DnsTo As Integer
    ''' <summary>
    ''' Both are Long, so their counts can pass 2,147,483,647 without overflow, unlike the Integer
    ''' TimesChecked below.
    ''' </summary>
    Dim CheckedEmails, ValidEmails As Long
    Dim TimesChecked As Integer
    ''' <summary>
    ''' CheckIndex is Long while currentindex is Integer. Under Option Strict On, assigning
    ''' CheckIndex to currentindex needs an explicit CInt, which throws OverflowException above
    ''' 2,147,483,647.
    ''' </summary>
    Dim CheckIndex As Long

    ''' <summary>
    ''' Starts False and stays False until code sets it.
    ''' </summary>
    Dim FormLoadedFlag As Boolean
    Private TempFilePath As String
    ''' <summary>
    ''' Unlike the Dim fields above, these are Public, so code outside the class can read and set
    ''' these import settings directly.
    ''' </summary>
    Public ImportFileRecType As RecordType
    Public TextQualifier As String
    ''' <summary>
    ''' Defaults to False, so until set, the first row is not marked as holding field names.
    ''' </summary>
    Public FirstRowContainsFeildNames As Boolean
    ''' <summary>
    ''' Typed Object, so under Option Strict On it must be cast explicitly, for example with CStr or
    ''' CChar, before use as text. Late-bound member calls on it will not compile.
    ''' </summary>
    Public Delimiter As Object
    ''' <summary>
    ''' Defaults to 0 until assigned.
    ''' </summary>
    Public VerifyColumnIndex As Integer
    ''' <summary>
    ''' Nothing until assigned, like the other String fields in this file.
    ''' </summary>
    Public ImportFilePath As String

End Class
