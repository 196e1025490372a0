' Draws the three-line top header of a detail printout: a title line with the report version, a
' line with the date, a caption chosen by which_to_print and the time, then a horizontal rule.
' Each line's position comes from count, and what_page_to_print decides whether it is drawn, while
' count always advances so later rows keep their place.
Imports System.Drawing.Printing
Imports UNIVERSAL_CONST_LIB.mod_Universal
Imports UNIVERSAL_LIB.modUniversal1
Imports Ixrolia.Selfil.modSelfil

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    '*********************************************
    Public Sub Print_Top_Header_Detail(ByRef e, ByRef yPos, ByRef count, ByRef leftMargin, ByRef topMargin, ByRef blackPen)
        Try
            Dim char_width As Integer
            Dim dashes As String
            Dim str As String

            line = Space(30) & "A C M E   U N I V E R S   S Y S T E M (c) 2014" & Space(8) & "Ver " & rtn.z_rpt_version

            ' With count 2 and a font height of 15, this line sits 30 units below topMargin.
            yPos = topMargin + (count * printFont.GetHeight(e.Graphics))
            what_page_to_print()
            If do_i_print_this_page = True Then
                e.Graphics.DrawString(line, printFont, Brushes.Black, leftMargin, yPos, New StringFormat())
            End If
            count += 1
            str = " "
            ' An unmatched code leaves str as one space, so the date and time still print.
            Select Case which_to_print
                Case "c"
                    str = RTrim(rtn.z_user_name) & "  Temporary Calculations Listing"
                Case "d"
                    str = RTrim(rtn.z_user_name) & "  Comparable Sales Report       "
                Case "o"
                    str = RTrim(rtn.z_user_name) & "  Options Listing"
            End Select
            ' A 29-character caption gives (109 - 29) / 2 = 40 spaces on each side.
            char_width = (109 - Len(str)) / 2
            line = DateString & Space(char_width) & str & Space(char_width) & TimeString
            yPos = topMargin + (count * printFont.GetHeight(e.Graphics))
            what_page_to_print()
            If do_i_print_this_page = True Then
                e.Graphics.DrawString(line, printFont, Brushes.Black, leftMargin, yPos, New StringFormat())
            End If
            count += 1

            yPos = topMargin + (count * printFont.GetHeight(e.Graphics))
            what_page_to_print()
            If do_i_print_this_page = True Then
                e.Graphics.DrawLine(blackPen, leftMargin, yPos, leftMargin + 775, yPos)
            End If
            count += 1

        Catch ex As Exception
            ' Errors are shown in a message box and not rethrown to the caller.
            MsgBox("Print_Top_Header_Detail rtn failed: " & ex.ToString)
        End Try
    End Sub

End Class
