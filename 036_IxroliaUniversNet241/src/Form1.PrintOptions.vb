' Renders one printed page of options for the entry selected in ListBox1, from the sender and
' page-event arguments of a print-page handler. Each row sits at the top margin plus the row
' counter times the print font's height. Before each row, what_page_to_print is called, and the
' row is drawn only if do_i_print_this_page is then true. The page ends with a rule and a footer
' giving the entry number, its index description and the page count, which this routine then
' advances.
Imports Ixrolia.Univers.Net
Imports Ixrolia.Univers.Net.Selfile

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region " private attributes "

#End Region

#Region " attributes "

#End Region

#Region " method(s) begin "

#Region " private attribute(s) "
#End Region

#Region " Print Option(s) "
    Public Sub Print_Options(ByRef sender As Object, ByRef e As Object)
        ' The pen is created before the Try so that the Finally block disposes of it whether
        ' drawing succeeds or throws.
        Dim blackPen As Pen = New Pen(Color.Black, 1)
        Try
            Dim LinesPerPage As Single = 0.0
            Dim yPos As Single = 0.0
            Dim Count As Integer = 0
            Dim LeftMargin As Single = 10
            Dim TopMargin As Single = 50

            e.HasMorePages = False
            LinesPerPage = ((e.MarginBounds.Height / printFont.GetHeight(e.Graphics)))
            Print_Top_Header_Detail(e, yPos, Count, LeftMargin, TopMargin, blackPen)

            line = Space(1)
            yPos = TopMargin + (Count * printFont.GetHeight(e.Graphics))
            what_page_to_print()
            If do_i_print_this_page Then
                e.Graphics.DrawString(line, printFont, Brushes.Black, LeftMargin, yPos, _
                           New StringFormat)
            End If
            Count += 1
            '-----------------------------
            ' Print The Headers
            '-----------------------------
            yPos = TopMargin + (Count * printFont.GetHeight(e.Graphics))
            what_page_to_print()
            If do_i_print_this_page Then
                e.Graphics.DrawLine(blackPen, LeftMargin, yPos, _
                                LeftMargin + 775.0F, yPos)
            End If
            Count += 1
            '-----------------------------
            ' Print the Column Headings
            '-----------------------------
            parmsDialog.Update_UD_Parm_Items_From_Table()
            yPos = TopMargin + (Count * printFont.GetHeight(e.Graphics))
            what_page_to_print()
            If do_i_print_this_page Then
                e.Graphics.DrawString(line, printFont, Brushes.Black, LeftMargin, yPos, _
                           New StringFormat)
            End If
            ' The counter moves on by two here, which leaves an empty row between the column
            ' headings and the data.
            Count += 2
            '-----------------------------
            ' Print the Data
            '-----------------------------
            line = " "
            yPos = TopMargin + (Count * printFont.GetHeight(e.Graphics))
            what_page_to_print()
            If do_i_print_this_page Then
                e.Graphics.DrawString(line, printFont, Brushes.Black, LeftMargin, yPos, _
                           New StringFormat)
            End If
            Count += 1
            '-----------------------------
            ' print the bottom of the page
            '-----------------------------
            e.HasMorePages = False
            ' The counter jumps to the fixed row 80 so the bottom rule sits at the same height on
            ' every page; with a font height of 12 that is 50 + 80 × 12 = 1010 units down.
            Count = 80
            yPos = TopMargin + (Count * printFont.GetHeight(e.Graphics))
            what_page_to_print()
            If do_i_print_this_page Then
                e.Graphics.DrawLine(blackPen, LeftMargin, yPos, _
                            LeftMargin + 775.0F, yPos)
            End If
            Count += 1
            '-----------------------------
            ' Print the Page Number.
            '-----------------------------
            ul = Mid(Me.ListBox1.SelectedItem.ToString(), 2, 3)
            ' The footer is two spaces, the entry number, a 40-character description taken from
            ' position 5 of the index record and padded by LSet, then 75 spaces and "Page" with
            ' the count in three left-aligned characters.
            line = Space(2) & Format(ul, "000") & " " _
                            & LSet((Routines.WipeOut(Mid(tblIdx.indexRec(ul), 5, 40))), 40) _
                            & Space(75) _
                            & "Page " & LSet(Format(print_page_count, "##0"), 3)
            yPos = TopMargin + (Count * printFont.GetHeight(e.Graphics))
            what_page_to_print()
            If do_i_print_this_page Then
                e.Graphics.DrawString(line, printFont, Brushes.Black, LeftMargin, yPos, _
                              New StringFormat)
            End If
            ' Both counters advance after the footer, so the next call prints the following page
            ' number.
            what_page_am_i_on += 1
            print_page_count += 1
            '-----------------------------
            ' all done, so stop printing.
            '-----------------------------
            e.HasMorePages = False
        Catch ex As Exception
            ' Any failure, such as no item being selected in ListBox1, is shown in a message box
            ' rather than rethrown.
            MsgBox("Print_Options rtn failed: " & ex.ToString)
        Finally
            blackPen.Dispose()
        End Try
    End Sub


#End Region


#End Region


End Class
