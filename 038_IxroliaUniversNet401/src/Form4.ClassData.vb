' Drives a dialog that edits one selfil table entry, a fixed-layout record string where the low
' and high keys sit at characters 45-104, the find count at 301-302 and the read/write flag at
' 303. The constructor builds the Selfil object and an editor form from the main form. Loading
' then copies the stored record into temp_selfil_line, writes the pending modifications over that
' copy and fills the controls from it, so the overwrite must come first. Start passes the preview
' choice to Process_Start_Button, and Quit hands focus back to the main form.
Imports Ixrolia.Univers.Net401.UniversRtns
Imports System.Math
Imports Ixrolia.Univers.Net401.UniversMenu
Imports Ixrolia.Univers.Net401.Routines
Imports Ixrolia.Univers.Net401.Selfil
Imports System.IO
Imports System.Drawing.Printing

Partial Public Class Form4
    Inherits System.Windows.Forms.Form

#Region "Class Level Variable Definitions"

    Dim progress_bar_max_set As Boolean = False            'flag to set progress bar once - 
    Dim what_page_am_i_on As Int32 = 1                      'set what page I'm on initially

    Dim do_i_print_this_page As Boolean = True

    Dim selfil_access_key_value As String                   'access key value being used
    Dim selfil_old_card_type As Byte                        'card type from editor form

    Dim selfil_rec As String                                'selfil record read in from disk
    Dim selfil_sys_count As Byte                            'selfil system count
    Dim selfil_cur_expan_card As Byte                       'card that is being looked at
    Dim selfil_expan_card_ct As Byte                        'expan card count
    Dim selfil_expan_card_rec_count As Byte
    ''' <summary>
    ''' VB array bounds are upper indices, so (4) gives five slots, 0 to 4, and (12) gives thirteen,
    ''' 0 to 12.
    ''' </summary>
    Dim selfil_card_type(4) As Byte
    Dim selfil_set_nr(12) As Byte
    Dim selfil_card_nr(12) As Byte

    Dim selfil_low_key_mod As String
    Dim selfil_high_key_mod As String

    Dim selfil_cur_srch_card As Byte                        'card that is being looked at
    Dim selfil_srch_card_ct As Byte                         'srch card count

    Dim selfil_srch_card_type(4) As Byte
    Dim selfil_srch_item_nr(4) As Byte
    Dim selfil_srch_condition(4) As Byte
    Dim selfil_srch_relation(4) As Byte
    Dim selfil_srch_string(4) As String

    Dim selfil_file_utils As String                       'selfil file utils

    ''' <summary>
    ''' The arrays sized by NOCOM are declared after it, so field initialization sets it first and
    ''' gives each of them an upper bound of 6, seven elements. Changing this value resizes all of
    ''' them.
    ''' </summary>
    Dim NOCOM As Int32 = 6

    ''' <summary>
    ''' Each array sized (15, 3) holds 16 rows of 4 entries, and the other (15, 3) arrays share this
    ''' shape.
    ''' </summary>
    Dim CrdNum(15, 3) As Int32                      'the card number that is read in from the data file record
    Dim CrtNum As Int32
    Dim ItmNum(15, 3) As Int32                      'item number that is read in from the data file record
    Dim ItmNam(15, 3) As String
    Dim LinNum(15) As Int32                         'line number in the form

    Dim InputLine As String
    Dim DummyLine As String
    Dim CpopLine As String
    Dim CondLine As String
    Dim Typ(15, 3) As Int32
    Dim lp_t As Int32
    Dim p As Int32
    Dim Aword, Bword As String
    Dim Anumber As Long
    Dim MaxLvl(15, 3) As Int32
    Dim num_of_data_file_records_to_look_at As Int32
    Dim CtPos(15, 3) As Int32
    Dim X As String
    Dim Rename(15) As String
    Dim Rtyp(15) As String
    Dim Flag As Boolean
    Dim Dupsw As Boolean
    Dim Brks(2, 15, 7) As String
    Dim Cp(NOCOM) As Int32
    Dim Cl(NOCOM) As Int32
    Dim sbcp As String
    Dim Cdes(NOCOM) As String
    Dim RT(7) As String
    Dim Data(15, 3) As String
    Dim Datf(15, 3) As Int32
    Dim TpTr(7) As String
    Dim Swj11(15, 3) As Int32
    Dim TypeTrue As String
    Dim NumFormat As String
    Dim Fmt As String
    Dim Footnote(6) As String
    ''' <summary>
    ''' The shapes match one another: Freq and Sum3 are 16 rows of a 7 by 6 grid, the row totals
    ''' cover the 7 and the column totals cover the 6.
    ''' </summary>
    Dim Freq(15, 6, 5) As Int32
    Dim Rfreq(15, 6) As Int32
    Dim Cfreq(15, 5) As Int32
    Dim Std(15, 3) As Double
    Dim Corr(15) As Double
    Dim del As String
    Dim Sum3(15, 6, 5) As Double
    Dim RowSum3(15, 6) As Double
    Dim ColSum3(15, 5) As Double
    Dim LowValue3(15) As Double
    Dim HighValue3(15) As Double
    Dim TotSum3(15) As Double
    Dim NoStat(15, 3) As Int32
    Dim Stdf(15, 3) As Int32
    Dim Corf(15) As Int32
    Dim NoCorrf(15) As Int32
    Dim Sum(15, 3) As Double
    Dim Ss(15, 3) As Double
    Dim Sp(15) As Double
    Dim Cases(15) As Int32
    Dim Mean(15, 3) As Double

    Dim SumSplitWithZeros As String
    Dim y, Z, g, n As Integer
    Dim ValueSplitWithZeros As String
    Dim SumSplit() As String
    Dim ValueSplit() As String
    Dim item_value_translated As String
    Dim ItmLow01 As Double
    Dim ItmHigh01 As Double
    Dim ItmLow02 As Double
    Dim ItmHigh02 As Double
    Dim ItmLow03 As Double
    Dim ItmHigh03 As Double

    Dim cur_selfil_file_rec_num As Int32

    Dim selfil_cn_bfam() As Int32
    Dim cur_selfil_cn_bfam_selected_val As Int32

    Dim selfil_srch_crd_typ1 As String
    Dim selfil_srch_itm_nr1 As String
    Dim selfil_srch_cond1 As String
    Dim selfil_srch_rel1 As String
    Dim selfil_srch_string1 As String

    Dim selfil_srch_crd_typ2 As String
    Dim selfil_srch_itm_nr2 As String
    Dim selfil_srch_cond2 As String
    Dim selfil_srch_rel2 As String
    Dim selfil_srch_string2 As String

    Dim selfil_srch_crd_typ3 As String
    Dim selfil_srch_itm_nr3 As String
    Dim selfil_srch_cond3 As String
    Dim selfil_srch_rel3 As String
    Dim selfil_srch_string3 As String

    Dim selfil_srch_crd_typ4 As String
    Dim selfil_srch_itm_nr4 As String
    Dim selfil_srch_cond4 As String
    Dim selfil_srch_rel4 As String
    Dim selfil_srch_string4 As String

    Dim tab_count As Int32

    Dim cip_file_max As Int32

    Dim temp_srch_key_value As String

    Dim temp_cn_value As String
    Dim temp_ct_value As String

    Dim temp_record As String

#End Region

    ''' <summary>
    ''' Order matters: mainForm must be set before ul is written on it. sel is built here so the
    ''' Load handler can read its record and modification values.
    ''' </summary>
    Public Sub New(ByVal f As Form1, ByVal s As Selfil.SelfilParms)
        InitializeComponent()
        mainForm = f
        form1 = f
        mainForm.ul = 1
        editorForm = New Form2(f)
        editorForm.Update_UD_Items_From_Table()
        sel = New Selfil(f.rtn, s)
    End Sub

    ''' <summary>
    ''' Although named Form1_Load, it handles this form's own Load event. Any exception is caught
    ''' and shown in a message box, which can leave the controls partly filled.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            temp_selfil_line = sel.selfil_rec
            ' Rates below 2, that is 0 or 1, select every record and clear the text box. Rates of
            ' 2 and above are shown in the box.
            If sel.selfil_mods.SampleRate < 2 Then
                rb_sample_rate_all.Checked = True
                txt_sample_rate_2_32767.Text = Nothing
            Else
                rb_sample_rate_2_32767.Checked = True
                txt_sample_rate_2_32767.Text = CStr(sel.selfil_mods.SampleRate)
            End If
            If sel.selfil_mods.ChainedTable = 0 Then
                rb_chain_to_table_none.Checked = True
                txt_chain_to_table_entry.Text = Nothing
                ' With no chained table, the chain record becomes a blank 305-character string of
                ' nulls.
                temp_chain_selfil_line = StrDup(305, Chr(0))
            Else
                rb_chain_to_table_chain.Checked = True
                txt_chain_to_table_entry.Text = CStr(sel.selfil_mods.ChainedTable)
                temp_chain_selfil_line = sel.selfil_chain
            End If
            ' The Mid statement replaces characters in place without changing the string's length.
            ' A replacement shorter than 30 characters leaves the tail of the old field in place.
            Mid(temp_selfil_line, 45, 30) = sel.selfil_mods.LowKeyVal
            Mid(temp_selfil_line, 75, 30) = sel.selfil_mods.HighKeyVal
            ' The find count and key number are stored as two characters each.
            ' Populate_Selfil_Info reads 301-302 back with the first character as the low byte.
            Mid(temp_selfil_line, 301, 2) = Routines.Convert_Short_To_2Bytes(sel.selfil_mods.NumbFinds)
            Mid(temp_selfil_line, 43, 2) = Routines.Convert_Short_To_2Bytes(sel.selfil_mods.KeyNumb)
            Populate_Selfil_Info()
            ' The caption pads the table number to three digits, so 7 becomes 007. It shows the
            ' first 40 characters of the stored record in proper case, not of the modified copy.
            gb_selfil_selection.Text = "Selfil Selection = " & Format(sel.selfil_mods.SelfilTable, "000") & " " & StrConv(Mid(sel.selfil_rec, 1, 40), VbStrConv.ProperCase)
            Populate_Rest_Of_Form()
        Catch ex As Exception
            MsgBox("Form4_Load rtn failed: " & ex.ToString(), MsgBoxStyle.OkOnly)
        End Try
    End Sub

    Private Sub Button_Start_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button_Start.Click
        ' The checkbox state is stored in doing_preview before processing starts, so
        ' Process_Start_Button sees the current choice.
        doing_preview = CheckBoxPreview.Checked
        Process_Start_Button()
    End Sub

    Private Sub Button_Quit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button_Quit.Click
        ' The main form is activated before closing, so focus returns to it.
        mainForm.Activate()
        Close()
    End Sub

    ''' <summary>
    ''' Reads every displayed value from temp_selfil_line, so the caller must already have written
    ''' the modifications into it.
    ''' </summary>
    Private Sub Populate_Selfil_Info()
        Populate_gb_ct()
        Populate_gb_cn()
        Populate_lb_selfil_access_key()
        ' A leading null in the low field is shown as the placeholder text Low Value instead of
        ' the raw characters.
        selfil_low_value = Mid(temp_selfil_line, 45, 30)
        If Mid(selfil_low_value, 1, 1) = vbNullChar Then
            txt_selfil_low_value.Text = "Low Value"
        Else
            ' Text runs up to the first null, or takes all 30 characters when there is none.
            txt_selfil_low_value.Text = Split(selfil_low_value, vbNullChar)(0)
        End If
        selfil_high_value = Mid(temp_selfil_line, 75, 30)
        ' The high field's placeholder marker is a leading Chr(255) rather than a null. Otherwise
        ' it is cut at its first null like the low field.
        If Mid(selfil_high_value, 1, 1) = CStr(Chr(255)) Then
            txt_selfil_high_value.Text = "High Value"
        Else
            txt_selfil_high_value.Text = Split(selfil_high_value, vbNullChar)(0)
        End If
        ' The two-byte count is read low byte first: characters with codes 44 and 1 give 44 + 1 *
        ' 256 = 300. A result of zero is shown as All.
        selfil_nr_of_finds = CShort(Asc(Mid(temp_selfil_line, 301, 1)))
        selfil_nr_of_finds = CShort(selfil_nr_of_finds + Asc(Mid(temp_selfil_line, 302, 1)) * 256)
        If selfil_nr_of_finds = 0 Then
            txt_selfil_nr_of_finds.Text = "All"
        Else
            txt_selfil_nr_of_finds.Text = CStr(selfil_nr_of_finds)
        End If
        ' Character 303 is a single-byte flag. Zero selects read only and any other value selects
        ' read/write.
        selfil_read_write_flag = CByte(Asc(Mid(temp_selfil_line, 303, 1)))
        If selfil_read_write_flag = 0 Then
            rb_rw_read_only.Checked = True
        Else
            rb_rw_read_write.Checked = True
        End If
        ' Search criteria are filled last, after the key range, find count and access mode.
        Populate_selfil_srch_info()
    End Sub

End Class
