Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Prints the "Parameter Detail" block of Print_Detail: the run parameters that
    ''' Update_UD_Parm_Items_From_Table_2 put into parmsDialog, one per row, advancing count like
    ''' the other print routines.
    ''' </summary>
    Public Sub Print_Parm_Detail(ByRef e, ByRef yPos, ByRef count, ByRef leftMargin, ByRef topMargin, ByRef blackPen)
        Try
            Dim rows As New List(Of String)
            With parmsDialog
                ' Each factor row shows its card, item and field name only when Parm_Factor_Line
                ' finds a valid card and item. Otherwise only the padded title is shown.
                rows.Add(Parm_Factor_Line("Parcel ID", .ud_parm_parcel_id_card_type, .ud_parm_parcel_id_item_nr))
                rows.Add(Parm_Factor_Line("Sale Price", .ud_parm_sales_price_card_type, .ud_parm_sales_price_item_nr))
                rows.Add(Parm_Factor_Line("MRA Value", .ud_parm_mra_value_card_type, .ud_parm_mra_value_item_nr))
                rows.Add(Parm_Factor_Line("Neighborhood Group", .ud_parm_nbhd_group_card_type, .ud_parm_nbhd_group_item_nr))
                rows.Add(Parm_Factor_Line("Market Estimate", .ud_parm_market_estimate_card_type, .ud_parm_market_estimate_item_nr))
                rows.Add(Parm_Factor_Line("Weighted Estimate", .ud_parm_weighted_estimate_card_type, .ud_parm_weighted_estimate_item_nr))
                rows.Add(Parm_Factor_Line("LVD Frame Number", .ud_parm_lvd_frame_nr_card_type, .ud_parm_lvd_frame_nr_item_nr))
                ' output device codes 0, 1, 2 = screen format 1, 2, 3; 4, 5, 7 = printer format 1, 2, 4
                rows.Add(Space(5) & LSet("Output Device", 45) & IIf(.ud_parm_output_device < 4, "Screen  (report format " & .ud_parm_output_device + 1 & ")", _
                         "Printer (report format " & IIf(.ud_parm_output_device = 7, 4, .ud_parm_output_device - 3) & ")"))
                rows.Add(Space(5) & LSet("Maximum Number of Comparables to Display", 45) & .ud_parm_max_comps)
                rows.Add(Space(5) & LSet("Maximum Distance Points to Display", 45) & .ud_parm_max_distance)
                ' Any nonzero value means Yes and is printed as the maximum length check.
                rows.Add(Space(5) & LSet("Reject Subject as a Comparable", 45) & IIf(.ud_parm_reject_subject = 0, "No", "Yes  (maximum length check " & .ud_parm_reject_subject & ")"))
                rows.Add(Space(5) & LSet("Print Weights and Adjustments", 45) & IIf(.ud_parm_print_weight_and_adj = 0, "No", "Yes"))
                rows.Add(Space(5) & LSet("Print Parcel Adjustments", 45) & IIf(.ud_parm_print_parcel_adj = 0, "No", "Yes"))
                rows.Add(Space(5) & LSet("List Undisplayed Comparables", 45) & IIf(.ud_parm_list_undisplayed_comps = 0, "No", "Yes"))
                rows.Add(Space(5) & LSet("Minkowski Exponent, Lambda", 45) & Trim(.ud_parm_minkowski))
                ' Zero selects the MKT estimate; any other value prints as MRA Estimate.
                rows.Add(Space(5) & LSet("Comparison Ratio Factor", 45) & IIf(.ud_parm_comp_ratio_factor = 0, "MKT Estimate", "MRA Estimate"))
            End With
            For Each row As String In rows
                ' Each row is placed at topMargin plus count times the font height. Rows on pages
                ' that are not drawn still advance count, so later pages stay in step.
                yPos = topMargin + (count * printFont.GetHeight(e.Graphics))
                what_page_to_print()
                If do_i_print_this_page = True Then
                    e.Graphics.DrawString(row, printFont, Brushes.Black, leftMargin, yPos, New StringFormat())
                End If
                count += 1
            Next
            ' The extra increment leaves one blank row after the block.
            count += 1
        Catch ex As Exception
            MsgBox("Print_Parm_Detail rtn failed: " & ex.ToString)
        End Try
    End Sub

    Private Function Parm_Factor_Line(ByVal title As String, ByVal card As Byte, ByVal item As Byte) As String
        ' LSet pads or cuts the title to 45 characters, so every value starts in the same column.
        Parm_Factor_Line = Space(5) & LSet(title, 45)
        ' The card must be 1-9 and the item nonzero. nf_name is zero-based, so card 2, item 15
        ' gives "Card 02  Item 015  " followed by nf_name(1, 14).
        If card > 0 And card < 10 And item > 0 Then
            Parm_Factor_Line = Parm_Factor_Line & "Card " & Format(card, "00") & "  Item " & Format(item, "000") & "  " & nf_name(card - 1, item - 1)
        End If
    End Function

End Class
