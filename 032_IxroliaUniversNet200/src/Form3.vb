REM  ADMIN DATA SECTION
Option Strict Off
Imports Microsoft.VisualBasic.ControlChars    'gives us some predefined constants for special printing (Cr, Lf)
Imports System.IO        'File Stream access, etc
Imports UniversRtns      'needed to access my file load/unload routines
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class Form3
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' These controls are Friend WithEvents fields, so any Handles clause naming one binds to it,
    ''' and renaming a control also means renaming it in those clauses.
    ''' </summary>
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Button_Quit As System.Windows.Forms.Button
    Friend WithEvents txt_line_01 As System.Windows.Forms.TextBox
    Friend WithEvents txt_line_03 As System.Windows.Forms.TextBox
    Friend WithEvents txt_line_02 As System.Windows.Forms.TextBox
    Friend WithEvents txt_line_12 As System.Windows.Forms.TextBox
    Friend WithEvents txt_line_11 As System.Windows.Forms.TextBox
    Friend WithEvents txt_line_10 As System.Windows.Forms.TextBox
    Friend WithEvents txt_line_09 As System.Windows.Forms.TextBox
    Friend WithEvents txt_line_08 As System.Windows.Forms.TextBox
    Friend WithEvents txt_line_07 As System.Windows.Forms.TextBox
    Friend WithEvents txt_line_06 As System.Windows.Forms.TextBox
    Friend WithEvents txt_line_05 As System.Windows.Forms.TextBox
    Friend WithEvents txt_line_04 As System.Windows.Forms.TextBox
    Friend WithEvents txt_line_24 As System.Windows.Forms.TextBox
    Friend WithEvents txt_line_23 As System.Windows.Forms.TextBox
    Friend WithEvents txt_line_22 As System.Windows.Forms.TextBox
    Friend WithEvents txt_line_21 As System.Windows.Forms.TextBox
    Friend WithEvents txt_line_20 As System.Windows.Forms.TextBox
    Friend WithEvents txt_line_19 As System.Windows.Forms.TextBox
    Friend WithEvents txt_line_18 As System.Windows.Forms.TextBox
    Friend WithEvents txt_line_17 As System.Windows.Forms.TextBox
    Friend WithEvents txt_line_16 As System.Windows.Forms.TextBox
    Friend WithEvents txt_line_15 As System.Windows.Forms.TextBox
    Friend WithEvents txt_line_14 As System.Windows.Forms.TextBox
    Friend WithEvents txt_line_13 As System.Windows.Forms.TextBox
    Friend WithEvents num_row As System.Windows.Forms.NumericUpDown
    Friend WithEvents num_col As System.Windows.Forms.NumericUpDown
    Friend WithEvents txt_disp As System.Windows.Forms.TextBox
    Friend WithEvents Button_Display As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Button_Clear As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Button_Debug As System.Windows.Forms.Button
    Friend WithEvents Button_Pause As System.Windows.Forms.Button
    Friend WithEvents lbl_status As System.Windows.Forms.Label
    Friend WithEvents Button_Step As System.Windows.Forms.Button
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents gb_debug_speed As System.Windows.Forms.GroupBox
    Friend WithEvents rb_debug_slow As System.Windows.Forms.RadioButton
    Friend WithEvents rb_debug_normal As System.Windows.Forms.RadioButton
    Friend WithEvents rb_debug_fast As System.Windows.Forms.RadioButton
    Friend WithEvents rb_display_variables As System.Windows.Forms.RadioButton
    Friend WithEvents gb_display_variables As System.Windows.Forms.GroupBox
    Friend WithEvents rb_display_variables_no As System.Windows.Forms.RadioButton
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' AndAlso stops the second test when disposing is False, and components stays Nothing when
        ' the designer added no components, so both checks are needed before calling Dispose.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base form always releases its window handle and child controls, whether disposing is
        ' True or False.
        MyBase.Dispose(disposing)
    End Sub
