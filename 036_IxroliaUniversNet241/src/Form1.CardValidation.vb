' Prints the report's top header block and works out which of nine card types the current sample
' uses. Print_Top_Header_Summary draws two text lines and a separator line, advancing the caller's
' count and yPos through ByRef so later printing continues below the header. Validate_Using_Cards
' clears the using_card flags, reads the current and chain selfil numbers from the u011 record for
' lsn, and loads the selfil table lines. It then passes five bytes from each chosen line to
' Validate_This_Card, which turns the matching flags on. The cards stay off whenever either file
' cannot be used.
Imports System.IO


Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Sub Print_Top_Header_Summary(ByRef e, ByRef yPos, ByRef count, ByRef leftMargin, ByRef topMargin, ByRef blackPen)
        Try
            line = Space(30) + "T Y L E R   U N I V E R S   S Y S T E M (c) 2014" + Space(8) + "Ver " + rtn.z_rpt_version
            ' Each row sits count font-heights below topMargin. For example, count=0 with
            ' topMargin 50 gives yPos 50, and the next row is one font height lower.
            yPos = topMargin + (count * printFont.GetHeight(e.Graphics))
            ' what_page_to_print sets do_i_print_this_page. The count still advances when nothing
            ' is drawn, so row positions stay the same whether or not this page is printed.
            what_page_to_print()
            If do_i_print_this_page = True Then
                e.Graphics.DrawString(line, printFont, Brushes.Black, leftMargin, yPos, New StringFormat)
            End If
            count += 1
            line = DateString + Space(41) + rtn.z_user_name + Space(42) + TimeString
            yPos = topMargin + (count * printFont.GetHeight(e.Graphics))
            what_page_to_print()
            If do_i_print_this_page = True Then
                e.Graphics.DrawString(line, printFont, Brushes.Black, leftMargin, yPos, New StringFormat)
            End If
            count += 1
            'Draw header and footer seperator line.
            yPos = topMargin + (count * printFont.GetHeight(e.Graphics))
            what_page_to_print()
            If do_i_print_this_page = True Then
                ' The separator runs 775 units right from leftMargin.
                e.Graphics.DrawLine(blackPen, leftMargin, yPos, leftMargin + 775, yPos)
            End If
            count += 1
        Catch ex As Exception
            MsgBox("Print_Top_Header_Summary rtn failed: " + ex.ToString)
        End Try
    End Sub

    Sub Validate_Using_Cards()
        Try
            Dim i As Integer
            Dim j As Byte
            Dim pos As Integer
            'set everything to false. turn on cards used on this sample. set false for this rpt.
            using_card(1) = False : using_card(2) = False : using_card(3) = False
            using_card(4) = False : using_card(5) = False : using_card(6) = False
            using_card(7) = False : using_card(8) = False : using_card(9) = False

            u011_pathfile = data_path & u011_file_id

            If File.Exists(u011_pathfile) Then
                FileOpen(3, u011_pathfile, OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)
                'Resallocating and reading the file from the binary mode pointer position
                pos = (((lsn * 50) + 50) * 4) + 1
                ' Each lsn record spans 50*4 bytes after a 200-byte lead-in, and Seek counts from
                ' 1. For example, lsn=2 gives (100+50)*4+1 = 601.
                Seek(3, ((lsn * 50) + 50) * 4 + 1)
                ' Space(n) sets the buffer length, so FileGet reads exactly n bytes and skips
                ' fields this routine doesn't use.
                bypass_buffer = Space(1)
                FileGet(3, bypass_buffer)
                FileGet(3, u011_univers_index_report)
                bypass_buffer = Space(2)
                FileGet(3, bypass_buffer)
                FileGet(3, u011_sample_rate)

                ' The sample rate is kept at 1 or more.
                If u011_sample_rate < 1 Then u011_sample_rate = 1

                bypass_buffer = Space(13)
                FileGet(3, bypass_buffer)

                ' These two numbers choose which selfil lines are checked for card types below.
                FileGet(3, u011_current_selfil)
                FileGet(3, u011_chain_selfil)

                bypass_buffer = Space(24)
                FileGet(3, bypass_buffer)

                FileGet(3, u011_key_nr)
                FileGet(3, u011_find_nr)

                ' Presetting 30 characters makes FileGet read a 30-byte field.
                u011_low_value = Space(30)
                FileGet(3, u011_low_value)
                u011_high_value = Space(30)
                FileGet(3, u011_high_value)

                FileClose(3)
            Else
                MsgBox("Cant find " + u011_file_id + " file.  No validation for card types occurred.", MsgBoxStyle.Exclamation)
                Exit Sub
            End If

            selfil_pathfile = data_path & "U095NX" & rtn.z_ver & rtn.z_user

            FileOpen(1, selfil_pathfile, OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)

            FileGet(1, selfil_index_lock)

            ' A nonzero lock is the station number holding the file. The routine stops with every
            ' card off and sets selfil_in_use_flag for callers.
            If selfil_index_lock <> 0 Then
                FileClose(1)
                MsgBox("Selfil File in use by station nr " & selfil_index_lock & ".  No validation for card types occurred.", MsgBoxStyle.Exclamation, "File in use")
                selfil_in_use_flag = True
                Exit Sub
            End If


            FileGet(1, selfil_max_tables)

            ' This skips the 306-byte block that comes before the table records.
            selfil_first_buffer = Space(306)
            FileGet(1, selfil_first_buffer)

            selfil_line(0) = Space(305)

            ' Because i starts at 0, up to selfil_max_tables+1 records are read. Each record is a
            ' lock, a 3-character number, and a 305-character line, stored under its own number
            ' rather than in read order.
            Do Until EOF(1) Or i > selfil_max_tables

                FileGet(1, selfil_lock)

                selfil_nr = Space(3)
                FileGet(1, selfil_nr)
                sl = CInt(selfil_nr)

                bypass_buffer = Space(305)
                FileGet(1, bypass_buffer)

                selfil_line(sl) = bypass_buffer

                i += 1
            Loop

            FileClose(1)

            sl = u011_current_selfil

            ' Characters 105 through 109 of the line are five card slots. Each character code is
            ' passed on as a card number.
            j = Asc(Mid(selfil_line(sl), 105, 1)) : Validate_This_Card(j)
            j = Asc(Mid(selfil_line(sl), 106, 1)) : Validate_This_Card(j)
            j = Asc(Mid(selfil_line(sl), 107, 1)) : Validate_This_Card(j)
            j = Asc(Mid(selfil_line(sl), 108, 1)) : Validate_This_Card(j)
            j = Asc(Mid(selfil_line(sl), 109, 1)) : Validate_This_Card(j)

            ' The chain selfil is checked only when it is between 1 and 999. Its cards are added
            ' to the current line's cards, not swapped in for them.
            If u011_chain_selfil > 0 And u011_chain_selfil < 1000 Then
                sl = u011_chain_selfil

                j = Asc(Mid(selfil_line(sl), 105, 1)) : Validate_This_Card(j)
                j = Asc(Mid(selfil_line(sl), 106, 1)) : Validate_This_Card(j)
                j = Asc(Mid(selfil_line(sl), 107, 1)) : Validate_This_Card(j)
                j = Asc(Mid(selfil_line(sl), 108, 1)) : Validate_This_Card(j)
                j = Asc(Mid(selfil_line(sl), 109, 1)) : Validate_This_Card(j)
            End If
        Catch ex As Exception
            ' Both file numbers are closed because the failure may happen while either one is
            ' open.
            FileClose(1, 3)
            MsgBox("Validate_Using_Cards rtn failed: " + ex.ToString)
        End Try
    End Sub


    Sub Validate_This_Card(ByVal validate_a_card)

        ' Codes 1 through 9 set the matching flag, while 0 and any other code change nothing. A
        ' set flag stays set, so a repeated code has no further effect.
        Select Case validate_a_card
            Case 0  'not in use
            Case 1 : using_card(1) = True
            Case 2 : using_card(2) = True
            Case 3 : using_card(3) = True
            Case 4 : using_card(4) = True
            Case 5 : using_card(5) = True
            Case 6 : using_card(6) = True
            Case 7 : using_card(7) = True
            Case 8 : using_card(8) = True
            Case 9 : using_card(9) = True
        End Select

    End Sub
End Class
