' Declares the main window's designer-created controls and the state fields it keeps, and releases
' them on disposal. The controls include a list box, a run button, File and Edit menus, a context
' menu that mirrors the Edit commands, a toolbar with a combo box and a setup button, and print,
' print-dialog and print-preview components. Fields hold references to other forms, pairs of
' file-id and path strings, paging state for printing, and selection settings. Dispose frees the
' designer's component container before handing off to the base Form.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Each control is declared WithEvents, so any method can bind to it with a Handles clause, and
    ''' assigning a new instance to the field moves those bindings to the new object.
    ''' </summary>
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents Button_Run As System.Windows.Forms.Button
    ''' <summary>
    ''' These print components work together: PrintDocument raises page events, while PrintDialog
    ''' and PrintPreviewDialog show or preview output through a document.
    ''' </summary>
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog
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
    ''' <summary>
    ''' This combo box sits on the toolbar beside its setup button, so it is a second place where
    ''' the user can choose a selection value.
    ''' </summary>
    Friend WithEvents SelfilComboBox As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripLabel2 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents SelfilSetupButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ParametersMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' The context menu repeats the Edit menu commands (add, modify, delete, copy, rename,
    ''' parameters, generate), so a change to one set usually needs the same change in the other.
    ''' </summary>
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents AddContextMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ModifyContextMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeleteContextMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CopyContextMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RenameContextMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ParametersContextMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GenerateMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents GenerateContextMenuItem As System.Windows.Forms.ToolStripMenuItem

    ''' <summary>
    ''' These fields hold secondary windows, so one instance of each can be kept and reused rather
    ''' than created anew on every open.
    ''' </summary>
    Private editorForm As Form2
    Private generateForm As Form5
    Private parmsDialog As ParametersDialog
    ''' <summary>
    ''' The run form is a different Form1 from the Net242 namespace, so the full name is needed to
    ''' tell it apart from this class.
    ''' </summary>
    Private runForm As Net242.Form1 ' this is the run form for UV242N76

    ''' <summary>
    ''' This is a MainMenu field declared WithEvents beside the MenuStrip, and its events can also
    ''' be handled through Handles clauses.
    ''' </summary>
    Private WithEvents UniversMenu As MainMenu

    Private lsn As Integer ' local status number
    ''' <summary>
    ''' The reader is a field rather than a local, so an open stream can outlive a single method
    ''' call and must be closed by whatever code opens it.
    ''' </summary>
    Private sr As System.IO.StreamReader

    ' arrays for NF file
    Private nr_file_id As String
    Private nr_pathfile As String

    ''' <summary>
    ''' ul is Friend, unlike most fields here, so other classes in the same assembly can read and
    ''' change it.
    ''' </summary>
    Friend ul As Integer
    Private ultext As String
    Private return_ul As Integer
    Private univers_external_file_id As String
    Private univers_external_pathfile As String
    Private univers_import_external_pathfile As String

    Private nc_file_id As String
    Private nc_pathfile As String

    Private na_file_id As String
    Private na_pathfile As String
    Private nf_file_id As String
    Private nf_pathfile As String
    Private nv_file_id As String
    Private nv_pathfile As String
    Private nl_file_id As String
    Private nl_pathfile As String

    Private selfil_in_use_flag As Boolean

    Private MyPath As String
    Private selfil_file_id As String
    Private selfil_pathfile As String
    Private u011_pathfile As String
    Private u011_file_id As String
    Private bypass_buffer As String

    ''' <summary>
    ''' The Font object and the font-name string are stored apart; the name alone cannot draw text
    ''' until a Font is built from it.
    ''' </summary>
    Private printFont As Font
    Private print_font As String

    Private print_srd_file_id_2 As String
    Private print_srd_pathfile_2 As String
    Private print_srt_file_id_2 As String
    Private print_srt_pathfile_2 As String
    ''' <summary>
    ''' These flags and counters live on the form, so their values carry across PrintPage events,
    ''' and they need resetting before each new print or preview run.
    ''' </summary>
    Private doing_multi_pages_2 As Boolean
    Private brk_line_count As Integer
    Private return_value As String

    Private doing_preview As Boolean

    Private which_to_print As String
    Private what_page_am_i_on As Integer
    Private do_i_print_this_page As Boolean
    Private set_landscape As Boolean

    Private print_page_count As Integer

    Private line As String
    Private finished_detail As Boolean
    ''' <summary>
    ''' Selection counters are Short, so they range from -32768 to 32767.
    ''' </summary>
    Private current_selfil As Short
    Private chain_selfil As Short

    ''' <summary>
    ''' The u011 values are Friend, so other classes in the assembly, such as dialogs, can set key,
    ''' range, find count and sample rate directly.
    ''' </summary>
    Friend u011_key_nr As Short
    Friend u011_low_value As String
    Friend u011_high_value As String
    Friend u011_find_nr As Short
    Friend u011_sample_rate As Short


    Private u011_current_selfil As Short
    Private u011_chain_selfil As Short

    Private u011_univers_index_report As Short
    Private sl As Integer

    ' new selfil variables
    Private selfil_first_buffer As String
    ''' <summary>
    ''' The lock and flag fields are Byte, so they can only hold 0 to 255.
    ''' </summary>
    Private selfil_index_lock As Byte
    Private selfil_max_tables As Short
    Private selfil_lock As Byte
    Private selfil_nr As String

    ''' <summary>
    ''' The selfil access settings are Friend, so other classes in the assembly can set them before
    ''' the form uses them.
    ''' </summary>
    Friend selfil_access_key As Short
    Friend selfil_low_value As String
    Friend selfil_high_value As String
    Friend selfil_nr_of_finds As Short
    Friend selfil_read_write_flag As Byte
    Private defaultPath As String

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is True only on an explicit Dispose call; components stays Nothing when the
        ' designer created nothing that needed the container, which is why both checks are made.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call always runs, so the Form still releases its window handle and child
        ' controls even when components is Nothing.
        MyBase.Dispose(disposing)
    End Sub

End Class
