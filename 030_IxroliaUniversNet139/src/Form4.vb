' Defines the designer-managed part of Form4: a Dispose override that releases the designer's
' component container, the form's controls, and plain class fields. Controls are declared Friend
' WithEvents, so the class's methods can bind to their events with Handles clauses, and code in
' the same assembly can reach them. The Dim fields are private to the form and keep their values
' between event handler calls, so any state that must outlast one event, such as counters, flags
' and parsed input, lives here. Option Explicit makes every variable need a declaration, so a
' misspelled name fails to compile.
Option Explicit On 

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Form4
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is True only when Dispose is called explicitly, not from the finalizer, so
        ' managed components are released only then; components is Nothing when the designer
        ' created no components.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs in both cases, so the form's own window handle and child controls are
        ' always released.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods handle this control's events through a Handles clause; reassigning
    ''' the field moves those handlers to the new instance.
    ''' </summary>
    Friend WithEvents Button_Start As System.Windows.Forms.Button
    ''' <summary>
    ''' PrintDocument raises PrintPage once per page, so printing state such as line and page counts
    ''' must sit in the class fields below to survive from one page to the next.
    ''' </summary>
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents Button_Quit As System.Windows.Forms.Button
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
    ''' <summary>
    ''' These are TextBoxes, so their contents arrive as strings and must be converted before use as
    ''' numbers; a conversion can fail on empty or non-numeric text.
    ''' </summary>
    Friend WithEvents txt_selfil_nr_of_finds As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txt_selfil_high_value As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txt_selfil_low_value As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txt_selfil_access_key As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents gb_selfil_selection As System.Windows.Forms.GroupBox
    Friend WithEvents gb_two_factor_comparison_selection As System.Windows.Forms.GroupBox
    Friend WithEvents ListBox2 As System.Windows.Forms.ListBox
    Friend WithEvents gb_sample_rate As System.Windows.Forms.GroupBox
    Friend WithEvents txt_sample_rate_2_32767 As System.Windows.Forms.TextBox
    Friend WithEvents rb_sample_rate_2_32767 As System.Windows.Forms.RadioButton
    Friend WithEvents rb_sample_rate_all As System.Windows.Forms.RadioButton
    Friend WithEvents gb_chain_to_table As System.Windows.Forms.GroupBox
    Friend WithEvents txt_chain_to_table_entry As System.Windows.Forms.TextBox
    Friend WithEvents lbl_chain_to_table_entry As System.Windows.Forms.Label
    Friend WithEvents rb_chain_to_table_chain As System.Windows.Forms.RadioButton
    Friend WithEvents rb_chain_to_table_none As System.Windows.Forms.RadioButton
    Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    ''' <summary>
    ''' NumericUpDown.Value is a Decimal held between the control's Minimum and Maximum, so reading
    ''' it needs no range check but does need a conversion to a numeric field type.
    ''' </summary>
    Friend WithEvents num_print_pct As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents num_pb3 As System.Windows.Forms.NumericUpDown
    Friend WithEvents num_pb2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents num_pb1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents num_ab3 As System.Windows.Forms.NumericUpDown
    Friend WithEvents num_ab2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents num_ab1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents txt_item_name4 As System.Windows.Forms.TextBox
    Friend WithEvents txt_item_name3 As System.Windows.Forms.TextBox
    Friend WithEvents txt_item_name2 As System.Windows.Forms.TextBox
    Friend WithEvents txt_item_name1 As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    ''' <summary>
    ''' These ComboBoxes' SelectedIndex is -1 when nothing is chosen, which code reading them must
    ''' allow for.
    ''' </summary>
    Friend WithEvents cbo_srch_item_nr4 As System.Windows.Forms.ComboBox
    Friend WithEvents cbo_srch_item_nr3 As System.Windows.Forms.ComboBox
    Friend WithEvents cbo_srch_item_nr2 As System.Windows.Forms.ComboBox
    Friend WithEvents cbo_srch_card_type4 As System.Windows.Forms.ComboBox
    Friend WithEvents cbo_srch_card_type3 As System.Windows.Forms.ComboBox
    Friend WithEvents cbo_srch_card_type2 As System.Windows.Forms.ComboBox
    Friend WithEvents cbo_srch_item_nr1 As System.Windows.Forms.ComboBox
    Friend WithEvents cbo_srch_card_type1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents CheckBoxPreview As System.Windows.Forms.CheckBox

    ''' <summary>
    ''' Dim at class level declares private fields; these object references stay Nothing until
    ''' assigned, so any use before assignment raises NullReferenceException.
    ''' </summary>
    Dim form1Instance As Form1
    Dim editorForm As Form2
    Dim sel As Selfil
    ''' <summary>
    ''' Boolean fields start False and Integer fields start 0 each time a Form4 instance is created.
    ''' </summary>
    Dim EOFile As Boolean
    Dim b_max_base_rcds As Integer
    Dim b_processed_count As Integer
    Dim b_series_card_present As Boolean
    ''' <summary>
    ''' String fields start as Nothing, not as an empty string, until something is assigned.
    ''' </summary>
    Dim temp_integer_string As String
    Dim temp_true_integer_string As String
    Dim temp_single_string As String
    Dim temp_double_string As String

    Dim which_summary_to_print As Integer
    Dim which_break_am_i_on As Integer
    ''' <summary>
    ''' One As clause types every name in the list, so all four of these are Integer; the same
    ''' applies to the other comma lists below.
    ''' </summary>
    Dim DateItem, ppcnt, MaxPcnt, print_page_count As Integer
    Dim line_count As Integer
    Dim line, return_value As String
    Dim set_landscape As Boolean
    Dim time_to_do_final_totals As Boolean

    ''' <summary>
    ''' Font holds an unmanaged GDI+ handle and implements IDisposable.
    ''' </summary>
    Private printFont As System.Drawing.Font

    Dim temp_selfil_line As String
    Dim temp_chain_selfil_line As String
    ''' <summary>
    ''' Short holds -32768 to 32767 and Byte holds 0 to 255; with VB's default overflow checking,
    ''' storing a value outside the range, for example 300 into a Byte, throws OverflowException.
    ''' </summary>
    Dim selfil_access_key As Short
    Dim selfil_low_value As String
    Dim selfil_high_value As String
    Dim selfil_nr_of_finds As Short
    Dim selfil_read_write_flag As Byte
    Dim selfil_table_dept_security As Byte
    Dim selfil_table_read_write_security As Byte
    Dim doing_preview As Boolean
    Dim found_duplicate_storage As Boolean

    ''' <summary>
    ''' These fields mix Single (about 7 significant digits) and Double (about 15 to 16); an
    ''' expression combining them is computed as Double, and storing the result back into a Single
    ''' rounds it.
    ''' </summary>
    Dim KS As Single
    Dim VF12 As Single
    Dim TDIFF As Double
    Dim SDAD As Double
    Dim INVF1 As Single
    Dim INVF2 As Single
    Dim TDENO As Double
    Dim TNUMO As Double
    Dim INV12 As Single
    Dim F1OBS As Double
    Dim F2OBS As Double
    Dim SDPD As Double
    Dim TPDIF As Double
    Dim DIFF As Double
    Dim PND As String
    Dim PPND As String
    Dim AH1, AH2, AH3 As Single
    Dim PDIF As Double
    Dim PH1, PH2, PH3, PctPrintCount As Single
    Dim DNO, NUO, PLEN As Integer
    Dim VLD1 As Integer
    ''' <summary>
    ''' Declared As Object, so it can hold any value, including boxed numbers or strings, and its
    ''' actual type is only known at run time.
    ''' </summary>
    Dim temp_export_field As Object
    Dim temp_cat_name As String
    ''' <summary>
    ''' Starts False, so until code sets it any check on it takes the False branch.
    ''' </summary>
    Dim allow_update As Boolean

End Class
