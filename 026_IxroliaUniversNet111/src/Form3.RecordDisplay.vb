' Fills Form3's record display from the record buffers held by sel. Process_Get reads the next
' record, then Populate_Key_Area copies fixed-position key fields from card 1 into the key boxes.
' Populate_Live_Data then fills 38 panel text boxes through Export_Data, which decodes one field
' using its type, position and size from sel's field tables and formats numbers with a pattern
' from Prep_Format. Populate_Panel separately works out the label and box for the editorForm slot
' at editorForm.ud. The methods pass values through form-level fields, such as temp_export_field,
' which Export_Data sets and its caller reads right after, and leaving any key box repaints the
' key area from the buffer.
Imports System
Imports System.IO
Imports Ixrolia.univers
Imports Ixrolia.Univers.Routines

Partial Public Class Form3
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Lays out one field of the panel for the slot editorForm.ud. It works out position, caption,
    ''' box size and whether the box is editable, stores them in form fields, then calls
    ''' Build_Box_And_Labels with those fields set. Any exception is shown in a message box and is
    ''' not passed on to the caller.
    ''' </summary>
    Sub Populate_Panel()

        Try
            'indicates which type of box and labels for the specified position

            current_location.X = editorForm.ud_location_x(editorForm.ud)
            current_location.Y = editorForm.ud_location_y(editorForm.ud)

            label_location.X = current_location.X
            label_location.Y = current_location.Y

            box_location.X = current_location.X
            box_location.Y = current_location.Y

            ' The caption is the item number, a space and the field name. Card type and item
            ' number count from 1 in editorForm, but the sel tables are indexed from 0, hence the
            ' -1 on both. Example: item 7 with the name "OWNER  " gives "7 OWNER".
            hold_text = Format(editorForm.ud_item_nr(editorForm.ud), "##0") & " " & RTrim(WipeOut(sel.field_names(editorForm.ud_card_type(editorForm.ud) - 1, editorForm.ud_item_nr(editorForm.ud) - 1)))

            ' Type 1 fields, the text case in Export_Data, take their stored field size; every
            ' other type uses a fixed 15.
            If sel.nf_type(editorForm.ud_card_type(editorForm.ud) - 1, editorForm.ud_item_nr(editorForm.ud) - 1) = 1 Then
                textbox_size = sel.nf_size(editorForm.ud_card_type(editorForm.ud) - 1, editorForm.ud_item_nr(editorForm.ud) - 1)
            Else
                textbox_size = 15
            End If

            ' The box starts editable and is locked for the card's ppn_2 item, its series_card
            ' item, and item 1 of any card. On the first card type only, it is also locked for any
            ' item listed in the first eight entries of sel.nc_keys.
            enable_box = True
            If ppn_2(editorForm.ud_card_type(editorForm.ud) - 1) = editorForm.ud_item_nr(editorForm.ud) Then
                enable_box = False

            ElseIf series_card(editorForm.ud_card_type(editorForm.ud) - 1) = editorForm.ud_item_nr(editorForm.ud) Then
                enable_box = False

            ElseIf editorForm.ud_item_nr(editorForm.ud) = 1 Then
                enable_box = False

            Else
                If editorForm.ud_card_type(editorForm.ud) - 1 = 0 Then
                    Dim i As Integer
                    ' Exit For stops at the first matching key, since one match is enough to lock
                    ' the box.
                    For i = 0 To 7
                        If editorForm.ud_item_nr(editorForm.ud) = sel.nc_keys(i) Then
                            enable_box = False
                            Exit For
                        End If
                    Next

                End If
            End If

            ' Format "##0" always yields at least one digit, so the first space is the one after
            ' the number and the text after it is the bare field name. Example: "12 OWNER" has its
            ' space at 3, so start_pos becomes 4 and Mid returns "OWNER". With no space, the whole
            ' caption would be used.
            start_pos = InStr(hold_text, " ")

            If start_pos > 0 Then
                start_pos = start_pos + 1
            Else
                start_pos = 1
            End If

            ' lbl_test_size serves only for measuring: its text is set first so that its width can
            ' be read back on the next line.
            lbl_test_size.Text = Mid(hold_text, start_pos)

            ' The label is moved left by the width the measuring label reports, so it ends where
            ' the box begins. Example: a box at X 300 and a reported width of 80 put the label at
            ' X 220.
            label_location.X = label_location.X - lbl_test_size.Width

            hold_label_text = Mid(hold_text, start_pos)

            ' Records which slot the box being built belongs to.
            current_field = editorForm.ud

            Build_Box_And_Labels()
        Catch ex As Exception

            MsgBox("Populate_Panel rtn failed: " & ex.ToString)

        End Try

    End Sub


    ''' <summary>
    ''' Reads the next record through sel.Read and shows it. The abort and not-found flags are
    ''' cleared first, so only something happening during this read can set them. On end of file the
    ''' key boxes are blanked and no fields are decoded.
    ''' </summary>
    Sub Process_Get()

        Try
            user_abort = False
            record_not_found = False
            EOFile = sel.Read(b_processed_count, b_max_base_rcds)

            ' The record total is shown only when above zero, so a zero count leaves the label's
            ' earlier text.
            If b_max_base_rcds > 0 Then
                lbl_max_records.Text = "Database Records(" & b_max_base_rcds & ")"
            End If

            ' user_abort was set False above, so this fires only if something set it during the
            ' read; the record is then not displayed.
            If user_abort Then
                MsgBox("User Abort")
                Exit Sub
            End If

            ' Key boxes get a single space rather than an empty string. The panel text boxes are
            ' not touched here, so they keep the previous record's values.
            If EOFile Then
                txt_parcel_id.Text = "End of File"
                txt_ppn.Text = " "
                txt_owners_name_1.Text = " "
                txt_routing_nr.Text = " "
                txt_map_block_lot_nr.Text = " "
                txt_sort_property_loc.Text = " "
                txt_side_card_nr.Text = " "
                txt_gis_plan_code.Text = " "

                Exit Sub

            End If

            ' The key area is filled from card 1 first; Export_Data, called later for cards after
            ' the first, may then overwrite txt_series_card.
            Populate_Key_Area()

            Populate_Live_Data()

        Catch ex As Exception

            MsgBox("Process_Get rtn failed: " & ex.ToString)


        End Try

    End Sub

    ''' <summary>
    ''' Copies fixed-position key fields from the card 1 buffer into the key text boxes. Offsets are
    ''' 1-based Mid positions with fixed widths, so a buffer shorter than an offset gives a shorter
    ''' or empty string rather than an error.
    ''' </summary>
    Sub Populate_Key_Area()

        Try


            Dim pkey As String = Mid(sel.DBuf(1), 1, 3)
            Dim true_key As Integer

            Dim temp_string As String

            ' The first three characters form a binary key. They are taken in reverse order and a
            ' Chr(0) is added as a fourth character before conversion. Example: a key stored as
            ' "ABC" is converted from "CBA" plus a zero character. Export_Data decodes type 0
            ' fields on card 1 the same way.
            temp_string = Mid(pkey, 3, 1)
            temp_string = temp_string & Mid(pkey, 2, 1)
            temp_string = temp_string & Mid(pkey, 1, 1)
            temp_string = temp_string & Chr(0)
            true_key = Convert_String_to_True_Integer(temp_string)

            txt_ppn.Text = true_key.ToString()
            ' The base card is shown as series 1; Export_Data replaces this value while decoding
            ' later cards.
            txt_series_card.Text = 1
            txt_parcel_id.Text = Mid(sel.DBuf(1), 4, 20)
            txt_owners_name_1.Text = Mid(sel.DBuf(1), 34, 40)
            txt_routing_nr.Text = Mid(sel.DBuf(1), 272, 20)
            txt_map_block_lot_nr.Text = Mid(sel.DBuf(1), 312, 20)
            txt_sort_property_loc.Text = Mid(sel.DBuf(1), 410, 40)
            txt_side_card_nr.Text = Mid(sel.DBuf(1), 467, 20)
            txt_gis_plan_code.Text = Mid(sel.DBuf(1), 722, 40)

        Catch ex As Exception

            MsgBox("Populate_Key_Area rtn failed: " & ex.ToString)


        End Try

    End Sub

    ''' <summary>
    ''' Fills the 38 panel text boxes for the current record. Each of editorForm's slots 1 to 38
    ''' names a card type and item, Export_Data decodes that field into temp_export_field, and the
    ''' value goes both into the slot's text box and into its matching hold_textbox copy.
    ''' </summary>
    Sub Populate_Live_Data()

        Try

            ' The copies are cleared first, so a skipped slot holds Nothing rather than a value
            ' from the last record.
            hold_textbox1 = Nothing
            hold_textbox2 = Nothing
            hold_textbox3 = Nothing
            hold_textbox4 = Nothing
            hold_textbox5 = Nothing
            hold_textbox6 = Nothing
            hold_textbox7 = Nothing
            hold_textbox8 = Nothing
            hold_textbox9 = Nothing
            hold_textbox10 = Nothing
            hold_textbox11 = Nothing
            hold_textbox12 = Nothing
            hold_textbox13 = Nothing
            hold_textbox14 = Nothing
            hold_textbox15 = Nothing
            hold_textbox16 = Nothing
            hold_textbox17 = Nothing
            hold_textbox18 = Nothing
            hold_textbox19 = Nothing
            hold_textbox20 = Nothing
            hold_textbox21 = Nothing
            hold_textbox22 = Nothing
            hold_textbox23 = Nothing
            hold_textbox24 = Nothing
            hold_textbox25 = Nothing
            hold_textbox26 = Nothing
            hold_textbox27 = Nothing
            hold_textbox28 = Nothing
            hold_textbox29 = Nothing
            hold_textbox30 = Nothing
            hold_textbox31 = Nothing
            hold_textbox32 = Nothing
            hold_textbox33 = Nothing
            hold_textbox34 = Nothing
            hold_textbox35 = Nothing
            hold_textbox36 = Nothing
            hold_textbox37 = Nothing
            hold_textbox38 = Nothing

            Dim i As Integer
            For i = 1 To 38

                ' A card type of 0 marks an unused slot. It is skipped, its text box keeps
                ' whatever text it had, and its copy stays Nothing.
                If editorForm.ud_card_type(i) <> 0 Then
                    Export_Data(editorForm.ud_card_type(i), editorForm.ud_item_nr(i))

                    ' Slot i maps to Panel1_Textbox i and hold_textbox i. Adding a slot needs a
                    ' new case here, a control, a copy field and a higher loop bound.
                    Select Case i
                        Case 1
                            Me.Panel1_Textbox1.Text = temp_export_field
                            hold_textbox1 = temp_export_field

                        Case 2
                            Me.Panel1_Textbox2.Text = temp_export_field
                            hold_textbox2 = temp_export_field
                        Case 3
                            Me.Panel1_Textbox3.Text = temp_export_field
                            hold_textbox3 = temp_export_field
                        Case 4
                            Me.Panel1_Textbox4.Text = temp_export_field
                            hold_textbox4 = temp_export_field
                        Case 5
                            Me.Panel1_Textbox5.Text = temp_export_field
                            hold_textbox5 = temp_export_field
                        Case 6
                            Me.Panel1_Textbox6.Text = temp_export_field
                            hold_textbox6 = temp_export_field
                        Case 7
                            Me.Panel1_Textbox7.Text = temp_export_field
                            hold_textbox7 = temp_export_field
                        Case 8
                            Me.Panel1_Textbox8.Text = temp_export_field
                            hold_textbox8 = temp_export_field
                        Case 9
                            Me.Panel1_Textbox9.Text = temp_export_field
                            hold_textbox9 = temp_export_field
                        Case 10
                            Me.Panel1_Textbox10.Text = temp_export_field
                            hold_textbox10 = temp_export_field
                        Case 11
                            Me.Panel1_Textbox11.Text = temp_export_field
                            hold_textbox11 = temp_export_field
                        Case 12
                            Me.Panel1_Textbox12.Text = temp_export_field
                            hold_textbox12 = temp_export_field
                        Case 13
                            Me.Panel1_Textbox13.Text = temp_export_field
                            hold_textbox13 = temp_export_field
                        Case 14
                            Me.Panel1_Textbox14.Text = temp_export_field
                            hold_textbox14 = temp_export_field
                        Case 15
                            Me.Panel1_Textbox15.Text = temp_export_field
                            hold_textbox15 = temp_export_field
                        Case 16
                            Me.Panel1_Textbox16.Text = temp_export_field
                            hold_textbox16 = temp_export_field
                        Case 17
                            Me.Panel1_Textbox17.Text = temp_export_field
                            hold_textbox17 = temp_export_field
                        Case 18
                            Me.Panel1_Textbox18.Text = temp_export_field
                            hold_textbox18 = temp_export_field
                        Case 19
                            Me.Panel1_Textbox19.Text = temp_export_field
                            hold_textbox19 = temp_export_field
                        Case 20
                            Me.Panel1_Textbox20.Text = temp_export_field
                            hold_textbox20 = temp_export_field
                        Case 21
                            Me.Panel1_Textbox21.Text = temp_export_field
                            hold_textbox21 = temp_export_field
                        Case 22
                            Me.Panel1_Textbox22.Text = temp_export_field
                            hold_textbox22 = temp_export_field
                        Case 23
                            Me.Panel1_Textbox23.Text = temp_export_field
                            hold_textbox23 = temp_export_field
                        Case 24
                            Me.Panel1_Textbox24.Text = temp_export_field
                            hold_textbox24 = temp_export_field
                        Case 25
                            Me.Panel1_Textbox25.Text = temp_export_field
                            hold_textbox25 = temp_export_field
                        Case 26
                            Me.Panel1_Textbox26.Text = temp_export_field
                            hold_textbox26 = temp_export_field
                        Case 27
                            Me.Panel1_Textbox27.Text = temp_export_field
                            hold_textbox27 = temp_export_field
                        Case 28
                            Me.Panel1_Textbox28.Text = temp_export_field
                            hold_textbox28 = temp_export_field
                        Case 29
                            Me.Panel1_Textbox29.Text = temp_export_field
                            hold_textbox29 = temp_export_field
                        Case 30
                            Me.Panel1_Textbox30.Text = temp_export_field
                            hold_textbox30 = temp_export_field
                        Case 31
                            Me.Panel1_Textbox31.Text = temp_export_field
                            hold_textbox31 = temp_export_field
                        Case 32
                            Me.Panel1_Textbox32.Text = temp_export_field
                            hold_textbox32 = temp_export_field
                        Case 33
                            Me.Panel1_Textbox33.Text = temp_export_field
                            hold_textbox33 = temp_export_field
                        Case 34
                            Me.Panel1_Textbox34.Text = temp_export_field
                            hold_textbox34 = temp_export_field
                        Case 35
                            Me.Panel1_Textbox35.Text = temp_export_field
                            hold_textbox35 = temp_export_field
                        Case 36
                            Me.Panel1_Textbox36.Text = temp_export_field
                            hold_textbox36 = temp_export_field
                        Case 37
                            Me.Panel1_Textbox37.Text = temp_export_field
                            hold_textbox37 = temp_export_field
                        Case 38
                            Me.Panel1_Textbox38.Text = temp_export_field
                            hold_textbox38 = temp_export_field


                    End Select
                End If

            Next



        Catch ex As Exception

            MsgBox("Populate_Live_Data rtn failed: " & ex.ToString)

        End Try

    End Sub

    ''' <summary>
    ''' Decodes one field of one card for display and leaves the result in temp_export_field for the
    ''' caller to read. which_card selects the 1-based buffer sel.DBuf(which_card) and, minus one,
    ''' the row of the nf_type, nf_pos, nf_size and nf_format tables; which_item minus one selects
    ''' the column.
    ''' </summary>
    Sub Export_Data(ByVal which_card, ByVal which_item)
        'routine called to export data for display to user
        'takes card and card position as inputs passed
        '  through variables which_card and which_item

        Try
            Dim titm_char1 As String  'type  char
            Dim titm_cat As Byte      'type  cat
            Dim titm_amt As Double    'type  amt
            Dim titm_int As Short     'type  int
            Dim titm_char2 As String  'type  char
            Dim titm_num As Single    'type  num
            Dim titm_char3 As String  'type  char
            Dim titm_comp As Integer  'type  comp
            Dim titm_char4 As String  'type  char
            Dim temp_comp As String   'type  comp

            Dim temp_format As String

            ' Cleared so that a field type with no case below leaves Nothing instead of the
            ' previous field's text.
            temp_export_field = Nothing    'reset field

            ' A card with no buffer loaded shows a fixed message, and no decoding is attempted.
            If sel.DBuf(which_card) = Nothing Then
                temp_export_field = "No Data Available"
                Exit Sub
            End If

            ' For each card after the first, the character at position 5 is read as a byte and
            ' shown as the series card number, so the box ends up with the value from the last
            ' such card decoded.
            If which_card > 1 Then
                txt_series_card.Text = Asc(Mid(sel.DBuf(which_card), 5, 1)).ToString()
            End If

            Select Case sel.nf_type(which_card - 1, which_item - 1)

                ' Type 0 shows the raw bytes as hex. On card 1 the first three bytes are also
                ' decoded as the reversed-order key, as in Populate_Key_Area, and appended in
                ' parentheses.
                Case 0  'char
                    titm_char4 = Mid(sel.DBuf(which_card), sel.nf_pos(which_card - 1, which_item - 1), sel.nf_size(which_card - 1, which_item - 1))
                    temp_export_field = Convert_String_to_Hex(titm_char4)
                    If which_card = 1 Then
                        temp_comp = Mid(titm_char4, 3, 1)
                        temp_comp = temp_comp & Mid(titm_char4, 2, 1)
                        temp_comp = temp_comp & Mid(titm_char4, 1, 1)
                        temp_comp = temp_comp & Chr(0)
                        titm_comp = Convert_String_to_True_Integer(temp_comp)
                        temp_export_field = temp_export_field & "(" & titm_comp.ToString() & ")"
                    End If


                Case 1  'char
                    titm_char1 = Mid(sel.DBuf(which_card), sel.nf_pos(which_card - 1, which_item - 1), sel.nf_size(which_card - 1, which_item - 1))
                    ' WipeOut runs before the cut to nf_size; the space added and the RTrim
                    ' together leave the text with trailing blanks removed.
                    titm_char1 = WipeOut(titm_char1)
                    temp_export_field = Mid(titm_char1, 1, sel.nf_size(which_card - 1, which_item - 1)) & " "
                    temp_export_field = RTrim(temp_export_field)

                ' Integer, single and double fields follow one pattern: convert the raw slice,
                ' format it with the field's pattern from sel.nr_format as adjusted by
                ' Prep_Format, then trim.
                Case 2  'int
                    titm_int = Convert_String_to_Integer(Mid(sel.DBuf(which_card), sel.nf_pos(which_card - 1, which_item - 1), sel.nf_size(which_card - 1, which_item - 1)))
                    temp_format = Prep_Format(sel.nr_format(sel.nf_format(which_card - 1, which_item - 1)))
                    temp_export_field = RTrim(Format(titm_int, temp_format))

                Case 3  'num
                    titm_num = Convert_String_to_Single(Mid(sel.DBuf(which_card), sel.nf_pos(which_card - 1, which_item - 1), sel.nf_size(which_card - 1, which_item - 1)))
                    temp_format = Prep_Format(sel.nr_format(sel.nf_format(which_card - 1, which_item - 1)))
                    temp_export_field = RTrim(Format(titm_num, temp_format))

                Case 4  'amt
                    titm_char1 = Mid(sel.DBuf(which_card), sel.nf_pos(which_card - 1, which_item - 1), sel.nf_size(which_card - 1, which_item - 1))

                    titm_amt = Convert_String_to_Double(titm_char1)
                    temp_format = Prep_Format(sel.nr_format(sel.nf_format(which_card - 1, which_item - 1)))
                    temp_export_field = RTrim(Format(titm_amt, temp_format))

                ' The category value is the code of the slice's first character, so one byte is
                ' used whatever nf_size says. The name from sel.CategoricalName follows in
                ' parentheses. An empty slice makes Asc throw, which ends in the message box
                ' below.
                Case 5  'cat
                    titm_cat = Asc(Mid(sel.DBuf(which_card), (sel.nf_pos(which_card - 1, which_item - 1)), (sel.nf_size(which_card - 1, which_item - 1))))
                    temp_format = Prep_Format(sel.nr_format(sel.nf_format(which_card - 1, which_item - 1)))
                    temp_export_field = RTrim(Format(titm_cat, temp_format))
                    temp_cat_name = sel.CategoricalName(which_card, which_item, titm_cat)
                    temp_export_field = temp_export_field & "(" & RTrim(temp_cat_name) & ")"

                ' Same one-byte decode as type 5, but without the category name.
                Case 7  'cat
                    titm_cat = Asc(Mid(sel.DBuf(which_card), (sel.nf_pos(which_card - 1, which_item - 1)), (sel.nf_size(which_card - 1, which_item - 1))))
                    temp_format = Prep_Format(sel.nr_format(sel.nf_format(which_card - 1, which_item - 1)))
                    temp_export_field = RTrim(Format(titm_cat, temp_format))

                ' Type 9 passes the slice to the conversion unchanged, without the reordering and
                ' padding used for the key.
                Case 9  'comp
                    temp_comp = Mid(sel.DBuf(which_card), sel.nf_pos(which_card - 1, which_item - 1), sel.nf_size(which_card - 1, which_item - 1))
                    titm_comp = Convert_String_to_True_Integer(temp_comp)
                    temp_format = Prep_Format(sel.nr_format(sel.nf_format(which_card - 1, which_item - 1)))
                    temp_export_field = RTrim(Format(titm_comp, temp_format))



            End Select


        Catch ex As Exception

            MsgBox("Export_Data rtn failed: " & ex.ToString)


        End Try

    End Sub

    ''' <summary>
    ''' Turns a stored number pattern into one that always prints digits. Every character after the
    ''' last decimal point becomes "0", and so does the character just before the point; with no
    ''' point, only the last character becomes "0". Examples: "###.##" becomes "##0.00" and "####"
    ''' becomes "###0".
    ''' </summary>
    Function Prep_Format(ByVal print_temp_format)

        Try
            Dim i As Integer

            'intialize and convert to string
            print_temp_format = RTrim(print_temp_format)

            If InStr(print_temp_format, ".") > 0 Then

                i = Len(print_temp_format)
                ' No bound check is needed, because the InStr test above guarantees a point exists
                ' and the walk from the right stops on reaching it.
                Do
                    If Mid(print_temp_format, i, 1) = "." Then

                        ' A point in the first position has no character before it, so only the
                        ' trailing characters are replaced. Example: ".##" becomes ".00".
                        If i > 1 Then
                            Mid(print_temp_format, i - 1, 2) = "0."
                            'Prepend the zero
                        End If
                        Exit Do
                    Else
                        Mid(print_temp_format, i, 1) = "0"


                    End If
                    i = i - 1
                Loop
            Else
                ' The Mid statement replaces in place. An empty pattern has length 0, which makes
                ' this throw, so the function returns "err".
                Mid(print_temp_format, Len(print_temp_format), 1) = "0"

            End If

            Prep_Format = print_temp_format

        Catch ex As Exception

            MsgBox("Prep_Format rtn failed: " & ex.ToString)
            ' On any failure the caller gets "err" as its format string after the message box.
            Return "err"
        End Try

    End Function


#Region "events"

    ''' <summary>
    ''' Leaving any key box repaints the whole key area from the card 1 buffer, so text typed into
    ''' these boxes is replaced with the stored values.
    ''' </summary>
    Private Sub txt_ppn_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_ppn.Leave
        Populate_Key_Area()
    End Sub

    Private Sub txt_parcel_id_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_parcel_id.Leave
        Populate_Key_Area()
    End Sub

    Private Sub txt_owners_name_1_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_owners_name_1.Leave
        Populate_Key_Area()
    End Sub

    Private Sub txt_routing_nr_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_routing_nr.Leave
        Populate_Key_Area()
    End Sub

    Private Sub txt_map_block_lot_nr_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_map_block_lot_nr.Leave
        Populate_Key_Area()
    End Sub

    ''' <summary>
    ''' One handler covers the side card, GIS plan code and series card boxes. Leaving
    ''' txt_series_card resets it to 1 through Populate_Key_Area.
    ''' </summary>
    Private Sub txt_side_card_nr_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_side_card_nr.Leave, txt_gis_plan_code.Leave, txt_series_card.Leave
        Populate_Key_Area()
    End Sub

    Private Sub txt_sort_property_loc_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_sort_property_loc.Leave
        Populate_Key_Area()
    End Sub
#End Region

End Class
