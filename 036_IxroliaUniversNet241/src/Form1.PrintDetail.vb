' Prints the detail report: the top header, a "Parameter Detail" block, then a "Line Detail" table
' with one row per record in editorForm.ud_data_pre_format, and a footer with the report code,
' name and page number. Each pass of the loop lays out one page. Every draw is preceded by
' what_page_to_print, and the draw happens only when do_i_print_this_page is True. The loop keeps
' going until a record starting with Chr(0) ends the table, or until the PrintDialog page range
' tells it to return.
Imports UniversRtns.Routines
Imports System.Drawing.Printing
Imports UniversRtns
Imports Univers.tblIdx
Imports UniversMenu.Form1
Imports System.Math
Imports System.Drawing.Imaging

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "Print_Detail"

    ''' <summary>
    ''' e is typed As Object, so HasMorePages, MarginBounds and Graphics are resolved late, at run
    ''' time.
    ''' </summary>
    Public Sub Print_Detail(ByRef sender As System.Object, ByRef e As Object)
        ' One pen is shared by every rule on every pass and is disposed in Finally.
        Dim my_pen As New Pen(Color.Black, 1)
        Try

            Dim myLen As Single
            Dim myline_counter As Integer
            Dim correct_position_on_page As Single
            Dim leftMargin As Single
            Dim topMargin As Single

            myLen = 0
            correct_position_on_page = 0
            myline_counter = 0
            leftMargin = 10
            topMargin = 50

            ' Table rows start from record 1 of ud_data_pre_format.
            editorForm.ud = 1

            Do

                ' Cleared at the start of each pass so that only the outcome of the row loop below
                ' decides whether another page follows.
                e.HasMorePages = False

                ' Gives the number of text lines that fit the margin height, possibly fractional.
                ' For example, a height of 1000 with a font height of 15.5 gives 64.5.
                myLen = e.MarginBounds.Height / printFont.GetHeight(e.Graphics)

                'Print First Core-Header-Ext-Title-Lines
                Print_Top_Header_Detail(e, correct_position_on_page, myline_counter, leftMargin, topMargin, my_pen)

                line = Space(1) & "Parameter Detail"
                ' Each line's vertical position is topMargin plus the line count times the font
                ' height. A counter of 4 with a height of 15.5 gives 50 + 62 = 112.
                correct_position_on_page = topMargin + (myline_counter * printFont.GetHeight(e.Graphics))
                what_page_to_print()
                If do_i_print_this_page = True Then
                    e.Graphics.DrawString(line, printFont, Brushes.Black, leftMargin, correct_position_on_page, New StringFormat)
                End If
                myline_counter = myline_counter + 1

                'Print Parameter-Detail Block
                correct_position_on_page = topMargin + (myline_counter * printFont.GetHeight(e.Graphics))
                what_page_to_print()
                If do_i_print_this_page = True Then
                    e.Graphics.DrawLine(my_pen, leftMargin, correct_position_on_page, leftMargin + 775, correct_position_on_page)
                End If
                myline_counter = myline_counter + 1
                ' Print_Parm_Detail receives the counter ByRef-style, so the rows below continue
                ' after whatever lines it used.
                Print_Parm_Detail(e, correct_position_on_page, myline_counter, leftMargin, topMargin, my_pen)

                line = Space(1) & "Line Detail"
                correct_position_on_page = topMargin + (myline_counter * printFont.GetHeight(e.Graphics))
                what_page_to_print()
                If do_i_print_this_page = True Then
                    e.Graphics.DrawString(line, printFont, Brushes.Black, leftMargin, correct_position_on_page, New StringFormat)
                End If
                myline_counter = myline_counter + 1

                'Print Parameter Card-Item Description Subheader
                correct_position_on_page = topMargin + (myline_counter * printFont.GetHeight(e.Graphics))
                what_page_to_print()
                If do_i_print_this_page = True Then
                    e.Graphics.DrawLine(my_pen, leftMargin, correct_position_on_page, leftMargin + 775, correct_position_on_page)
                End If
                myline_counter = myline_counter + 1

                ' The spacing lines each heading up with the fixed-width columns assembled in the
                ' row string further down.
                line = Space(5) & "Line" & Space(2) & "Card" & Space(2) & "Item" & Space(2) & "Screen" & Space(2) & "Factor" & Space(5) & Space(10) & "Format" & Space(21) & "SelWgt" & Space(2) & "Type" & Space(11) & "Adj" & Space(2) & "Type"
                correct_position_on_page = topMargin + (myline_counter * printFont.GetHeight(e.Graphics))
                what_page_to_print()
                If do_i_print_this_page = True Then
                    e.Graphics.DrawString(line, printFont, Brushes.Black, leftMargin, correct_position_on_page, New StringFormat)
                End If
                myline_counter = myline_counter + 1

                finished_detail = False

                Dim itmCard As String
                Dim itm_name As String
                Dim itmItem As String
                Dim itm_screen As String
                Dim itmSelWgt As String
                Dim itmSelWgtType As String
                Dim itmAdj As String
                Dim itmAdjType As String
                Dim k As Integer
                Dim itmCat_Ptr As Integer
                Dim itmNr_Ptr As Integer

                ' Three lines are kept free for the footer. With myLen 64.5, rows are drawn while
                ' the counter is below 61.5, so up to counter 61.
                While myline_counter < myLen - 3

                    ' A record whose first character is Chr(0) marks the end of the data. It draws
                    ' nothing and is caught by the check after this block.
                    If Mid(editorForm.ud_data_pre_format(editorForm.ud), 1, 1) <> Chr(0) Then

                        ' The record has a fixed layout. Character 1 holds the card type and
                        ' character 2 the item number. Characters 3–6 and 7–10 hold two Singles,
                        ' selection weight and adjustment. Character 11 is the screen flag, and
                        ' characters 12 and 13 hold the two type codes.
                        editorForm.ud_card_type = Asc(Mid(editorForm.ud_data_pre_format(editorForm.ud), 1, 1))
                        editorForm.ud_item_nr = Asc(Mid(editorForm.ud_data_pre_format(editorForm.ud), 2, 1))
                        editorForm.ud_selwgt = Convert_String_to_Single(Mid(editorForm.ud_data_pre_format(editorForm.ud), 3, 4))
                        editorForm.ud_adj = Convert_String_to_Single(Mid(editorForm.ud_data_pre_format(editorForm.ud), 7, 4))
                        editorForm.ud_screen = Asc(Mid(editorForm.ud_data_pre_format(editorForm.ud), 11, 1))
                        If editorForm.ud_screen = 1 Then
                            itm_screen = "S"
                        Else
                            itm_screen = " "
                        End If
                        editorForm.ud_selwgt_type = Asc(Mid(editorForm.ud_data_pre_format(editorForm.ud), 12, 1))
                        editorForm.ud_adj_type = Asc(Mid(editorForm.ud_data_pre_format(editorForm.ud), 13, 1))

                        ' Card type 254 is a text row. Its name is the first 40 characters of
                        ' univers_data, indexed by the item byte, and all numeric columns are left
                        ' blank.
                        If editorForm.ud_card_type = 254 Then
                            itmCard = Space(2)
                            itm_name = Mid(editorForm.univers_data(Asc(Mid(editorForm.ud_data_pre_format(editorForm.ud), 2, 1))), 1, 40)
                        Else
                            itmCard = Format(editorForm.ud_card_type, "00")
                            itmCat_Ptr = editorForm.ud_card_type
                            itmNr_Ptr = editorForm.ud_item_nr
                            If itmCat_Ptr > 0 Then
                                ' The tables are zero-based, so card 3, item 5 reads nf_name(2,
                                ' 4). Its format index k selects an nr_format entry, of which the
                                ' first 18 characters are appended.
                                itm_name = nf_name(itmCat_Ptr - 1, itmNr_Ptr - 1)
                                k = nf_format(itmCat_Ptr - 1, itmNr_Ptr - 1)
                                itm_name = itm_name & " " & Mid(nr_format(k), 1, 18)
                            Else
                                itm_name = Space(39)
                            End If
                        End If

                        If editorForm.ud_card_type = 254 Then
                            itmItem = Space(3)
                            itmSelWgt = " "
                            itmAdj = " "
                            itmSelWgtType = " "
                            itmAdjType = " "
                        Else
                            itmItem = Format(editorForm.ud_item_nr, "000")
                            ' 12.5 formats as "0012.500" before Replace_Zero_Until_Period rewrites
                            ' it.
                            itmSelWgt = Format(editorForm.ud_selwgt, "0000.000")
                            itmSelWgt = editorForm.Replace_Zero_Until_Period(itmSelWgt)
                            itmAdj = Format(editorForm.ud_adj, "0000.000")
                            itmAdj = editorForm.Replace_Zero_Until_Period(itmAdj)
                            itmSelWgtType = Format(editorForm.ud_selwgt_type, "0")
                            itmAdjType = Format(editorForm.ud_adj_type, "0")
                        End If

                        ' The record number is shown two-digit, so record 7 appears as "07".
                        line = Space(7) & Format(editorForm.ud, "00") & Space(4) & itmCard & Space(3) & itmItem & Space(4) & itm_screen & Space(5) & itm_name & Space(7) & itmSelWgt & Space(4) & itmSelWgtType & Space(7) & itmAdj & Space(4) & itmAdjType

                        correct_position_on_page = topMargin + (myline_counter * printFont.GetHeight(e.Graphics))
                        what_page_to_print()
                        If do_i_print_this_page = True Then
                            e.Graphics.DrawString(line, printFont, Brushes.Black, leftMargin, correct_position_on_page, New StringFormat)
                        End If
                        myline_counter = myline_counter + 1

                    End If

                    ' On the terminator, line is set to Nothing. That is the signal tested below
                    ' for ending the document.
                    If Mid(editorForm.ud_data_pre_format(editorForm.ud), 1, 1) = Chr(0) Then
                        finished_detail = True
                        line = Nothing
                        Exit While
                    End If

                    editorForm.ud = editorForm.ud + 1
                End While

                ' If the loop stopped because the page filled, line still holds the last row, so
                ' another page is requested.
                If line IsNot Nothing Then
                    e.HasMorePages = True
                Else
                    e.HasMorePages = False
                End If

                ' The footer is placed on the last two rows that fit above myLen.
                myline_counter = CInt(Int(myLen)) - 2
                correct_position_on_page = topMargin + (myline_counter * printFont.GetHeight(e.Graphics))
                what_page_to_print()
                If do_i_print_this_page = True Then
                    e.Graphics.DrawLine(my_pen, leftMargin, correct_position_on_page, leftMargin + 775, correct_position_on_page)
                End If
                myline_counter = myline_counter + 1

                '76W NORMAL CORE-CODE to each Report
                ul = Mid(ListBox1.SelectedItem.ToString, 2, 3)
                ' Characters 2–4 of the selected list entry form the report code. That code keys
                ' tblIdx.indexRec, whose characters 5–44 give the name, padded to 40.
                line = Space(2) & Format(ul, "000") & " " & LSet(WipeOut(Mid(tblIdx.indexRec(ul), 5, 40)), 40) & Space(75) & "Page " & LSet(Format(print_page_count, "##0"), 3)
                correct_position_on_page = topMargin + (myline_counter * printFont.GetHeight(e.Graphics))
                what_page_to_print()
                If do_i_print_this_page = True Then
                    e.Graphics.DrawString(line, printFont, Brushes.Black, leftMargin, correct_position_on_page, New StringFormat)
                End If

                ' Both counters advance even for pages that were laid out but not drawn.
                what_page_am_i_on = what_page_am_i_on + 1
                print_page_count = print_page_count + 1
                ' A FromPage of 0 means no range was chosen, so each call produces one page and
                ' leaves HasMorePages as set above. Past ToPage, printing stops. Once the current
                ' page is beyond FromPage, the page just laid out is returned to the print system.
                ' Otherwise the loop runs again to skip ahead toward FromPage.
                If PrintDialog1.PrinterSettings.FromPage = 0 Then
                    Exit Sub
                ElseIf PrintDialog1.PrinterSettings.ToPage < print_page_count Then
                    e.HasMorePages = False
                    Exit Sub
                ElseIf what_page_am_i_on > PrintDialog1.PrinterSettings.FromPage Then
                    Exit Sub
                End If

                ' Resets the layout so the next pass starts at the top of a fresh page.
                myLen = 0
                correct_position_on_page = 0
                myline_counter = 0
                leftMargin = 10
                topMargin = 50

            Loop Until finished_detail = True

        Catch ex As Exception
            ' Any failure during layout is reported with the full exception text instead of being
            ' thrown to the print system.
            MsgBox("Print_Detail rtn failed: " & ex.ToString)
        Finally
            my_pen.Dispose()
        End Try
    End Sub
#End Region

End Class
