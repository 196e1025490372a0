' Turns a sketch vector string into drawn line segments and appends formatted report fields to the
' output line. The vector string is a run of tokens, each a command letter followed by an optional
' integer length. Calculate_Scale and Parse_Sketch_Vectors read it with the same tokenizer and
' share class fields such as coord_x/coord_y, prev_sketch_direction and prev_sketch_line.
' Calculate_Scale has to run first because Parse_Sketch_Vectors multiplies every length by the
' sketch_scale it leaves behind. The Cmd_ routines each read fixed columns of
' current_command_line, and each method reports its own exceptions in a message box and then
' returns.
Imports System
Imports System.Drawing
Imports System.Windows.Forms
Namespace Univers.Net134
Partial Public Class ReportRuntime

    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Walks the vectors without drawing, tracking an abstract position (up and right positive) and
    ''' its extremes through Check_Hi_Lo_Coord. It then fits the bounding box into the sketch area.
    ''' If an exception occurs, the error is shown and sketch_scale keeps its previous value.
    ''' </summary>
    Public Sub Calculate_Scale()

        Try

            ' These shared fields must start empty on every pass; otherwise an "X" token would use
            ' a direction or length left over from an earlier sketch.
            prev_sketch_direction = Nothing
            prev_sketch_line = Nothing
            sketch_line = Nothing

            Dim idx As Integer
            Dim found_char As String
            Dim end_of_sketch As Boolean = False
            Dim beg_pos As Integer = 1
            Dim final_pos As Integer = Len(sketch_vectors)

            ' Bounds start at zero, so the origin (the first point, or the point after each "A")
            ' always lies inside the box.
            coord_x = Nothing : coord_y = Nothing
            hi_x = Nothing : hi_y = Nothing
            low_x = Nothing : low_y = Nothing
            Do While Not end_of_sketch

                found_char = Nothing
                ' Collects one token, starting at beg_pos and ending before the next character
                ' that sorts after "9", such as a letter. Past the end of the string Mid returns
                ' an empty string, which does not sort after "9", so the last token runs to
                ' final_pos.
                For idx = beg_pos To final_pos
                    found_char = found_char & Mid(sketch_vectors, idx, 1)
                    If Mid(sketch_vectors, idx + 1, 1) > "9" Then
                        Exit For
                    End If
                Next
                ' idx is the index of the token's last character, so the next token begins just
                ' after it.
                beg_pos = idx + 1

                ' Characters after the command letter are the length, so "R20" gives 20. A bare
                ' letter such as "H" gives a length of zero.
                If Len(found_char) > 1 Then
                    sketch_line = CInt(Mid(found_char, 2))
                Else
                    sketch_line = Nothing
                End If

                Select Case Mid(found_char, 1, 1).ToUpper()

                    ' "A" starts a new figure from the origin. Bounds gathered earlier are kept,
                    ' so every figure in the string is fitted into one box.
                    Case "A"

                        coord_x = Nothing
                        coord_y = Nothing


                    ' "C", "H" and "N" do not move the position. Other letters not listed, such as
                    ' "F" and "V", also fall through without moving it.
                    Case "C"


                    Case "D"

                        coord_y = coord_y - sketch_line


                    Case "H"


                    Case "L"

                        coord_x = coord_x - sketch_line


                    Case "N"


                    Case "R"

                        coord_x = coord_x + sketch_line


                    Case "U"

                        coord_y = coord_y + sketch_line


                    ' A corner traces three sides of a box against the previous stroke: out by
                    ' this length, back along the previous length, and in again. For example,
                    ' "U10X4" goes right 4, down 10 and left 4, so the position ends 10 below
                    ' where the U stroke finished. Intermediate points are checked here because
                    ' only the final point is checked after the Select.
                    Case "X"

                        ' If the previous token was not U, R, D or L, no case matches and the
                        ' corner moves nothing.
                        Select Case prev_sketch_direction

                            Case "U" ' Prev lines were made drawing up

                                coord_x = coord_x + sketch_line
                                Check_Hi_Lo_Coord()
                                coord_y = coord_y - prev_sketch_line
                                Check_Hi_Lo_Coord()
                                coord_x = coord_x - sketch_line

                            Case "R" ' Prev lines were made drawing right

                                coord_y = coord_y - sketch_line
                                Check_Hi_Lo_Coord()
                                coord_x = coord_x - prev_sketch_line
                                Check_Hi_Lo_Coord()
                                coord_y = coord_y + sketch_line

                            Case "D" ' Prev lines were made drawing down

                                coord_x = coord_x - sketch_line
                                Check_Hi_Lo_Coord()
                                coord_y = coord_y + prev_sketch_line
                                Check_Hi_Lo_Coord()
                                coord_x = coord_x + sketch_line

                            Case "L" ' Prev lines were made drawing left

                                coord_y = coord_y + sketch_line
                                Check_Hi_Lo_Coord()
                                coord_x = coord_x + prev_sketch_line
                                Check_Hi_Lo_Coord()
                                coord_y = coord_y - sketch_line

                        End Select
                End Select

                ' Runs after every token, including "A", so each resting point counts toward the
                ' extremes.
                Check_Hi_Lo_Coord()

                ' The loop flag is never set, so this jump is the only way out. It comes after the
                ' current token has been handled, so the last token is processed too.
                If beg_pos > final_pos Then ' format beyond end of data
                    GoTo exit_this
                End If

                ' The next token reads these; an "X" needs the direction and length of the stroke
                ' just before it.
                prev_sketch_line = sketch_line
                prev_sketch_direction = Mid(found_char, 1, 1).ToUpper()

            Loop

exit_this:

            ' Width and height are the spans from the lowest to the highest coordinate. For
            ' example, "U10R20D10L20" gives hi_x 20, low_x 0, hi_y 10 and low_y 0, so the width is
            ' 20 and the height is 10.
            coord_width = hi_x + (low_x * -1)
            coord_height = hi_y + (low_y * -1)

            scale_x = ((sketch_width - sketch_margin) / coord_width)
            scale_y = ((sketch_height - sketch_margin) / coord_height)

            ' The smaller ratio is used so that both dimensions fit. With sketch_width 500,
            ' sketch_height 200 and a margin of 100, the ratios are 400/20 = 20 and 100/10 = 10,
            ' so sketch_scale is 0.1. The drawing code multiplies by sketch_scale * 100, which
            ' undoes the /100, so a 10-unit stroke becomes 100.
            If scale_x < scale_y Then
                sketch_scale = (scale_x / 100)
            Else
                sketch_scale = (scale_y / 100)
            End If

        Catch except As Exception

            MsgBox("Calculate_Scale rtn failed: " + except.ToString())

        End Try

    End Sub
    ''' <summary>
    ''' Pushes low_x/low_y down and hi_x/hi_y up as the current coordinates require. A negative
    ''' coordinate can only lower a low bound and a positive one can only raise a high bound; zero
    ''' changes nothing because both bounds already include zero.
    ''' </summary>
    Public Sub Check_Hi_Lo_Coord()

        Try

            If coord_x < 0 Then     ' Left indicates a negative number
                If coord_x < low_x Then
                    low_x = coord_x
                End If
            End If

            If coord_x > 0 Then     ' Right indicates a positive number
                If coord_x > hi_x Then
                    hi_x = coord_x
                End If
            End If

            If coord_y < 0 Then     ' Down indicates a negative number
                If coord_y < low_y Then
                    low_y = coord_y
                End If
            End If

            If coord_y > 0 Then     ' Up indicates a positive number
                If coord_y > hi_y Then
                    hi_y = coord_y
                End If
            End If

        Catch except As Exception

            MsgBox("Check_Hi_Lo_Coord rtn failed: " + except.ToString())

        End Try

    End Sub
    ''' <summary>
    ''' Replays the vectors and draws each stroke by setting current_x1/current_y1 to
    ''' current_x2/current_y2 and calling Put_E_Graphics. Screen y grows downward, so "U" subtracts
    ''' from y while coord_y, which tracks the offset from the figure's start, adds.
    ''' Put_E_Graphics_Name is called when a new "A" figure begins and at the end.
    ''' </summary>
    Public Sub Parse_Sketch_Vectors(ByRef sender As Object, ByRef e As Object)

        Try

            ' Drawing starts with the clear pen, so moves before a "C" token position the pen
            ' without showing a visible stroke.
            current_pen = sketch_clearPen
            prev_sketch_direction = Nothing
            prev_sketch_line = Nothing
            sketch_line = Nothing

            Dim idx As Integer
            Dim found_char As String
            Dim end_of_sketch As Boolean = False
            Dim beg_pos = 1
            Dim final_pos As Integer = Len(sketch_vectors)

            ' The graph bounds start at zero; later tests treat a non-zero or positive graph_hi_x
            ' as a sign that a "C" token has occurred for the current figure.
            graph_hi_x = Nothing : graph_low_x = Nothing
            graph_hi_y = Nothing : graph_low_y = Nothing
            print_no_dimension = False

            Do While Not end_of_sketch

                found_char = Nothing
                ' Set by tokens that must not draw the default stroke at the end of this pass
                ' through the loop.
                Dim bypass_eng_graph As Boolean = False
                For idx = beg_pos To final_pos
                    found_char = found_char & Mid(sketch_vectors, idx, 1)
                    If Mid(sketch_vectors, idx + 1, 1) > "9" Then
                        Exit For
                    End If
                Next
                beg_pos = idx + 1

                ' Determine values
                If Len(found_char) > 1 Then
                    sketch_line = CInt(Mid(found_char, 2))
                Else
                    sketch_line = Nothing
                End If

                ' Counts the tokens that follow a "V" so that Check_Angle_Plot can act on the
                ' second one.
                If doing_sketch_angle Then
                    cycle_sketch_angle = cycle_sketch_angle + 1
                End If

                Select Case Mid(found_char, 1, 1).ToUpper()

                    Case "A"        ' Set new starting point

                        ' Before moving to a new figure, the previous figure's name is drawn, but
                        ' only if a "C" token set graph_hi_x.
                        If graph_hi_x <> 0 Then ' if x coordinate was used
                            Put_E_Graphics_Name(sender, e)
                        End If
                        doing_sketch_angle = False
                        current_x1 = start_x
                        current_y1 = start_y
                        current_x2 = start_x
                        current_y2 = start_y
                        current_pen = sketch_clearPen
                        coord_x = Nothing : coord_y = Nothing

                        ' The token's length selects an area entry. On layout 3, the first 8
                        ' characters of field 88+n are looked up in res_areas; otherwise the
                        ' trimmed field 66+n is used. Either way, area_name(n) is the fallback
                        ' when nothing is found.
                        If ud_opt_sketch_card = 3 Then
                            Dim wr_area As String = Strings.Left(_selectionData.getTextField(3, 88 + sketch_line), 8).Trim()
                            If res_areas.Contains(wr_area) Then
                                current_area = CStr(res_areas.Item(wr_area))
                            Else
                                current_area = area_name(sketch_line)
                            End If
                        Else
                            Dim area As String = _selectionData.getTextField(6, 66 + sketch_line).Trim()
                            ' Len used as a condition is true for any non-empty text.
                            If Len(area) Then
                                current_area = area
                            Else
                                current_area = area_name(sketch_line)
                            End If
                        End If


                    ' "C" switches to the visible pen and records the commence point. Offsets are
                    ' measured from this point, which is what "F" later closes back to.
                    Case "C"        ' Coordinate settings

                        current_pen = sketch_blackPen
                        bypass_eng_graph = True
                        commence_x = current_x1
                        commence_y = current_y1
                        graph_hi_x = commence_x
                        graph_low_x = commence_x
                        graph_hi_y = commence_y
                        graph_low_y = commence_y
                        coord_x = Nothing : coord_y = Nothing


                    Case "D"        ' Down

                        current_x2 = current_x1
                        ' Screen lengths are the sketch length times sketch_scale * 100. For
                        ' example, with sketch_scale 0.1, "D10" moves y down by 100.
                        current_y2 = current_y1 + (sketch_line * sketch_scale * 100)
                        coord_y = coord_y - sketch_line


                    ' "F" returns to the point where coord_x and coord_y were zero, that is, the
                    ' last "C" or "A". A positive coord_x means the pen is to the right of that
                    ' point, so it moves left by that amount; a positive coord_y moves it down.
                    ' coord_x and coord_y themselves are not changed.
                    Case "F"        ' Foot

                        ' After a vertical stroke, the horizontal leg is drawn first and then the
                        ' vertical one; otherwise the order is reversed. The second leg is left in
                        ' current_x2/current_y2 for the common draw after the Select.
                        If prev_sketch_direction = "U" Or prev_sketch_direction = "D" Then

                            ' An offset of exactly zero takes the second branch and produces a
                            ' zero-length leg.
                            If coord_x > Nothing Then ' Right
                                sketch_line = coord_x
                                current_x2 = current_x1 - (sketch_line * sketch_scale * 100)
                                current_y2 = current_y1
                                Put_E_Graphics(sender, e)
                            Else                     ' Left
                                sketch_line = coord_x * -1
                                current_x2 = current_x1 + (sketch_line * sketch_scale * 100)
                                current_y2 = current_y1
                                Put_E_Graphics(sender, e)
                            End If

                            If coord_y > Nothing Then ' Up
                                sketch_line = coord_y
                                current_x2 = current_x1
                                current_y2 = current_y1 + (sketch_line * sketch_scale * 100)
                            Else                     ' Down
                                sketch_line = coord_y * -1
                                current_x2 = current_x1
                                current_y2 = current_y1 - (sketch_line * sketch_scale * 100)
                            End If

                        Else

                            If coord_y > Nothing Then ' Up
                                sketch_line = coord_y
                                current_x2 = current_x1
                                current_y2 = current_y1 + (sketch_line * sketch_scale * 100)
                                Put_E_Graphics(sender, e)
                            Else                     ' Down
                                sketch_line = coord_y * -1
                                current_x2 = current_x1
                                current_y2 = current_y1 - (sketch_line * sketch_scale * 100)
                                Put_E_Graphics(sender, e)
                            End If

                            If coord_x > Nothing Then ' Right
                                sketch_line = coord_x
                                current_x2 = current_x1 - (sketch_line * sketch_scale * 100)
                                current_y2 = current_y1
                            Else                     ' Left
                                sketch_line = coord_x * -1
                                current_x2 = current_x1 + (sketch_line * sketch_scale * 100)
                                current_y2 = current_y1
                            End If

                        End If


                    ' "H" and "N" neither move nor draw; their lengths still become
                    ' prev_sketch_line.
                    Case "H"        ' Hatch

                        bypass_eng_graph = True


                    Case "L"        ' Left

                        current_x2 = current_x1 - (sketch_line * sketch_scale * 100)
                        current_y2 = current_y1
                        coord_x = coord_x - sketch_line


                    Case "N"        ' No dimension

                        bypass_eng_graph = True


                    Case "R"        ' Right

                        current_x2 = current_x1 + (sketch_line * sketch_scale * 100)
                        current_y2 = current_y1
                        coord_x = coord_x + sketch_line


                    Case "U"        ' Up

                        current_x2 = current_x1
                        current_y2 = current_y1 - (sketch_line * sketch_scale * 100)
                        coord_y = coord_y + sketch_line


                    ' Starts a triangle. The V point is saved, and the next two strokes are drawn
                    ' with the clear pen until Check_Angle_Plot draws the closing side.
                    Case "V"        ' Start Angle

                        doing_sketch_angle = True
                        current_pen = sketch_clearPen
                        cycle_sketch_angle = Nothing
                        sketch_angle_x = current_x1
                        sketch_angle_y = current_y1


                    ' Draws the same three-sided box as in Calculate_Scale. The first side's end
                    ' is saved in corner_x/corner_y; the second side is computed from
                    ' current_x1/current_y1 after the first Put_E_Graphics call; the third side is
                    ' drawn by the common call after the Select. print_no_dimension, the same flag
                    ' Check_For_Dup_Lines raises for repeated segments, is set for the second and
                    ' third sides.
                    Case "X"        ' Corner

                        Select Case prev_sketch_direction

                            Case "U" ' Prev lines were made drawing up

                                ' right on Prev sketch lines x1,y1 assumed plot
                                current_x2 = current_x1 + (sketch_line * sketch_scale * 100)
                                current_y2 = current_y1
                                coord_x = coord_x + sketch_line
                                Put_E_Graphics(sender, e)
                                corner_x = current_x2
                                corner_y = current_y2
                                ' down on current point x2,y2
                                current_x2 = current_x1
                                current_y2 = current_y1 + (prev_sketch_line * sketch_scale * 100)
                                coord_y = coord_y - prev_sketch_line
                                print_no_dimension = True
                                Put_E_Graphics(sender, e)
                                ' left 
                                current_x2 = current_x1 - (sketch_line * sketch_scale * 100)
                                ' coord_x returns to its value before the corner, while coord_y
                                ' keeps the drop of the previous length, so a later "F" still
                                ' closes correctly.
                                coord_x = coord_x - sketch_line
                                current_y2 = current_y1
                                print_no_dimension = True

                            Case "R" ' Prev lines were made drawing right

                                ' down on Prev sketch lines x1,y1 assumed plot
                                current_x2 = current_x1
                                current_y2 = current_y1 + (sketch_line * sketch_scale * 100)
                                coord_y = coord_y - sketch_line
                                Put_E_Graphics(sender, e)
                                corner_x = current_x2
                                corner_y = current_y2
                                ' left on current point x2,y2
                                current_x2 = current_x1 - (prev_sketch_line * sketch_scale * 100)
                                current_y2 = current_y1
                                coord_x = coord_x - prev_sketch_line
                                print_no_dimension = True
                                Put_E_Graphics(sender, e)
                                ' up
                                current_x2 = current_x1
                                current_y2 = current_y1 - (sketch_line * sketch_scale * 100)
                                coord_y = coord_y + sketch_line
                                print_no_dimension = True

                            Case "D" ' Prev lines were made drawing down

                                ' left on Prev sketch lines x1,y1 assumed plot
                                current_x2 = current_x1 - (sketch_line * sketch_scale * 100)
                                current_y2 = current_y1
                                coord_x = coord_x - sketch_line
                                Put_E_Graphics(sender, e)
                                corner_x = current_x2
                                corner_y = current_y2
                                ' up on current point x2,y2
                                current_x2 = current_x1
                                current_y2 = current_y1 - (prev_sketch_line * sketch_scale * 100)
                                coord_y = coord_y + prev_sketch_line
                                print_no_dimension = True
                                Put_E_Graphics(sender, e)
                                ' right
                                current_x2 = current_x1 + (sketch_line * sketch_scale * 100)
                                current_y2 = current_y1
                                coord_x = coord_x + sketch_line
                                print_no_dimension = True

                            Case "L" ' Prev lines were made drawing left

                                ' up on Prev sketch lines x1,y1 assumed plot
                                current_x2 = current_x1
                                current_y2 = current_y1 - (sketch_line * sketch_scale * 100)
                                coord_y = coord_y + sketch_line
                                Put_E_Graphics(sender, e)
                                corner_x = current_x2
                                corner_y = current_y2
                                ' right on current point x2,y2
                                current_x2 = current_x1 + (prev_sketch_line * sketch_scale * 100)
                                current_y2 = current_y1
                                coord_x = coord_x + prev_sketch_line
                                print_no_dimension = True
                                Put_E_Graphics(sender, e)
                                ' down
                                current_x2 = current_x1
                                current_y2 = current_y1 + (sketch_line * sketch_scale * 100)
                                coord_y = coord_y - sketch_line
                                print_no_dimension = True

                        End Select

                End Select

                ' Default drawing step. Every token that does not set bypass_eng_graph draws
                ' current_x1/current_y1 to current_x2/current_y2 with the current pen, including
                ' "A" and "V" with the clear pen.
                If Not bypass_eng_graph Then
                    Put_E_Graphics(sender, e)
                End If

                If doing_sketch_angle Then
                    Check_Angle_Plot(sender, e)
                End If

                ' This is the only exit from the loop, and it comes after the last token has been
                ' drawn.
                If beg_pos > final_pos Then      ' format beyond end of data
                    GoTo exit_this
                End If

                prev_sketch_line = sketch_line
                prev_sketch_direction = Mid(found_char, 1, 1).ToUpper()

            Loop

