' Update_Live_Data writes one edited value back into a fixed-layout record string held in
' sel.DBuf. It takes the value from the shared update_live_data_text, not from its parameter, so
' that variable must be set before the call. The textbox index selects a card and item from
' editorForm's ud_ arrays, and those select the field's type, position and size from sel's nf_
' arrays. The value is range-checked into the shared failed_range_check flag, encoded by field
' type and written over the field's slice of the buffer. Any exception is reported in a message
' box.
Partial Public Class Form3
    Inherits System.Windows.Forms.Form

    Public Sub Update_Live_Data(ByVal which_textbox)
        Try
            ' Nothing is written while the Save button is hidden.
            If Button_Save.Visible = False Then
                Exit Sub
            End If

            With editorForm


                ' A card type of 0 skips the lookup and the range check, so which_card and
                ' which_item keep whatever values they already held.
                If .ud_card_type(which_textbox) <> 0 Then
                    which_card = .ud_card_type(which_textbox)
                    which_item = .ud_item_nr(which_textbox)

                    failed_range_check = False
                    Dim range_low As String
                    Dim range_high As String
                    range_low = .ud_range_low(which_textbox)
                    range_high = .ud_range_high(which_textbox)
                    ' String fields (type 1) are compared as text, the others by value, so 100 is
                    ' outside 10 to 20.
                    Dim value As Object = update_live_data_text, low As Object = range_low, high As Object = range_high
                    If sel.nf_type(which_card - 1, which_item - 1) <> 1 Then
                        value = Val(update_live_data_text) : low = Val(range_low) : high = Val(range_high)
                    End If

                    ' The range is checked only when a low bound is set. With low 10 and high 20,
                    ' 15 passes and 25 fails. failed_range_check is only set here and does not
                    ' stop the write below.
                    If .ud_range_low(which_textbox) <> Nothing Then
                        If value >= low Then
                            If value <= high Then
                            Else
                                failed_range_check = True
                            End If
                        Else
                            failed_range_check = True
                        End If
                    End If

                End If

                ' ud_ arrays and DBuf are indexed by card number, while the nf_ arrays are
                ' zero-based, hence which_card - 1 and which_item - 1.
                If sel.DBuf(which_card) = Nothing Then
                    Exit Sub
                End If

                ' The Mid statement overwrites nf_size characters starting at the 1-based nf_pos,
                ' so the buffer's length never changes.
                Select Case sel.nf_type(which_card - 1, which_item - 1)
                    Case 1 'string
                        update_live_data_text = RTrim(update_live_data_text)
                        ' Null padding to the full field size overwrites any leftover characters
                        ' from a longer previous value.
                        update_live_data_text = Pad_With_Nulls(update_live_data_text, sel.nf_size(which_card - 1, which_item - 1))
                        Mid(sel.DBuf(which_card), sel.nf_pos(which_card - 1, which_item - 1), sel.nf_size(which_card - 1, which_item - 1)) = update_live_data_text
                    Case 2 'integer
                        ' A non-numeric value, or one outside -32768 to 32767, throws here and is
                        ' caught below, leaving the buffer unchanged.
                        temp_integer_string = Convert_Integer_to_String(CType(update_live_data_text, Int16))
                        Mid(sel.DBuf(which_card), sel.nf_pos(which_card - 1, which_item - 1), sel.nf_size(which_card - 1, which_item - 1)) = temp_integer_string
                    Case 3 'single
                        temp_single_string = Convert_Single_to_String(CType(update_live_data_text, Single))
                        Mid(sel.DBuf(which_card), sel.nf_pos(which_card - 1, which_item - 1), sel.nf_size(which_card - 1, which_item - 1)) = temp_single_string
                    Case 4 'double
                        temp_double_string = Convert_Double_to_String(CType(update_live_data_text, Double))
                        Dim test As String
                        test = Mid(sel.DBuf(1), 4, 6)
                        Mid(sel.DBuf(which_card), sel.nf_pos(which_card - 1, which_item - 1), sel.nf_size(which_card - 1, which_item - 1)) = temp_double_string
                    Case 5, 7 'version control
                        ' The value must fit 0 to 255 and is stored as a single character.
                        Mid(sel.DBuf(which_card), sel.nf_pos(which_card - 1, which_item - 1), sel.nf_size(which_card - 1, which_item - 1)) = Chr(CType(update_live_data_text, Byte))
                    Case 9
                        temp_true_integer_string = Convert_True_Integer_to_String(CType(update_live_data_text, Integer))
                        Mid(sel.DBuf(which_card), sel.nf_pos(which_card - 1, which_item - 1), sel.nf_size(which_card - 1, which_item - 1)) = temp_true_integer_string
                End Select

            End With
        Catch ex As Exception
            MsgBox("Update_Live_Data rtn failed: " & ex.ToString)
        End Try
    End Sub
End Class
