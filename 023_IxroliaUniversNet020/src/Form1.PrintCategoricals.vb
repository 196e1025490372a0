' Lays out the categoricals report one printed page per call: a header, column titles, rows of
' level names and values taken from the nl_name and nl_value tables, then a footer with a page
' number. Progress through the table is kept in the shared fields print_nl_segment and
' print_nl_level, so each call picks up where the previous page stopped, and nothing here resets
' them. Every draw is gated by do_i_print_this_page, which is refreshed by what_page_to_print
' before each draw, so pages outside the chosen range are laid out but not drawn.
Option Strict Off
Option Explicit On
Imports System.Drawing.Printing.PrinterSettings
Imports System.Data.OleDb
Partial Public Class Form1
	Inherits System.Windows.Forms.Form
	
    '--------------------------------------------------------------------------------
    ' UV020N76    (VB.net version)   Page Numbering & Labeling
    '--------------------------------------------------------------------------------


    Public Sub Print_Categoricals(ByRef sender As Object, ByRef e As Object)
        'This procedure is called once per page
        Dim drawPen As System.Drawing.Pen


        Try


            Dim LinesPerPage As Single = 0
            Dim yPos As Single = 0
            Dim LineCount As Integer = 0
            Dim leftMargin As Single = 10
            Dim topMargin As Single = 50

            drawPen = New System.Drawing.Pen(System.Drawing.Color.Black, 1)

            ' The loop repeats only when a From/To range is set and this page still comes before
            ' FromPage; those earlier pages are laid out in this same call just to advance the
            ' table position.
            While True   'loop thru rest of this subroutine until we're at the point in both files
                '   where we want to start printing our report.

                e.HasMorePages = False  'At the end of the print page event, if this is left false, you will finish your job.

                'Calculate the number of lines per page based on page height and font height
                LinesPerPage = (e.MarginBounds.Height / printFont.GetHeight(e.Graphics))

                'Print Header Information
                Print_Top_Header(e, yPos, LineCount, leftMargin, topMargin, drawPen)

                line = "Segment Nr.  Level Nr.   Level Name             Value"
                ' Each row's y position is topMargin plus LineCount times the font height, e.g.
                ' LineCount 3 with a 16-unit font gives 50 + 48 = 98.
                yPos = topMargin + (LineCount * printFont.GetHeight(e.Graphics))
                what_page_to_print()
                If do_i_print_this_page Then
                    e.Graphics.DrawString(line, printFont, System.Drawing.Brushes.Black, leftMargin, yPos, New StringFormat)
                End If
                LineCount = LineCount + 1

                yPos = topMargin + (LineCount * printFont.GetHeight(e.Graphics))
                what_page_to_print()

                If do_i_print_this_page Then

                    ' ---------- DRAW PEN
                    e.Graphics.DrawLine(drawPen, leftMargin, yPos, leftMargin + 775, yPos)
                    ' ----------

                End If

                LineCount = LineCount + 1

                ' Walks each segment from level 0 upward until it meets an empty name; an empty
                ' level-0 name means no segments remain, and GoTo leaves both loops.
                Do
                    If nl_name(print_nl_segment, 0) = Nothing Then
                        GoTo at_the_end_of_this_file
                    End If
                    ' An empty name ends the segment; the extra LineCount increment leaves a blank
                    ' line before the next segment.
                    If nl_name(print_nl_segment, print_nl_level) = Nothing Then
                        print_nl_segment = print_nl_segment + 1         'Increment segment
                        print_nl_level = 0                              '   set level back to zero
                        LineCount = LineCount + 1                       ' add to line count
                    Else
                        ' Only level-0 rows, and any row printed when LineCount is 5, show the
                        ' one-based segment number: index 2 gives four spaces, then " 3", then ten
                        ' spaces; other rows use sixteen spaces, so the columns stay aligned.
                        If print_nl_level = 0 Or LineCount = 5 Then
                            line = Space(4) & RSet(Format(print_nl_segment + 1, "#0"), 2) & Space(10)
                        Else
                            line = Space(16)
                        End If
                        line = line & RSet(Format(print_nl_level, "#0"), 2) & Space(7)
                        line = line & RSet(nl_name(print_nl_segment, print_nl_level), 12)
                        ' The value is formatted with a thousands separator and right-aligned to
                        ' six characters, so 12345 prints as "12,345".
                        line = line & Space(10) & RSet(Format(nl_value(print_nl_segment, print_nl_level), "##,##0"), 6)
                        yPos = topMargin + (LineCount * printFont.GetHeight(e.Graphics))

                        what_page_to_print()

                        If do_i_print_this_page Then
                            e.Graphics.DrawString(line, printFont, System.Drawing.Brushes.Black, leftMargin, yPos, New StringFormat)
                        End If
                        LineCount = LineCount + 1

                        print_nl_level = print_nl_level + 1
                        ' With 62.5 lines per page, rows stop once LineCount exceeds 56.5, i.e.
                        ' after it reaches 57, which leaves room for the footer.
                        If LineCount > LinesPerPage - 6 Then
                            Exit Do
                        End If
                    End If

                Loop
                ' More pages are requested only if this page is actually drawn.
                what_page_to_print()
                If do_i_print_this_page Then
                    e.HasMorePages = True
                End If
                GoTo Sort_out_page_number

at_the_end_of_this_file:
                what_page_to_print()
                If do_i_print_this_page Then
                    e.HasMorePages = False
                End If

Sort_out_page_number:

                '----------------------  this points to the bottom of the page
                '   add the page number.
                LineCount = CInt(Int(LinesPerPage))

                yPos = topMargin + (LineCount * printFont.GetHeight(e.Graphics))
                what_page_to_print()
                If do_i_print_this_page Then

                    ' ---------- DRAW PEN
                    e.Graphics.DrawLine(drawPen, leftMargin, yPos, leftMargin + 775, yPos)
                    ' ----------

                End If

                LineCount = LineCount + 1
                line = "CATEGORICALS            " & Space(87) & "Page " & _
                       Format(print_page_count, "##")

                yPos = topMargin + (LineCount * printFont.GetHeight(e.Graphics))

                what_page_to_print()
                If do_i_print_this_page Then
                    e.Graphics.DrawString(line, printFont, System.Drawing.Brushes.Black, leftMargin, yPos, New StringFormat)
                End If

                what_page_am_i_on = what_page_am_i_on + 1
                print_page_count = print_page_count + 1

                ' A FromPage of 0 means no range, so one page is returned per call; past ToPage
                ' the job ends, and once what_page_am_i_on passes FromPage the drawn page is
                ' returned.
                If PrintDialog1.PrinterSettings.FromPage = 0 Then
                    Exit While
                Else
                    If PrintDialog1.PrinterSettings.ToPage < print_page_count Then
                        e.HasMorePages = False
                        Exit While
                    Else
                        If what_page_am_i_on > PrintDialog1.PrinterSettings.FromPage Then
                            Exit Sub
                        End If
                    End If
                End If


                ' The layout values are reset so the next page laid out in this same call starts
                ' at the top.
                LinesPerPage = 0
                yPos = 0
                LineCount = 0
                leftMargin = 10
                topMargin = 50

            End While

        Catch ex As Exception

            ' Any failure is shown in a message box, and the pen is still released in Finally.
            MsgBox("Print_Categoricals rtn failed: " & ex.ToString)

        Finally
            If drawPen IsNot Nothing Then drawPen.Dispose()
        End Try
    End Sub

End Class