exit_this:

            ' Draws the name of the final figure, because no further "A" token will trigger it.
            If graph_hi_x > 0 Then
                Put_E_Graphics_Name(sender, e)
            End If

        Catch except As Exception

            MsgBox("Parse_Sketch_Vectors rtn failed: " + except.ToString())

        End Try

    End Sub
    ''' <summary>
    ''' When the second stroke after a "V" has been drawn, draws a black stroke from
    ''' current_x1/current_y1 to the saved V point. It then restores the endpoint of that second
    ''' stroke as both the current start and end, and ends angle mode. For example, "V", "U3", "R4"
    ''' places two hidden legs and then one visible closing side whose far end is the V point.
    ''' </summary>
    Public Sub Check_Angle_Plot(ByRef sender As Object, ByRef e As Object)

        Try

            If cycle_sketch_angle = 2 Then
                current_pen = sketch_blackPen
                Dim hx As Single
                Dim hy As Single
                ' The endpoint of the second leg is held so that drawing can continue from it
                ' rather than from the V point.
                hx = current_x2
                hy = current_y2
                current_x2 = sketch_angle_x
                current_y2 = sketch_angle_y
                Put_E_Graphics(sender, e)
                current_x2 = hx
                current_y2 = hy
                ' The pen stays black afterwards, so the following strokes are visible.
                current_x1 = hx
                current_y1 = hy
                doing_sketch_angle = False
            End If

        Catch except As Exception

            MsgBox("Check_Angle_Plot rtn failed: " + except.ToString())

        End Try

    End Sub
    ''' <summary>
    ''' Records each segment in a table of 100 slots and raises print_no_dimension when the same
    ''' segment, in either direction, is already present. Slots fill in order, and a slot whose x1
    ''' equals zero counts as empty. If all 100 slots are in use and no match is found, the segment
    ''' is neither flagged nor stored.
    ''' </summary>
    Public Sub Check_For_Dup_Lines()

        Try

            Dim i As Integer
            Dim x1 As Single
            Dim y1 As Single
            Dim x2 As Single
            Dim y2 As Single

            ' Rounds each coordinate to two decimals so that tiny floating differences still
            ' match; for example, 12.346 becomes 1235 * 0.01 = 12.35.
            x1 = CInt(current_x1 * 100) * 0.01
            y1 = CInt(current_y1 * 100) * 0.01
            x2 = CInt(current_x2 * 100) * 0.01
            y2 = CInt(current_y2 * 100) * 0.01

            For i = 0 To 99
                If x1 = sketch_lines_x1(i) AndAlso _
                   y1 = sketch_lines_y1(i) AndAlso _
                   x2 = sketch_lines_x2(i) AndAlso _
                   y2 = sketch_lines_y2(i) Then
                    print_no_dimension = True
                    Exit For
                ElseIf x1 = sketch_lines_x2(i) AndAlso _
                   y1 = sketch_lines_y2(i) AndAlso _
                   x2 = sketch_lines_x1(i) AndAlso _
                   y2 = sketch_lines_y1(i) Then
                    print_no_dimension = True
                    Exit For
                End If
                ' Slots fill in order, so the first empty slot also means no later match exists,
                ' and the segment is stored there.
                If sketch_lines_x1(i) = Nothing Then
                    sketch_lines_x1(i) = x1
                    sketch_lines_y1(i) = y1
                    sketch_lines_x2(i) = x2
                    sketch_lines_y2(i) = y2
                    Exit For
                End If
            Next

        Catch except As Exception

            MsgBox("Check_For_Dup_Lines rtn failed: " + except.ToString())

        End Try

    End Sub

    'local callings

    Public Sub Cmd_Temp_Calculations()

        ' These locals shadow any class-level field of the same name, so the which_item field used
        ' by Cmd_Value_Table is left unchanged.
        Dim format_spec As String
        Dim which_item As Integer

        Try

            ' The three characters starting at column 15 give the calculation index, which is used
            ' for both the format table and the value table.
            which_item = CInt(Mid(current_command_line, 15, 3))
            format_spec = Prep_Format(RTrim(univers_calc_format(which_item)))

            ' The formatted value is right-aligned to the width of the format spec. For example,
            ' if Prep_Format returns "###0.00", the value 3.5 becomes "3.50", padded on the left
            ' to 7 characters.
            print_data_field = RSet(RTrim(Format(univers_calc_factor(which_item), format_spec)), Len(format_spec))

            line = line & print_data_field

        Catch except As Exception

            MsgBox("Cmd_Temp_Calculations rtn failed: " + except.ToString())

        End Try

    End Sub
    ''' <summary>
    ''' Prints a data field, then tries to replace it with a value from up to four lookup tables,
    ''' using the printed text as the row key in row_arg. The first table whose lookup succeeds
    ''' supplies the text; if none succeeds, the original printed value is appended.
    ''' </summary>
    Public Sub Cmd_Value_Table()

        Try

            which_card = CInt(Mid(current_command_line, 15, 2))
            which_item = CInt(Mid(current_command_line, 23, 3))

            ' The card and item numbers in the command are 1-based, while the selection arrays are
            ' 0-based. A type above 1 selects a numeric format; otherwise the field is printed
            ' without a format.
            If _selectionData.nf_type(which_card - 1, which_item - 1) > 1 Then
                which_format = Prep_Format(RTrim(_selectionData.nr_format(_selectionData.nf_format(which_card - 1, which_item - 1))))
            Else
                which_format = Nothing
            End If

            ' Print_Data fills print_data_field, and the value is read right after the call.
            Print_Data()

            row_arg = print_data_field

            For i As Integer = 1 To 4
                ' Pointers are three characters wide and start at columns 33, 37, 41 and 45. Three
                ' blanks mean that slot is unused.
                If Mid(current_command_line, 29 + (i * 4), 3) = Chr(32) & Chr(32) & Chr(32) Then
                    uit_current_pointer = 0
                Else
                    uit_current_pointer = CShort(Mid(current_command_line, 29 + (i * 4), 3))
                End If
                ' A pointer of zero is treated as false, so blank slots are skipped.
                If uit_current_pointer Then
                    Load_Include_Table()
                    Find_Table_Element()
                    ' On a successful lookup, the loop stops so that later tables cannot override
                    ' the value.
                    If Not found_table_lookup_error Then
                        print_data_field = uit_element(_tableElementIndex, uit_found_row, 0, 0)
                        Exit For
                    End If
                End If
            Next

            line = line & print_data_field

        Catch except As Exception

            MsgBox("Cmd_Value Table rtn failed: " + except.ToString())

        End Try

    End Sub
    ''' <summary>
    ''' Columns 31 to 33 turn printing of zero values off when they read "OFF", in any case; any
    ''' other text, including blanks, turns it on.
    ''' </summary>
    Public Sub Cmd_Zero()

        Dim flag_toggle As String

        Try

            flag_toggle = Mid(current_command_line, 31, 3).ToUpper()

            If flag_toggle = "OFF" Then
                print_zero_values_mode = False
            Else
                print_zero_values_mode = True
            End If

        Catch except As Exception

            MsgBox("Cmd_Zero rtn failed: " + except.ToString())

        End Try

    End Sub
    ''' <summary>
    ''' Only raises processed_quit; acting on the flag is left to the caller.
    ''' </summary>
    Public Sub Cmd_Quit()

        Try

            processed_quit = True

        Catch except As Exception

            MsgBox("Cmd_Quit rtn failed: " + except.ToString())

        End Try

    End Sub

End Class
End Namespace
