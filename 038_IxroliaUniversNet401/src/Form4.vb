' Declares the designer-managed half of a Windows Forms dialog: its controls, printing components
' and the private state that the class's other methods share. It covers buttons, grouped radio
' buttons and check boxes, text boxes, list boxes and a progress bar, plus a print document with
' print and preview dialogs. It ends with the Dispose override that releases the designer's
' component container. All fields here are class-level, so every method of the partial class reads
' and writes the same values.
Imports System.Runtime.InteropServices
Imports System.Drawing.Printing
Imports UniversMenu
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Form4
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Container for designer-created components; it stays Nothing unless assigned elsewhere, which
    ''' is why Dispose tests it before use.
    ''' </summary>
    Private components As System.ComponentModel.IContainer


    ''' <summary>
    ''' WithEvents lets any part of the partial class attach handlers to these controls with Handles
    ''' clauses; replacing a field's object moves those handlers to the new instance.
    ''' </summary>
    Friend WithEvents Button_Start As System.Windows.Forms.Button
    ''' <summary>
    ''' PrintDocument raises BeginPrint, PrintPage and EndPrint as it prints, and being WithEvents
    ''' its handlers can live anywhere in the class.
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
    ''' <summary>
    ''' Radio buttons in the same container are mutually exclusive, so at most one of this pair can
    ''' be checked at a time.
    ''' </summary>
    Friend WithEvents rb_rw_read_write As System.Windows.Forms.RadioButton
    Friend WithEvents rb_rw_read_only As System.Windows.Forms.RadioButton
    ''' <summary>
    ''' The check boxes in this box toggle independently of each other; only the radio buttons
    ''' beside them exclude one another.
    ''' </summary>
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
    Friend WithEvents gb_selfil_selection As System.Windows.Forms.GroupBox
    Friend WithEvents gb_cross_tabs_selection As System.Windows.Forms.GroupBox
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
    ''' <summary>
    ''' Assigning a Value outside the bar's Minimum to Maximum range raises
    ''' ArgumentOutOfRangeException, so progress updates must stay in that range.
    ''' </summary>
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents CheckBoxPreview As System.Windows.Forms.CheckBox
    Friend WithEvents ListBoxCrossTabs As System.Windows.Forms.ListBox

    ''' <summary>
    ''' These form references start as Nothing and stay so until assigned; using one earlier raises
    ''' NullReferenceException.
    ''' </summary>
    Private mainForm As Form1
    Private editorForm As Form2
    Private sel As Selfil
    ''' <summary>
    ''' As fields, these Booleans start False, Integers 0 and Strings Nothing, and they keep their
    ''' values between calls until code resets them.
    ''' </summary>
    Private EOFile As Boolean
    Private b_max_base_rcds As Integer
    Private b_processed_count As Integer
    Private b_series_card_present As Boolean
    Private temp_integer_string As String
    Private temp_true_integer_string As String
    Private temp_single_string As String
    Private temp_double_string As String
    Private user_abort As Boolean
    Private processed_quit As Boolean
    ''' <summary>
    ''' Page and line counters must be fields to survive from one PrintPage event to the next, so a
    ''' new print run has to reset them first.
    ''' </summary>
    Private print_page_count As Integer
    Private line_count As Integer
    Private line As String
    Private set_landscape As Boolean
    Private printFont As System.Drawing.Font
    Private temp_selfil_line As String
    Private temp_chain_selfil_line As String
    ''' <summary>
    ''' A Short holds only -32768 to 32767, so any value stored here must fall in that range or the
    ''' conversion fails with an overflow error.
    ''' </summary>
    Private selfil_access_key As Short
    Private selfil_low_value As String
    Private selfil_high_value As String
    Private selfil_nr_of_finds As Short
    ''' <summary>
    ''' Byte fields hold only 0 to 255; a negative or larger value cannot be stored without an
    ''' overflow error.
    ''' </summary>
    Private selfil_read_write_flag As Byte
    Private selfil_table_dept_security As Byte
    Private selfil_table_read_write_security As Byte
    Private doing_preview As Boolean
    Private found_duplicate_storage As Boolean
    ''' <summary>
    ''' Declared As Object, this field can hold a value of any type, and member access on it is
    ''' resolved at run time.
    ''' </summary>
    Private temp_export_field As Object
    Private temp_cat_name As String
    ''' <summary>
    ''' These working values are fields rather than locals, so they persist across method calls and
    ''' are shared by every method; code that expects a fresh value must set it first.
    ''' </summary>
    Private DIFF As Double
    Private Recount As Integer
    Private NORC As Integer
    Private CntSelFilCalls As Integer
    Private S_FIND1 As Double
    Private FIRST As Integer
    Private Msg As String
    Private AFLAG As Integer
    Private QA As String
    Private INKEY As String
    Private C2 As Integer
    Private C0 As Integer
    Private C7 As Integer
    Private QB As String
    Private TTLINE As Integer
    Private B As Integer
    Private F As Integer
    Private K As Integer
    Private H As Integer
    Private A As Integer
    Private I As Integer
    Private J As Integer
    Private T As Integer
    Private L As Integer
    Private S As Integer
    Private RC As Integer
    Private TotCell As Integer
    Private Row As Integer
    Private column As Integer
    Private Factor3 As Double
    Private Div As Double
    Private Mean3 As Double
    Private Calc As Integer
    Private TP As Integer
    Private PageBreak As Integer
    Private CntLnHdr As Integer
    Private CntType As Integer
    Private CntLnCells As Integer
    Private CntLnStats As Integer
    Private CntLnFt As Integer
    Private CntLn As Integer
    Private CntLn1stPg As Integer
    Private Dummy As Integer
    Private PrtSet As Integer
    Private PadLength As Integer
    Private Percent As Single
    Private RowPercent As Single
    Private ColumnPercent As Single
    Private ContinuedSW As String
    Private StatisticsSW As String
    Private Bformat As String
    Private StringBreak As String
    Private Tbrk As String
    Private Tnum As String
    Private hit As Boolean
    Private ALLDONE As Integer

    ''' <summary>
    ''' The attribute makes the debugger step over this method by default.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' AndAlso short-circuits, so components.Dispose is never reached when the container is
        ' Nothing, and it runs only when disposing is True, meaning an explicit Dispose call
        ' rather than finalization.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call sits outside the If so the Form class releases its own resources whether
        ' or not the container was disposed.
        MyBase.Dispose(disposing)
    End Sub

End Class
