' Prints the detail pages of a Univers table through PrintDocument1's events. BeginPrint resets
' the row index on editorForm and the page counters. Each PrintPage event is then routed by the
' one-letter which_to_print code to a page renderer. Print_Detail draws a header, a column title
' and rule, as many table rows as fit, and a footer with the selected index entry and page number.
' It advances editorForm.ud so the next event carries on where this page stopped, and switches
' which_to_print to "c" after the last table so the following page comes from Print_Calculations.
Imports System.Data.OleDb
Imports Microsoft.Win32
Imports system
Imports System.Runtime.InteropServices

Namespace Univers.Net133
Partial Public Class Form1
    Inherits System.Windows.Forms.Form


    'Printing

    Private Sub PrintDocument1_BeginPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles PrintDocument1.BeginPrint
        ' Every rendering starts at the first page, so Print from the preview window prints what
        ' the preview showed.
        If which_to_print <> "s" Then
            ' Any job other than a summary restarts the detail section at table 1; a summary job
            ' keeps its code and leaves ud untouched.
            which_to_print = "d"
            editorForm.ud = 1
            editorForm.udc = 1
            doing_multi_pages_2 = False
        End If
        print_page_count = 1
        what_page_am_i_on = 1
        do_i_print_this_page = True
    End Sub

    ''' <summary>
    ''' An unrecognised code draws nothing and leaves HasMorePages at its default of False, which
    ''' ends the job.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Try

            Select Case which_to_print
                Case "c"
                    Print_Calculations(sender, e)
                Case "d"
                    Print_Detail(sender, e)
                Case "o"
                    Print_Options(sender, e)
                Case "s"
                    Print_Summary(sender, e)
            End Select

        Catch ex As Exception
            MsgBox("PrintDocument1_PrintPage rtn failed: " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' sender and e are declared as Object, so members of e such as HasMorePages, MarginBounds and
    ''' Graphics are resolved at run time.
    ''' </summary>
    Sub Print_Detail(ByRef sender As Object, ByRef e As Object)
        Dim somePen As Drawing.Pen = Nothing
        Dim max_lines As Integer
        Dim line_number As Single
        Dim some_Y As Single
        Dim column_1 As Single
        Dim current_y As Single
        Try

            current_y = 0.0! ' starting height of lines
            some_Y = 0.0!
            max_lines = 0 'start at 0 lines

            column_1 = 10

            current_y = 000 + 50
            somePen = New Drawing.Pen(Color.Black, 1)

            'print headers first
            Do
                e.HasMorePages = False 'stop the print event from firing again
                ' This is how many printFont lines fit in the margin height; for example, a height
                ' of 900 with a font height of 15 gives 60 lines.
                line_number = e.MarginBounds.Height / (printFont.GetHeight(e.Graphics))

                Print_Top_Header_Detail(e, some_Y, max_lines, column_1, current_y, somePen)


                line = Space(1) & "Line" & Space(2) & "Row" & Space(2) & "Column" & Space(2) & "Type" & Space(2) & "Data"

                ' A line's y position is 50 plus max_lines times the font height, so the running
                ' line count alone sets where each line goes.
                some_Y = current_y + (max_lines * printFont.GetHeight(e.Graphics))
                what_page_to_print()
                If do_i_print_this_page = True Then
                    e.Graphics.DrawString(line, printFont, Brushes.Black, column_1, some_Y, New StringFormat)
                End If
                max_lines = max_lines + 1

                some_Y = current_y + (max_lines * printFont.GetHeight(e.Graphics))
                what_page_to_print()
                If do_i_print_this_page = True Then
                    e.Graphics.DrawLine(somePen, column_1, some_Y, column_1 + 775, some_Y)
                End If
                max_lines = max_lines + 1

                finished_detail = False

                'print out data until you get to the bottom of the page
                Do While max_lines < (line_number - 3)
                    'Print detail.
                    If editorForm.univers_data(editorForm.ud) <> Nothing Then

                        ' This loads the row, column, type and data of the current ud into
                        ' editorForm's ud_ fields before they are formatted below.
                        editorForm.Update_UD_Items_From_Table()

                        ' Each number is right-aligned in three characters: ud 7 gives "  7", and
                        ' a value above 999 keeps only its last three digits.
                        line = "  " & Strings.Right("  " & Format(editorForm.ud, "##0"), 3) & "  " & Strings.Right("  " & Format(editorForm.ud_start_row, "##0"), 3) & "    " & Strings.Right("  " & Format(editorForm.ud_start_col, "##0"), 3) & "     " & editorForm.ud_item_type & "   " & editorForm.ud_data

                        'this does the math to get where to start printing for height
                        some_Y = current_y + (max_lines * printFont.GetHeight(e.Graphics))

                        what_page_to_print()
                        If do_i_print_this_page = True Then
                            'this code actually prints the line
                            e.Graphics.DrawString(line, printFont, Brushes.Black, column_1, some_Y, New StringFormat)
                        End If
                        max_lines = max_lines + 1

                    End If

                    ' Tables whose univers_data entry is Nothing use no line. Reaching the last
                    ' table ends the section, and clearing line signals this to the code after the
                    ' loop.
                    If editorForm.ud = editorForm.univers_data_max_tables Then
                        finished_detail = True
                        line = Nothing
                        Exit Do
                    End If

                    ' ud moves on even when the page fills, so the next page starts with the next
                    ' table rather than repeating this one.
                    editorForm.ud = editorForm.ud + 1

                Loop

                ' Another page always follows: either more detail or, once detail is done, the
                ' calculations section.
                If line IsNot Nothing Then
                    e.HasMorePages = True
                Else
                    e.hasmorepages = True
                    which_to_print = "c"
                End If

                ' The footer rule and text sit on the last two lines of the page, however many
                ' rows were printed.
                max_lines = (line_number - 1)
                some_Y = current_y + (max_lines * printFont.GetHeight(e.Graphics))
                what_page_to_print()
                If do_i_print_this_page = True Then
                    e.Graphics.DrawLine(somePen, column_1, some_Y, column_1 + 775, some_Y)
                End If
                max_lines = max_lines + 1

                'sets up index to print out first line under "Bottom" of Detail page
                'and the "Page X" line.
                ul = Mid(ListBox1.SelectedItem.ToString, 2, 3)
                ' The index number is the three characters after the first one of the selected
                ' list item. 39 characters of that index record, padded to 40, are followed by the
                ' page number.
                line = Space(2) & Format(ul, "000") & " " & LSet(Routines.WipeOut(Mid(tblIdx.indexRec(ul), 5, 39)), 40) & Space(75) & "Page " & LSet(Format(print_page_count, "##0"), 3)

                some_Y = current_y + (max_lines * printFont.GetHeight(e.Graphics))
                what_page_to_print()
                If do_i_print_this_page = True Then
                    e.Graphics.DrawString(line, printFont, Brushes.Black, column_1, some_Y, New StringFormat)
                End If

                ' Both counters advance once for every page rendered in this loop.
                what_page_am_i_on = what_page_am_i_on + 1
                print_page_count = print_page_count + 1 ' which page am i going to print next
                ' With no starting page set (0), each event produces one page. Otherwise the loop
                ' keeps rendering pages within this event until the starting page is passed, and
                ' it stops the job once print_page_count exceeds ToPage.
                If PrintDialog1.PrinterSettings.FromPage = Nothing Then
                    Exit Sub
                Else
                    'if there is a beginning page, then look for it and end page number
                    If PrintDialog1.PrinterSettings.ToPage < print_page_count Then
                        e.HasMorePages = False
                        Exit Sub
                    Else
                        If what_page_am_i_on > PrintDialog1.PrinterSettings.FromPage Then
                            Exit Sub
                        End If
                    End If
                End If

                ' This resets the layout so the next page rendered in this same event starts at
                ' the top.
                current_y = 0.0!
                some_Y = 0.0!
                max_lines = 0 'start at 0 lines

                column_1 = 10

                current_y = 000 + 50

                ' If detail runs out before the starting page is reached, the loop ends and the
                ' next event begins the calculations section.
                If finished_detail = True Then
                    Exit Do
                End If
            Loop

        Catch ex As Exception
            ' A failure is reported to the user, and the pen is still disposed in Finally.
            MsgBox("Print_Detail rtn failed: " & ex.ToString)
        Finally
            If somePen IsNot Nothing Then
                somePen.Dispose()
            End If
        End Try
    End Sub


End Class
End Namespace
