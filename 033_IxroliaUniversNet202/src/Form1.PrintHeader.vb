' Prints a three-row report header: a title with the report version, a row with date, user name
' and time, and a horizontal rule. Each row's y position comes from the shared row count, which
' advances whether or not the row was drawn.
Imports Excel = Microsoft.Office.Interop.Excel
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Public Sub Print_Top_Header(ByRef e, ByRef yPos, ByRef count, ByRef leftMargin, ByRef topMargin, ByRef blackPen)
        Try

            line = Space(30) + "C L T   U N I V E R S   S Y S T E M (c) 1986-2012" + Space(8) + "Ver " + rtn.z_rpt_version

            ' With topMargin 100, count 2 and a font height of 15, the row lands at y 130.
            yPos = topMargin + (count * printFont.GetHeight(e.Graphics))
            what_page_to_print()
            If do_i_print_this_page = True Then
                e.Graphics.DrawString(line, printFont, Brushes.Black, leftMargin, yPos, New StringFormat)
            End If
            count += 1

            line = DateString() + Space(41) + rtn.z_user_name + Space(42) + TimeString()

            yPos = topMargin + (count * printFont.GetHeight(e.Graphics))
            what_page_to_print()
            If do_i_print_this_page = True Then
                e.Graphics.DrawString(line, printFont, Brushes.Black, leftMargin, yPos, New StringFormat)
            End If
            count += 1


            yPos = topMargin + (count * printFont.GetHeight(e.Graphics))
            what_page_to_print()
            If do_i_print_this_page = True Then
                ' The rule runs 775 units right from leftMargin.
                e.Graphics.DrawLine(blackPen, leftMargin, yPos, leftMargin + 775, yPos)
            End If
            count += 1

        Catch ex As Exception
            ' Errors go to a message box and are not rethrown.
            MsgBox("Print_Top_Header rtn failed: " + ex.ToString)
        End Try

    End Sub

End Class
