' Declares the state of a Windows Forms window: designer-managed controls for a main menu,
' toolbar, context menu, list box, run button and print and print-preview dialogs, plus references
' to three other forms, a report runtime and a table index. The plain fields after the controls
' hold file identifiers and paths, a found calculation number, and the progress of a multi-page
' print or preview run, such as the current page, landscape flag and completion flags. Dispose
' releases the component container and then hands off to the base form. Option Strict Off allows
' late binding and implicit narrowing conversions throughout the class.
Option Strict Off
Option Explicit On

Imports Ixrolia.Univers.Net133
Imports Ixrolia.Univers.Net134
Imports System.Drawing.Printing
Imports System.IO

Namespace Univers.Net133
<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Container for designer-created components; Dispose releases everything added to it, and it
    ''' stays Nothing when no such component was added.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declared with Dim, so these references are private to the class; each is Nothing until
    ''' assigned, so code that shows one of these forms has to create it first.
    ''' </summary>
    Dim editorForm As Form2
    Dim calcsForm As Form3
    Dim optionsForm As Form4
    Dim runForm As Net134.ReportRuntime
    Friend tblIdx As TableIndex

#Region "Declarations"
    ''' <summary>
    ''' WithEvents lets Handles clauses elsewhere in the partial class bind to these controls'
    ''' events; assigning a new instance to a field moves its handlers to that instance.
    ''' </summary>
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents Button_Run As System.Windows.Forms.Button
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents UniversMenu As Ixrolia.Univers.MainMenu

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
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents SelfilComboBox As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripLabel2 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents SelfilSetupButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ExportMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImportMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CalculationsMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents AddContextMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ModifyContextMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeleteContextMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CopyContextMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RenameContextMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ExportContextMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImportContextMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CalculationsContextMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OptionsContextMenuItem As System.Windows.Forms.ToolStripMenuItem
    'For Exit program choice only
    Friend ul As Integer
    Friend ultext As String
    ''' <summary>
    ''' Both names take the Short type, so each value is limited to 32767.
    ''' </summary>
    Friend univers_index_max_data_rcds, univers_index_max_calc_rcds As Short
    Private return_ul As Integer
    Private univers_external_file_id As String
    Private univers_external_pathfile As String
    Private univers_import_external_pathfile As String	'for selecting an import file
    '"dim" variables that you need to ADD to Universal file selecting routine (for select etc...)
    Friend MyPath As String
    Friend data_path As String		'for selecting an external file
    Friend found_calc_nr As Integer
    Private bypass_buffer As String
    Private print_font As String
    ''' <summary>
    ''' Private through Dim and separate from the print_font string; it is Nothing until a Font is
    ''' assigned.
    ''' </summary>
    Dim printFont As Font
    'For Preview and Print (Just in case user needs more than one page for report)
    Private print_srd_file_id_2 As String
    Private print_srd_pathfile_2 As String
    Private print_srt_file_id_2 As String
    Private print_srt_pathfile_2 As String
    Private doing_multi_pages_2 As Boolean
    Private brk_line_count As Integer 'needed to save the brk point

    Private return_value As String
    Private doing_preview As Boolean
    Private which_to_print As String
    Private what_page_am_i_on As Integer
    Private do_i_print_this_page As Boolean	'help to find the selected page num you want
    Private set_landscape As Boolean
    Private print_page_count As Integer
    Private line As String
    ''' <summary>
    ''' Both flags start False, as every Boolean field does until it is set.
    ''' </summary>
    Private finished_detail, finished_calculations As Boolean
    ''' <summary>
    ''' Shared, so a single value is seen by every Form1 instance rather than one per window.
    ''' </summary>
    Private Shared defaultPath As String

#End Region

    ''' <summary>
    ''' The attribute makes the debugger step over this method.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Nothing check matters because components holds nothing when no component was added;
        ' disposing is False on the finalizer path, where other managed objects must not be
        ' touched.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs whatever the value of disposing, so the form's own resources are
        ' released in both cases.
        MyBase.Dispose(disposing)
    End Sub

End Class
End Namespace
