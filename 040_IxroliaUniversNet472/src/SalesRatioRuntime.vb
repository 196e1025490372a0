' Declares the state of a Windows Forms dialog for a sales ratio report: identifiers and paths for
' the sales ratio definition, data, break, temp and chi files; selection criteria (access key, low
' and high values, number of finds); print and preview flags; and running statistics kept per
' break and for the whole report. Every field is instance state, so a value set during one run
' stays until code overwrites it. Dispose releases the designer's component container and then
' hands off to the base form.
Imports UniversRtns.Routines
Imports System.Drawing.Printing
Imports SF_lib
Imports System.io

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class SalesRatioRuntime
    Inherits System.Windows.Forms.Form

    'Visual Basic .NET form
    Private rtn As Routines
    Private sel As Selfil
    Private previewDlg As UniversPreview
    ''' <summary>
    ''' Like every Boolean field it starts False, so the end of the file is not flagged until code
    ''' sets it.
    ''' </summary>
    Private EOFile As Boolean
    Private temp_selfil_line As String
    Private temp_chain_selfil_line As String
    ''' <summary>
    ''' Both counters start at 0 and are Int32; with Visual Basic's default checked arithmetic,
    ''' incrementing past 2,147,483,647 throws OverflowException.
    ''' </summary>
    Private b_max_base_rcds As Int32
    Private b_processed_count As Int32
    ''' <summary>
    ''' These three Short fields each hold -32,768 to 32,767.
    ''' </summary>
    Private u011_current_selfil As Short
    Private u011_chain_selfil As Short
    Private u011_sales_ratio_report As Short
    'create the local sales_ratio definition

    Private lsn As Int32

    Private sales_ratio_file_id As String
    Private sales_ratio_pathfile As String
    Private sales_ratio_index_lock As Byte
    Private sales_ratio_in_use_flag As Boolean
    Private srl As Int32
    Private sales_ratio_max_tables As Short
    Private sales_ratio_first_buffer As String

    Private sales_ratio_lock As Byte
    'end of create the local sales_ratio definition

    Private sales_ratio_nr As String
    ''' <summary>
    ''' The date is held in two forms: two Byte fields, limited to 0 to 255, and separate Int32
    ''' year, month and day; a four-digit year such as 1999 fits only in sales_ratio_date_yr.
    ''' </summary>
    Private sales_ratio_date1 As Byte
    Private sales_ratio_date2 As Byte
    Private sales_ratio_date_yr As Int32
    Private sales_ratio_date_mo As Int32
    Private sales_ratio_date_da As Int32
    Private sales_ratio_user_name As String
    Private sales_ratio_data_file_id As String
    Private sales_ratio_data_pathfile As String
    Private sales_ratio_data_in_use_flag As Boolean
    Private srd As Int32
    Private sales_ratio_data_max_tables As Short
    Private sales_ratio_data_first_buffer As String

    'sales_ratio_data card item array
    Private srd_card_type As Byte
    Private srd_item_nr As Byte
    Private srd_item_name As String
    Private srd_data_format As String
    ''' <summary>
    ''' Short limits a field size or starting position to 32,767, so a larger value cannot be stored
    ''' here.
    ''' </summary>
    Private srd_data_field_size As Short
    Private srd_data_starting_pos As Short

    Private sales_ratio_break_file_id As String
    Private sales_ratio_break_pathfile As String
    Private sales_ratio_break_in_use_flag As Boolean
    Private sales_ratio_break_max_tables As Short
    Private sales_ratio_break_first_buffer As String

    Private srt As Int32
    Private srt_card_type As Byte
    Private srt_item_nr As Byte
    Private srb As Int32

    Private sales_ratio_temp_file_id As String
    Private sales_ratio_temp_pathfile As String

    Private sales_ratio_temp_break_file_id As String
    Private sales_ratio_temp_break_pathfile As String

    Private sales_ratio_chi_file_id As String
    Private sales_ratio_chi_pathfile As String


    Private MyPath As String
    Private data_path As String
    Private exe_path As String


    Private bypass_buffer As String

    ''' <summary>
    ''' Font owns a GDI handle; the Dispose override below disposes only the components container,
    ''' so a font held here is not released by that method.
    ''' </summary>
    Private printFont As System.Drawing.Font

    ''' <summary>
    ''' Paging state is kept in fields rather than locals, so the count of pages and lines carries
    ''' over from one call to the next on the same form.
    ''' </summary>
    Private doing_multi_pages As Boolean
    Private print_page_count As Int32
    Private line_count As Int32
    Private line As String
    Private return_value As String
    Private pressed_enter_in_nr_box As Boolean
    Private pressed_enter_in_description_box As Boolean
    Private set_landscape As Boolean


    ''' <summary>
    ''' These are whole Int32 values while the running totals below are Double, so two prices of
    ''' 2,000,000,000 add exactly as 4,000,000,000 in a total instead of overflowing Int32.
    ''' </summary>
    Private selected_assessed_value As Int32
    Private selected_sales_price As Int32

    Private selfil_access_key As Short
    ''' <summary>
    ''' One statement declares two fields, and both are String.
    ''' </summary>
    Private selfil_low_value, selfil_high_value As String
    Private selfil_nr_of_finds As Short
    Private selfil_read_write_flag As Byte
    Private selfil_table_dept_security As Byte
    Private selfil_table_read_write_security As Byte

    Private doing_preview As Boolean
    Private time_to_do_final_totals As Boolean



    ' Sums by break
    Dim TotalAssessedValue, TotalSalePrice, SumRatios, SumSqRatios As Double
    ''' <summary>
    ''' Dim at class level declares Private fields, so these counts persist for the form's lifetime
    ''' and are not zeroed by these declarations between breaks or reports.
    ''' </summary>
    Dim INV, RatiosLT1, RatiosGT1, RatiosEQ1 As Int32
    Dim RatiosLTMean, RatiosGTMean, RatiosEQMean As Int32 ' sum by break
    Dim RecordCount, SalesInStudy, NumRatios As Int32 ' by break and report


    ' By break and report
    Dim WgtMean, MeanRatio, StandardDeviation, StdDev As Double
    ''' <summary>
    ''' Double keeps about 15 to 16 significant digits for this value.
    ''' </summary>
    Dim MeanStandardDeviation As Double

    ' Statistic items computed at end of break and end of report.
    Dim Median, MDN As Single
    ''' <summary>
    ''' These counts are stored as Single, which represents whole numbers exactly only up to
    ''' 16,777,216; above that, adding 1 can leave the value unchanged.
    ''' </summary>
    Dim NumSmallerRatios, NumSmallerRatios2 As Single ' number of sales 
    ' with ratios lt median
    Dim NSTD, CODM, CODMEAN, BRO, SPAN, BASS, BSP, BSU As Double
    ''' <summary>
    ''' Single keeps about 7 significant digits, so a Double such as StandardDeviation assigned here
    ''' is rounded, e.g. 0.123456789 becomes about 0.1234568.
    ''' </summary>
    Dim RTO As Single ' Ratio of Standard deviation - by break and report.

    ''' <summary>
    ''' Byte holds 0 to 255.
    ''' </summary>
    Dim FactorType As Byte

    'sort management
    Dim which_summary_to_print, which_break_am_i_on, DateItem, ppcnt As Int32
    ''' <summary>
    ''' Int32, like the other sort management counters declared with it.
    ''' </summary>
    Dim MaxPcnt As Int32


#Region " Windows Form Designer generated code "

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' When disposing is False the call comes from finalization, and the managed components are
        ' left alone; the components container is Nothing if no designer component was ever added
        ' to it.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs on both paths, so the form's own resources, including its window
        ' handle, are released whether or not disposing is True.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents Button_Start As System.Windows.Forms.Button
    ''' <summary>
    ''' WithEvents lets methods attach to this control's events with a Handles clause, and assigning
    ''' a new object to the field moves those handlers to it.
    ''' </summary>
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents Button_Quit As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lb_srch_item_nr1 As System.Windows.Forms.ListBox
    Friend WithEvents lb_srch_item_nr2 As System.Windows.Forms.ListBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents rb_rw_read_write As System.Windows.Forms.RadioButton
    Friend WithEvents rb_rw_read_only As System.Windows.Forms.RadioButton
    Friend WithEvents gb_cn As System.Windows.Forms.GroupBox
    Friend WithEvents cb_cn9 As System.Windows.Forms.CheckBox
    Friend WithEvents cb_cn8 As System.Windows.Forms.CheckBox
    Friend WithEvents cb_cn7 As System.Windows.Forms.CheckBox
    Friend WithEvents cb_cn6 As System.Windows.Forms.CheckBox
    Friend WithEvents cb_cn5 As System.Windows.Forms.CheckBox
    Friend WithEvents cb_cn4 As System.Windows.Forms.CheckBox
    Friend WithEvents cb_cn3 As System.Windows.Forms.CheckBox
    Friend WithEvents cb_cn2 As System.Windows.Forms.CheckBox
    Friend WithEvents cb_cn1 As System.Windows.Forms.CheckBox
    Friend WithEvents rb_cn_select As System.Windows.Forms.RadioButton
    Friend WithEvents rb_cn_all As System.Windows.Forms.RadioButton
    Friend WithEvents gb_ct As System.Windows.Forms.GroupBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents labelxx As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents cb_ct9 As System.Windows.Forms.CheckBox
    Friend WithEvents cb_ct8 As System.Windows.Forms.CheckBox
    Friend WithEvents cb_ct7 As System.Windows.Forms.CheckBox
    Friend WithEvents cb_ct6 As System.Windows.Forms.CheckBox
    Friend WithEvents cb_ct5 As System.Windows.Forms.CheckBox
    Friend WithEvents cb_ct4 As System.Windows.Forms.CheckBox
    Friend WithEvents cb_ct3 As System.Windows.Forms.CheckBox
    Friend WithEvents cb_ct2 As System.Windows.Forms.CheckBox
    Friend WithEvents cb_ct1 As System.Windows.Forms.CheckBox
    Friend WithEvents txt_selfil_nr_of_finds As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txt_selfil_high_value As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txt_selfil_low_value As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txt_selfil_access_key As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents gb_selfil_selection As System.Windows.Forms.GroupBox
    Friend WithEvents gb_sales_ratio_report_selection As System.Windows.Forms.GroupBox
    Friend WithEvents ListBox2 As System.Windows.Forms.ListBox
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents gb_sample_rate As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' A TextBox accepts any text, so the range in this control's name is not enforced by the
    ''' control itself.
    ''' </summary>
    Friend WithEvents txt_sample_rate_2_32767 As System.Windows.Forms.TextBox
    Friend WithEvents rb_sample_rate_2_32767 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_sample_rate_all As System.Windows.Forms.RadioButton
    Friend WithEvents gb_chain_to_table As System.Windows.Forms.GroupBox
    Friend WithEvents txt_chain_to_table_entry As System.Windows.Forms.TextBox
    Friend WithEvents lbl_chain_to_table_entry As System.Windows.Forms.Label
    Friend WithEvents rb_chain_to_table_chain As System.Windows.Forms.RadioButton
    Friend WithEvents rb_chain_to_table_none As System.Windows.Forms.RadioButton
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' Its Checked state defaults to False unless the designer sets it.
    ''' </summary>
    Friend WithEvents CheckBoxPreview As System.Windows.Forms.CheckBox
#End Region

End Class
