' Draws a printed reference sheet of 256 numbered format styles, laid out as four columns of 64
' rows with a heading, ruled lines and a footer. Print_Formats lays out one page per loop pass and
' positions each row at yPos plus the line count times the font height. Before each draw it calls
' what_page_to_print, which sets the shared do_i_print_this_page flag from the print dialog's page
' range and the form-level what_page_am_i_on counter. Pages outside the range are laid out but not
' drawn, and the page counters decide when the loop ends.
Imports Ixrolia.Univers.Net020
Imports GarmevexRtns.Routines
Imports System.Math
Imports System.Data.SqlClient
Imports GarmevexRtns.AFunctions
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The e argument is used late bound as print-page event data, so it must expose HasMorePages,
    ''' MarginBounds and Graphics.
    ''' </summary>
    Public Sub Print_Formats(ByRef sender As System.Object, ByRef e As System.Object)
        Dim linecnt As Integer
        Dim ctr As Integer

        Dim yPos As Single
        Dim leftMargin As Single
        Dim topMargin As Single
        Dim myPen As Pen

        Dim yaxis As Single

        Try
            ' sets the value of yaxis for the starting point
            yaxis = 0
            topMargin = 0

            linecnt = 0

            ' sets the value of left for the starting point

            leftMargin = 10
            yPos = 50

            myPen = New Pen(Drawing.Color.Black, 1)


            Do
                e.HasMorePages = False

                yaxis = e.MarginBounds.Height / printFont.GetHeight(e.Graphics)

                Print_Top_Header(e, topMargin, linecnt, leftMargin, yPos, myPen)


                ' Each heading cell is 33 characters wide, which matches a data cell of a
                ' 3-character number, a space, a 28-character name and a separating space.
                line = "NR. STYLE" & Space(22) & "  NR. STYLE" & Space(22) & _
                           "  NR. STYLE" & Space(22) & "  NR. STYLE"


                ' Rows are placed by count, not by adding up offsets: with linecnt 0 the heading
                ' sits at yPos, 50 units down, and each later row sits one font height lower.
                topMargin = yPos + (linecnt * printFont.GetHeight(e.Graphics))
                what_page_to_print()
                If do_i_print_this_page Then
                    e.Graphics.DrawString(line, printFont, Brushes.Black, _
                    leftMargin, topMargin, New StringFormat)
                End If

                '  This is the blank line
                linecnt = linecnt + 1
                topMargin = yPos + (linecnt * printFont.GetHeight(e.Graphics))
                what_page_to_print()
                If do_i_print_this_page Then
                    e.Graphics.DrawLine(myPen, _
                        leftMargin, topMargin, leftMargin + 775, topMargin)
                End If

                linecnt = linecnt + 1

                ' Row ctr holds entries ctr, ctr+64, ctr+128 and ctr+192, so the columns read top
                ' to bottom; for ctr 1 the numbers are 1, 65, 129 and 193.
                For ctr = 1 To 64

                    line = RSet(CStr(ctr), 3) & Space(1) & LSet(nr_format(ctr), 28) & _
                      Space(1) & RSet(CStr((ctr + 64)), 3) & Space(1) & LSet(nr_format(ctr + 64), 28) & _
                      Space(1) & RSet(CStr((ctr + 128)), 3) & Space(1) & LSet(nr_format(ctr + 128), 28) & _
                      Space(1) & RSet(CStr((ctr + 192)), 3) & Space(1) & LSet(nr_format(ctr + 192), 28)


                    topMargin = yPos + (linecnt * printFont.GetHeight(e.Graphics))
                    what_page_to_print()
                    If do_i_print_this_page Then
                        e.Graphics.DrawString(line, printFont, Brushes.Black, _
                        leftMargin, topMargin, New StringFormat)
                    End If
                    linecnt = linecnt + 1


                Next


                e.HasMorePages = False
                '  header is printed lower than for other formats
                linecnt = 80
                ' Setting the count to 80 puts the footer rule at 50 plus 80 font heights,
                ' whatever number of rows came before it.
                topMargin = yPos + (linecnt * printFont.GetHeight(e.Graphics))

                what_page_to_print()
                If do_i_print_this_page Then
                    e.Graphics.DrawLine(myPen, _
                        leftMargin, topMargin, leftMargin + 775, topMargin)
                End If
                linecnt = linecnt + 1

                line = "FORMAT STYLES           " & Space(87) & "Page " & Format(print_page_count, "##")
                topMargin = yPos + (linecnt * printFont.GetHeight(e.Graphics))
                what_page_to_print()
                If do_i_print_this_page Then
                    e.Graphics.DrawString(line, printFont, Brushes.Black, _
                    leftMargin, topMargin, New StringFormat)

                End If
                ' Both counters advance even when the page was skipped, so what_page_to_print sees
                ' the next page number on the following pass.
                what_page_am_i_on = what_page_am_i_on + 1
                print_page_count = print_page_count + 1
                ' A FromPage of 0 means no range was chosen, so exactly one page is drawn.
                If Me.PrintDialog1.PrinterSettings.FromPage = 0 Then
                    Exit Do
                End If
                If print_page_count > Me.PrintDialog1.PrinterSettings.ToPage Then
                    e.HasMorePages = False
                    Exit Do
                End If

                ' Leaving here skips the reset below; with FromPage 1 and what_page_am_i_on just
                ' moved from 1 to 2, the routine returns after the first page.
                If what_page_am_i_on > Me.PrintDialog1.PrinterSettings.FromPage Then
                    Exit Sub
                End If


                ' sets the value of yaxis for the starting point
                yaxis = 0
                topMargin = 0
                linecnt = 0

                ' sets the value of left for the starting point

                leftMargin = 10
                yPos = 50

            Loop
        Catch ex As Exception
            MsgBox("Print_Formats rtn failed: " & ex.ToString)
        Finally
            ' The pen is disposed however the routine leaves, including by the early Exit Sub.
            If myPen IsNot Nothing Then myPen.Dispose()
        End Try
    End Sub
    Sub what_page_to_print()
        Try
            do_i_print_this_page = True
            If PrintDialog1.PrinterSettings.FromPage = 0 Then
                Exit Sub
            End If
            ' With a range set, a page prints only when FromPage <= what_page_am_i_on <= ToPage;
            ' for a range of 2 to 3, pages 1 and 4 are suppressed.
            If PrintDialog1.PrinterSettings.FromPage <= what_page_am_i_on Then
                If PrintDialog1.PrinterSettings.ToPage >= what_page_am_i_on Then
                Else
                    do_i_print_this_page = False
                End If
            Else
                do_i_print_this_page = False
            End If
        Catch ex As Exception
            MsgBox("what_page_to_print rtn failed: {0} " & ex.ToString & " ABORTING")
        End Try
    End Sub
End Class