#End Region
    Private form1 As Form1  'reference to the caller form CALCULATE

    'Data file variables
    Friend univers_data_file_id As String   'file_id for data file
    Friend univers_data_pathfile As String  'pathfile for data file
    Private univers_data_in_use_flag As Boolean  'returns TRUE when admin file open, FALSE when admin file closed
    ''' <summary>
    ''' ud is an Integer but the record count below is a Short, so more than 32767 records cannot be
    ''' counted. With Option Strict Off, assigning a larger value compiles but throws
    ''' OverflowException at run time.
    ''' </summary>
    Friend ud As Integer                'univers data index
    Friend univers_data_max_tables As Short 'number of univers data records
    Friend univers_data_first_buffer As String 'stores data file/path name in first line of Univers data file
    Friend current_command_seq_nr As Integer    'used when processing univers data file cmd statements containing labels
    Private current_command_line As String  'used to contant current command when processing univers data file
    Friend return_level As Integer  'used by gosub/return processing
    'UNIVERS DATA MEMORY STORAGE VARIABLES (variables and storage with variables (arrays))
    Friend _universDataLabelIndex As Integer       'current level (0->10)
    Friend udl_max As Integer   'up until at level, current storage size (when new storage allocated at next higher level) 
    Private udms As Integer           'univers data memory storage index

    'data include index
    Friend udi As Integer               'univers data include index
    Friend udi_max As Integer           'univers data include maximum (current storage size)

    Private current_arg As Integer
    Private which_arg As Integer
    Private temp_arg As Object
    Private temp_arg1 As Object
    Private temp_arg2 As Object
    Private temp_arg3 As Object
    Private temp_arg4 As Object
    Private temp_arg5 As Object
    Private temp_arg6 As Object
    Private update_arg_value As Object
    Private card_item_string As String
    Private card_item_integer As Short
    Private card_item_single As Single
    Private card_item_double As Double
    Private disp_index As Integer
    Private debug_turned_on As Boolean  'flag to indicate Debug option turned on
    Friend paused As Boolean           'flag to indicate a pause is in effect
    Friend processed_quit As Boolean    'flag to indicate that a quit command has been processed
    Private stepping As Boolean        'flag to control stepping when debug turned on

    Private form_debug_code_location As Point
    Private form_debug_code_size As Size
    Private form_debug_code_listbox_size As Size
    Friend form_debug_code_visible As Boolean
    Private form_debug_code_created As Boolean
    Private form_size As Size
    Private form_lower_size As Size
    Private listbox_size As Size
    Private listbox_lower_size As Size

    Private form_debug_args_location As Point
    Private form_debug_args_size As Size
    Private form_debug_args_listbox_size As Size

    Private form_debug_variables_location As Point
    Private form_debug_variables_size As Size
    Private form_debug_variables_listbox_size As Size
    Private form_debug_variables_created As Boolean

    Private EOFile As Boolean        'end of file flag (on input data file)
    Private b_max_base_rcds As Integer      'number of records to be built (higher of input base, translation, and/or compare files)
    Private b_processed_count As Integer    'number of processed records (both input and output)

    Private temp_string As String
    Private temp_string_diff As Integer
    ''' <summary>
    ''' Values held as integers here are Short, from -32768 to 32767. A full 32-bit value goes in
    ''' temp_true_integer instead.
    ''' </summary>
    Private temp_integer As Short
    Private temp_integer_string As String
    Private temp_true_integer As Integer
    Private temp_true_integer_string As String
    Private temp_single As Single
    Private temp_single_string As String
    Private temp_double As Double
    Private temp_double_string As String
    Private temp_format As String   'used to format a specific variable
    Private temp_field As String     'used tp get format from comand Line
    ''' <summary>
    ''' A Byte holds only 0 to 255, and assigning a value outside that range throws
    ''' OverflowException.
    ''' </summary>
    Private temp_byte As Byte
    Private disp_error_msg_txt As String
    Private disp_error_msg_variable As String
    Private bypass_find_storage_err_msg As Boolean      'used during testing to bypass certain error msgs
    Private bypass_find_label_err_msg As Boolean      'used during testing to bypass certain error msgs
    Private doing_a_copy_cmd As Boolean
    Private found_table_lookup_error As Boolean
    Friend how_many_get_selfils As Integer      'used in building the selfil lookup back panel

    Friend update_database As Boolean          'when set will move an update database option to univers data process

    REM  UNIVERS INCLUDE FILE VARIABLES
    REM  Note: tables start with tables %1, %2, %3 ... %nnn
    Private univers_include_table_file_id As String 'file_id of the admin file
    Private univers_include_table_pathfile As String 'file_id of the admin file
    Private univers_include_table_in_use_flag As Boolean 'flag to indicate that admin file is being processed (true) or not (false)
    Private _universTableIndex As Integer  'index value for the current table being processed (1 -> max number of TableID)
    Friend uit_next_avail As Integer    'index value for the next available table
    Private univers_include_table_max_tables As Short
    Private uit_current_pointer As Short    'store the current pointer (used to find record)
    Private uit_found_row As Integer        'store the row found from an array compare/search
    Private uit_found_col As Integer        'store the column found from an array compare/search
    Private uit_row_processing As Boolean   'flag to indicate that we are on the row of a 2 D table (or not)
    '                                     for each of the rows/columns)

    ''' <summary>
    ''' These loop indexes are class fields, not locals. If a method loops on row, col or ele and
    ''' calls another method that also loops on them, the outer loop position gets overwritten.
    ''' </summary>
    Private row As Integer     'variable for generic loops using 4 dimensional array ROW index
    Private col As Integer     'variable for generic loops using 4 dimensional array COL index
    Private ele As Integer     'variable for generic loops using 4 dimensional array ELE index
    REM endregion

    REM REGION UNIVERS - PRINT variables
    Private temp_buffer As String
    Friend print_file_open As Boolean       'flag to indicate that a print file is open
    Private my_path As String
    Private print_file_id As String         'used to save the (reused) print file identifier
    Private file_id As String               'file_id of the current file open (in this case, the print file)
    Private print_pathfile As String        'current path/filename for file found
    ''' <summary>
    ''' Form3's Dispose releases only components and the base form, so this writer stays open until
    ''' it is closed explicitly.
    ''' </summary>
    Private sw As StreamWriter                   'used when writting to the status file
    Private print_buffer As String
    Private last_print_pos As Integer    'last print position on the line
    Private print_temp_format As String
    Private first_half_header As String
    Private second_half_header As String
    ''' <summary>
    ''' These timing values are Objects, so any arithmetic on them is late bound and resolved at run
    ''' time.
    ''' </summary>
    Private last_ms_time As Object
    Private diff_ms_time As Object
    Private ms_time As Object
    REM endregion

    Friend user_abort As Boolean         'used to process an exit condition 
    Friend directed_processing As Boolean

End Class
