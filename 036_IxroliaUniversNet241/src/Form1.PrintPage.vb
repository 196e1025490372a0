' Sets up printing of the detail, options and summary reports, and unpacks a packed parameter
' record into the parameters dialog. Update_UD_Parm_Items_From_Table_2 reads settings from fixed
' positions in editorForm.univers_data(4) into parmsDialog fields. Each print pass raises
' BeginPrint once, which resets the page counters, then raises PrintPage once per page. PrintPage
' sends each page to the print routine chosen by which_to_print.
Option Explicit On
Option Strict Off
Imports System.Runtime.InteropServices
Imports System.Drawing.Printing
Imports VB = Microsoft.VisualBasic

Partial Public Class Form1

    Inherits System.Windows.Forms.Form


    Private Sub Update_UD_Parm_Items_From_Table_2()
        Try
            ' Most settings are single characters whose character code is the value. Positions 1
            ' to 6 hold card types and 7 to 12 the matching item numbers, so the card type at
            ' position n pairs with position n+6 (parcel id uses 1 and 7).
            parmsDialog.ud_parm_parcel_id_card_type = Asc(Mid(editorForm.univers_data(4), 1, 1))
            parmsDialog.ud_parm_parcel_id_item_nr = Asc(Mid(editorForm.univers_data(4), 7, 1))
            parmsDialog.ud_parm_sales_price_card_type = Asc(Mid(editorForm.univers_data(4), 2, 1))
            parmsDialog.ud_parm_sales_price_item_nr = Asc(Mid(editorForm.univers_data(4), 8, 1))
            parmsDialog.ud_parm_mra_value_card_type = Asc(Mid(editorForm.univers_data(4), 3, 1))
            parmsDialog.ud_parm_mra_value_item_nr = Asc(Mid(editorForm.univers_data(4), 9, 1))
            parmsDialog.ud_parm_nbhd_group_card_type = Asc(Mid(editorForm.univers_data(4), 4, 1))
            parmsDialog.ud_parm_nbhd_group_item_nr = Asc(Mid(editorForm.univers_data(4), 10, 1))
            parmsDialog.ud_parm_market_estimate_card_type = Asc(Mid(editorForm.univers_data(4), 5, 1))
            parmsDialog.ud_parm_market_estimate_item_nr = Asc(Mid(editorForm.univers_data(4), 11, 1))
            parmsDialog.ud_parm_weighted_estimate_card_type = Asc(Mid(editorForm.univers_data(4), 6, 1))
            parmsDialog.ud_parm_weighted_estimate_item_nr = Asc(Mid(editorForm.univers_data(4), 12, 1))
            ' This card type and item number pair lies outside the 1 to 12 block, at positions 20
            ' and 21.
            parmsDialog.ud_parm_lvd_frame_nr_card_type = Asc(Mid(editorForm.univers_data(4), 20, 1))
            parmsDialog.ud_parm_lvd_frame_nr_item_nr = Asc(Mid(editorForm.univers_data(4), 21, 1))

            parmsDialog.ud_parm_max_comps = Asc(Mid(editorForm.univers_data(4), 14, 1))
            ' Two-character fields are read as text: reject subject comes from positions 22 to 23
            ' and max distance from 15 to 16.
            parmsDialog.ud_parm_reject_subject = Routines.Convert_String_to_Integer(Mid(editorForm.univers_data(4), 22, 2))
            parmsDialog.ud_parm_max_distance = Routines.Convert_String_to_Integer(Mid(editorForm.univers_data(4), 15, 2))
            parmsDialog.ud_parm_output_device = Asc(Mid(editorForm.univers_data(4), 13, 1))
            parmsDialog.ud_parm_print_weight_and_adj = Asc(Mid(editorForm.univers_data(4), 17, 1))
            parmsDialog.ud_parm_print_parcel_adj = Asc(Mid(editorForm.univers_data(4), 18, 1))
            parmsDialog.ud_parm_list_undisplayed_comps = Asc(Mid(editorForm.univers_data(4), 19, 1))
            ' Positions 24 to 26 are stored as a string, without conversion.
            parmsDialog.ud_parm_minkowski = Mid(editorForm.univers_data(4), 24, 3)
            parmsDialog.ud_parm_comp_ratio_factor = Asc(Mid(editorForm.univers_data(4), 27, 1))

        Catch excep As Exception
            ' If the record is too short, Mid returns an empty string and Asc throws. Fields
            ' assigned before that point keep their new values.
            MsgBox("Update_UD_Parm_Items_From_Table_2 rtn failed: " & _
                     excep.ToString)
        End Try
    End Sub '(end of Update_UD_Parm_Items_From_Table_2)

    Private Sub PrintDocument1_BeginPrint(ByVal sender As Object, _
       ByVal e As System.Drawing.Printing.PrintEventArgs) _
       Handles PrintDocument1.BeginPrint
        ' Every pass, the preview's and a print from the preview, starts at page 1 and the first table.
        If which_to_print = "s" Then ul = 0
        print_page_count = 1
        what_page_am_i_on = 1
    End Sub

    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, _
       ByVal e As System.Drawing.Printing.PrintPageEventArgs) _
       Handles PrintDocument1.PrintPage
        Try

            ' For any other value nothing is drawn, and HasMorePages stays at its default of
            ' false, so the pass ends.
            Select Case which_to_print
                ' select case on basis of what was requested to be printed
                Case "d"
                    Print_Detail(sender, e)
                Case "o"
                    Print_Options(sender, e)
                Case "s"
                    Print_Summary(sender, e)
            End Select

        Catch excep As Exception
            MsgBox("PrintDocument1_PrintPage rtn failed: " & _
                 excep.ToString)
        End Try
    End Sub '(end of printdocument1_printpage)

End Class
