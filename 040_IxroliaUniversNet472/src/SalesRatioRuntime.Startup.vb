' Prepares a sales ratio report form from a Routines object, a report index and selfil parameters.
' The constructor derives per-user and per-report file paths from values on Routines. Load then
' mirrors the selfil settings into the radio buttons and text boxes, patches key and count fields
' into a working copy of the selfil record, and runs the table loaders and list fillers in order.
' sales_ratio_in_use_flag links Load and FormClosing, deciding whether closing calls
' Unlock_Sales_Ratio_Index.
Partial Public Class SalesRatioRuntime
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Indexed by report number from 0 to 999; the Load caption reads the entry at
    ''' u011_sales_ratio_report, so that index must stay in this range.
    ''' </summary>
    Dim sales_ratio_line(999) As String
    Dim sales_ratio_data(49) As String
    Dim sales_ratio_break_card_item(10) As String
    Dim sales_ratio_break_point(10, 22) As String
    Dim srt_break(12) As String
    Dim selfil_card_type(4) As Byte
    Dim selfil_set_nr(12) As Byte
    Dim selfil_card_nr(12) As Byte
    Dim selfil_srch_card_type(4) As Byte
    Dim selfil_srch_item_nr(4) As Byte
    Dim selfil_srch_condition(4) As Byte
    Dim selfil_srch_relation(4) As Byte
    Dim selfil_srch_string(4) As String
    Dim progress_bar_max_set As Boolean = False
    Dim what_page_am_i_on As Integer = 1
    Dim do_i_print_this_page As Boolean = True

    Public Sub New(uv As Routines, idx As Short, s As Selfil.SelfilParms)
        '   This call is required by the Windows Form Designer.

        InitializeComponent()
        '   Add any initialization after the InitializeComponent() call.
        rtn = uv
        sel = New Selfil(uv, s)
        previewDlg = New UniversPreview
        u011_sales_ratio_report = idx
        MyPath = CurDir()
        data_path = rtn.z_data_path
        sales_ratio_user_name = rtn.z_user_name
        ' The path is the data path and the file name joined with no separator added, so it relies
        ' on z_data_path already ending in one.
        sales_ratio_file_id = "U471NX" + rtn.z_ver + rtn.z_user
        sales_ratio_pathfile = data_path + sales_ratio_file_id
        exe_path = rtn.z_exe_path
        lsn = rtn.z_lsn
    End Sub

    Private Sub Form1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If Not sales_ratio_in_use_flag Then Unlock_Sales_Ratio_Index()
    End Sub

    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            sales_ratio_in_use_flag = False
            temp_selfil_line = sel.selfil_rec
            ' A rate of 0 or 1 selects all records and clears the box; a rate of 5 selects the
            ' sample option and shows "5".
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
                temp_chain_selfil_line = StrDup(305, Chr(0))
            Else
                rb_chain_to_table_chain.Checked = True
                txt_chain_to_table_entry.Text = CStr(u011_chain_selfil)
                temp_chain_selfil_line = sel.selfil_chain
            End If
            ' The Mid statement overwrites in place and never lengthens the string, so the record
            ' must reach at least 302 characters for the find count at 301 to land. A key value
            ' shorter than 30 characters replaces only that many, leaving the rest of the field as
            ' it was.
            Mid(temp_selfil_line, 45, 30) = sel.selfil_mods.LowKeyVal
            Mid(temp_selfil_line, 75, 30) = sel.selfil_mods.HighKeyVal
            Mid(temp_selfil_line, 301, 2) = Routines.Convert_Short_To_2Bytes(sel.selfil_mods.NumbFinds)
            Mid(temp_selfil_line, 43, 2) = Routines.Convert_Short_To_2Bytes(sel.selfil_mods.KeyNumb)
            ' For report 7 this gives "U471N007" here and "U471T007" for the break file.
            sales_ratio_data_file_id = "U471N" & Format(u011_sales_ratio_report, "000")
            sales_ratio_data_pathfile = data_path & sales_ratio_data_file_id
            sales_ratio_break_file_id = "U471T" & Format(u011_sales_ratio_report, "000")
            sales_ratio_break_pathfile = data_path & sales_ratio_break_file_id
            Load_Table()
            Load_Data_Table()
            Populate_lb_sales_ratio_report()
            Populate_Selfil_Info()
            If sales_ratio_in_use_flag Then
                ' Close is posted rather than called so that Load finishes first. Exit Sub skips
                ' filling the search lists; FormClosing leaves the other station's lock.
                Me.BeginInvoke(New MethodInvoker(AddressOf Close))
                Exit Sub
            End If
            Populate_lb_srch_item_nr(1)
            Populate_lb_srch_item_nr(2)
            gb_selfil_selection.Text = "Selfil Selection = " & Format(sel.selfil_mods.SelfilTable, "000") & " " & StrConv(Mid(sel.selfil_rec, 1, 40), VbStrConv.ProperCase)
            gb_sales_ratio_report_selection.Text = "Sales Ratio Report Selection = " & Format(u011_sales_ratio_report, "000") & " " & StrConv(Mid(sales_ratio_line(u011_sales_ratio_report), 1, 40), VbStrConv.ProperCase)
        Catch ex As Exception
            ' Any failure during loading is reported here, and the form stays open.
            MsgBox("Form1_Load rtn failed: " & ex.ToString(), MsgBoxStyle.OkOnly)
        End Try
    End Sub

End Class
