Imports Ixrolia.Univers.Net202
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing


Partial Public Class Form1
    Inherits System.Windows.Forms.Form


    Public Sub Prep_Detail_Print()
        ' Generates constand push/pop values used for adjusting print window around
        ' on a page. Includes: creation of heading row/col values Values in arrays ColHdr()
        ' and RowHdr(). While sized appropriately, the print window will still be too 
        ' wide for a single sheet (i.e. 132 column). We are concerned with horizontally
        ' scrolling both Column Header/Data as well as Row Element Descriptions. We
        ' employ a lot of strdup() functions to reduce use of conditional tests

        Dim idx As Integer

        ' ------------------------------------- Row Fmt
        Try
            LstElm = editorForm.ud_cell_element_count  ' just use a shorter name!
            If editorForm.ud_row_hdr_type = 1 Then
                RowFmt = "      "
            ElseIf editorForm.ud_row_hdr_type = 2 Then
                RowFmt = "         "
            Else
                RowFmt = "  "
                For idx = 0 To editorForm.ud_row_count - 1
                    Do Until Len(RowFmt) >= Len(editorForm.ud_row_hdr_value(idx))
                        ' Each pass drops one character and prepends two, so the width grows by
                        ' one until it covers the longest row header; it starts at two.
                        RowFmt = "  " & Mid$(RowFmt, 2)
                    Loop
                Next idx
            End If

            ' ------------------------------------- Col Fmt
            If editorForm.ud_col_hdr_type = 1 Then
                ColFmt = "      "
            ElseIf editorForm.ud_col_hdr_type = 2 Then
                ColFmt = "         "
            Else
                ColFmt = "  "
                For idx = 0 To editorForm.ud_col_count - 1
                    Do Until Len(ColFmt) >= Len(editorForm.ud_col_hdr_value(idx))
                        ColFmt = "  " & Mid$(ColFmt, 2)
                    Loop
                Next idx
            End If

            ' -------------------------------------- Element Fmt
            ElmFmt = "  "
            EdFmt = "  "
            For idx = 0 To LstElm - 1
                ' The fixed widths for lookup (6) and period (9) only widen ElmFmt; a narrower
                ' type never shrinks it.
                If editorForm.ud_cell_element_type(idx) = 1 And Len(ElmFmt) < 6 Then ' lookup
                    ElmFmt = "      "

                ElseIf editorForm.ud_cell_element_type(idx) = 2 And Len(ElmFmt) < 9 Then ' period
                    ElmFmt = "         "

                ElseIf editorForm.ud_cell_element_type(idx) > 99 And Len(ElmFmt) < editorForm.ud_cell_element_type(idx) - 100 Then  ' numeric
                    Do Until Len(ElmFmt) >= editorForm.ud_cell_element_type(idx) - 100
                        ' Numeric element types carry their field width as type minus 100, so type
                        ' 108 widens ElmFmt to 8 characters.
                        ElmFmt = "  " & Mid$(ElmFmt, 2)
                    Loop
                End If

                Do Until Len(EdFmt) >= Len(editorForm.ud_cell_element_desc(idx))
                    EdFmt = "  " & Mid$(EdFmt, 2)
                Loop
            Next idx
            ' Example: a 6-wide element gives 4 + 6 + 1 = 11 characters, then it is padded to
            ' ColFmt and gains the "|".
            ElmFmt = "00: " & ElmFmt & " "  ' space added for line separator
            Do Until Len(ElmFmt) >= Len(ColFmt)   ' Make ColFmt and ElmFmt the same width
                ElmFmt = ElmFmt & " "
            Loop
            ElmFmt = ElmFmt & "|"   ' line separator
            EdFmt = EdFmt & " |"    ' line separator next to element Id's

            ' ----------------------- Create Column Hdr
            ColNbr = "Col 00"
            Do Until Len(ColNbr) >= Len(ElmFmt)
                ColNbr = ColNbr & " "
            Loop

            '----------------------------- line seperator between col hdr and fields
            Do Until Len(ColFmt) >= Len(ElmFmt)
                ColFmt = ColFmt & " "
            Loop
            ' Dash is exactly as wide as ColFmt, so the "+" sits under the "|" that ends each
            ' element field.
            Dash = StrDup(Len(ColFmt) - 1, "-") & "+"   ' vertical line '|' near element identification

            ' -------------------------------------- Row Hdr Nbr
            RowNbr = "Row 00"
            Do Until Len(RowNbr) >= Len(RowFmt)
                RowNbr = RowNbr & " "
            Loop
            ' Taken before RowNbr gets its extra space, so the margin excludes it.
            UMargin = Len(RowNbr) + Len(EdFmt)  ' Unprintable Margin on Left of Page (Row Nbr + Element Id)
            RowNbr = RowNbr & " "  ' add one extra space to make room for potential Double digit numbering
            Do Until Len(RowFmt) >= Len(RowNbr)
                RowFmt = RowFmt & " "
            Loop

            ' -------------------------------------- Initialize Constants (full print window)
            NbrCols = (132 - Len(RowNbr) - Len(EdFmt)) \ Len(ColNbr)
            ' Each table row uses one line per element plus one; 4 elements give 66 \ 5 = 13 rows
            ' a page.
            NbrRows = 66 \ (LstElm + 1)

            ' -------------------------------------- Initialize Variables (current print window)
            Pg = 1     ' Set first logical page position
            CBase = 0  ' Set first logical column Print Window base
            RBase = 0  ' Set first logical row Print Window base
            UIn = ""

        Catch ex As Exception
            MsgBox("Prep_Detail_Print rtn failed: " & ex.ToString)
            Return
        End Try

    End Sub


    ''' <summary>
    ''' e is late-bound and must expose HasMorePages, MarginBounds and Graphics, as a
    ''' PrintPageEventArgs does.
    ''' </summary>
    Public Sub Print_Summary(ByRef sender As Object, ByRef e As Object)
        Dim tIdx As Integer
        Dim x1, x2, y As Single
        Dim tLine() As String
        Dim tPen As Pen
        Dim total_height As Single

        Try

            y = 0 ' use in initial math tests
            total_height = 0
            tIdx = 0
            x1 = 10.0
            x2 = 50.0
            tPen = New Pen(Color.Black, 1)

            Do

                e.HasMorePages = False  ' In case we fill up the entire page

                ' y is how many text lines fit in the margin height; the listing stops 3 lines
                ' short of it.
                y = e.MarginBounds.Height / printFont.GetHeight(e.Graphics)

                '----------------------------------------------- Print Title ------------------------------------------
                Call Print_Top_Header(e, total_height, tIdx, x1, x2, tPen)

                line = "Table Description                            Creation Date"
                total_height = x2 + (tIdx * printFont.GetHeight(e.Graphics))

                Call what_page_to_print()
                If do_i_print_this_page = True Then
                    e.Graphics.DrawString(line, printFont, Brushes.Black, x1, total_height, New StringFormat)
                End If


                ' Print Header Line
                tIdx = tIdx + 1
                total_height = x2 + (tIdx * printFont.GetHeight(e.Graphics))
                Call what_page_to_print()
                If do_i_print_this_page = True Then
                    e.Graphics.DrawLine(tPen, x1, total_height, x1 + 775, total_height)
                End If

                ' Text Dictionary to follow
                tIdx = tIdx + 1
                tLine = tblIdx.indexList
                Do While tIdx < y - 3
                    ' A String compared with Nothing also matches an empty string, so empty
                    ' entries are skipped without taking a line. ul counts entries from 1.
                    If ul <= tLine.Length AndAlso tLine(ul - 1) <> Nothing Then
                        line = tLine(ul - 1)
                        total_height = x2 + (tIdx * printFont.GetHeight(e.Graphics))

                        Call what_page_to_print()
                        If do_i_print_this_page = True Then
                            e.Graphics.DrawString(line, printFont, Brushes.Black, x1, total_height, New StringFormat)
                        End If

                        tIdx += 1
                    End If
                    ' ul is a form field, so the next page carries on from the entry where this
                    ' one stopped.
                    ul = ul + 1
                    If ul = 1000 Then
                        line = Nothing
                        Exit Do
                    End If
                Loop

                ' line is Nothing only after index 1000 is reached; otherwise the page filled up
                ' and more pages follow.
                If line IsNot Nothing Then
                    e.HasMorePages = True
                Else
                    e.HasMorePages = False
                End If
                '---------------------- Break Line
                ' The footer is placed on the last two rows that fit above y.
                tIdx = CInt(Int(y)) - 2
                total_height = x2 + (tIdx * printFont.GetHeight(e.Graphics))
                Call what_page_to_print()
                If do_i_print_this_page = True Then
                    e.Graphics.DrawLine(tPen, x1, total_height, x1 + 775, total_height)
                End If

                tIdx = tIdx + 1
                line = "VALUE TABLE SUMMARY     " & Space(87) & "Page " & Format(print_page_count, "##")
                total_height = x2 + (tIdx * printFont.GetHeight(e.Graphics))
                Call what_page_to_print()
                If do_i_print_this_page = True Then
                    e.Graphics.DrawString(line, printFont, Brushes.Black, x1, total_height, New StringFormat)
                End If

                what_page_am_i_on = what_page_am_i_on + 1
                print_page_count = print_page_count + 1

                ' FromPage 0 means no range was chosen, so one page is printed per PrintPage
                ' event.
                If PrintDialog1.PrinterSettings.FromPage = 0 Then
                    Exit Do ' This line is reached if the whole workbook was printed
                ElseIf PrintDialog1.PrinterSettings.ToPage < print_page_count Then
                    e.HasMorePages = False
                    Exit Do ' This line is reached when we reach the 1st page that user wanted printed
                Else
                    ' Pages before FromPage are run through in this same call so ul and the page
                    ' counters advance; their header lines are suppressed by what_page_to_print.
                    If what_page_am_i_on > PrintDialog1.PrinterSettings.FromPage Then
                        Exit Sub
                    Else
                        y = 0 ' use in initial math tests
                        total_height = 0
                        tIdx = 0
                        x1 = 10.0
                        x2 = 50.0
                    End If
                End If


            Loop ' end of loop for entire workbook

        Catch ex As Exception
            MsgBox("Print_Summary rtn failed: " & ex.ToString)
            Return
        Finally
            If tPen IsNot Nothing Then tPen.Dispose()
        End Try

    End Sub

    Public Sub what_page_to_print()
        Try
            ' Printing is the default; a page is kept only when FromPage <= what_page_am_i_on <=
            ' ToPage.
            do_i_print_this_page = True
            If PrintDialog1.PrinterSettings.FromPage = 0 Then Exit Sub
            If PrintDialog1.PrinterSettings.FromPage <= what_page_am_i_on Then
                If PrintDialog1.PrinterSettings.ToPage < what_page_am_i_on Then do_i_print_this_page = False
            Else
                do_i_print_this_page = False
            End If

        Catch ex As Exception
            MsgBox("what_page_to_print rtn failed: {0} " & ex.ToString & " ABORTING")
            Return
        End Try

    End Sub

End Class
