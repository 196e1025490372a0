' Declares the private state of a Windows Forms form whose class is partial and marked
' designer-generated, so members declared elsewhere in the class read and write these fields. The
' fields group into a text reader, data and calculation tables, an addition file, a
' multi-dimensional include table, selection arrays, and printing and drawing objects from
' System.Drawing. Nothing is initialized here. Numeric fields start at zero, Booleans at False,
' and strings and object references at Nothing. Every array is Nothing until it is sized with
' ReDim before its first use.
Imports System
Imports Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Collection
Imports System.IO
Imports System.Security.Permissions
Imports System.Drawing.Printing
Imports System.Drawing.Imaging
Imports System.Drawing
Imports System.Drawing.Text
Imports Ixrolia.Univers.Net134.Routines
Imports Ixrolia.Univers.Net134.Selfil
Imports Ixrolia.Univers.UniversPreview

Namespace Univers.Net134
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class ReportRuntime
    Inherits System.Windows.Forms.Form

    Private _routines As Routines
    Private _selectionData As Selfil
    Private tblIdx As TableIndex
    Private previewDlg As UniversPreview    'for print preview
    Private temp_selfil_line As String
    Private temp_chain_selfil_line As String
    Private _lineSequenceNumber As Integer
    ''' <summary>
    ''' Once assigned, the reader holds an open file handle between calls until it is closed,
    ''' because nothing in this declaration disposes it.
    ''' </summary>
    Private _sourceReader As System.IO.StreamReader
    ''' <summary>
    ''' Declared Short, so this index tops out at 32767. Stepping past that raises an
    ''' OverflowException under Visual Basic's default integer overflow checking.
    ''' </summary>
    Private _currentRecordIndex As Short
    Private univers_index_max_data_rcds As Short
    Private univers_index_max_calc_rcds As Short
    Private univers_data_file_id As String
    Private univers_data_pathfile As String
    Private univers_data_in_use_flag As Boolean
    Private _dataIndex As Integer
    Private univers_data_max_tables As Short
    Private univers_data_max_compiled As Integer
    Private univers_data_first_buffer As String
    ''' <summary>
    ''' Unsized String array. A ReDim without Preserve discards any lines already stored, so
    ''' resizing mid-load loses earlier data.
    ''' </summary>
    Private univers_data() As String
    Private ud_start_row As Short
    Private ud_start_col As Short
    Private ud_item_type As String
    Private ud_data As String
    ''' <summary>
    ''' This and the next two arrays are separate fields, so each needs its own ReDim. Sizing one
    ''' leaves the others at their old length or Nothing, and indexing the shorter one with a shared
    ''' index fails.
    ''' </summary>
    Private univers_calc_data() As String
    Private univers_calc_factor() As Double
    Private univers_calc_format() As String
    Private _calcDataIndex As Integer
    Private univers_calc_data_max_tables As Short
    ''' <summary>
    ''' Byte fields hold only 0 to 255. Assigning a negative value or 256 raises an
    ''' OverflowException rather than wrapping.
    ''' </summary>
    Private ud_calc_nr As Byte
    Private ud_calc_desc As String
    Private ud_calc_format As String
    Private ud_calc_card_type1 As Byte
    Private ud_calc_item_nr1 As Byte
    Private ud_calc_op_code As Byte
    Private ud_calc_card_type2 As Byte
    Private ud_calc_item_nr2 As Byte
    ''' <summary>
    ''' The constants are Double, so dividing by a zero constant with / yields Infinity or NaN
    ''' instead of an exception. For example, 1.0 / 0 gives Infinity, which then spreads through
    ''' later arithmetic.
    ''' </summary>
    Private ud_calc_constant1 As Double
    Private ud_calc_constant2 As Double
    ''' <summary>
    ''' A Short rounding count, limited to -32768 through 32767.
    ''' </summary>
    Private ud_calc_round As Short
    Private calc_card_item_double As Double
    Private sum_factors As Double
    Private ud_opt_page_in_corner As Byte
    Private ud_opt_cpi As Byte
    Private ud_opt_lpi As Byte
    ''' <summary>
    ''' Unlike the Byte option fields around it, this one is Single and can carry a fractional value
    ''' such as 10.5.
    ''' </summary>
    Private ud_opt_ipp As Single
    Private ud_opt_rpp As Byte
    Private ud_opt_print_landscape As String
    Private ud_opt_date_in_corner As String
    Private ud_opt_print_duplex As String
    Private ud_opt_sketch_card As Byte
    Private ud_opt_sketch_item As Byte
    Private ud_opt_sketch_lines As Byte
    Private ud_opt_sketch_width As Single
    Private ud_opt_sketch_height As Single
    Private ud_opt_display_sketch_errors As String
    Private ud_opt_addition_card As Byte
    Private ud_opt_addition_item As Byte
    Private ud_opt_addition_lines As Byte
    Private univers_addition_file_id As String
    Private univers_addition_pathfile As String
    Private univers_addition_in_use_flag As Boolean
    Private _universAdditionIndex As Integer
    Private univers_addition_max_tables As Short
    Private univers_addition_max_compiled As Integer
    Private univers_addition_first_buffer As String
    Private univers_addition_data() As String
    Private uda_addition_code_levels As Integer
    Private uda_addition_code_lgth As Integer
    Private uda_user_area_start As Integer
    Private uda_user_area_lgth As Integer
    Private uda_calc_area_start As Integer
    Private uda_calc_area_lgth As Integer
    Private uda_rcd_lgth As Integer
    Private found_addition_info As String
    Private univers_include_table_file_id As String
    Private univers_include_table_pathfile As String
    Private univers_include_table_in_use_flag As Boolean
    Private _tableElementIndex As Integer
    Private uit_next_avail As Integer
    Private univers_include_table_max_tables As Short
    ''' <summary>
    ''' Short elements, so any pointer stored here is bounded by 32767.
    ''' </summary>
    Private uit_pointer() As Short
    Private uit_current_pointer As Short
    Private uit_found_row As Integer
    Private uit_found_col As Integer
    Private uit_row_processing As Boolean
    Private uit_row_count() As Byte
    Private uit_row_hdr_type() As Byte
    Private uit_row_hdr_lgth() As Byte
    Private uit_row_search_method() As Byte
    Private uit_row_desc() As String
    Private uit_col_count() As Byte
    Private uit_col_hdr_type() As Byte
    Private uit_col_hdr_lgth() As Byte
    Private uit_col_search_method() As Byte
    Private uit_col_desc() As String
    Private uit_cell_rcd_lgth() As Byte
    Private uit_cell_element_count() As Byte
    ''' <summary>
    ''' Two-dimensional arrays. ReDim Preserve can change only the last dimension, so the first
    ''' bound must be right before data is kept.
    ''' </summary>
    Private uit_cell_element_start_position(,) As Byte
    Private uit_cell_element_type(,) As Byte
    Private uit_cell_element_desc(,) As String
    Private uit_row_hdr_value(,) As Object
    Private uit_col_hdr_value(,) As Object
    ''' <summary>
    ''' Four-dimensional Object array whose size is the product of the four dimension lengths. For
    ''' example, ReDim to (9, 9, 9, 9) allocates 10 × 10 × 10 × 10 = 10,000 references, and value
    ''' types stored in it are boxed.
    ''' </summary>
    Private uit_element(,,,) As Object
    ''' <summary>
    ''' The row and col indexes live at class level, so any member that changes them changes them
    ''' for every other member. A nested use overwrites an outer loop's position.
    ''' </summary>
    Private row As Integer
    Private col As Integer
    Private _currentElement As Integer
    Private temp_byte As Byte
    ''' <summary>
    ''' Starts False and stays set until some member resets it explicitly.
    ''' </summary>
    Private found_table_lookup_error As Boolean
    Private row_arg As Object
    'The following used for new Univers style Reports
    Private current_command_seq_nr As Integer
    Private current_command_line As String
    Private next_command_line As String
    Private display_program_name As String
    Private MyPath As String
    Private data_path As String
    Private exe_path As String
    Private EOFile As Boolean
    Private b_max_base_rcds As Integer
    Private b_processed_count As Integer
    Private b_series_card_present As Boolean
    Private progress_bar_max_set As Boolean
    Private bypass_buffer As String
    Private selfil_access_key As Short
    Private selfil_low_value As String
    Private selfil_high_value As String
    ''' <summary>
    ''' The selection arrays are declared independently and are Nothing until sized. The Byte ones
    ''' reject values outside 0 to 255.
    ''' </summary>
    Private selfil_card_type() As Byte
    Private selfil_set_nr() As Byte
    Private selfil_card_nr() As Byte
    Private selfil_srch_card_type() As Byte
    Private selfil_srch_item_nr() As Byte
    Private selfil_srch_condition() As Byte
    Private selfil_srch_relation() As Byte
    Private selfil_srch_string() As String
    ''' <summary>
    ''' A Short count, so at most 32767 finds can be recorded.
    ''' </summary>
    Private selfil_nr_of_finds As Short
    Private selfil_read_write_flag As Byte
    Private selfil_table_dept_security As Byte
    Private selfil_table_read_write_security As Byte
    Private how_many_get_selfils As Integer
    Private doing_preview As Boolean
    Private prc_preview As String
    Private print_font As String
    Private what_page_am_i_on As Integer
    Private do_i_print_this_page As Boolean
    Private linesPerPage As Single
    Private yPos As Single
    Private count As Integer
    Private leftMargin As Single
    Private topMargin As Single
    ''' <summary>
    ''' The brush and pens are IDisposable drawing objects. Held in fields, they keep their
    ''' unmanaged handles until Dispose is called on each.
    ''' </summary>
    Private _brush As System.Drawing.Brush
    Private blackPen As System.Drawing.Pen
    Private sketch_blackPen As System.Drawing.Pen
    Private sketch_whitePen As System.Drawing.Pen
    Private sketch_clearPen As System.Drawing.Pen
    Private current_pen As System.Drawing.Pen
    ''' <summary>
    ''' Single coordinates carry about seven significant digits, so very large drawing values lose
    ''' fractional precision.
    ''' </summary>
    Private sketch_x As Single
    Private sketch_y As Single
    Private sketch_width As Single
    Private sketch_height As Single
    Private start_x As Single
    Private start_y As Single
    Private current_x1 As Single
    Private current_y1 As Single
    Private current_x2 As Single
    Private current_y2 As Single
    Private commence_x As Single
    Private commence_y As Single
    Private sketch_angle_x As Single
    Private sketch_angle_y As Single
    Private sketch_scale As Single
    Private sketch_margin As Single
    Private sketch_margin_adj_x As Single
    Private sketch_margin_adj_y As Single
    Private scale_x As Single
    Private scale_y As Single
    ''' <summary>
    ''' Integer coordinates take Single values by rounding half to even. For example, 2.5 becomes 2
    ''' and 3.5 becomes 4, so midpoints can shift by one unit.
    ''' </summary>
    Private coord_x As Integer
    Private coord_y As Integer
    Private commence_coord_x As Integer
    Private commence_coord_y As Integer
    Private hi_x As Integer
    Private hi_y As Integer
    Private low_x As Integer
    ''' <summary>
    ''' Singles kept beside the Integer lows, so a ratio keeps the fraction that the Integer
    ''' coordinate drops.
    ''' </summary>
    Private low_x_ratio As Single
    Private low_y As Integer
    Private low_y_ratio As Single
    Private coord_width As Integer
    Private coord_height As Integer
    Private graph_hi_x As Single
    Private graph_low_x As Single
    Private graph_hi_y As Single
    Private graph_low_y As Single
    Private name_x As Single
    Private name_y As Single
    Private corner_x As Single
    Private corner_y As Single
    Private dimension_x As Single
    Private dimension_y As Single
    Private print_no_dimension As Boolean
    ''' <summary>
    ''' Four parallel-named arrays declared separately. An index valid in one is valid in another
    ''' only if both were sized to the same bound.
    ''' </summary>
    Private sketch_lines_x1() As Single
    Private sketch_lines_y1() As Single
    Private sketch_lines_x2() As Single
    Private sketch_lines_y2() As Single
    Private sketch_vectors As String
    Private prev_sketch_direction As String
    Private prev_sketch_line As Integer
    Private sketch_line As Integer
    Private vector_command As String
    Private doing_sketch_angle As Boolean
    ''' <summary>
    ''' An Integer counter that starts at zero.
    ''' </summary>
    Private cycle_sketch_angle As Integer
    Private current_area As String
    ''' <summary>
    ''' A Visual Basic Collection is indexed from 1 and its string keys compare case-insensitively.
    ''' Reading a key that is absent raises an ArgumentException.
    ''' </summary>
    Private res_areas As Microsoft.VisualBasic.Collection
    ''' <summary>
    ''' Unsized String array, Nothing until ReDim.
    ''' </summary>
    Private area_name() As String
    Private did_one_s_line As Boolean
    Private doing_multi_pages As Boolean
    Private print_page_count As Integer
    Private line_count As Integer
    Private line As String
    Private DateItem As Integer
    Private ppcnt As Integer
    Private MaxPcnt As Integer
    ''' <summary>
    ''' The font is IDisposable as well and holds a handle until disposed. Its metrics are what the
    ''' Single height and width fields beside it can hold.
    ''' </summary>
    Private printFont As System.Drawing.Font
    Private font_height As Single
    Private font_width As Single
    Private processed_quit As Boolean
    Private processed_all_commands As Boolean
    Private processing_eject_command As Boolean
    ''' <summary>
    ''' Integer positions that start at zero until assigned.
    ''' </summary>
    Private command_row As Integer
    Private command_col As Integer
    Private next_command_row As Integer
    Private next_command_col As Integer
    Private print_data_field As String
    Private which_card As Integer
    Private which_item As Integer
    Private which_format As String
    Private print_zero_values_mode As Boolean
    Private found_calc_nr As Integer
    Private found_item_nr As Integer

    ''' <summary>
    ''' Strings start as Nothing, not an empty string, until assigned.
    ''' </summary>
    Private disp_error_msg_txt As String
    Private disp_error_msg_variable As String
    Private temp_buffer As String
    ''' <summary>
    ''' Starts False. Once set, it stays True until some member clears it.
    ''' </summary>
    Private user_abort As Boolean


#Region " Windows Form Designer generated code "
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

#End Region

End Class
End Namespace
