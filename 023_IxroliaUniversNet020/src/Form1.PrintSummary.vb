' Prints a summary page of nine card records onto a print-page event's graphics, placing each row
' by a line count measured in font heights from the top margin. Each pass draws a header, a column
' caption, a rule, the rows and a footer with a page number. Every draw waits on
' do_i_print_this_page, refreshed by what_page_to_print just before it. The page counters then
' decide whether another pass runs.
Option Explicit On

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' sender and e are late-bound, so e must expose HasMorePages, MarginBounds and Graphics at run
    ''' time, as PrintPageEventArgs does.
    ''' </summary>
    Public Sub Print_Summary(ByRef sender As Object, ByRef e As Object)

        Try
            Dim print_height As Single = 0
            Dim ypos As Single = 0
            Dim prin_count As Integer = 0
            Dim left_margin As Single = 10
            Dim top_margin As Single = 50
            Using myPen As New Pen(Drawing.Color.Black, 1)
            Dim loop_counter As Integer

            Do While True
                e.HasMorePages = False

                print_height = e.MarginBounds.Height / printFont.GetHeight(e.Graphics)
                Print_Top_Header(e, ypos, prin_count, left_margin, top_margin, myPen)

                line = "CARD   NAME FACTORS  LENGTH   UNUSED    UPDATED       CREATED"

                ' A row's y position is the top margin plus prin_count font heights. For example,
                ' row 3 with a 15-unit font sits at 50 + 3*15 = 95.
                ypos = top_margin + (prin_count * printFont.GetHeight(e.Graphics))
                what_page_to_print()
                If do_i_print_this_page = True Then
                    e.Graphics.DrawString(line, printFont, Brushes.Black, _
                                       left_margin, ypos, New StringFormat())
                End If

                prin_count = prin_count + 1

                'BOLD LINE
                ypos = top_margin + (prin_count * printFont.GetHeight(e.Graphics))

                what_page_to_print()
                If do_i_print_this_page = True Then
                    e.Graphics.DrawLine(myPen, left_margin, ypos, left_margin + 775, ypos)
                End If

                prin_count = prin_count + 1

                ' Exactly nine records (indices 0 to 8) are listed. Each date's first three
                ' characters are read as raw character codes and shown as first/second/third, with
                ' 1900 added to the third. Codes 3, 14 and 95 give 3/14/1995.
                For loop_counter = 0 To 8

                    'FILL IN THE LINE
                    line = "  " & loop_counter + 1 & Space(4) & nc_card_name(loop_counter) & Space(4) & RSet(CStr(nc_nr_of_factors(loop_counter)), 3) & Space(4) & _
                           RSet(Format(nc_rcd_length(loop_counter), "###0"), 4) & Space(4) & _
                           RSet(Format(nc_nr_of_unused_bytes(loop_counter), "###0"), 4) & Space(4) & RSet(CStr(Asc(Mid(nc_last_mod_date(loop_counter), 1, 1))) & "/" & CStr(Asc(Mid(nc_last_mod_date(loop_counter), 2, 1))) & "/" & CStr(Asc(Mid(nc_last_mod_date(loop_counter), 3, 1)) + 1900), 10) _
                            & Space(4) & RSet(CStr(Asc(Mid(nc_creation_date(loop_counter), 1, 1))) & "/" & CStr(Asc(Mid(nc_creation_date(loop_counter), 2, 1))) & "/" & CStr(Asc(Mid(nc_creation_date(loop_counter), 3, 1)) + 1900), 10)
                    ypos = top_margin + (prin_count * printFont.GetHeight(e.Graphics))

                    what_page_to_print()
                    If do_i_print_this_page = True Then
                        e.Graphics.DrawString(line, printFont, Brushes.Black, _
                                           left_margin, ypos, New StringFormat())
                    End If

                    ' Adding 2 leaves a blank line between data rows.
                    prin_count = prin_count + 2

                Next loop_counter


                e.HasMorePages = False
                ' The footer is pinned to row 80 no matter how many rows came before it.
                prin_count = 80
                ypos = top_margin + (prin_count * printFont.GetHeight(e.Graphics))

                'print bold line
                what_page_to_print()
                If do_i_print_this_page = True Then
                    e.Graphics.DrawLine(myPen, left_margin, ypos, left_margin + 775, ypos)
                End If
                prin_count = prin_count + 1

                ' Space(87) pushes the page number toward the right edge of the line.
                line = "CARD FACTOR SUMMARY     " & Space(87) & "Page " & Format(print_page_count, "##")
                ypos = top_margin + (prin_count * printFont.GetHeight(e.Graphics))

                'print page count
                what_page_to_print()
                If do_i_print_this_page = True Then
                    e.Graphics.DrawString(line, printFont, Brushes.Black, _
                                       left_margin, ypos, New StringFormat())
                End If

                ' These counters are not locals, so their values carry over into later calls.
                what_page_am_i_on = what_page_am_i_on + 1
                print_page_count = print_page_count + 1

                ' A FromPage of 0 means no range was chosen, so one pass completes the job.
                If PrintDialog1.PrinterSettings.FromPage = 0 Then
                    Exit Do 'print all pages
                Else 'print subset
                    ' Printing stops once print_page_count passes ToPage. For example, a ToPage of
                    ' 3 and a count now at 4 ends it. Otherwise the sub returns once
                    ' what_page_am_i_on exceeds FromPage. Failing both, the layout values are
                    ' reset and the loop runs again.
                    If PrintDialog1.PrinterSettings.ToPage < print_page_count Then
                        e.HasMorePages = False
                        Exit Do
                    Else
                        If what_page_am_i_on > PrintDialog1.PrinterSettings.FromPage Then Exit Sub

                        'reset variables before looping again
                        print_height = 0
                        ypos = 0
                        prin_count = 0
                        left_margin = 10
                        top_margin = 50
                    End If
                End If

            Loop
            End Using

        Catch Exp As Exception
            ' Any failure shows the full exception text and ends this call without rethrowing.
            MsgBox("Print_Summary rtn failed: " & Exp.ToString)
        End Try

    End Sub


End Class
