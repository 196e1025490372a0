' Renders a summary listing of table descriptions for a print job, one page at a time: a header, a
' column heading, rows from tblIdx.indexList and a footer with a page number. Print_Summary keeps
' its place in the list in the shared counter ul and its page numbers in what_page_am_i_on and
' print_page_count, so these carry over between calls. Before each draw it calls
' what_page_to_print, which sets the shared flag do_i_print_this_page from the dialog's FromPage
' and ToPage. Pages before the chosen range are laid out without being drawn, so the list position
' still advances.
Imports Ixrolia.Univers.MiscRtns
Imports Ixrolia.Univers.Selfil
Imports Microsoft.Win32
Imports Ixrolia.Univers.Net242
Partial Public Class Form1
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' e is typed Object, so HasMorePages, MarginBounds and Graphics are resolved at run time. It
    ''' must carry the members of a page-print event.
    ''' </summary>
    Public Sub Print_Summary(ByRef sender As Object, ByRef e As Object)
        Dim blackPen As New System.Drawing.Pen(Drawing.Color.Black, 1)
        Try
            Dim pageBttm As Single = 0
            Dim pageTop As Single = 0
            Dim page_start As Int32 = 0
            Dim indent_start As Single = 10
            Dim printline As Single = 50
            While True
                e.HasMorePages = False
                ' Page height in text rows. For example, a margin height of 900 and a line height
                ' of 15 give 60 rows.
                pageBttm = e.MarginBounds.Height / printFont.GetHeight(e.Graphics)

                Call Print_Top_Header_Summary(e, pageTop, page_start, indent_start, printline, blackPen)

                line = "Table Description                            Creation Date"
                ' Each row sits 50 units down plus its row index times the line height, so row 2
                ' at 15 units is drawn at 80.
                pageTop = printline + (page_start * printFont.GetHeight(e.Graphics))
                what_page_to_print()
                If do_i_print_this_page = True Then
                    e.Graphics.DrawString(line, printFont, Brushes.Black, indent_start, pageTop, New StringFormat)
                End If

                page_start += 1

                pageTop = printline + (page_start * printFont.GetHeight(e.Graphics))
                what_page_to_print()
                If do_i_print_this_page = True Then
                    e.Graphics.DrawLine(blackPen, indent_start, pageTop, indent_start + 775, pageTop)
                End If
                page_start += 1
                Dim sc As String()
                sc = tblIdx.indexList
                ' The body stops three rows short of the bottom to leave room for the footer rule
                ' and text. With 60 rows, the last body row is 56.
                While page_start < pageBttm - 3
                    ' Empty entries take no row, but ul still moves past them.
                    If sc(ul) <> Nothing Then
                        line = sc(ul)
                        pageTop = printline + (page_start * printFont.GetHeight(e.Graphics))
                        what_page_to_print()
                        If do_i_print_this_page = True Then
                            e.Graphics.DrawString(line, printFont, Brushes.Black, indent_start, pageTop, New StringFormat)
                        End If
                        page_start += 1
                    End If
                    ul += 1
                    ' The index list is scanned from its first entry. Passing the last clears line so
                    ' no further page is requested.
                    If ul = sc.Length Then
                        line = Nothing
                        Exit While
                    End If
                End While
                ' line still holds the last printed entry when the page filled before the list
                ' ended, and that requests another page.
                If Not line Is Nothing Then
                    e.HasMorePages = True
                Else
                    e.HasMorePages = False
                End If
                ' The footer is placed on the last two rows that fit above pageBttm.
                page_start = CInt(Int(pageBttm)) - 2
                pageTop = printline + (page_start * printFont.GetHeight(e.Graphics))
                what_page_to_print()
                If do_i_print_this_page = True Then
                    e.Graphics.DrawLine(blackPen, indent_start, pageTop, indent_start + 775, pageTop) ' line for everything else
                End If

                page_start += 1
                ' print_page_count is not reset here, so page numbers continue across calls.
                line = "COMPARABLE SALES SUMMARY    " + Space(83) + _
                 "Page " + Format(print_page_count, "##")
                pageTop = printline + (page_start * printFont.GetHeight(e.Graphics))
                what_page_to_print()
                If do_i_print_this_page = True Then
                    e.Graphics.DrawString(line, printFont, Brushes.Black, indent_start, pageTop, New StringFormat)
                End If

                what_page_am_i_on += 1
                print_page_count += 1
                ' With no range chosen, FromPage is 0 and only one page is laid out per call. The
                ' print system calls again while HasMorePages is True.
                If PrintDialog1.PrinterSettings.FromPage = 0 Then Exit While
                ' Once past the last requested page, the job ends even if entries remain.
                If PrintDialog1.PrinterSettings.ToPage < print_page_count Then
                    e.HasMorePages = False
                    Exit While
                End If
                ' If the counter starts at 1 and FromPage is 3, pages 1 and 2 are only laid out
                ' and the call returns after drawing page 3.
                If what_page_am_i_on > PrintDialog1.PrinterSettings.FromPage Then Exit Sub ' really close this

                ' Resetting the layout values lets the next pass start a fresh page.
                pageBttm = 0
                pageTop = 0
                page_start = 0
                indent_start = 10
                printline = 50

            End While
        Catch ex As Exception
            MsgBox("Print_Summary rtn failed: " + ex.ToString)
        Finally
            ' The pen is released whether or not drawing failed.
            blackPen.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Sets do_i_print_this_page to True when no range is chosen or when what_page_am_i_on lies
    ''' between FromPage and ToPage inclusive. For example, a range of 2 to 4 draws only pages 2, 3
    ''' and 4.
    ''' </summary>
    Public Sub what_page_to_print()
        Try
            do_i_print_this_page = True
            If PrintDialog1.PrinterSettings.FromPage = 0 Then Exit Sub
            If PrintDialog1.PrinterSettings.FromPage <= what_page_am_i_on Then
                If PrintDialog1.PrinterSettings.ToPage < what_page_am_i_on Then
                    do_i_print_this_page = False
                End If
            Else
                do_i_print_this_page = False
            End If
        Catch ex As Exception
            MsgBox("what_page_to_print rtn failed: {0} " & ex.ToString & " ABORTING")
            Exit Sub
        End Try
    End Sub

End Class
