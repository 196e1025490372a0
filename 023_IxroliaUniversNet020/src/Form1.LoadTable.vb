' At form load, reads a set of binary definition files into the shared Friend and Public arrays:
' the NC header with per-card record data, factor definitions found through the NA pointer list in
' the NF records, format names from NR, and level values and names from NL/NV. Load_Table runs the
' three Process_ routines only after the NC signature check passes. Each routine reuses file
' numbers 1 and 2, so each closes its files before the next one opens them. Form1_Load then reads
' per-card key settings from SYSTEM.INI, checks them against the loaded factor types, and fills
' the list box.
Option Explicit On 

Imports UniversRtns
Imports UniversMenu

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Dim do_i_print_this_page As Boolean = True

    Friend u011_file_id As String  'UV SYSPARM record's file id (for automatic re-opening)
    Friend data_path As String
    Dim WindowMinimized As Boolean = False

    Friend nf_pathfile As String
    Friend nr_pathfile As String
    Friend nc_pathfile As String
    Friend na_pathfile As String
    Friend nv_pathfile As String
    Friend nl_pathfile As String

    Dim what_page_am_i_on As Int32 = 1

    ''' <summary>
    ''' The first index is the card (0 to 8, nine cards). The second is the factor slot (0 to 255),
    ''' filled in NA pointer order by Process_Factor_Names.
    ''' </summary>
    Friend nf_factor(8, 255) As Short
    Friend nf_name(8, 255) As String
    Friend nf_format(8, 255) As Byte
    Friend nf_size(8, 255) As Byte
    Friend nf_position(8, 255) As Short
    Friend nf_level_seg(8, 255) As Short
    Friend nf_cat_levels(8, 255) As Byte
    Friend nf_type(8, 255) As Byte
    Friend nf_dept_sec(8, 255) As Byte
    Friend nf_r_w_sec(8, 255) As Byte
    Friend nf_reserve(8, 255) As Byte

    Friend nr_max_formats As Short
    ''' <summary>
    ''' Process_Factor_Formats fills this from index 1 up to nr_max_formats, so element 0 is never
    ''' set here.
    ''' </summary>
    Friend nr_format(256) As String

    ''' <summary>
    ''' Indexed by segment (0 to 98) and then by level within the segment (0 to 98), so there are at
    ''' most 99 of each.
    ''' </summary>
    Friend nl_value(98, 98) As Short           ' field values
    Friend nl_name(98, 98) As String           ' name of each field value

    Public nc_key_items(7) As Byte                  'table A pointers for indexes
    Public nc_key_length(7) As Byte                 'length of each index key(no dupes)
    Public nc_key_attributes(7) As Byte
    Public nc_total_card_types_created As Int16     'count may include blank cards(deleted)
    Public nc_rcd_length(8) As Short                'each card record length
    Public nc_max_card_factors(8) As Byte           'actually defined number
    Public nc_creation_date(8) As String            'card creation date
    Public nc_last_mod_date(8) As String            'card last modification date
    Public nc_nr_of_factors(8) As Byte
    Public nc_nr_of_unused_bytes(8) As Short
    Public nc_card_name(8) As String

    ''' <summary>
    ''' These three arrays hold a 1-based factor number per card taken from SYSTEM.INI, and 0 means
    ''' the setting is absent or zero.
    ''' </summary>
    Friend ppn_2(8) As Byte                'record file key does not contain card num
    Friend series_card(8) As Byte          'this card uses Sequence # from Series Card
    Friend sequence_number(8) As Byte      'is part of the PPN key of this card

    Friend nc_reserved As String           'from record A for alignment of nc_rcd_length

    ''' <summary>
    ''' Copies the data path, user name and SYSPARM file id from the shared Routines object before
    ''' any load routine uses them.
    ''' </summary>
    Public Sub New(ByVal uv As Routines, ByVal menu As MainMenu)

        InitializeComponent()

        rtn = uv
        data_path = rtn.z_data_path
        univers_user_name = rtn.z_user_name
        u011_file_id = rtn.SysParName

        Me.UniversMenu = menu
    End Sub

    Private Sub Form1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Click

        If Me.OwnedForms.Length > 0 Then          ' bring the last owned form to the top
            Me.OwnedForms(Me.OwnedForms.Length - 1).Focus()
        End If

    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try

            ' This must run first, because the INI checks below index nf_type, which it fills.
            Call Load_Table()

            Dim i As Int32
            Dim pp2 As Byte
            ' Clears the key settings on each load, so a card whose INI value is 0 keeps 0.
            For i = 0 To 8
                ppn_2(i) = 0
                series_card(i) = 0
                sequence_number(i) = 0
            Next
            For i = 0 To 8
                ' The section names run from CARD_1 to CARD_9. The value is a 1-based factor
                ' number, so pp2 - 1 indexes nf_type. For example, PPN_2=3 under CARD_2 stores
                ' ppn_2(1)=3 and requires nf_type(1,2)=9. A mismatch only shows a message and the
                ' value is kept.
                pp2 = CByte(rtn.GetIniFileParm(rtn.z_exe_path & "SYSTEM.INI", "CARD_" & Format(i + 1, "0"), "PPN_2"))
                If pp2 <> 0 Then
                    ppn_2(i) = pp2
                    If nf_type(i, pp2 - 1) <> 9 Then MsgBox("Bad PPN_2 key type for Card(" & i + 1 & ")",
                        MsgBoxStyle.Exclamation, "Database Configuration Problem")
                End If
            Next
            For i = 0 To 8
                ' SERIES_CARD works the same way but requires factor type 2.
                pp2 = CByte(rtn.GetIniFileParm(rtn.z_exe_path & "SYSTEM.INI", "CARD_" & Format(i + 1, "0"), "SERIES_CARD"))
                If pp2 <> 0 Then
                    series_card(i) = pp2
                    If nf_type(i, pp2 - 1) <> 2 Then MsgBox("Bad SERIES_CARD key type for Card(" & i + 1 & ")",
                        MsgBoxStyle.Exclamation, "Database Configuration Problem")
                End If
            Next
            For i = 0 To 8
                ' SEQUENCE_NUMBER also requires factor type 2.
                pp2 = CByte(rtn.GetIniFileParm(rtn.z_exe_path & "SYSTEM.INI", "CARD_" & Format(i + 1, "0"), "SEQUENCE_NUMBER"))
                If pp2 <> 0 Then
                    sequence_number(i) = pp2
                    If nf_type(i, pp2 - 1) <> 2 Then MsgBox("Bad SEQUENCE_NUMBER key type for Card(" & i + 1 & ")",
                        MsgBoxStyle.Exclamation, "Database Configuration Problem")
                End If
            Next

            Call Populate_List_Box()
            ' If Populate_List_Box adds no items, index 0 does not exist, SetSelected throws, and
            ' the catch below reports it.
            ListBox1.SetSelected(0, True)

        Catch ex As Exception
            MsgBox("Form1_Load rtn failed: " & ex.ToString)
        End Try

    End Sub

    Sub Load_Table()

        Dim i As Int32 = 1

        Try

            nc_pathfile = rtn.nc_pathfile
            ' File number 1 stays open only until the header is read, because the Process_
            ' routines reopen number 1 for other files.
            FileOpen(1, nc_pathfile, OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)

            ' FileGet reads as many bytes as the string is long, so the buffer is sized first. The
            ' same applies to every Space(n) below.
            nc_security_string = Space(16)
            FileGet(1, nc_security_string)

            ' The 16 bytes must equal version plus user plus "  Univers ". Otherwise the throw
            ' jumps to the catch, and no factor, format or level data is loaded.
            If nc_security_string = (rtn.z_ver + rtn.z_user + "  Univers ") Then
            Else
                Throw New ApplicationException("Wrong version of NC file " & nc_pathfile)
            End If

            ' Each of the three key tables is 8 one-byte entries, indices 0 to 7.
            For i = 0 To 7
                FileGet(1, nc_key_items(i))
            Next
            For i = 0 To 7
                FileGet(1, nc_key_length(i))
            Next
            For i = 0 To 7
                FileGet(1, nc_key_attributes(i))
            Next

            FileGet(1, nc_total_card_types_created)

            ' This reads 6 bytes, so the header totals 16+8+8+8+2+6 = 48 bytes and card rows start
            ' at byte 49.
            nc_reserved = Space(6)
            FileGet(1, nc_reserved)

            ' Each card row is 2+1+3+3+1+2+4 = 16 bytes, so the nine rows occupy bytes 49 to 192.
            For i = 0 To 8
                FileGet(1, nc_rcd_length(i))
                FileGet(1, nc_max_card_factors(i))
                nc_creation_date(i) = Space(3)
                FileGet(1, nc_creation_date(i))
                nc_last_mod_date(i) = Space(3)
                FileGet(1, nc_last_mod_date(i))
                FileGet(1, nc_nr_of_factors(i))
                FileGet(1, nc_nr_of_unused_bytes(i))
                nc_card_name(i) = Space(4)
                FileGet(1, nc_card_name(i))
            Next

            FileClose(1)            'close NC file

            Call Process_Factor_Names()

            Call Process_Factor_Formats()

            Call Process_Level_Names()

        Catch ex As Exception
            FileClose(1)            'close NC file
            MsgBox("Load_Table rtn failed: " & ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' The NA file holds a 128-byte trailer followed by Short pointers. Pointer n (0-based) maps to
    ''' card n \ 256 and factor slot n Mod 256. A pointer of 0 leaves that slot as it was, because
    ''' these arrays are not cleared here.
    ''' </summary>
    Sub Process_Factor_Names()

        Dim name As String
        Dim i As Int32
        Dim ptr As Short
        Dim card_num As Int32

        Try

            na_pathfile = rtn.na_pathfile
            nf_pathfile = rtn.nf_pathfile

            FileOpen(1, na_pathfile, OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)
            FileOpen(2, nf_pathfile, OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)

            ' dimension nf_factor(8,255), nf_name(8,255), nf_format(8,255)
            ' dimension nf_size(8,255), nf_position(8,255), nf_level_seg(8,255)
            ' dimension nf_cat_levels(8,255), nf_type(8,255), nf_dept_sec(8,255)
            ' dimension nf_r_w_sec(8,255), nf_reserve(8,255)

            name = Space(128)
            FileGet(1, name)            'read the trailer rcd off the na file and toss it.

            i = 0
            card_num = 0

            While EOF(1) = False

                FileGet(1, ptr)

                If ptr = 0 Then
                Else
                    ' The pointer is a 1-based record number in NF with 33-byte records. For
                    ' example, ptr=5 starts at byte 4*33+1 = 133. The fields read are
                    ' 2+1+1+2+2+1+1+1+1+1 bytes plus a 20-byte name, which totals 33.
                    FileGet(2, nf_factor(card_num, i), ((ptr - 1) * 33) + 1)
                    FileGet(2, nf_type(card_num, i))
                    FileGet(2, nf_size(card_num, i))
                    FileGet(2, nf_position(card_num, i))
                    FileGet(2, nf_level_seg(card_num, i))
                    FileGet(2, nf_cat_levels(card_num, i))
                    FileGet(2, nf_format(card_num, i))
                    FileGet(2, nf_dept_sec(card_num, i))
                    FileGet(2, nf_r_w_sec(card_num, i))
                    FileGet(2, nf_reserve(card_num, i))
                    name = Space(20)
                    FileGet(2, name)
                    nf_name(card_num, i) = Routines.WipeOut(name)
                End If

                i = i + 1

                ' After 256 pointers the slot wraps to 0 and the next card begins, so the 257th
                ' pointer is card 1, slot 0.
                If i = 256 Then
                    i = 0
                    card_num = card_num + 1
                End If

            End While

            FileClose(1)
            FileClose(2)

        Catch ex As Exception
            MsgBox("error in Process_Factor_Names rtn " & ex.ToString)
        End Try

    End Sub

    Sub Process_Factor_Formats()

        Dim i As Int32
        Dim rcd As String

        Try

            ' This path is built from the data path and the file id, unlike the other files, whose
            ' paths come from rtn.
            nr_file_id = "U020NR" & rtn.z_ver & rtn.z_user
            nr_pathfile = rtn.z_data_path & nr_file_id
            FileOpen(1, nr_pathfile, OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)
            FileGet(1, nr_max_formats)                              'total formats created
            rcd = Space(30)
            ' The 2-byte count and this 30-byte trailer make up a 32-byte header. Format i
            ' therefore starts at byte 33+(i-1)*32, so format 3 is at byte 97.
            FileGet(1, rcd)                                         'the trailer rcd

            For i = 1 To nr_max_formats
                ' Stops early if the file holds fewer records than the count says.
                If EOF(1) = True Then Exit For
                rcd = Space(32)
                FileGet(1, rcd)                         'nr_format_length = 32 bytes
                rcd = Routines.WipeOut(rcd)
                nr_format(i) = rcd
            Next

            FileClose(1)

        Catch ex As Exception
            MsgBox("error in Process_Factor_Formats rtn " & ex.ToString)
        End Try

    End Sub

    Sub Process_Level_Names()

        Dim i As Int32, j As Int32
        Dim name As String
        Dim ptr_begin As Short
        Dim ptr_end As Short

        Try

            nl_file_id = "U020NL" & rtn.z_ver & rtn.z_user
            nl_pathfile = rtn.nl_pathfile
            nv_file_id = "U020NV" & rtn.z_ver & rtn.z_user
            nv_pathfile = rtn.nv_pathfile

            FileOpen(1, nl_pathfile, OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)
            FileOpen(2, nv_pathfile, OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)

            ' Clears all 99x99 entries so that slots skipped below stay empty after a reload.
            For i = 0 To 98
                For j = 0 To 98
                    nl_name(i, j) = Nothing                 'reinitialize arrays for each form load
                    nl_value(i, j) = 0
                Next
            Next

            j = 0
            i = 0
            While EOF(1) = False
                ' Segment i reads two consecutive Shorts starting at byte (i+1)*2+1. For i=0 that
                ' is bytes 3 to 6. The end pointer of segment i is therefore the begin pointer of
                ' segment i+1, and the Short at byte 1 is never read.
                Seek(1, ((i + 1) * 2) + 1)
                FileGet(1, ptr_begin)
                FileGet(1, ptr_end)

                ' Reads NV records ptr_begin through ptr_end-1. For example, begin 4 and end 7
                ' reads records 4, 5 and 6 at bytes 43, 57 and 71 into levels 0 to 2. A zero
                ' pointer still advances j, which leaves that level cleared.
                While ptr_begin <> ptr_end
                    If ptr_begin = 0 Then
                    Else
                        ' NV records are 14 bytes: a Short value followed by a 12-byte name.
                        Seek(2, ((ptr_begin - 1) * 14) + 1)
                        FileGet(2, nl_value(i, j))
                        name = Space(12)                   'length of factor level name
                        FileGet(2, name)
                        nl_name(i, j) = Routines.WipeOut(name)
                    End If

                    j = j + 1
                    If j > 98 Then
                        MsgBox("can only load 99 level names per segment" &
                            "(" & i + 1 & ")", MsgBoxStyle.OkOnly, Nothing)
                        ' Positions NV at record ptr_end so that the 14-byte read below still gets
                        ' this segment's closing record.
                        Seek(2, ((ptr_end - 1) * 14) + 1)
                        Exit While
                    End If
                    ptr_begin = ptr_begin + 1
                End While

                name = Space(14)
                ' This reads the record that follows the segment's last level, which is record
                ' ptr_end when the loop ran to its end.
                FileGet(2, name)                'skip segment record

                ' Characters 3 to 14 skip the 2-byte value field. A name of "Undefined" padded to
                ' 12 marks the end of the segments.
                If Mid(name, 3, 12) = "Undefined   " Then Exit While

                j = 0           'reinitialize pointer to 1st level name and value
                i = i + 1       '                to process next segment
                ' Segment 99 would exceed the array's first dimension, so loading stops there.
                If i > 98 Then
                    MsgBox("can only load 99 segments", MsgBoxStyle.OkOnly, Nothing)
                    Exit While
                End If

            End While

            FileClose(1)
            FileClose(2)

        Catch ex As Exception
            MsgBox("error in Process_Level_Names rtn " & ex.ToString)
        End Try

    End Sub

End Class
