''' <summary>
''' Unpacks the parameter record held in entry 4 of the form's editData.univers_data into typed
''' fields. The constructor does all the work, reading each setting from a fixed 1-based character
''' position. The fields therefore hold the record's values as they were when the object was built.
''' Most settings are single characters stored as their character codes; two are two-character
''' numeric slices, and one is kept as text.
''' </summary>
Friend Class RunParameters
    Friend ud_parm_parcel_id_card_type As Byte
    Friend ud_parm_parcel_id_item_nr As Byte
    Friend ud_parm_sales_price_card_type As Byte
    Friend ud_parm_sales_price_item_nr As Byte
    Friend ud_parm_mra_value_card_type As Byte
    Friend ud_parm_mra_value_item_nr As Byte
    Friend ud_parm_nbhd_group_card_type As Byte
    Friend ud_parm_nbhd_group_item_nr As Byte
    Friend ud_parm_market_estimate_card_type As Byte
    Friend ud_parm_market_estimate_item_nr As Byte
    Friend ud_parm_weighted_estimate_card_type As Byte
    Friend ud_parm_weighted_estimate_item_nr As Byte
    Friend ud_parm_lvd_frame_nr_card_type As Byte
    Friend ud_parm_lvd_frame_nr_item_nr As Byte
    Friend ud_parm_max_comps As Byte
    Friend ud_parm_reject_subject As Short
    Friend ud_parm_max_distance As Short
    Friend ud_parm_output_device As Byte
    Friend ud_parm_print_weight_and_adj As Byte
    Friend ud_parm_print_parcel_adj As Byte
    Friend ud_parm_list_undisplayed_comps As Byte
    Friend ud_parm_minkowski As String
    Friend ud_parm_comp_ratio_factor As Byte

    Sub New(ByVal f As Form1)

        ' Each one-byte setting is the character code that Asc returns for one position. Card
        ' types sit at positions 1–6, and each matching item number sits six places later, at
        ' 7–12. For example, the sales price pair reads positions 2 and 8.
        ud_parm_parcel_id_card_type = Asc(Mid$(f.editData.univers_data(4), 1, 1))
        ud_parm_parcel_id_item_nr = Asc(Mid$(f.editData.univers_data(4), 7, 1))
        ud_parm_sales_price_card_type = Asc(Mid$(f.editData.univers_data(4), 2, 1))
        ud_parm_sales_price_item_nr = Asc(Mid$(f.editData.univers_data(4), 8, 1))
        ud_parm_mra_value_card_type = Asc(Mid$(f.editData.univers_data(4), 3, 1))
        ud_parm_mra_value_item_nr = Asc(Mid$(f.editData.univers_data(4), 9, 1))
        ud_parm_nbhd_group_card_type = Asc(Mid$(f.editData.univers_data(4), 4, 1))
        ud_parm_nbhd_group_item_nr = Asc(Mid$(f.editData.univers_data(4), 10, 1))
        ud_parm_market_estimate_card_type = Asc(Mid$(f.editData.univers_data(4), 5, 1))
        ud_parm_market_estimate_item_nr = Asc(Mid$(f.editData.univers_data(4), 11, 1))
        ud_parm_weighted_estimate_card_type = Asc(Mid$(f.editData.univers_data(4), 6, 1))
        ud_parm_weighted_estimate_item_nr = Asc(Mid$(f.editData.univers_data(4), 12, 1))
        ' The frame-number pair breaks that pattern and sits at positions 20 and 21.
        ud_parm_lvd_frame_nr_card_type = Asc(Mid$(f.editData.univers_data(4), 20, 1))
        ud_parm_lvd_frame_nr_item_nr = Asc(Mid$(f.editData.univers_data(4), 21, 1))
        ud_parm_max_comps = Asc(Mid$(f.editData.univers_data(4), 14, 1))
        ' Two-character slices go through Routines.Convert_String_to_Integer and are stored as
        ' Short. Reject-subject reads positions 22–23, while max distance reads 15–16.
        ud_parm_reject_subject = Routines.Convert_String_to_Integer(Mid$(f.editData.univers_data(4), 22, 2))
        ud_parm_max_distance = Routines.Convert_String_to_Integer(Mid$(f.editData.univers_data(4), 15, 2))
        ud_parm_output_device = Asc(Mid$(f.editData.univers_data(4), 13, 1))
        ud_parm_print_weight_and_adj = Asc(Mid$(f.editData.univers_data(4), 17, 1))
        ud_parm_print_parcel_adj = Asc(Mid$(f.editData.univers_data(4), 18, 1))
        ud_parm_list_undisplayed_comps = Asc(Mid$(f.editData.univers_data(4), 19, 1))
        ' This setting is kept as the raw three characters at positions 24–26, not as a character
        ' code.
        ud_parm_minkowski = Mid$(f.editData.univers_data(4), 24, 3)
        ' Position 27 is the last one read, so the record must hold at least 27 characters. On a
        ' shorter record, Mid$ returns an empty string, and Asc raises an error on it.
        ud_parm_comp_ratio_factor = Asc(Mid$(f.editData.univers_data(4), 27, 1))

    End Sub

End Class
