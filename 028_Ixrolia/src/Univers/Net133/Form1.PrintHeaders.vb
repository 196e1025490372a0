' Prints a three-line page header: a title line with the report version, a line with the date and
' time on either side of a centred title, and a horizontal rule. Each line follows the same steps.
' yPos is set to topMargin plus count line heights of printFont. what_page_to_print sets
' do_i_print_this_page, and the line is drawn only when that flag is True. count then rises by one
' whether or not anything was drawn, so later lines keep the same offsets.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Namespace Univers.Net133
Partial Public Class Form1
	Inherits System.Windows.Forms.Form


	Sub Print_Top_Header_Detail(ByRef e As Object, ByRef yPos As Object, ByRef count As Object, ByRef leftMargin As Object, ByRef topMargin As Object, ByRef blackPen As Object)
		Try
			Dim spaces As Integer
			Dim str As String

			line = Space(30) + "T Y L E R   U N I V E R S   S Y S T E M (c) 2015" + Space(8) + "Ver " + rtn.z_rpt_version

			yPos = topMargin + (count * printFont.GetHeight(e.Graphics))
			what_page_to_print()
			If do_i_print_this_page = True Then
				e.Graphics.DrawString(line, printFont, System.Drawing.Brushes.Black, leftMargin, yPos, New StringFormat)
			End If
			count = count + 1
			str = " "
			' Any code other than "c", "d" or "o" leaves str as a single space, so the centred
			' title comes out blank.
			Select Case which_to_print
				Case "c"
					str = RTrim(rtn.z_user_name) & "  Temporary Calculations Listing"
				Case "d"
					str = RTrim(rtn.z_user_name) & "  REPORT GENERATOR REPORT       "
				Case "o"
					str = RTrim(rtn.z_user_name) & "  Options Listing"
			End Select

			' Centres str in 109 characters: a 40-character str gives CInt(34.5), which rounds to
			' even, so 34 spaces go on each side. A str longer than 109 characters makes the count
			' negative, Space raises an error, and the catch shows a message box.
			spaces = CInt((109 - Len(str)) / 2)
			line = DateString + Space(spaces) + str + Space(spaces) + TimeString

			yPos = topMargin + (count * printFont.GetHeight(e.Graphics))
			what_page_to_print()
			If do_i_print_this_page = True Then
				e.Graphics.DrawString(line, printFont, System.Drawing.Brushes.Black, leftMargin, yPos, New StringFormat)
			End If
			count = count + 1

			yPos = topMargin + (count * printFont.GetHeight(e.Graphics))
			what_page_to_print()
			If do_i_print_this_page = True Then
				' The rule runs 775 units to the right of leftMargin.
				e.Graphics.DrawLine(blackPen, leftMargin, yPos, leftMargin + 775, yPos)
			End If
			count = count + 1

		Catch ex As Exception
			MsgBox("Print_Top_Header_Detail rtn failed: " + ex.ToString())
		End Try
	End Sub

	Sub Print_Top_Header_Summary(ByRef e As Object, ByRef yPos As Object, ByRef count As Object, ByRef leftMargin As Object, ByRef topMargin As Object, ByRef blackPen As Object)
		Try
			Dim spaces As Integer
			Dim str As String

			line = Space(30) + "T Y L E R   U N I V E R S   S Y S T E M (c) 2015" + Space(8) + "Ver " + rtn.z_rpt_version

			yPos = topMargin + (count * printFont.GetHeight(e.Graphics))
			what_page_to_print()
			If do_i_print_this_page = True Then
				e.Graphics.DrawString(line, printFont, System.Drawing.Brushes.Black, leftMargin, yPos, New StringFormat)
			End If
			count = count + 1
			' The summary title is the user name alone, centred the same way as in the detail
			' header.
			str = RTrim(rtn.z_user_name)
			spaces = CInt((109 - Len(str)) / 2)
			line = DateString + Space(spaces) + str + Space(spaces) + TimeString

			yPos = topMargin + (count * printFont.GetHeight(e.Graphics))
			what_page_to_print()
			If do_i_print_this_page = True Then
				e.Graphics.DrawString(line, printFont, System.Drawing.Brushes.Black, leftMargin, yPos, New StringFormat)
			End If
			count = count + 1
			yPos = topMargin + (count * printFont.GetHeight(e.Graphics))
			what_page_to_print()
			If do_i_print_this_page = True Then
				e.Graphics.DrawLine(blackPen, leftMargin, yPos, leftMargin + 775, yPos)
			End If
			count = count + 1

		Catch ex As Exception
			MsgBox("Print_Top_Header_Summary rtn failed: " + ex.ToString())
		End Try
	End Sub
End Class

End Namespace
