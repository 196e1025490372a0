Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.FileIO
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports Microsoft.VisualBasic.ApplicationServices
Imports Microsoft.VisualBasic.Compatibility
Imports Ixrolia.Univers
Namespace Univers.Net095
Partial Public Class Form2c
    Inherits System.Windows.Forms.Form

    Private Sub cbo_srch_card_type2_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbo_srch_card_type2.SelectedValueChanged

        Dim i As Object
        Dim MyFilename, MyFullPath As String
        Dim temp_card_type As Byte

        ' With lsn 7 the name is UVBT095.007.
        MyFilename = "UVBT095." & Format(form1.lsn, "000")
        ' An item must be selected here, since SelectedItem.ToString on Nothing throws. Only the
        ' first character is taken as the type, so list items must begin with a one-digit type.
        Dim validate As Boolean = validate_lb_srch_card_type(Mid(cbo_srch_card_type2.SelectedItem.ToString, 1, 1))
        If Not validate Then
            ' Restores the box from the stored type, which relies on the list index matching the
            ' card-type number.
            cbo_srch_card_type2.SelectedIndex = form1.selfil_srch_card_type(1)      'No action taken if rec does not exist.
            Exit Sub
        End If

        ' Set before the unchanged-type check, so even choosing the same type again marks the form
        ' changed.
        something_changed = True
        Call Populate_lb_srch_item_nr(2)
        If Mid(cbo_srch_card_type2.SelectedItem.ToString, 1, 1) = "0" Then        'if card_type set to 0
            If Not cbo_srch_card_type3.SelectedItem = Nothing Then         'If condition 3 has been set, then clear it
                ' Setting the index raises card_type3's own SelectedValueChanged before this
                ' handler goes on, while temp_selfil_line is still the old image.
                cbo_srch_card_type3.SelectedIndex = 0
                cbo_srch_card_type3.Visible = False
                cbo_srch_card_type4.SelectedIndex = 0
                cbo_srch_card_type4.Visible = False
                cbo_srch_card_type5.SelectedIndex = 0
                cbo_srch_card_type5.Visible = False

                'clear remaining fields starting with card_type2 set to 0
                'delete file if it exists.
                MyFullPath = form1.MyPath & "\" & MyFilename
                ' Binary mode does not truncate an existing file, so it is deleted first. The new
                ' file then holds only the 305 bytes written here.
                If System.IO.File.Exists(MyFullPath) Then
                    System.IO.File.Delete(MyFullPath)
                End If

                'open new file and write selfil form1 to it.  Position 168-203 should be empty
                FileOpen(2, MyFullPath, OpenMode.Binary)
                FilePut(2, Mid(temp_selfil_line, 1, 168))          'Put first 168 chars: FirstPos thru FPc4
                ' With Option Strict Off the digit text converts to its number, so "3" is stored
                ' as byte 3, not as the character "3". Asc on the reread line then gives 3 back.
                temp_card_type = Mid(cbo_srch_card_type2.SelectedItem.ToString, 1, 1)
                FilePut(2, temp_card_type)         'Where searchvariables start
                ' Blanks the item, condition, relation and string of the changed line (32 bytes)
                ' so they don't belong to the old type.
                FilePut(2, Mid(empty_srch_line, 1, 32))        'blank out remaining 32 chars of search fields 2-5
                FilePut(2, empty_srch_line)                        'blank out search field 3
                FilePut(2, empty_srch_line)                        'blank out search field 4
                FilePut(2, empty_srch_line)                        'blank out search field 5

                ' Keeps the 5-character tail at 301 to 305 unchanged.
                FilePut(2, Mid(temp_selfil_line, 301, 5))           'Name of search file position 269-binsearch position: 301

                'Now read temp_selfil_line, same as in FormLoad

                Seek(2, 1)
                FileGet(2, temp_selfil_line)

                FileClose(2)
                ' The file only serves to splice the record. Nothing is left on disk after the
                ' reread.
                System.IO.File.Delete(MyFullPath)

                For i = 1 To 4
                    ' Search line i starts at i * 33 + 136. For i = 1 that is 169 to 201, for i =
                    ' 2 it is 202 to 234. Each line holds type, item, condition and relation
                    ' bytes, then a 29-character string.
                    form1.selfil_srch_card_type(i) = Asc(Mid(temp_selfil_line, i * 33 + 136, 1))
                    form1.selfil_srch_item_nr(i) = Asc(Mid(temp_selfil_line, i * 33 + 137, 1))
                    form1.selfil_srch_condition(i) = Asc(Mid(temp_selfil_line, i * 33 + 138, 1))
                    form1.selfil_srch_relation(i) = Asc(Mid(temp_selfil_line, i * 33 + 139, 1))
                    form1.selfil_srch_string(i) = Mid(temp_selfil_line, i * 33 + 140, 29)
                Next i

                cbo_srch_item_nr2.SelectedItem = Nothing
                cbo_srch_condition2.SelectedItem = Nothing
                lb_srch_relation2.SelectedItem = Nothing
                txt_srch_string2.Text = Nothing
                cbo_srch_line2.SelectedItem = Nothing

                cbo_srch_item_nr3.SelectedItem = Nothing
                cbo_srch_condition3.SelectedItem = Nothing
                lb_srch_relation3.SelectedItem = Nothing
                txt_srch_string3.Text = Nothing
                cbo_srch_line3.SelectedItem = Nothing

                cbo_srch_item_nr4.SelectedItem = Nothing
                cbo_srch_condition4.SelectedItem = Nothing
                lb_srch_relation4.SelectedItem = Nothing
                txt_srch_string4.Text = Nothing
                cbo_srch_line4.SelectedItem = Nothing

                cbo_srch_item_nr5.SelectedItem = Nothing
                cbo_srch_condition5.SelectedItem = Nothing
                lb_srch_relation5.SelectedItem = Nothing
                txt_srch_string5.Text = Nothing
                cbo_srch_line5.SelectedItem = Nothing

            Else
                If Asc(Mid(temp_selfil_line, 169, 1)) = 0 Then Exit Sub
            End If
        Else                                            'Not 0 or blank
            ' A nonzero type opens the next criteria line for input.
            cbo_srch_card_type3.Visible = True
        End If

        ' Compares the chosen digit with the stored byte at 169, the type of form1 index 1. The
        ' text converts to a number for the comparison.
        If Mid(cbo_srch_card_type2.SelectedItem.ToString, 1, 1) <> Asc(Mid(temp_selfil_line, 169, 1)) Then

            'clear remaining fields starting with card_type2 not set to 0

            'delete file if it exists.
            MyFullPath = form1.MyPath & "\" & MyFilename
            If System.IO.File.Exists(MyFullPath) Then
                System.IO.File.Delete(MyFullPath)
            End If

            'open new file and write selfil form1 to it.  Rewrite first 8 bins.
            'Clear last 8 bins.

            FileOpen(2, MyFullPath, OpenMode.Binary)
            FilePut(2, Mid(temp_selfil_line, 1, 168))          'Put first 168 chars: FirstPos thru FPc4
            temp_card_type = Mid(cbo_srch_card_type2.SelectedItem.ToString, 1, 1)
            FilePut(2, temp_card_type)         'Where searchvariables start
            FilePut(2, Mid(empty_srch_line, 1, 32))        'blank out remaining 32 chars of search fields 2-5
            FilePut(2, Mid(temp_selfil_line, 202, 104))           'Put previously saved information in bins 9-16

            'Now read temp_selfil_line, same as in FormLoad

            Seek(2, 1)
            FileGet(2, temp_selfil_line)

            FileClose(2)
            System.IO.File.Delete(MyFullPath)

            ' Only index 1 changed, so only it is reloaded.
            For i = 1 To 1
                form1.selfil_srch_card_type(i) = Asc(Mid(temp_selfil_line, i * 33 + 136, 1))
                form1.selfil_srch_item_nr(i) = Asc(Mid(temp_selfil_line, i * 33 + 137, 1))
                form1.selfil_srch_condition(i) = Asc(Mid(temp_selfil_line, i * 33 + 138, 1))
                form1.selfil_srch_relation(i) = Asc(Mid(temp_selfil_line, i * 33 + 139, 1))
                form1.selfil_srch_string(i) = Mid(temp_selfil_line, i * 33 + 140, 29)
            Next i

            cbo_srch_item_nr2.SelectedItem = Nothing
            cbo_srch_condition2.SelectedItem = Nothing
            lb_srch_relation2.SelectedItem = Nothing
            txt_srch_string2.Text = Nothing
            cbo_srch_line2.SelectedItem = Nothing

            MyFullPath = form1.MyPath & "\" & MyFilename
            If System.IO.File.Exists(MyFullPath) Then
                System.IO.File.Delete(MyFullPath)
            End If

            'open new file and write selfil form1 to it.  Rewrite first 8 bins.
            'Clear last 8 bins.

            FileOpen(2, MyFullPath, OpenMode.Binary)
            FilePut(2, Mid(temp_selfil_line, 1, 168))          'Put first 168 chars: FirstPos thru FPc4
            temp_card_type = Mid(cbo_srch_card_type2.SelectedItem.ToString, 1, 1)
            FilePut(2, temp_card_type)         'Where searchvariables start
            FilePut(2, Mid(empty_srch_line, 1, 32))        'blank out remaining 32 chars of search fields 2-5
            FilePut(2, Mid(temp_selfil_line, 202, 104))           'Put previously saved information in bins 9-16

            'Now read temp_selfil_line, same as in FormLoad

            Seek(2, 1)
            FileGet(2, temp_selfil_line)

            FileClose(2)
            System.IO.File.Delete(MyFullPath)
        Else
            ' Same type as stored, so the record and the later lines are kept.
            Exit Sub                     'No action if unchanged
        End If
    End Sub
    Private Sub cbo_srch_card_type3_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbo_srch_card_type3.SelectedValueChanged

        Dim i As Object
        Dim MyFilename, MyFullPath As String
        Dim temp_card_type As Byte

        MyFilename = "UVBT095." & Format(form1.lsn, "000")
        ' Same rules as card_type2, shifted one line on: form1 index 2, record position 202.
        Dim validate As Boolean = validate_lb_srch_card_type(Mid(cbo_srch_card_type3.SelectedItem.ToString, 1, 1))
        If Not validate Then
            cbo_srch_card_type3.SelectedIndex = form1.selfil_srch_card_type(2)      'No action taken if rec does not exist.
            Exit Sub
        End If

        something_changed = True
        Call Populate_lb_srch_item_nr(3)
        If Mid(cbo_srch_card_type3.SelectedItem.ToString, 1, 1) = "0" Then        'if card_type set to 0
            If Not cbo_srch_card_type4.SelectedItem = Nothing Then         'If condition 4 has been set, then clear it
                cbo_srch_card_type4.SelectedIndex = 0
                cbo_srch_card_type4.Visible = False
                cbo_srch_card_type5.SelectedIndex = 0
                cbo_srch_card_type5.Visible = False

                'clear remaining fields starting with card_type3 set to 0

                'delete file if it exists.
                MyFullPath = form1.MyPath & "\" & MyFilename
                If System.IO.File.Exists(MyFullPath) Then
                    System.IO.File.Delete(MyFullPath)
                End If

                'open new file and write selfil form1 to it.  Position 201-203 should be empty
                FileOpen(2, MyFullPath, OpenMode.Binary)
                FilePut(2, Mid(temp_selfil_line, 1, 201))          'Put first 201 chars
                temp_card_type = Mid(cbo_srch_card_type3.SelectedItem.ToString, 1, 1)
                FilePut(2, temp_card_type)         'Where searchvariables start
                ' 201 + 1 + 32 + 33 + 33 + 5 = 305 characters again.
                FilePut(2, Mid(empty_srch_line, 1, 32))        'blank out remaining 32 chars of search fields 3-5
                FilePut(2, empty_srch_line)                        'blank out search field 4
                FilePut(2, empty_srch_line)                        'blank out search field 5
                FilePut(2, Mid(temp_selfil_line, 301, 5))           'Name of search file position 269-binsearch position: 301

                'Now read temp_selfil_line, same as in FormLoad

                Seek(2, 1)
                FileGet(2, temp_selfil_line)

                FileClose(2)
                System.IO.File.Delete(MyFullPath)

                For i = 2 To 4
                    form1.selfil_srch_card_type(i) = Asc(Mid(temp_selfil_line, i * 33 + 136, 1))
                    form1.selfil_srch_item_nr(i) = Asc(Mid(temp_selfil_line, i * 33 + 137, 1))
                    form1.selfil_srch_condition(i) = Asc(Mid(temp_selfil_line, i * 33 + 138, 1))
                    form1.selfil_srch_relation(i) = Asc(Mid(temp_selfil_line, i * 33 + 139, 1))
                    form1.selfil_srch_string(i) = Mid(temp_selfil_line, i * 33 + 140, 29)
                Next i

                cbo_srch_item_nr3.SelectedItem = Nothing
                cbo_srch_condition3.SelectedItem = Nothing
                lb_srch_relation3.SelectedItem = Nothing
                txt_srch_string3.Text = Nothing
                cbo_srch_line3.SelectedItem = Nothing

                cbo_srch_item_nr4.SelectedItem = Nothing
                cbo_srch_condition4.SelectedItem = Nothing
                lb_srch_relation4.SelectedItem = Nothing
                txt_srch_string4.Text = Nothing
                cbo_srch_line4.SelectedItem = Nothing

                cbo_srch_item_nr5.SelectedItem = Nothing
                cbo_srch_condition5.SelectedItem = Nothing
                lb_srch_relation5.SelectedItem = Nothing
                txt_srch_string5.Text = Nothing
                cbo_srch_line5.SelectedItem = Nothing

            Else
                If Asc(Mid(temp_selfil_line, 202, 1)) = 0 Then Exit Sub
            End If
        Else                                            'Not 0 or blank
            cbo_srch_card_type4.Visible = True
        End If

        ' Position 202 holds the stored type of form1 index 2.
        If Mid(cbo_srch_card_type3.SelectedItem.ToString, 1, 1) <> Asc(Mid(temp_selfil_line, 202, 1)) Then

            'clear remaining fields starting with card_type3 not set to 0

            'Note that now with 2 entries in lb_card_type, simply clear out the lb used so that user can look at other
            'lb's with the same card_type and continue searching for an item number.

            'delete file if it exists.
            MyFullPath = form1.MyPath & "\" & MyFilename
            If System.IO.File.Exists(MyFullPath) Then
                System.IO.File.Delete(MyFullPath)
            End If

            'open new file and write selfil form1 to it.  Rewrite first 16 bins.
            'Clear last 4 bins.

            FileOpen(2, MyFullPath, OpenMode.Binary)
            FilePut(2, Mid(temp_selfil_line, 1, 201))          'Put first 201 chars
            temp_card_type = Mid(cbo_srch_card_type3.SelectedItem.ToString, 1, 1)
            FilePut(2, temp_card_type)         'Where searchvariables start
            FilePut(2, Mid(empty_srch_line, 1, 32))        'blank out remaining 32 chars of search fields 3-5
            FilePut(2, Mid(temp_selfil_line, 235, 71))          'Name of search file position 235-binsearch position: 262

            'Now read temp_selfil_line, same as in FormLoad

            Seek(2, 1)
            FileGet(2, temp_selfil_line)

            FileClose(2)
            System.IO.File.Delete(MyFullPath)

            ' Only index 2 changed, so only it is reloaded.
            For i = 2 To 2
                form1.selfil_srch_card_type(i) = Asc(Mid(temp_selfil_line, i * 33 + 136, 1))
                form1.selfil_srch_item_nr(i) = Asc(Mid(temp_selfil_line, i * 33 + 137, 1))
                form1.selfil_srch_condition(i) = Asc(Mid(temp_selfil_line, i * 33 + 138, 1))
                form1.selfil_srch_relation(i) = Asc(Mid(temp_selfil_line, i * 33 + 139, 1))
                form1.selfil_srch_string(i) = Mid(temp_selfil_line, i * 33 + 140, 29)
            Next i

            cbo_srch_item_nr3.SelectedItem = Nothing
            cbo_srch_condition3.SelectedItem = Nothing
            lb_srch_relation3.SelectedItem = Nothing
            txt_srch_string3.Text = Nothing
            cbo_srch_line3.SelectedItem = Nothing

            MyFullPath = form1.MyPath & "\" & MyFilename
            If System.IO.File.Exists(MyFullPath) Then
                System.IO.File.Delete(MyFullPath)
            End If

            'open new file and write selfil form1 to it.  Rewrite first 16 bins.
            'Clear last 4 bins.

            FileOpen(2, MyFullPath, OpenMode.Binary)
            FilePut(2, Mid(temp_selfil_line, 1, 201))          'Put first 201 chars
            temp_card_type = Mid(cbo_srch_card_type3.SelectedItem.ToString, 1, 1)
            FilePut(2, temp_card_type)         'Where searchvariables start
            FilePut(2, Mid(empty_srch_line, 1, 32))        'blank out remaining 32 chars of search fields 3-5
            FilePut(2, Mid(temp_selfil_line, 235, 71))          'Name of search file position 235-binsearch position: 262

            'Now read temp_selfil_line, same as in FormLoad

            Seek(2, 1)
            FileGet(2, temp_selfil_line)

            FileClose(2)
            System.IO.File.Delete(MyFullPath)

        Else
            Exit Sub                     'No action if unchanged
        End If

    End Sub
End Class
End Namespace
