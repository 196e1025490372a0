Imports System.IO

Partial Public Class Form3
    Inherits System.Windows.Forms.Form

    Public Sub Cmd_Print_256_Processing()
        'code to print out a variable after left-justifying it into a field of n spaces
        Dim print_output_field_length As Integer

        Try
            ' "00" means no explicit width. For "C" the width comes from nf_size at the resolved
            ' address (first character, then the rest, each made 0-based). For 1-9 it comes from
            ' the indicator and value. Otherwise the value's own length is used.
            If temp_arg2 = "00" Then
                Select Case arg_ind(1)
                    Case "C"
                        print_output_field_length = form1.sel.nf_size(Mid(arg_resolved_addr(1), 1, 1) - 1, Val(Mid(arg_resolved_addr(1), 2) - 1))
                    Case 1, 2, 3, 4, 5, 6, 7, 8, 9
                        print_output_field_length = form1.sel.nf_size(arg_ind(1) - 1, arg_value(1) - 1)
                    Case Else
                        print_output_field_length = Len(temp_arg1)
                End Select
            Else
                ' A non-numeric width gives Val 0, which appends nothing.
                print_output_field_length = Val(temp_arg2)
            End If
            ' LSet pads on the right with spaces or cuts to the width. The column therefore always
            ' advances by exactly the field width.
            print_buffer = print_buffer & LSet(temp_arg1, print_output_field_length)
            last_print_pos = last_print_pos + print_output_field_length

        Catch ex As Exception
            ' Any failure is shown with its full exception text, then Quit_Valgen is called.
            MsgBox("Cmd_Print_256_Processing rtn failed: " & ex.ToString)
            Quit_Valgen()
        End Try

    End Sub

    Public Sub Cmd_Print_257_Processing()
        'code to print out a variable after right-justifying it into a field of n spaces
        Dim print_output_field_length As Integer

        Try
            If temp_arg2 = "00" Then
                Select Case arg_ind(1)
                    Case "C"
                        print_output_field_length = form1.sel.nf_size(Mid(arg_resolved_addr(1), 1, 1) - 1, Val(Mid(arg_resolved_addr(1), 2) - 1))
                    Case 1, 2, 3, 4, 5, 6, 7, 8, 9
                        print_output_field_length = form1.sel.nf_size(arg_ind(1) - 1, arg_value(1) - 1)
                    Case Else
                        print_output_field_length = Len(temp_arg1)
                End Select
            Else
                print_output_field_length = Val(temp_arg2)
            End If
            ' RSet pads on the left. A longer value is cut to its leftmost characters.
            print_buffer = print_buffer & RSet(temp_arg1, print_output_field_length)
            last_print_pos = last_print_pos + print_output_field_length

        Catch ex As Exception
            MsgBox("Cmd_Print_257_Processing rtn failed: " & ex.ToString)
            Quit_Valgen()
        End Try

    End Sub

    Public Sub Cmd_Print_258_Processing()
        'code to process the format expression before printing it out and inserting variable text into it
        Dim i, j, temp_count, temp_pos1, temp_pos2 As Integer
        Dim temp_format_part1, temp_format_part2 As String
        Dim temp_last_pos As Integer
        Dim temp_finished As Boolean

        Try
            ' An empty format string prints nothing and leaves the column unchanged.
            temp_last_pos = Len(temp_arg4)
            If temp_last_pos = 0 Then
                Exit Sub
            End If
            i = 1
            ' Format commands are only read at the start of the string. The first character that
            ' is not ">" ends the command loop, and the rest is treated as text and masks.
            While Mid(temp_arg4, i, 1) = ">"
                'while current char in string is a > -check next character to see if you have a format item
                Select Case Mid(temp_arg4, i + 1, 1)
                    Case "A", "a"
                        'insert a character value into the output line
                        temp_string = Mid(temp_arg4, i + 2, 3)
                        print_buffer = print_buffer & Chr(Val(temp_string))
                        last_print_pos = last_print_pos + 1
                        ' ">Annn" is 5 characters. Each case skips its parameter digits here, and
                        ' the shared increment at the bottom skips the ">".
                        i = i + 4
                    Case "F", "f"
                        'ignore the height-of-form command as it is not required for this printing....
                    Case "H", "h"
                        'insert a header - use options to include the page number etc.
                        Cmd_Print_Header(Mid(temp_arg4, i + 2))
                        Cmd_Print_Output()
                        'NB. Reset line pointer and position after printing the header... 
                        last_print_pos = 0
                        ' A header takes the rest of the format string. Setting i to the end stops
                        ' the command loop, and the text section below is skipped.
                        i = temp_last_pos
                    Case "L", "l"
                        'ignore the left-offset command as it is not required for thsi printing...
                    Case "P", "p"
                        'start a new page
                        If Len(print_buffer) > 0 Then
                            print_buffer = print_buffer & vbCrLf
                        End If
                        print_buffer = print_buffer & vbFormFeed 'ASCII 12 (form feed)
                        Cmd_Print_Output()
                        last_print_pos = 0
                        i = i + 1
                    Case "S", "s"
                        'space command - based on value, place this number of lines down the file...
                        temp_integer = Val(Mid(temp_arg4, i + 2, 2))
                        For j = 1 To temp_integer
                            print_buffer = print_buffer & vbCrLf
                        Next
                        Cmd_Print_Output()
                        last_print_pos = 0
                        i = i + 3
                    Case "T", "t"
                        'tab 'command - if past defined point- start a new line
                        temp_integer = Val(Mid(temp_arg4, i + 2, 3))
                        ' If the line is already past the tab column, end it and flush first, then
                        ' pad on the fresh line.
                        If Len(print_buffer) > temp_integer Then
                            print_buffer = print_buffer & vbCrLf
                            Cmd_Print_Output()
                            last_print_pos = 0
                        End If
                        ' This pads so the next character lands in the tab column. With
                        ' last_print_pos 10, ">T020" adds 9 spaces, leaving last_print_pos at 19,
                        ' and the next character prints in column 20.
                        temp_count = temp_integer - last_print_pos - 1
                        If temp_count > 0 Then
                            print_buffer = print_buffer & Space(temp_count)
                            last_print_pos = last_print_pos + temp_count
                        End If
                        i = i + 4
                    Case "V", "v"
                        'ignore the vertical offset command as it is not required for this printing...
                    Case ">"
                        'insert text into the output line  "> " into the printed line...
                        print_buffer = print_buffer & ">"
                        last_print_pos = last_print_pos + 1
                        i = i + 1
                    Case "D", "d"
                        'insert a system date - go find the date matching the number..
                        last_print_pos = last_print_pos + Cmd_Print_Date(Mid(temp_arg4, i + 2, 3))
                        i = i + 4
                    Case Else
                        disp_error_msg_txt = "Undefined format command"
                        disp_error_msg_variable = arg_value(4)
                        Display_Error_Msg()
                End Select
                i = i + 1
            End While

            ' Only one variable placement applies. "#" is checked first, then "\", then "&".
            If i <= temp_last_pos Then
                If InStr(Mid(temp_arg4, i), "#") > 0 Then
                    'flag for the format as containing the number of variable...
                    temp_pos1 = InStr(Mid(temp_arg4, i), "#")
                    temp_format_part1 = Mid(temp_arg4, i, temp_pos1 - 1)
                    'need to scan from back for the end "#" - so find out size of field...
                    temp_finished = False
                    temp_count = 0
                    ' This scans back from the end for the last "#". temp_count ends as the number
                    ' of characters after it, or 0 when the format ends in "#".
                    While temp_finished = False
                        'just print the format for the variable - so strip out the rest
                        If Mid(temp_arg4, temp_last_pos - temp_count, 1) = "#" Then
                            temp_finished = True
                        Else
                            temp_count = temp_count + 1
                            If temp_count = temp_last_pos Then
                                temp_count = 0
                                temp_finished = True
                            End If
                        End If
                    End While
                    If temp_count = 0 Then
                        temp_format_part2 = vbNullString
                    Else
                        ' Any "&" in the trailing text is dropped, so it is not printed literally
                        ' after a number mask.
                        temp_format_part2 = Mid(temp_arg4, temp_last_pos - temp_count + 1).Replace("&", "")
                    End If
                    ' The mask runs from the first "#" to the last "#". For "Qty ##.## pcs" the
                    ' text before it is "Qty ", the mask is "##.##" (5 wide) and the text after it
                    ' is " pcs".
                    print_temp_format = Mid(temp_arg4, i + temp_pos1 - 1, temp_last_pos - temp_count - (i + temp_pos1 - 1) + 1)
                    'need to replace the special character that signifies the users separator for the decimal point with the
                    'this computer's setting's decimal point...
                    Cmd_Print_Fix_Format()
                    ' The formatted value is right-aligned in the mask's width, and a longer
                    ' result is cut to its leftmost characters. The column therefore always
                    ' advances by exactly the mask length.
                    print_buffer = print_buffer & temp_format_part1 & _
                                    RSet(Format(temp_arg1, print_temp_format), Len(print_temp_format)) & _
                                    temp_format_part2
                    last_print_pos = last_print_pos + Len(temp_format_part1) + Len(print_temp_format) + Len(temp_format_part2)
                Else
                    If InStr(Mid(temp_arg4, i), "\") > 0 Then
                        'flag for the format as containing the number of variable...
                        temp_pos1 = InStr(Mid(temp_arg4, i), "\") + i - 1
                        ' temp_pos2 is the absolute position of the next "\" after temp_pos1. The
                        ' field width includes both backslashes, so "\    \" gives a 6-character
                        ' left-aligned field.
                        temp_pos2 = InStr(Mid(temp_arg4, temp_pos1 + 1), "\") + temp_pos1
                        temp_format_part1 = Mid(temp_arg4, i, temp_pos1 - i)
                        If temp_pos2 > temp_pos1 Then
                            If temp_pos2 = temp_last_pos Then
                                temp_format_part2 = vbNullString
                            Else
                                temp_format_part2 = Mid(temp_arg4, temp_pos2 + 1)
                            End If
                            print_buffer = print_buffer & temp_format_part1 & _
                                            LSet(temp_arg1, temp_pos2 - temp_pos1 + 1) & _
                                            temp_format_part2
                            last_print_pos = last_print_pos + Len(temp_format_part1) + (temp_pos2 - temp_pos1 + 1) + Len(temp_format_part2)
                        Else
                            'do not set the print pagadg with the \ character in it - just put the variable out with the \ character replacing it...
                            print_buffer = print_buffer & temp_format_part1 & temp_arg1
                            last_print_pos = last_print_pos + Len(temp_format_part1) + Len(temp_arg1)
                        End If
                    Else
                        If InStr(Mid(temp_arg4, i), "&") > 0 Then
                            'flag for the format as containing the number of variable...
                            temp_pos1 = InStr(Mid(temp_arg4, i), "&")
                            temp_format_part1 = Mid(temp_arg4, i, temp_pos1 - 1)
                            If temp_pos1 = temp_last_pos - i + 1 Then
                                temp_format_part2 = vbNullString
                            Else
                                temp_format_part2 = Mid(temp_arg4, i + temp_pos1)
                            End If
                            ' A value of a single space prints only the surrounding format text.
                            If temp_arg1.ToString = " " Then
                                print_buffer = print_buffer & temp_format_part1 & temp_format_part2
                                last_print_pos = last_print_pos + Len(temp_format_part1) + Len(temp_format_part2)
                            Else
                                Select Case arg_ind(1)
                                    Case "C"
                                        ' For a field whose nf_type is 1, trailing spaces are
                                        ' trimmed before the value is placed into the text.
                                        If form1.sel.nf_type(Mid(arg_resolved_addr(1), 1, 1) - 1, Val(Mid(arg_resolved_addr(1), 2) - 1)) = 1 Then
                                            temp_arg1 = RTrim(temp_arg1)
                                        End If
                                    Case "1", "2", "3", "4", "5", "6", "7", "8", "9"
                                        If form1.sel.nf_type(arg_ind(1) - 1, arg_value(1) - 1) = 1 Then
                                            temp_arg1 = RTrim(temp_arg1)
                                        End If
                                End Select

                                print_buffer = print_buffer & temp_format_part1 & temp_arg1 & temp_format_part2
                                last_print_pos = last_print_pos + Len(temp_format_part1) + Len(temp_arg1) + Len(temp_format_part2)
                            End If
                        Else
                            'no variable to place in the format expression - just print out the remaining format characters 
                            print_buffer = print_buffer & Mid(temp_arg4, i)
                            last_print_pos = last_print_pos + temp_last_pos - i + 1
                        End If
                    End If
                End If
            End If

        Catch ex As Exception
            MsgBox("Cmd_Print_258_Processing rtn failed: " & ex.ToString)
            Quit_Valgen()
        End Try

    End Sub

    Public Sub Cmd_Print_Open_File()
        'code to support opening up a print file for printer and runflex processes (input screen (syntax 1 ens 5) process)
        'this one is used for FB and FX processes...

        Try
            my_path = CurDir()
            print_pathfile = my_path & "\" & "UVBP1" & Format(form1.lsn, "000")
            file_id_ext = 0
            ' This probes .p00, .p01 and so on, and stops at the first name that does not exist
            ' yet.
            While file_ready = False
                If My.Computer.FileSystem.FileExists(print_pathfile & ".p" & Format(file_id_ext, "00")) Then
                    file_id_ext = file_id_ext + 1
                Else
                    file_ready = True
                End If
            End While

            'have selected the pathfile name and extension - create an output stream for it
            print_pathfile = my_path & "\" & "UVBP1" & Format(form1.lsn, "000") & ".p" & Format(file_id_ext, "00")
            ' StreamWriter creates the file, or overwrites it if it exists.
            sw = New StreamWriter(print_pathfile)
            print_file_open = True
            ' The column and buffer are reset so the new file starts on an empty line.
            last_print_pos = 0
            print_buffer = vbNullString

        Catch ex As Exception
            MsgBox("Cmd_Print_Open_File rtn failed: " & ex.ToString)
            Quit_Valgen()
        End Try

    End Sub

    ''' <summary>
    ''' This writes the buffer as it is, with no added line ending. Line breaks only come from the
    ''' format commands. The buffer is cleared so the same text is not written twice.
    ''' </summary>
    Public Sub Cmd_Print_Output()
        'code to support sending data from the print buffer to the actual file...
        If Len(print_buffer) > 0 Then
            sw.Write(print_buffer)
            print_buffer = vbNullString
        End If
    End Sub

End Class
