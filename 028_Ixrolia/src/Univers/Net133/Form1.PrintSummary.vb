' Prints a paginated summary of index names and limits drawing to the page range chosen in the
' print dialog. Print_Summary lays out a header, a ruled column heading, as many index-list
' entries as fit, and a footer with the page number, then sets HasMorePages. Before drawing, it
' calls what_page_to_print, which sets the shared do_i_print_this_page flag. The fields ul,
' what_page_am_i_on and print_page_count keep their values between calls, so each call continues
' where the last page stopped.
Imports System.Data.OleDb
Imports Ixrolia.Univers.Routines
Imports System.Drawing.Printing
Imports Selfil.DbaseIII
Imports Selfil.dBase.Field
Imports Selfil.DbaseEx

Namespace Univers.Net133
Partial Public Class Form1
    Inherits System.Windows.Forms.Form



    Sub Print_Summary(ByRef sender As System.Object, _
                         ByRef e As System.Object)
        Dim p As New Pen(Color.Black, 1)
        Try
            Dim line_max As Single = 0
            Dim ptr As Single = 0
            Dim i As Integer = 0
            Dim line_margin_x As Single = 10
            Dim line_margin_y As Single = 50

            While True

                e.HasMorePages = False

                ' For example, a margin height of 900 and a font height of 18 give 50 rows.
                ' Entries fill rows up to 46, the closing rule goes on row 49, and the page number
                ' goes on row 50.
                line_max = e.MarginBounds.Height / printFont.GetHeight(e.Graphics)

                Print_Top_Header_Summary(e, ptr, i, line_margin_x, line_margin_y, p)

                line = "Table     Description                              Creation Date"
                ptr = line_margin_y + (i * printFont.GetHeight(e.Graphics))

                what_page_to_print()

                If do_i_print_this_page = True Then
                    e.Graphics.DrawString(line, printFont, Brushes.Black, line_margin_x, ptr, New StringFormat)
                End If

                i += 1

                ptr = line_margin_y + (i * printFont.GetHeight(e.Graphics))

                what_page_to_print()

                If do_i_print_this_page = True Then
                    e.Graphics.DrawLine(p, line_margin_x, ptr, line_margin_x + 775, ptr)
                End If

                i += 1

                Dim index_list As String() = tblIdx.indexList
                ' ul is a form-level cursor, so the next page resumes at the first entry not yet
                ' printed. Three rows are kept free for the footer.
                While i < line_max - 3

                    ' Empty entries are skipped without using a row, so no blank lines appear.
                    If index_list(ul) <> Nothing Then

                        line = index_list(ul)

                        ptr = line_margin_y + (i * printFont.GetHeight(e.Graphics))

                        ' This uses the flag from the last what_page_to_print call, which was made
                        ' for this same page.
                        If do_i_print_this_page = True Then
                            e.Graphics.DrawString(line, printFont, Brushes.Black, line_margin_x, ptr, New StringFormat)
                        End If

                        i += 1
                    End If

                    ul += 1

                    ' Reading past the last entry sets line to Nothing. The check below uses this
                    ' as the signal that this is the final page.
                    If ul > index_list.GetUpperBound(0) Then
                        line = Nothing
                        Exit While
                    End If
                End While

                If Not line Is Nothing Then
                    e.HasMorePages = True
                Else
                    e.HasMorePages = False
                End If

                ' The footer always goes at the bottom of the page, however few entries were
                ' printed.
                i = CInt(line_max - 1)

                ptr = line_margin_y + (i * printFont.GetHeight(e.Graphics))

                what_page_to_print()

                If do_i_print_this_page = True Then
                    e.Graphics.DrawLine(p, line_margin_x, ptr, line_margin_x + 775, ptr)
                End If

                i += 1
                'Page #
                line = "  REPORT GENERATOR SUMMARY" + Space(95) + "Page " + LSet(Format(print_page_count, "##0"), 3)
                ptr = line_margin_y + (i * printFont.GetHeight(e.Graphics))

                what_page_to_print()

                If do_i_print_this_page = True Then
                    e.Graphics.DrawString(line, printFont, Brushes.Black, line_margin_x, ptr, New StringFormat)
                End If

                what_page_am_i_on += 1
                print_page_count += 1


                'What page do I stop?
                If PrintDialog1.PrinterSettings.FromPage = Nothing Then 'Not setup then print all pages
                    Exit While
                Else
                    ' Stop once the page count passes ToPage, even if entries remain.
                    If PrintDialog1.PrinterSettings.ToPage < print_page_count Then
                        e.HasMorePages = False
                        Exit While
                    Else
                        ' Pages before FromPage are laid out without being drawn, only to move ul
                        ' forward. The loop ends after a page inside the range has been handled,
                        ' or when the list runs out.
                        If what_page_am_i_on > PrintDialog1.PrinterSettings.FromPage OrElse e.HasMorePages = False Then
                            Exit Sub
                        Else 'Get ready to print next page.
                            ' Reset the layout so the next page starts from the top on the same
                            ' Graphics.
                            line_max = 0
                            ptr = 0
                            i = 0
                            line_margin_x = 10
                            line_margin_y = 50
                        End If
                    End If
                End If

            End While

        Catch ex As Exception
            MsgBox("Print_Summary rtn failed: " + _
                    ex.ToString)
        Finally
            p.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Sets do_i_print_this_page to True only when no range is chosen (FromPage is zero) or when
    ''' what_page_am_i_on lies between FromPage and ToPage.
    ''' </summary>
    Sub what_page_to_print()

        Try
            'What pages are we going to print?
            do_i_print_this_page = True

            If PrintDialog1.PrinterSettings.FromPage = Nothing Then 'Not setup then print all pages
                Exit Sub
            End If

            ' For example, with FromPage 3 and ToPage 4, page 2 is skipped here, and page 5 is
            ' skipped by the ToPage check.
            If PrintDialog1.PrinterSettings.FromPage > what_page_am_i_on Then 'Skip this page then
                do_i_print_this_page = False
            Else
                If PrintDialog1.PrinterSettings.ToPage < what_page_am_i_on Then
                    do_i_print_this_page = False
                End If
            End If

        Catch ex As Exception
            MsgBox("what_page_to_print rtn failed: {0} " + _
                    ex.ToString + " ABORTING")
        End Try

    End Sub

End Class
End Namespace
