Imports System.Drawing.Printing
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ' Element and header type codes: 1 Int16, 2 Single (text is 100 + length).
    Private Const DbType_Integer As Integer = 1
    Private Const DbType_Single As Integer = 2


    ''' <summary>
    ''' Draws one printed page per pass of the loop below. The loop only repeats when a page range
    ''' is set and the page just laid out comes before FromPage. Then the next page is laid out on
    ''' the same Graphics, and what_page_to_print decides through do_i_print_this_page whether each
    ''' line is drawn. e is late bound, so a misspelt member fails only at run time and ends in the
    ''' message box.
    ''' </summary>
    Public Sub Print_Detail(ByRef sender As Object, ByRef e As Object)

        Dim RecHdr As Integer
        Dim Point As Single
        Dim LinesPerPage As Single
        Dim ElFmt As String
        Dim YPositn As Single
        Dim XPositn As Single
        Dim ColH_SearchMethod, RowH_SearchMethod As String
        Dim ColH_Type As String
        Dim RowH_Type As String
        Dim Element_type As Short

        Try

            LinesPerPage = 0.0!
            YPositn = 0.0!
            RecHdr = 0

            'Maybe will set this for each form some day.
            Point = 10
            ' Point is the left X of every line. XPositn is the top offset added to every Y. With
            ' a 15-unit font height, RecHdr 3 gives Y = 50 + 3 * 15 = 95.
            XPositn = 50

            Using pen As New Pen(Color.Black, 1), lineFormat As New StringFormat()

            ' Each pass first clears HasMorePages. The paging step near the end sets it again, so
            ' an exception in between leaves it False.
            Do

                ' A wee bit of Header for Top of Page One
                e.HasMorePages = False


                LinesPerPage = e.MarginBounds.Height / printFont.GetHeight(e.Graphics)

                Print_Top_Header(e, YPositn, RecHdr, Point, XPositn, pen)


                'Table Number and Description
                ul = CInt(Mid(Me.ListBox1.SelectedItem.ToString, 2, 3))
                ' Characters 2 to 4 of the selected item are the table number. A non-numeric item
                ' makes CInt throw, which ends in the message box. Format pads it, so 7 prints as
                ' 007.
                line = Space(35) & "Table: " & Format(ul, "000") & " " & WipeOut(Mid(tblIdx.indexRec(ul), 5, 40))
                YPositn = XPositn + (RecHdr * printFont.GetHeight(e.Graphics))
                what_page_to_print()
                If do_i_print_this_page Then e.Graphics.DrawString(line, printFont, Brushes.Black, Point, YPositn, lineFormat)
                RecHdr += 1

                'Column Header Description
                Select Case editorForm.ud_col_hdr_type
                    Case 1 : ColH_Type = "Integer"
                    Case 2 : ColH_Type = "Single"
                    Case 3 : ColH_Type = "Text"
                    Case Else : ColH_Type = "Unknown"
                End Select
                Select Case editorForm.ud_col_search_method
                    Case 0 : ColH_SearchMethod = "Direct"
                    Case 1 : ColH_SearchMethod = "Exact"
                    Case 2 : ColH_SearchMethod = "Nearest"
                    Case 3 : ColH_SearchMethod = "Equal or Next Highest"
                    Case 4 : ColH_SearchMethod = "Interpolate"
                    Case Else : ColH_SearchMethod = "Unknown"
                End Select
                ' LSet pads or cuts to 8 characters so the Type and Search fields line up. A
                ' longer description is truncated.
                line = Space(30) & "Col Desc: " & LSet(RTrim(editorForm.ud_col_desc), 8) & Space(2) &
                    "Col Type: " & LSet(ColH_Type, 8) & Space(2) &
                    "Col Search: " & ColH_SearchMethod
                YPositn = XPositn + (RecHdr * printFont.GetHeight(e.Graphics))
                what_page_to_print()
                If do_i_print_this_page Then e.Graphics.DrawString(line, printFont, Brushes.Black, Point, YPositn, lineFormat)
                RecHdr += 1

                'Row Header Description
                Select Case editorForm.ud_row_hdr_type
                    Case 1 : RowH_Type = "Integer"
                    Case 2 : RowH_Type = "Single"
                    Case 3 : RowH_Type = "Text"
                    Case Else : RowH_Type = "Unknown"
                End Select
                Select Case editorForm.ud_row_search_method
                    Case 0 : RowH_SearchMethod = "Direct"
                    Case 1 : RowH_SearchMethod = "Exact"
                    Case 2 : RowH_SearchMethod = "Nearest"
                    Case 3 : RowH_SearchMethod = "Equal or Next Highest"
                    Case 4 : RowH_SearchMethod = "Interpolate"
                    Case Else : RowH_SearchMethod = "Unknown"
                End Select
                line = Space(30) & "Row Desc: " & LSet(RTrim(editorForm.ud_row_desc), 8) & Space(2) &
                      "Row Type: " & LSet(RowH_Type, 8) & Space(2) &
                      "Row Search: " & RowH_SearchMethod
                YPositn = XPositn + (RecHdr * printFont.GetHeight(e.Graphics))
                what_page_to_print()
                If do_i_print_this_page Then e.Graphics.DrawString(line, printFont, Brushes.Black, Point, YPositn, lineFormat)
                RecHdr += 1

                'Cell Description
                element_space = (120 - ((editorForm.ud_cell_element_count * 10))) / 2
                ' element_space centres a 120-character line at about 10 characters per element.
                ' With 3 elements, (120 - 30) / 2 = 45 spaces. More than 12 elements gives a
                ' negative count, which Space rejects.
                line = Space(element_space) & "Element Type: "
                For ele As Integer = 0 To (editorForm.ud_cell_element_count - 1)
                    line = line & CStr(ele + 1) & "="
                    Element_type = editorForm.ud_cell_element_type(ele)
                    If Element_type = DbType_Integer Then
                        line = line & "Integer "
                    ElseIf Element_type = DbType_Single Then
                        line = line & "Single  "
                    ElseIf Element_type > 99 Then
                        line = line & "Text    "
                    End If
                Next
                YPositn = XPositn + (RecHdr * printFont.GetHeight(e.Graphics))
                what_page_to_print()
                If do_i_print_this_page Then e.Graphics.DrawString(line, printFont, Brushes.Black, Point, YPositn, lineFormat)
                ' Adds two lines, leaving one blank line before the grid.
                RecHdr += 2

                ' Table DETAIL must be running down the page - top to bottom.
                ' Top of the Page ALL columns table values across the page
                ' then the ROWs (and all its columns) down the page.
                ' The loop is controled by the number of columns;
                ' if we don't have enough columns left for the page we adjust the
                ' column limit (ColLimit) down.
                '
                ' row limit (RowLimit) is the number of rows to be printed
                ' on this Page. It is the smaller of the given number or
                ' the remaining number of rows to be printed.
                ' remember the base columns and rows so you can add them back.
                '
                ' Get the number of columns and rows to be printed on this Page
30100:          If CBase + NbrCols < editorForm.ud_col_count Then
                    ColLimit = NbrCols
                Else
                    ColLimit = editorForm.ud_col_count - CBase
                End If
                If RBase + NbrRows < editorForm.ud_row_count Then
                    RowLimit = NbrRows
                Else
                    RowLimit = editorForm.ud_row_count - RBase
                End If

                ' how many elements of each cell
                LstElm = editorForm.ud_cell_element_count

                ' Top of the Page across is the Column Numbers
                ' in the size of the column format
                ' COLUMN NUMBERS
                line = Space(UMargin) & Space(1)
                ' Column numbers are 1-based and offset by CBase, so the second column band starts
                ' at CBase + 1.
                For col As Integer = 0 To ColLimit - 1
                    line = line & Format(CBase + (col + 1), ColNbr)
                Next
                YPositn = XPositn + (RecHdr * printFont.GetHeight(e.Graphics))
                what_page_to_print()
                If do_i_print_this_page Then e.Graphics.DrawString(line, printFont, Brushes.Black, Point, YPositn, lineFormat)
                RecHdr += 1

                ' Top of the Page across is then Column Header Values
                ' in the size of the column format
                ' then the row header - this header and the first element

                ' COLUMN VALUES Header
                line = Space(UMargin) & Space(1)
                ITyp = editorForm.ud_col_hdr_type
                For col As Integer = 0 To ColLimit - 1
                    IVal = editorForm.ud_col_hdr_value(CBase + col)
                    If ITyp = DbType_Integer Then
                        ' CShort throws OverflowException outside -32768..32767.
                        Valu = LTrim(Str(CShort(IVal)))
                    ElseIf ITyp = DbType_Single Then
                        Valu = LTrim(Str(CSng(IVal)))
                    Else
                        Valu = IVal
                    End If
                    ' Each header value is cut or padded to the width of ColFmt so it sits over
                    ' its column.
                    line = line & LSet(Valu, Len(ColFmt))
                Next
                YPositn = XPositn + (RecHdr * printFont.GetHeight(e.Graphics))
                what_page_to_print()
                If do_i_print_this_page Then e.Graphics.DrawString(line, printFont, Brushes.Black, Point, YPositn, lineFormat)
                RecHdr += 1

                ' under the cells dashes to the element length
                line = Space(UMargin) & "+"
                For col As Integer = 0 To ColLimit - 1
                    line = line & Dash
                Next
                YPositn = XPositn + (RecHdr * printFont.GetHeight(e.Graphics))
                what_page_to_print()
                If do_i_print_this_page Then e.Graphics.DrawString(line, printFont, Brushes.Black, Point, YPositn, lineFormat)
                RecHdr += 1

                ' How many lines will go on this page
                ' We only have so much space on the page
                ' (variable !!!)
                Lin = 12

                ' Each row takes LstElm data lines plus one separator line.
                For row = 0 To RowLimit - 1

                    ' Each row
                    ' Prompt/Element space after the Row Header
                    ' Then element values across for the columns
                    ' Next row -

                    ' Element , Column Values ALL ROWS
                    For ele = 0 To LstElm - 1
                        ' Put the column value in the table buffer
                        ' clean up the Values if they are NULL
                        For col = 0 To ColLimit - 1
                            TblBuf = editorForm.ud_element(RBase + row, CBase + col, ele)
                            ' ...for each cell
                            ' ...get the element out of the record

                            If col = 0 Then
                                ' to the left rowN label

                                'Row Number
                                If ele = 0 Then
                                    ' The row number goes on the first element's line and the row
                                    ' header value on the second. Later elements get blanks. With
                                    ' only one element there is no second line, so the header
                                    ' value goes on the separator line below.
                                    line = Format(RBase + (row + 1), RowNbr)

                                ElseIf ele = 1 Then

                                    ' Row Header Value
                                    ITyp = editorForm.ud_row_hdr_type
                                    IVal = editorForm.ud_row_hdr_value(RBase + row)
                                    If ITyp = DbType_Integer Then
                                        Valu = LTrim(Str(CShort(IVal)))
                                    ElseIf ITyp = DbType_Single Then
                                        Valu = LTrim(Str(CSng(IVal)))
                                    Else
                                        Valu = IVal
                                    End If
                                    line = LSet(Valu, Len(RowFmt))
                                Else
                                    line = Space(Len(RowNbr))
                                End If ' ele = 0

                                'Element Description and the Vertical Bar
                                line = line & LSet(WipeOut(editorForm.ud_cell_element_desc(ele)), Len(EdFmt) - 2) & " |"

                            End If ' Column = 0 left side

                            'Empty the table buffer of stale data
                            'in numeric the buffer holds zero and when printed
                            ' will come out as blanks.
                            If TblBuf = Nothing Then
                                ' An empty cell is given a zero of its element type, or a single
                                ' blank for text, so the CStr calls below always get a value.
                                If editorForm.ud_cell_element_type(ele) = DbType_Integer Then
                                    TblBuf = CShort(0)
                                ElseIf editorForm.ud_cell_element_type(ele) = DbType_Single Then
                                    TblBuf = CSng(0)
                                Else
                                    TblBuf = " "
                                End If
                            End If

                            If editorForm.ud_cell_element_type(ele) = DbType_Integer Then
                                ' The Mid statement overwrites from character 5 and never changes
                                ' the string's length. The first four characters of the formatted
                                ' element number stay, and a longer value is truncated to the
                                ' template's length.
                                ElFmt = Format(ele + 1, ElmFmt)
                                Mid(ElFmt, 5, Len(ElFmt)) = CStr(TblBuf)
                                line = line & ElFmt
                            ElseIf editorForm.ud_cell_element_type(ele) = DbType_Single Then
                                ElFmt = Format(ele + 1, ElmFmt)
                                Mid(ElFmt, 5, Len(ElFmt)) = CStr(TblBuf)
                                line = line & ElFmt
                            Else
                                ElFmt = Format(ele + 1, ElmFmt)
                                Mid(ElFmt, 5, Len(ElFmt)) = WipeOut(CStr(TblBuf))
                                line = line & ElFmt
                            End If
                        Next
                        YPositn = XPositn + (RecHdr * printFont.GetHeight(e.Graphics))
                        what_page_to_print()
                        If do_i_print_this_page Then e.Graphics.DrawString(line, printFont, Brushes.Black, Point, YPositn, lineFormat)
                        RecHdr += 1

                        ' how many Lines on each Page
                        Lin += 1
                    Next 'ele

                    ' A single-element table prints its row header value here, because the element
                    ' loop never reached ele = 1.
                    If LstElm = 1 Then
                        ' Row Header Value after Element Label
                        ITyp = editorForm.ud_row_hdr_type
                        IVal = editorForm.ud_row_hdr_value(RBase + row)
                        If ITyp = DbType_Integer Then
                            Valu = LTrim(Str(CShort(IVal)))
                        ElseIf ITyp = DbType_Single Then
                            Valu = LTrim(Str(CSng(IVal)))
                        Else
                            Valu = IVal
                        End If
                        line = LSet(Valu, Len(RowFmt))
                        ' Vertical Bar after the Element Label Space
                        line = line & Space(Len(EdFmt) - 1) & "+"
                    Else
                        ' Vertical Bar after the Element Label Space
                        line = Space(UMargin) & "+"
                    End If

                    For col = 0 To ColLimit - 1
                        line = line & Dash
                    Next
                    YPositn = XPositn + (RecHdr * printFont.GetHeight(e.Graphics))
                    what_page_to_print()
                    If do_i_print_this_page Then e.Graphics.DrawString(line, printFont, Brushes.Black, Point, YPositn, lineFormat)
                    RecHdr += 1

                    ' how many Lines on each Page
                    Lin += 1

                Next ' rows

                ' done with this Column page
                RBase += RowLimit
                ' Pages run down the rows of one column band first. When the rows are used up,
                ' RBase returns to 0 and the next band starts. With 25 rows and NbrRows 10, bands
                ' take 10, 10, then 5 rows.
                If RBase >= editorForm.ud_row_count Then
                    RBase = 0
                    CBase += ColLimit
                    If CBase >= editorForm.ud_col_count Then
                        e.hasmorepages = False
                    Else
                        e.hasmorepages = True
                    End If
                Else
                    e.hasmorepages = True
                End If

                'Line for the bottom of the Form
30200:          RecHdr = 80
                YPositn = XPositn + (RecHdr * printFont.GetHeight(e.Graphics))
                what_page_to_print()
                ' The rule is 775 units long, starting at the left X.
                If do_i_print_this_page Then e.Graphics.DrawLine(pen, Point, YPositn, Point + 775, YPositn)
                RecHdr += 1

                'Match the Id on the top of the page.
                line = "VALUE TABLE DETAIL" & Space(87) & "Page " & Format(print_page_count, "##")
                YPositn = XPositn + (RecHdr * printFont.GetHeight(e.Graphics))
                what_page_to_print()
                If do_i_print_this_page Then e.Graphics.DrawString(line, printFont, Brushes.Black, Point, YPositn, lineFormat)

                ' Both counters advance even for pages not drawn, so page numbers follow the full
                ' document.
                what_page_am_i_on += 1
                print_page_count += 1

                ' With FromPage 0 every call prints one page and HasMorePages stays as paging set
                ' it.
                If PrintDialog1.PrinterSettings.FromPage = 0 Then
                    ' no first print page loop forever until told to quit.
                    Exit Do
                ElseIf PrintDialog1.PrinterSettings.ToPage < print_page_count Then
                    ' Once ToPage is passed, the job ends even if table pages remain.
                    e.HasMorePages = False
                    ' we have printed enough pages quit now
                    Exit Do
                ElseIf what_page_am_i_on > PrintDialog1.PrinterSettings.FromPage Then
                    'normal finish
                    Exit Sub
                End If

                'Reset some stuff
                LinesPerPage = 0.0!
                ' These resets start the next page at the top before the loop lays it out on the
                ' same Graphics.
                YPositn = 0.0!
                RecHdr = 0
                Point = 10
                XPositn = 50

            Loop
            End Using

        Catch ex As Exception

            ' Any exception ends this page's drawing and shows the full exception text.
            MsgBox("Print_Detail rtn failed: " & ex.ToString)

        End Try

    End Sub

End Class
