Option Strict Off
Option Explicit On

Imports UniversPreview
Imports UniversRtns.UniversRtns
Imports Selfil

Partial Public Class Form3
    Inherits System.Windows.Forms.Form

#Region "Form3 Widgets"
#End Region

#Region "Form Class Data"

    '*** Dim all data as Public or pass back to form3 from previous form
    Friend univers_data_max_compiled As Short = 6000
    ''' <summary>
    ''' VB array bounds are inclusive, so this holds 6001 entries (0 to 6000).
    ''' univers_data_max_compiled above must stay equal to this upper bound.
    ''' </summary>
    Friend univers_data(6000) As String
    ''' <summary>
    ''' Indices 0 to 2000. Keep udl_max_compiled equal to this bound.
    ''' </summary>
    Public univers_data_label(2000) As String
    Friend udl_max_compiled As Integer = 2000
    Friend univers_data_ms(999) As Object
    ''' <summary>
    ''' Indices 0 to 100. Keep udi_max_compiled equal to this bound.
    ''' </summary>
    Friend univers_data_include(100) As String
    Friend udi_max_compiled As Integer = 100
    ''' <summary>
    ''' Each of the four argument arrays has seven slots, indices 0 to 6, and they are meant to be
    ''' indexed together.
    ''' </summary>
    Private arg_ind(6) As Object
    Private arg_value(6) As Object
    Private arg_resolved_addr(6) As Object
    Private arg_resolved_value(6) As Object
    ''' <summary>
    ''' Indices 0 to 24 give 25 slots, enough for the 24 display lines.
    ''' </summary>
    Private disp_line(24) As String

    'dim several forms from this form
    'Form_Debug_Code To display the entire program and allows the user to edit the code
    'Form_Debug_Args To display the program arguments
    'Form_Debug_Variables to display the variable names and values
    Dim Form_Debug_Code As New System.Windows.Forms.Form
    ''' <summary>
    ''' WithEvents fields created at declaration have their handlers attached as the form is
    ''' constructed, before Form3_Load runs.
    ''' </summary>
    Private WithEvents Form_Debug_Code_Listbox As New System.Windows.Forms.ListBox
    Private Form_Debug_Code_Label As New System.Windows.Forms.Label
    Dim Form_Debug_Args As New System.Windows.Forms.Form
    Private WithEvents Form_Debug_Args_Listbox As New System.Windows.Forms.ListBox
    Private Form_Debug_Args_Label As New System.Windows.Forms.Label
    Dim Form_Debug_Variables As New System.Windows.Forms.Form
    Private WithEvents Form_Debug_Variables_Listbox As New System.Windows.Forms.ListBox
    Private Form_Debug_Variables_Label As New System.Windows.Forms.Label
    Private progress_bar_max_set As Boolean = False

#Region "Universe Cache Table"
    ''' <summary>
    ''' There is one entry per table, 100 tables (0 to 99). Every uit_ array shares this first
    ''' index.
    ''' </summary>
    Private uit_pointer(99) As Short 'point to the start of the data
    '*** define the row and column structure
    Private uit_row_count(99) As Byte
    Private uit_row_hdr_type(99) As Byte
    Private uit_row_hdr_lgth(99) As Byte
    Private uit_row_search_method(99) As Byte
    Private uit_row_desc(99) As String
    Private uit_col_count(99) As Byte
    Private uit_col_hdr_type(99) As Byte
    Private uit_col_hdr_lgth(99) As Byte
    Private uit_col_search_method(99) As Byte
    Private uit_col_desc(99) As String
    '*** define the record structure
    Private uit_cell_rcd_lgth(99) As Byte 'record length  DATE COULD BE SHORT 2 BYTES
    Private uit_cell_element_count(99) As Byte 'count of elements per cell
    ''' <summary>
    ''' The second dimension allows at most 10 elements per cell (0 to 9), whatever
    ''' uit_cell_element_count holds.
    ''' </summary>
    Private uit_cell_element_start_position(99, 9) As Byte 'start position of this column or element
    Private uit_cell_element_type(99, 9) As Byte   '0 = text, 1 = date , 2 = integer, 3 = string...etc
    Private uit_cell_element_desc(99, 9) As String 'short description of the column or field
    '*** Array to store values
    Private uit_row_hdr_value(99, 98) As Object '*** array - storage for cell elements - row header values
    Private uit_col_hdr_value(99, 98) As Object '*** - column header values
    ''' <summary>
    ''' Index bounds are inclusive, so this holds 100 x 99 x 99 x 10 = 9,801,000 Object references.
    ''' At 8 bytes each on a 64-bit process that is about 78 MB, allocated when each Form3 is
    ''' constructed.
    ''' </summary>
    Private uit_element(99, 98, 98, 9) As Object '*** - store the values as object
#End Region

    Private file_id_ext As Integer = 0
    Private file_ready As Boolean = False

#End Region

#Region "Form Class Methods"

    Public Sub New(ByVal f As Form1)
        MyBase.New()

        InitializeComponent()
        form1 = f 'assign form1 to f in the constructor parameter list
        directed_processing = False 'default is to use the systemdirector
        ' InitializeComponent and the form1 assignment must come first, so the table loads after
        ' the controls and the parent form reference exist.
        Load_Data_Table()

    End Sub

    ''' <summary>
    ''' This sets the starting run state: paused, not stepping, debugger off, first command, and no
    ''' print file or database update pending.
    ''' </summary>
    Private Sub Form3_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Clear_Disp_Lines()
        Default_Debug_Code()
        debug_turned_on = False 'Debugger is turned off ## declared at top of form
        paused = True 'start in paused mode
        processed_quit = False
        doing_a_copy_cmd = False
        stepping = False  'turn off stepping
        lbl_status.Text = "Status = PAUSED" 'start out in paused mode
        ' While paused, the button offers the opposite action, so its caption must change whenever
        ' paused changes.
        Button_Pause.Text = "Run"
        form_debug_code_visible = True  'In 7.4.52 reversing default active screen
        form_debug_code_created = False
        form_debug_variables_created = False
        current_command_seq_nr = 1
        Button_Pause.Focus()

        return_level = 0
        ' Form3_Load runs after the constructor, so this resets whatever position the
        ' constructor's Load_Data_Table call left here.
        uit_next_avail = 0 'start assigning at the top of the table
        update_database = False
        print_file_open = False 'track this separately & set false on form_load
        how_many_get_selfils = 0
        user_abort = False
    End Sub

#End Region

End Class 'Form3
