' Writes the current value of DIFF into one field of a card's data buffer in sel.DBuf. The field's
' type code in sel.nf_type chooses how DIFF is encoded. The encoded text is placed at the field's
' position and size from sel.nf_pos and sel.nf_size. Any exception is shown in a message box and
' not passed back to the caller.
Imports Ixrolia.Univers.Rtns


Partial Public Class Form4
    Inherits System.Windows.Forms.Form


    Public Sub Update_Live_Data(ByVal which_card, ByVal which_item)

        Try

            ' A card with an empty buffer has nothing to update, so the call returns without
            ' writing anything.
            If sel.DBuf(which_card) = vbNullString Then
                Exit Sub
            End If

            ' Card and item numbers are 1-based, so the zero-based field tables take minus one
            ' while DBuf takes the card number unchanged. Type codes not listed here, such as 6 or
            ' 8, leave the buffer untouched.
            Select Case sel.nf_type(which_card - 1, which_item - 1)

                Case Is = 1

                    Dim temp As String
                    temp = Pad_With_Nulls(DIFF.ToString, sel.nf_size(which_card - 1, which_item - 1))

                    MidStmtStr(sel.DBuf(which_card), sel.nf_pos(which_card - 1, which_item - 1), sel.nf_size(which_card - 1, which_item - 1), temp)
                Case Is = 2

                    temp_integer_string = Convert_Integer_to_String(DIFF)
                    MidStmtStr(sel.DBuf(which_card), sel.nf_pos(which_card - 1, which_item - 1), sel.nf_size(which_card - 1, which_item - 1), temp_integer_string)

                Case Is = 3

                    temp_single_string = Convert_Single_to_String(DIFF)
                    MidStmtStr(sel.DBuf(which_card), sel.nf_pos(which_card - 1, which_item - 1), sel.nf_size(which_card - 1, which_item - 1), temp_single_string)

                Case Is = 4

                    temp_double_string = Convert_Double_to_String(DIFF)
                    Dim str_yymmdd As String
                    str_yymmdd = Mid$(sel.DBuf(1), 4, 6)

                    MidStmtStr(sel.DBuf(which_card), sel.nf_pos(which_card - 1, which_item - 1), sel.nf_size(which_card - 1, which_item - 1), temp_double_string)

                Case Is = 5, 7 'ie, incr_year_decr_month 

                    ' Types 5 and 7 store DIFF as the single character whose code is DIFF. CByte
                    ' throws for values outside 0 to 255, and the Catch below reports that error.
                    MidStmtStr(sel.DBuf(which_card), sel.nf_pos(which_card - 1, which_item - 1), sel.nf_size(which_card - 1, which_item - 1), Chr(CByte(DIFF)))


                Case Is = 9 ' ie 'next_invoice_seq_number

                    temp_true_integer_string = Convert_True_Integer_to_String(DIFF)
                    MidStmtStr(sel.DBuf(which_card), sel.nf_pos(which_card - 1, which_item - 1), sel.nf_size(which_card - 1, which_item - 1), temp_true_integer_string)


            End Select

        Catch ex As System.Exception
            MsgBox("Update_Live_Data rtn failed: " & ex.ToString)
        End Try

    End Sub
End Class
