' Computes derived report values from a table of calc entries, reads typed fields out of the
' current record buffers, formats them for printing, and handles the error prompt and quit path.
' Process_Calc_Formats walks the calc entries in order and gets each operand as a constant, as an
' earlier result in univers_calc_factor, or as a card field through Get_Calc_Card_Item. Results
' travel through shared fields rather than return values: calc_card_item_double, sum_factors and
' print_data_field are each read right after the call that fills them. Print_Data likewise relies
' on which_card, which_item and which_format being set before it is called.
Imports System.Data.Odbc
Imports System.Drawing.Printing
Imports UniversRtns.ConfigFile
Imports Microsoft.Win32

Namespace Univers.Net134
Partial Public Class ReportRuntime
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each entry's rounded result is stored at univers_calc_factor(ud_calc_nr), so a later entry
    ''' can use it through operand type 84; an entry that refers to a slot not yet filled in this
    ''' run reads 0 because of the reset below.
    ''' </summary>
    Public Sub Process_Calc_Formats()
    Try
        Dim t_idx As Integer
        Dim total_factor As Double
        Dim xnumber As Double
        Dim y As Double
        Dim x As Object

        ' Clears slots 0 to 200 so results from a previous run are not picked up by type 84
        ' references or range sums.
        For t_idx = 0 To 200
            univers_calc_factor(t_idx) = 0
        Next

        Dim idx As Integer
        For idx = 1 To univers_calc_data_max_tables
            ' Entries are numbered from 1 to univers_calc_data_max_tables, and _calcDataIndex is
            ' set before the call that refreshes the ud_calc_* fields read below.
            _calcDataIndex = idx
            Update_UD_Calc_Items_From_Table()
            ' Type 67 takes the constant held in the entry, 84 takes an earlier result indexed by
            ' the item number, and any other value is passed on as a card number whose field item
            ' is read from the record buffer.
            Select Case ud_calc_card_type1
                Case 67 ' presumes that 67 = "C"
                    xnumber = ud_calc_constant1
                Case 84 ' presumes that 84 = "T"
                    xnumber = univers_calc_factor(ud_calc_item_nr1)
                Case Else
                    'get the card data for this format and convert it to double
                    Call Get_Calc_Card_Item(ud_calc_card_type1, ud_calc_item_nr1)
                    xnumber = calc_card_item_double
            End Select
            Select Case ud_calc_card_type2
                Case 67
                    y = ud_calc_constant2
                Case 84
                    y = univers_calc_factor(ud_calc_item_nr2)
                Case Else
                    Call Get_Calc_Card_Item(ud_calc_card_type2, ud_calc_item_nr2)
                    y = calc_card_item_double
            End Select
            ' Op codes are 1 add, 2 subtract, 3 multiply, 4 divide and 5 range sum, and any other
            ' code gives 0; for example 10 divided by 0 gives 0 instead of raising an exception.
            Select Case ud_calc_op_code
                Case 3 ' multiply
                    total_factor = xnumber * y
                Case 1 ' add
                    total_factor = xnumber + y
                Case 2  ' subtract
                    total_factor = xnumber - y
                Case 4 ' divide. Do not abend for divide by zero
                    If y = 0 Then total_factor = 0 Else total_factor = xnumber / y
                Case 5
                    ' For a range sum the two operands are not values but the start and end of the
                    ' range, so xnumber and y are ignored here.
                    Call Process_Sum_Factors(ud_calc_card_type1, ud_calc_item_nr1, ud_calc_card_type2, ud_calc_item_nr2)
                    total_factor = sum_factors
                Case Else
                    total_factor = 0
            End Select
            ' Rounding works on the text form: a non-negative ud_calc_round rounds to a multiple
            ' of 10^round, a negative one keeps that many decimals, and halves round away from
            ' zero. With round 2, 1234.5 becomes 12.345 + 0.5 = 12.845, is cut to 12 and scaled
            ' back to 1200. With round -1, 3.14159 becomes 31.9159, then 31, then 3.1. With round
            ' 0, -2.6 becomes -3.1, then -3.
            x = total_factor
            If ud_calc_round >= 0 Then
                If Val(x) < 0 Then x = Str(Val(x) / 10 ^ ud_calc_round - 0.5) Else x = Str(Val(x) / 10 ^ ud_calc_round + 0.5)
            Else
                If Val(x) < 0 Then x = Str((Val(x) * 10 ^ -ud_calc_round) - 0.5) Else x = Str((Val(x) * 10 ^ -ud_calc_round) + 0.5)
            End If
            ' Appending "." guarantees InStr finds a point, so a value that Str prints without
            ' decimals is kept whole; Str always uses "." as the decimal separator, whatever the
            ' culture.
            x = Strings.Left(x, InStr(x + ".", ".") - 1)
            If ud_calc_round >= 0 Then x = Val(Str(Val(x) * 10 ^ ud_calc_round)) Else x = Val(Str(Val(x) / 10 ^ -ud_calc_round))
            univers_calc_factor(ud_calc_nr) = x
            univers_calc_format(ud_calc_nr) = ud_calc_format
        Next
        Exit Sub
    Catch ex As Exception
        ' An exception stops the remaining entries, while results already stored stay in
        ' univers_calc_factor.
        MsgBox("Process_Calc_Formats rtn failed: " & ex.ToString) : Exit Sub
    End Try
    End Sub

    ''' <summary>
    ''' Leaves the total in sum_factors, which is set to 0 first so an unusable range yields 0. Both
    ''' ends must have the same operand type and item1 must not exceed item2; for type 84 with items
    ''' 3 to 5 the sum is univers_calc_factor(3) + (4) + (5). Card types 1 to 9 sum each item of
    ''' that card, and any other type, including constants (67), yields 0.
    ''' </summary>
    Public Sub Process_Sum_Factors(ByVal card1, ByVal item1, ByVal card2, ByVal item2)
    Try
        'six type formats for summing factors:
        ' Tabx Tx format refererences any tab defined in my form
        ' @Sn,x
        ' @Tn,x
        ' @Nn,x
        ' @Dn,x
        ' @Mn,x

        Dim n As Integer
        sum_factors = 0
        If card1 <> card2 Then Exit Sub
        If item1 > item2 Then Exit Sub
        If card1 = 84 Then ' a tab ref
            For n = item1 To item2
                sum_factors = sum_factors + univers_calc_factor(n)
            Next
        ElseIf (card1 > 0 And card1 < 10) Then '@Tn,x throu @Tn,z  ' or @Dn,x throug @Dn,z  ' or @Nn,x throu @Nn,z
            For n = item1 To item2
                Get_Calc_Card_Item(card1, n)
                sum_factors = sum_factors + calc_card_item_double
            Next
        End If
        Exit Sub
    Catch ex As Exception : MsgBox("Process_Sum_Factors rtn failed: " & ex.ToString) : Exit Sub

    End Try
    End Sub

    ''' <summary>
    ''' Leaves the value in calc_card_item_double. Card and item numbers are one-based: DBuf is
    ''' indexed by the card number directly, but nf_type, nf_pos and nf_size are indexed with one
    ''' subtracted from both, so those tables are zero-based. An empty buffer yields 0.
    ''' </summary>
    Public Sub Get_Calc_Card_Item(ByVal which_card, ByVal which_item)
    Try
        'gets the card item and converts it to a double value. Calc format calculations can then be done later to it.
        If _selectionData.DBuf(which_card) = Nothing Then
            calc_card_item_double = 0
        Else
            ' Types 2, 3, 4 and 9 go through the Routines converters on the raw field text, types
            ' 5 and 7 take the character code of the field's first character, and any other type,
            ' including 0 (hex) and 1 (character), yields 0. An empty field makes Asc throw, which
            ' the handler turns into 0.
            Select Case _selectionData.nf_type(which_card - 1, which_item - 1)
                Case 2 'word(2)
                    calc_card_item_double = Routines.Convert_String_to_Integer(Mid$(_selectionData.DBuf(which_card), _selectionData.nf_pos(which_card - 1, which_item - 1), _selectionData.nf_size(which_card - 1, which_item - 1)))
                Case 3 'real (4)
                    calc_card_item_double = Routines.Convert_String_to_Single(Mid$(_selectionData.DBuf(which_card), _selectionData.nf_pos(which_card - 1, which_item - 1), _selectionData.nf_size(which_card - 1, which_item - 1)))
                Case 4 'boolean (2)
                    calc_card_item_double = Routines.Convert_String_to_Double(Mid$(_selectionData.DBuf(which_card), _selectionData.nf_pos(which_card - 1, which_item - 1), _selectionData.nf_size(which_card - 1, which_item - 1)))
                Case 5 'categorical (80+x)
                    calc_card_item_double = CByte(Asc(Mid$(_selectionData.DBuf(which_card), _selectionData.nf_pos(which_card - 1, which_item - 1), _selectionData.nf_size(which_card - 1, which_item - 1))))
                Case 7 'numeric (70+x)
                    calc_card_item_double = CByte(Asc(Mid$(_selectionData.DBuf(which_card), _selectionData.nf_pos(which_card - 1, which_item - 1), _selectionData.nf_size(which_card - 1, which_item - 1))))
                Case 9 'integer (1) 
                    calc_card_item_double = Routines.Convert_String_to_True_Integer(Mid$(_selectionData.DBuf(which_card), _selectionData.nf_pos(which_card - 1, which_item - 1), _selectionData.nf_size(which_card - 1, which_item - 1)))
                Case Else
                    calc_card_item_double = 0
            End Select
        End If
        Exit Sub
    Catch ex As Exception : calc_card_item_double = 0 : MsgBox("Get_Calc_Card_Item rtn failed: " & ex.ToString) : Exit Sub
    End Try
    End Sub


    ''' <summary>
    ''' Builds print_data_field for the field named by which_card and which_item. It stays Nothing
    ''' for an empty buffer and for type codes without a case here, such as 6 and 8. Numeric types
    ''' are formatted with which_format and right-aligned to its length; when print_zero_values_mode
    ''' is False a zero prints as that many blanks, so columns keep their width either way.
    ''' </summary>
    Public Sub Print_Data()
    Try
        Dim character_field As String
        Dim integer_field As Short
        Dim true_integer_field As Integer
        Dim single_field As Single
        Dim double_field As Double
        Dim byte_field As Byte

        print_data_field = Nothing
        If _selectionData.DBuf(which_card) = Nothing Then Exit Sub

        Select Case _selectionData.nf_type(which_card - 1, which_item - 1)
            Case 0 'hex(15)
                character_field = Mid$(_selectionData.DBuf(which_card), _selectionData.nf_pos(which_card - 1, which_item - 1), _selectionData.nf_size(which_card - 1, which_item - 1))
                print_data_field = Routines.Convert_String_to_Hex(character_field)
                ' For card 1 only, the first three bytes are reversed and padded with a zero byte,
                ' converted to an integer and appended in parentheses after the hex text.
                If which_card = 1 Then
                    true_integer_field = Routines.Convert_String_to_True_Integer(Mid$(character_field, 3, 1) & Mid$(character_field, 2, 1) & Mid$(character_field, 1, 1) & Chr(0))
                    print_data_field = print_data_field & "(" & true_integer_field.ToString & ")"
                End If
            Case 1 'character
                character_field = Mid$(_selectionData.DBuf(which_card), _selectionData.nf_pos(which_card - 1, which_item - 1), _selectionData.nf_size(which_card - 1, which_item - 1))
                character_field = Routines.WipeOut(character_field)
                print_data_field = Mid$(character_field, 1, _selectionData.nf_size(which_card - 1, which_item - 1)) & " " 'to zero out the strings that still have stuff in them from previous cases
                print_data_field = RTrim(print_data_field)
            Case 2 'word(2)
                integer_field = Routines.Convert_String_to_Integer(Mid$(_selectionData.DBuf(which_card), _selectionData.nf_pos(which_card - 1, which_item - 1), _selectionData.nf_size(which_card - 1, which_item - 1)))
                If print_zero_values_mode = True Then
                    ' RSet pads on the left to Len(which_format); with format "####0" the value 42
                    ' prints as "   42". A result longer than the width keeps only its leftmost
                    ' characters.
                    print_data_field = RSet(RTrim(Format(integer_field, which_format)), Len(which_format))
                Else
                    If integer_field = 0 Then
                        print_data_field = Space(Len(which_format))
                    Else
                        print_data_field = RSet(RTrim(Format(integer_field, which_format)), Len(which_format))
                    End If
                End If
            Case 3 'real (4)
                single_field = Routines.Convert_String_to_Single(Mid$(_selectionData.DBuf(which_card), _selectionData.nf_pos(which_card - 1, which_item - 1), _selectionData.nf_size(which_card - 1, which_item - 1)))
                If print_zero_values_mode = True Then
                    print_data_field = RSet(RTrim(Format(single_field, which_format)), Len(which_format))
                Else
                    If single_field = 0 Then
                        print_data_field = Space(Len(which_format))
                    Else
                        print_data_field = RSet(RTrim(Format(single_field, which_format)), Len(which_format))
                    End If
                End If
            Case 4 'boolean (2)
                double_field = Routines.Convert_String_to_Double(Mid$(_selectionData.DBuf(which_card), _selectionData.nf_pos(which_card - 1, which_item - 1), _selectionData.nf_size(which_card - 1, which_item - 1)))
                If print_zero_values_mode = True Then
                    print_data_field = RSet(RTrim(Format(double_field, which_format)), Len(which_format))
                Else
                    If double_field = 0 Then
                        print_data_field = Space(Len(which_format))
                    Else
                        print_data_field = RSet(RTrim(Format(double_field, which_format)), Len(which_format))
                    End If
                End If
            Case 5 'categorical (80+x)
                byte_field = Asc(Mid$(_selectionData.DBuf(which_card), _selectionData.nf_pos(which_card - 1, which_item - 1), _selectionData.nf_size(which_card - 1, which_item - 1)))
                ' "CN" prints the name found for the category code, "CV" prints the mapped value
                ' at a fixed width of 5, and any other format prints the raw code through
                ' which_format.
                If which_format = "CN" Then
                    Dim temp_string As String = _selectionData.CategoricalName(which_card, which_item, byte_field)
                    print_data_field = print_data_field & RTrim(temp_string)
                ElseIf which_format = "CV" Then
                    integer_field = _selectionData.CategoricalValue(which_card, which_item, byte_field)
                    If print_zero_values_mode = True Then
                        print_data_field = RSet(Format(integer_field, "####0"), 5)
                    Else
                        If integer_field = 0 Then
                            print_data_field = Space(5)
                        Else
                            print_data_field = RSet(Format(integer_field, "####0"), 5)
                        End If
                    End If
                Else 'assume they want the numeric value
                    If print_zero_values_mode = True Then
                        print_data_field = RSet(RTrim(Format(byte_field, which_format)), Len(which_format))
                    Else
                        If byte_field = 0 Then
                            print_data_field = Space(Len(which_format))
                        Else
                            print_data_field = RSet(RTrim(Format(byte_field, which_format)), Len(which_format))
                        End If
                    End If
                End If
            Case 7 'numeric (70+x)
                byte_field = Asc(Mid$(_selectionData.DBuf(which_card), _selectionData.nf_pos(which_card - 1, which_item - 1), _selectionData.nf_size(which_card - 1, which_item - 1)))
                If print_zero_values_mode = True Then
                    print_data_field = RSet(RTrim(Format(byte_field, which_format)), Len(which_format))
                Else
                    If byte_field = 0 Then
                        print_data_field = Space(Len(which_format))
                    Else
                        print_data_field = RSet(RTrim(Format(byte_field, which_format)), Len(which_format))
                    End If
                End If
            Case 9 'integer (1) 
                true_integer_field = Routines.Convert_String_to_True_Integer(Mid$(_selectionData.DBuf(which_card), _selectionData.nf_pos(which_card - 1, which_item - 1), _selectionData.nf_size(which_card - 1, which_item - 1)))
                If print_zero_values_mode = True Then
                    print_data_field = RSet(RTrim(Format(true_integer_field, which_format)), Len(which_format))
                Else
                    If true_integer_field = 0 Then
                        print_data_field = Space(Len(which_format))
                    Else
                        print_data_field = RSet(RTrim(Format(true_integer_field, which_format)), Len(which_format))
                    End If
                End If
        End Select
        Exit Sub
    Catch ex As Exception
        MsgBox("Print_Data rtn failed: " & ex.ToString) : Exit Sub
    End Try
    End Sub

    ''' <summary>
    ''' Left-pads temp_field with spaces to temp_size characters, so "42" with size 5 gives "   42".
    ''' A field longer than temp_size makes Space throw, and the result is then "err".
    ''' </summary>
    Public Function Prep_Size(
    ByVal temp_field,
    ByVal temp_size) As Object
    Try
        'prepares the right size for use by the Format cmnd
        Dim n As Integer
        n = Len(temp_field)
        If n = temp_size Then
            Prep_Size = temp_field
        Else
            Prep_Size = Space(temp_size - n) & temp_field
        End If
        Exit Function
    Catch ex As Exception
        MsgBox("Prep_Size rtn failed: " & ex.ToString) : Prep_Size = "err" : Exit Function
    End Try
    End Function

    ''' <summary>
    ''' Rewrites a display picture into one usable by Format: every position right of the last "."
    ''' and the one just before it become "0", and only the first "$" is kept. "###.##" becomes
    ''' "##0.00", "####" becomes "###0", and "$$$#.##" becomes "$##0.00". A picture starting with
    ''' "." only gets its decimals zeroed, so ".##" becomes ".00".
    ''' </summary>
    Public Function Prep_Format(
    ByVal print_which_format) As Object
    Try
        Dim x As Integer
        print_which_format = RTrim(print_which_format)
        If InStr(print_which_format, ".") > 0 Then
            'if "." replaced all ".Z" left of it to a "0"
            For x = Len(print_which_format) To 1 Step -1
                If Mid(print_which_format, x, 1) = "." Then
                    ' The check on x keeps Mid from starting at position 0 when the point is the
                    ' first character.
                    If x > 1 Then Mid(print_which_format, x - 1, 2) = "0."
                    Exit For
                Else 'Mid(print_which_format, x, 1) <> "." 
                    Mid(print_which_format, x, 1) = "0"
                End If
            Next
        Else 'it's an integer 
            Mid(print_which_format, Len(print_which_format), 1) = "0"
        End If
        Dim dollar_count As Integer = 0
        For x = 1 To Len(print_which_format)
            If Mid(print_which_format, x, 1) = "$" Then
                dollar_count = dollar_count + 1
                If dollar_count > 1 Then Mid(print_which_format, x, 1) = "#"
            End If
        Next

        Prep_Format = print_which_format
        Exit Function
    Catch ex As Exception
        MsgBox("Prep_Format rtn failed: " & ex.ToString) : Prep_Format = "err" : Exit Function
    End Try
    End Function

    ''' <summary>
    ''' Shows the message together with the current command's sequence number and text. OK only
    ''' dismisses it; Cancel sets user_abort first, because Process_Quit_Commands closes
    ''' _selectionData only when that flag is True, and then runs both quit routines.
    ''' </summary>
    Public Sub Display_Error_Msg()
    Try
        If MsgBox(disp_error_msg_txt & "  (" & disp_error_msg_variable & ")" & Chr(13) & "Current Command Line:" & Chr(13) & RSet(Format(current_command_seq_nr, "###0"), 4) & " " & RTrim(current_command_line) & Chr(13) & "Clicking Cancel will exit Report Generator Emulation", MsgBoxStyle.OkCancel, "Report Generator Exception Error") = MsgBoxResult.Cancel Then
            user_abort = True
            Cmd_Quit()
            Process_Quit_Commands()
        End If
        Exit Sub
    Catch ex As Exception
        MsgBox("Display_Error_Msg rtn failed: " & ex.ToString) : Exit Sub
    End Try
    End Sub

    ''' <summary>
    ''' Closes the selection data only when the run was aborted by the user; otherwise the call does
    ''' nothing.
    ''' </summary>
    Public Sub Process_Quit_Commands()
    Try
        'closes files and sets filenames to null so user has to fileopen next time *if they do another fileopen*
        If user_abort = True Then
            _selectionData.Close()
        End If
        Exit Sub
    Catch ex As Exception
        MsgBox("Process_Quit_Commands rtn failed: " & ex.ToString) : Exit Sub
    End Try
    End Sub

    ''' <summary>
    ''' Splits entry _dataIndex of univers_data at fixed positions: characters 3 and 4 give the
    ''' start row, 5 and 6 the start column, 7 the item type, and the 41 characters from 8 the data
    ''' text. Characters 1 and 2 are not read here, and a shorter entry leaves the later parts short
    ''' or empty.
    ''' </summary>
    Public Sub Update_UD_Items_From_Table()
    Try
        'gets all values for the universe data from the working table into easier to use sub-items
        ud_start_row = Routines.Convert_String_to_Integer(Mid(univers_data(_dataIndex), 3, 2))
        ud_start_col = Routines.Convert_String_to_Integer(Mid(univers_data(_dataIndex), 5, 2))
        ud_item_type = Mid(univers_data(_dataIndex), 7, 1)
        ud_data = Routines.WipeOut(Mid(univers_data(_dataIndex), 8, 41))
        Exit Sub

    Catch ex As Exception
        MsgBox("Update_UD_Items_From_Table rtn failed: " & ex.ToString) : Exit Sub
    End Try
    End Sub


End Class
End Namespace
