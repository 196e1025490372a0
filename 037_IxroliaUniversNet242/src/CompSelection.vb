Option Explicit On

Imports System.Drawing
Imports System.IO
Imports System.Drawing.Printing
Imports System.Threading
Imports System.Windows.Forms
Imports System.Math
Imports Ixrolia.Univers.Net242.NbhdHandler
Imports Ixrolia.Univers.UniversPreview
''' <summary>This partial part of CompSelection is attempting to condense related members.</summary>
''' <remarks>Reserved for numeric properties which are much required and sometimes hard to track row alignments.</remarks>
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class CompSelection
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are released only on an explicit Dispose call. When this runs from the
        ' finalizer (disposing is False), the contained objects may already have been finalized,
        ' so they are left alone.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' This runs on both paths and after the components, so the form's own handle is released
        ' once the controls it holds are gone.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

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
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Button_Pause As System.Windows.Forms.Button
    ''' <summary>
    ''' Declared beside the Pause and Step buttons, this label is the place to show the current run
    ''' state.
    ''' </summary>
    Friend WithEvents lbl_status As System.Windows.Forms.Label
    Friend WithEvents Button_Step As System.Windows.Forms.Button
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip

#Region "Class CompSelection global members"

    Private form1 As Form1     'This declaration, which includes variables that can be modified on the form should remain for reference

    ''' <summary>GLOBAL VARIABLES DECLARED AT CLASS LEVEL</summary>
    ''' <remarks>These will be apportioned into related themes</remarks>
    Dim disp_line() As String
    ''' <summary>
    ''' A class-level Dim declares a Private field, so these can be reached only inside
    ''' CompSelection, including its other partial parts.
    ''' </summary>
    Dim disp_index As Integer
    ''' <summary>
    ''' Booleans start False, so a new form is neither paused, stepping nor quit until one of these
    ''' is set.
    ''' </summary>
    Dim paused As Boolean
    Dim startingNonPrint As Boolean
    Dim processed_quit As Boolean
    Dim stepping As Boolean
    Dim EOFile As Boolean
    Dim b_max_base_rcds As Integer
    Dim b_processed_count As Integer
    Dim progress_bar_max_set As Boolean
    Dim update_database As Boolean
    Dim temp_string As String
    Dim temp_buffer As String

    Private DBcard9 As Btrv

    ''' <summary>GLOBAL VARIABLES DECLARED AT CLASS LEVEL</summary>
    ''' <remarks>These will be apportioned into related themes</remarks>


    Private WithEvents previewDlg As UniversPreview
    Dim printToText As Boolean

    Dim Msg1 As String                 'Error Message Returned from Function PARSFILE
    Dim Msg As String                     'Error Message Returned from GETPARMS
    Dim ErrCode As Integer             'Standard Btrieve Error Code returned from Input/Output Procedures
    Dim TMP As String                     'Temporary String Variable
    ''' <summary>
    ''' Array fields declared with () and no bounds stay Nothing until a ReDim. Indexing one before
    ''' that raises NullReferenceException, and this holds for every array field in this region.
    ''' </summary>
    Dim WEIGHT() As Single             'Selected Weights Variable
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    'The only way it would really work for APPR are if we are doing multiple market areas comps
    'and those market areas are part of the Neighborhood field or perhaps part of the Neighborhood Group field.
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Dim NbhdGrp() As String     'SALES File Neighborhood Group Field
    Dim RWFLAG As Integer                 'Read/Write Flag
    Dim WritMode As Integer             'Used to Toggle,Reset Open Modes of a File:  Read Only, Normal, Write Either,  Create and Purge Data
    '
    '  Some examples for APPR below.
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    'for weight field names to meet criteria
    Dim SubjSalePrice As Integer         'Fields used to compare in CALCDIST subroutine
    Dim SubjSaleDate As Integer         'Fields used to compare in CALCDIST subroutine
    Dim SubjTotalLivingArea As Integer  'Fields used to compare in CALCDIST subroutine
    Dim SubjGrade As Integer            'Fields used to compare in CALCDIST subroutine
    Dim SubjHalfBaths As Integer        'Fields used to compare in CALCDIST subroutine
    Dim SubjFullBaths As Integer        'Fields used to compare in CALCDIST subroutine
    Dim SubjBedrooms As Integer         'Fields used to compare in CALCDIST subroutine
    Dim SubjYearBuilt As Integer        'Fields used to compare in CALCDIST subroutine
    Dim SubjLocation As Integer         'Fields used to compare in CALCDIST subroutine
    Dim SubjStyle As Integer            'Fields used to compare in CALCDIST subroutine
    Dim SubjTotalAcres As Integer       'Fields used to compare in CALCDIST subroutine

    Dim fatal_error_msg As Boolean
    'Need to create generate file in same region
    'they are putting the model and gen files
    Dim univers_generate_pathfile As String
    Dim univers_generate_file_id As String
    Dim generate_string As String
    Dim gen_card As Integer
    Dim gen_item As Integer
    Dim gen_rcd_count As Integer
    ''' <summary>
    ''' A Short holds at most 32767. VB checks integer conversions unless the project turns the
    ''' check off, so assigning a longer record length raises OverflowException rather than
    ''' wrapping. The same limit applies to nbhd_grp_lgth and existing_sales_set_len.
    ''' </summary>
    Dim gen_rcd_lgth As Short
    Dim gen_first_rcd As String
    Dim univers_nbhd_pathfile As String
    Dim univers_nbhd_file_id As String
    Dim nbhd_string As String
    Dim nbhd_card As Integer
    Dim nbhd_item As Integer
    Dim nbhd_len As Integer
    Dim nbhd_rcd_count As Integer
    Dim nbhd_grp_lgth As Short
    Dim nbhd_first_rcd As String

    Dim row_value As Integer
    Dim col_value As Integer
    Dim display_string As String
    Dim S_DIST() As Single
    Dim CLUST_FLG As Integer
    Dim CUR_CLUST As Integer
    Dim TOT_CLUST As Integer
    Dim FF() As String   	'Temporary Forward Sequence File containing the Parcel ID's and selected comparables
    Dim FFP() As String  	'Temporary File to States and/or County Districts 
    Dim C_FL() As Integer   'Local Definition of Array where Number of Factors Located in Master File
    Dim C_FLP() As Integer   'Local Definition of Array where Number of Factors Located in Master File
    Dim ParcelKeyValue As String
    Dim SingleNbhdGrp As Integer
    Dim Printer As Integer
    ''' <summary>
    ''' Long is 64-bit in VB.NET, so these counters and NO_REC are not bound by Integer's
    ''' 2,147,483,647 limit.
    ''' </summary>
    Dim CL_START As Long
    Dim CL_ITER As Long
    Dim CL_COMP As Integer
    Dim CL_NDX As Integer
    Dim CL_NO As Integer
    Dim CL_STOP As Integer
    Dim POS() As Integer
    Dim NO_COMP As Integer
    Dim PCL_ID() As String             'Local Definition used to store PARID
    Dim MaxDist As Single
    Dim SplitChar As Integer
    Dim PARM() As String
    Dim NO_SALES As Integer
    Dim existing_sales_set_len As Short
    Dim CreatDate As String             'Creation Date of the Program
    Dim TOT_LEN As Integer             'Length to Assure Lines of a Report do not Exceed the Print Limit
    Dim Hdr() As String                'Local Definition of Report Body Header
    Dim Hdr2temp As String             'Local Definition of Report Body Header
    Dim WritFlg As Integer             'Mode Output Directed to:  0 = Printer, 1=Text File, 3=Appraise Margin File (APPR Only)
    Dim NO_REC As Long                 'Local Varible that determines the number of records processed
    Dim PRT_ID As Integer              'Local Variable used to test if the appraisal parcel is also a comparable
    Dim Q As String                    'Quotation Mark Identifier
    Dim INKEY As String                'Temporary Variable used with Function PAUSE_PROG 
    Dim ContinueRun As Integer         'Function PAUSE_PROG is called to alter PauseRpt Status
    Dim PauseRpt As Integer            '0 = Running, 1 = Paused or 2 = Pause Lite, 3= Step 
    Dim C_CARD() As String             'Factor Card Number 
    Dim CrdType As Integer             'Accepts 0, 1 2 3 to denote Card Type added to Input Screen.  0 = None, 1 = Land, 2 = Residential, 3 = Commercial 
    Dim C_ITEM() As String      		'Factor Item Number
    Dim C_TYPE() As Integer     		'Payroll Type, 1 = Numeric, 2 = Alpha, 3 = Alphanumeric
    Dim Itype As Integer        		'Either 1,2,3 or 4 Type Positions:  Numeric, Alpha, Alphanumeric or 4th Alphanumeric
    Dim C_MSK() As String       		'Factor Title, e.g.  "One Story", "Wood Siding" or "Concrete Block"
    Dim Mask As String          		'Temporarily Variable
    Dim C_FNAM() As String      		'Name of Index File
    Dim FMTNO As String         		'Format Number relating to Validation Table
    Dim ScrnFac() As Integer    		'Temporarily Screen Factor Array
    Dim SELWGT() As String      		'Selected Weights
    Dim SelTyp() As Integer     		'Selected Weight Type.  May be 0 = None Selected 1 = Both Sale, Appraisal Factors,  2 = Just Sale,  -1 = Just Appraisal 
    Dim ADJUS() As String       		'Available Adjustments 
    Dim AdjTyp() As Integer     		'-2= Non-Modifiable, -1 = (Lot Increment, $/SF, etc.)  ' 0 = Non-Selected ' 1= Magnitude constant ' 2 = Depreciation Table Number ' 4 = \Dep., Base & Magnitude ' 5 = Units of Construction
    Dim S_FAC() As String       		'Temporarily Store and Pass Contents of PARM Array to a Subroutine 
    ''' <summary>
    ''' ReDim Preserve can resize only the last dimension of a two-dimensional array. Growing the
    ''' first bound of C_FAC or PARMV needs a plain ReDim, which drops the stored codes and values.
    ''' PARMV holds the value for each code in C_FAC, so both need matching bounds.
    ''' </summary>
    Dim C_FAC(,) As String      		'Valid Comparable Sales Code Lookup Codes (Like Fac)
    Dim PARMV(,) As Single      		'Numeric Values for Each Code
    Dim P_TYPE() As Integer     		'Denotes if the Factor is Either a Lot Value, Dwelling or Outbuilding
    Dim LVDFrame() As String    		'Land, Dwelling and Depreciation Print Fields 
    ''' <summary>
    ''' The As clause covers every name in the Dim list, so both of these are Object.
    ''' </summary>
    Dim LocalERR, LocalERL As Object
    Dim LocalMsg As String
    Dim CT As String
    Dim HEAD1 As String
    '---------------------------------------------------------------------------------------------
    Dim nbhd_ndx() As String
    Dim nbhd_ix As Integer
    Dim nbhd_grp() As String
    Dim nbhd_grp_ix As Integer
    Dim NO_FAC As Integer
    Dim NO_SFAC As Integer
    Dim Tbl As String
    Dim OnlineCompFlag As Integer      'Type of Comparison Processing to Perform:  0 = Online, 1= Non-Online
    Dim file14_rcd_len As Integer       'Local Variable:  File 14 Record Length from Btrieve
    Dim file15_rcd_len As Integer
    Dim SALE_REC As Integer
    '
    Dim TDIST As Single
    Dim T_DIST As Single
    Dim Oflow_flg As Integer
    Dim Lambda As Single
    Dim RawDist As Single
    Dim Dist As Single
    Dim Init As Integer
    Dim TOT_ADJ() As Single             'Local Variable:  Sums account for the Selected Codes
    Dim ADJ_SALE() As Single            'Sale Value plus Adjustment(s) 
    Dim RatioEst() As Single            'Local Variable used to store Estimated Sales Values
    Dim CRTLine As Integer              'Used to accurately adhere to the number of lines on a given page
    Dim MaxItems As Integer
    Dim ItemsProcessed As Integer
    Dim ADJUSTMENT As Single
    Dim Offset As Integer
    Dim WGT_ESTIM As Single
    Dim MKT_ESTIM As Single
    Dim AvgAdjSale As Single
    Dim AvgStdDev As Single
    Dim COV As Single
    Dim FCC As Integer
    Dim TotAdjSale As Single
    Dim TotAdjSaleSq As Single
    Dim NumSales As Integer
    Dim TOT_WGT As Single               'Local Variable:  Total (Sale + Adjustment) * Weight
    Dim MARKET() As Single              'Holding Variable Name:  Variable Name Constructed to Represent Lot or Dwelling
    Dim MKT_TOT As Integer
    Dim KOUNT As Integer
    Dim response As Object
    Dim format_nr As Integer            'Local Variable:  Handler Number for Numbers and Strings
    Dim TotRatioEst As Single
    Dim TotRatioEstSq As Single
    Dim TotRatioAbt1Sq As Single
    Dim NumRatios As Integer
    Dim AvgRatioEst As Single
    Dim RatioStdDev As Single
    Dim StdDevAbout1 As Single
    '\\\\\ Printing parameters

    Dim doing_preview As Boolean
    ''' <summary>
    ''' With no As clause this is an Object that starts as Nothing. Nothing converts to 0 in numeric
    ''' use, and page arithmetic on it is late-bound.
    ''' </summary>
    Dim what_page_am_i_on
    Dim linesPerPage As Single
    Dim yPos As Single
    Dim count As Integer
    Dim leftMargin As Single
    Dim topMargin As Single
    Dim blackPen As Pen
    Dim sketch_blackPen As Pen
    Dim sketch_whitePen As Pen
    Dim sketch_clearPen As Pen
    Dim current_pen As Pen
    Dim sketch_x As Single
    Dim sketch_y As Single
    Dim sketch_width As Single
    Dim sketch_height As Single
    Dim did_one_s_line As Boolean
    Dim doing_multi_pages As Boolean
    Dim print_page_count As Integer
    Dim line_count As Integer
    Dim line As String 'for printing
    Dim DateItem As Integer
    Dim ppcnt As Integer   ' percent progress done
    Dim MaxPcnt As Integer  ' total data to process
    Dim printFont As Font
    ''' <summary>
    ''' Unlike the other fields, font_height and font_width are Public, so code outside this form
    ''' can read or change them.
    ''' </summary>
    Public font_height As Single
    Public font_width As Single
    Dim print_font As String
    Dim which_card As Short
    Dim which_factor As Integer
    Dim temp_export_field As String
    ''' <summary>
    ''' A Byte ranges from 0 to 255, so assigning a card number outside that range overflows.
    ''' </summary>
    Dim temp_series_card As Byte
    Dim update_live_data_text As String
    Dim temp_cat_name As String
    'the next integer allows SForm() to know which remark is currently first unless font size too big
    Dim starting_remark As Integer
    Private txtFileThread As Thread
    Private _txtStream As StreamWriter
    Private _txtFile As String
    ''' <summary>Not used at this time ...</summary>
    Private _curProgress As Integer
    ''' <summary>Not used at this time ...</summary>
    Private _maxProgress As Integer
 
#End Region

End Class
