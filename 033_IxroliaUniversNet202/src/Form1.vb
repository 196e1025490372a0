' Declares the designer-managed half of the main window: its labels, list box, print components,
' menus and context menu, plus form-wide fields for file paths, printing state and table-printout
' layout. The only logic here is Dispose, which releases the designer's component container and
' then lets the base form clean up. All fields are created empty: object and string fields start
' as Nothing, numbers at zero and flags at False. Any code that reads them must first give them
' values.
Imports System.ComponentModel
Imports System.IO
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices.Marshal
Imports System.Runtime.InteropServices
Imports Microsoft.Office.Interop

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The disposing flag is True only when Dispose is called explicitly, and False when the
        ' finalizer runs. Components may be Nothing when the designer created nothing that needed
        ' the container, so the check avoids a null call.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' This always runs, whether or not disposing is True, so the base form still frees its
        ' window handle and child controls. Leaving it out would leak those resources.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses bind to these controls; assigning a new instance to the
    ''' field moves the handlers from the old object to the new one.
    ''' </summary>
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    ''' <summary>
    ''' The two print documents each raise their own PrintPage events, so they can drive two
    ''' separately configured print jobs.
    ''' </summary>
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintDocument2 As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    ''' <summary>
    ''' The preview dialog renders whatever document is assigned to it through that document's
    ''' PrintPage events rather than sending it to a printer.
    ''' </summary>
    Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NewToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolStripSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SaveToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveAsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PrintToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PrintPreviewToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EditToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AddMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ModifyMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeleteMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CopyMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RenameMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents OptionsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExportMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExportToExcelMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExportToCSVMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImportMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImportFromExcelMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImportFromCSVMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Button_Table As System.Windows.Forms.Button
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents AddContextMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ModifyContextMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeleteContextMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CopyContextMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RenameContextMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ExportContextMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExportToExcelContextMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExportToCSVContextMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImportContextMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImportFromExcelContextMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImportFromCSVContextMenuItem As System.Windows.Forms.ToolStripMenuItem

    'Type defs

    'Forms
    Private editorForm As Form2
    ''' <summary>
    ''' Both form fields are declared without New and stay Nothing until assigned, so use before
    ''' assignment throws.
    ''' </summary>
    Private indexForm As Form3

    'Classes
    Private tblIdx As TableIndex

    ''' <summary>
    ''' This legacy MainMenu sits beside MenuStrip1 and, like the other WithEvents fields, holds
    ''' nothing until assigned.
    ''' </summary>
    Friend WithEvents UniversMenu As MainMenu

    'Integers

    Private sr As StreamReader       'Input file.
    ''' <summary>
    ''' Unlike most fields, ul and return_ul are Public, so code outside this form can read and
    ''' change them directly; both start at 0.
    ''' </summary>
    Public ul As Integer
    Public return_ul As Integer
    Private ultext As String

    'Strings
    Friend dialog_export_pathfile As String
    Friend dialog_import_pathfile As String
    Private MyPath As String
    Private exe_path As String
    Private selfil_pathfile As String
    ''' <summary>
    ''' Typed as Object, filechar can hold any value, and using it as a specific type requires a
    ''' conversion at run time.
    ''' </summary>
    Private filechar As Object
    Private fileid As String
    Private u011_pathfile As String
    Private u011_file_id As String
    Private bypass_buffer As String

    'Printouts
    Private printFont As Font
    Private print_ud_file_id_2 As String
    Private print_ud_pathfile_2 As String
    Private print_srt_file_id_2 As String
    Private print_srt_pathfile_2 As String
    ''' <summary>
    ''' The print flags default to False, so until set a job counts as single-page, not a preview,
    ''' not Excel-based and portrait.
    ''' </summary>
    Private doing_multi_pages_2 As Boolean
    Private brk_line_count As Integer
    Private return_value As String
    Private doing_preview As Boolean
    Private doing_excel_files As Boolean
    ''' <summary>
    ''' Starts at 0, so any counting of printed pages has to reset it before each new job.
    ''' </summary>
    Private print_page_count As Integer
    Private line As String
    Private set_landscape As Boolean
    Private univers_user_name As String
    Private which_to_print As String

    'tbl printouts
    Private element_space As Integer
    Private RowFmt As String
    Private ColFmt As String
    Private ElmFmt As String
    Private EdFmt As String
    Private ColNbr As String
    Private RowNbr As String
    Private Dash As String
    Private UMargin As Integer
    Private NbrCols As Integer
    Private NbrRows As Integer
    ''' <summary>
    ''' CBase, RBase and Pg default to 0, so any code that treats them as one-based or as offsets
    ''' has to set them first.
    ''' </summary>
    Private CBase As Integer
    Private RBase As Integer
    Private Pg As Integer
    Private UIn As String
    Private ColLimit As Integer
    Private RowLimit As Integer
    Private LstElm As Integer
    Private Lin As Integer
    Private row As Integer
    Private col As Integer
    Private ele As Integer
    Private ITyp As Integer
    Private IVal As String
    Private Valu As String
    ''' <summary>
    ''' TblBuf is Object, so it can hold an array or any other value, and each access resolves its
    ''' actual type at run time.
    ''' </summary>
    Private TblBuf As Object

End Class
