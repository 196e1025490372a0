' Converts dates, pads text and adapts number formats, builds fixed-column header and dash lines
' for a printed report, and decides page by page whether to print. It also loads 48-byte layout
' records from a binary file and fills this form's list boxes and selection-file controls. The
' procedures share form-level state: the `line` buffer, the `sales_ratio_data` array with its
' count `sales_ratio_data_max_tables`, the raw `temp_selfil_line` record and the `sel` field and
' card tables. Load_Data_Table must fill `sales_ratio_data` before the header builders or the
' layout list read it, and `temp_selfil_line` must already hold a record before
' Populate_Selfil_Info runs.
Imports System.Runtime.InteropServices
Imports VB = Microsoft.VisualBasic
Imports System.Drawing.Printing


Partial Public Class SalesRatioRuntime
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Rewrites `tempdate` in place as YYYYMMDD (converttype 0) or MM/DD/YYYY (converttype 1).
    ''' Slashes are stripped first, and any converttype other than 0 or 1 leaves the caller's string
    ''' in that slash-free form.
    ''' </summary>
    Public Sub ConvertDate(ByRef tempdate As String, ByVal converttype As Integer)

        Dim tempmonth As Integer
        Dim tempday As Integer
        Dim tempyear As Integer

        '1st remove any "/"
        While InStr(tempdate, "/") <> 0
            ' A month or day written without a leading zero leaves fewer than 8 characters once
            ' slashes are gone, so the input falls through to the 0/0/1900 defaults below.
            Dim slashpos As Integer
            slashpos = InStr(tempdate, "/")
            tempdate = VB.Left(tempdate, slashpos - 1) & Mid(tempdate, slashpos + 1)
        End While

        If (Len(tempdate) = 8) Then
            ' This is a string comparison. A leading pair such as "19" or "20" sorts above "12",
            ' so the value is read year-first; "01" to "12" is read month-first.
            If (VB.Left(tempdate, 2) > "12") Then
                tempyear = Val(VB.Left(tempdate, 4))
                tempmonth = Val(Mid(tempdate, 5, 2))
                tempday = Val(VB.Right(tempdate, 2))
            Else
                tempmonth = Val(VB.Left(tempdate, 2))
                tempday = Val(Mid(tempdate, 3, 2))
                tempyear = Val(VB.Right(tempdate, 4))

            End If
        Else
            ' Any length other than 8, including an empty string, gives month 0, day 0 and year
            ' 1900.
            tempmonth = 0
            tempday = 0
            tempyear = 1900
        End If

        ' Only the ranges are checked, not days per month, so a day of 31 in a 30-day month
        ' passes. Out-of-range parts become 0, or 1900 for the year.
        If tempmonth < 0 Or tempmonth > 12 Then tempmonth = 0
        If tempday < 0 Or tempday > 31 Then tempday = 0
        If tempyear < 1300 Or tempyear > 2400 Then tempyear = 1900
        ' Str gives a leading space for non-negative numbers, which Mid(…, 2) removes; "0" plus
        ' Right(…, 2) then pads to two digits. For example, 4 becomes " 4", then "4", then "04".
        ' The year gets no padding.
        Dim strmonth As String = VB.Right("0" + Mid(Str(tempmonth), 2), 2)
        Dim strday As String = VB.Right("0" + Mid(Str(tempday), 2), 2)
        Dim stryear As String = Mid(Str(tempyear), 2)

        Select Case converttype
            Case 0
                'converttype is an integer with a value of 0 or 1
                tempdate = stryear + strmonth + strday
            Case 1
                tempdate = strmonth & "/" & strday & "/" & stryear
        End Select

        Exit Sub

    End Sub



    Function Prep_Size(ByVal temp_field As String, _
                       ByVal temp_size As Short) As String

        'This function prepends (pads) leading spaces so the length of the field
        'is equal to TEMP_SIZE
        'This function used only for character data
        'If Len(string) is not less than TEMP_SIZE then return the string

        Try
            Dim FieldSize As Integer
            Dim TempSpace As Integer

            FieldSize = Len(temp_field)
            If FieldSize >= temp_size Then
                Prep_Size = temp_field
                Exit Function
            End If

            ' The field is right-aligned by prefixing spaces: "AB" with size 5 gives 3 spaces plus
            ' "AB". A longer field is returned whole, not cut.
            TempSpace = temp_size - FieldSize
            Dim temp_string As String
            temp_string = Space(TempSpace) + temp_field
            Prep_Size = temp_string

        Catch ex As Exception
            MsgBox("Prep_Size rtn failed: " & ex.ToString)
            Prep_Size = "err"
        End Try

    End Function


    ''' <summary>
    ''' Keeps everything before the decimal point and turns each '#' after it into '0', so the
    ''' decimals always print. Without a Start argument Replace returns the whole string; with Start
    ''' it returns only the part from that position on. For example, "####.##" becomes "####" plus
    ''' ".00", giving "####.00".
    ''' </summary>
    Function Prep_Format(ByVal temp_data_format As String) As String

        ' Univers might pass us a data formate spec that looks either of these ways:
        '    ####.##     ####.##      ###.0       ##.000   ##0.##

        Dim decimal_pos As Integer
        Dim return_value As String

        Try
            decimal_pos = InStr(temp_data_format, ".")
            If decimal_pos = 0 Then
                return_value = RTrim(temp_data_format)
                Prep_Format = return_value
                Exit Function
            End If

            return_value = Mid(temp_data_format, 1, decimal_pos - 1) + Replace(temp_data_format, "#", "0", decimal_pos)
            Prep_Format = RTrim(return_value)

        Catch ex As Exception
            MsgBox("Prep_Format rtn failed: " & ex.ToString)
            Prep_Format = "err"
        End Try

    End Function

    ''' <summary>
    ''' Builds one header line in the shared `line` buffer from every loaded layout record.
    ''' `first_time_through` is really the current 1-based output column. Each column name is cut or
    ''' padded to its field size and followed by one space. For example, size 8 at start 1 moves the
    ''' column to 10; a next record starting at 12 then gets 2 spaces first.
    ''' </summary>
    Sub Prep_Name_Headers()

        Try
            Dim first_time_through As Short

            Dim name_header As String
            Dim srd_column As Integer
            Dim srd_data_field_size As Short
            Dim srd_data_starting_pos As Short
            Dim spaces As Integer

            line = vbNullString ' clear out the 'line' buffer
            first_time_through = 1
            For srd_column = 1 To sales_ratio_data_max_tables

                ' Characters 3–22 of each 48-byte record hold the column name.
                name_header = Routines.WipeOut( _
                Mid(sales_ratio_data(srd_column), 3, 20))

                ' Field size and start column are each stored as one character whose code is the
                ' number. A start column behind the current column adds no padding; the text
                ' simply follows.
                srd_data_field_size = Asc(Mid(sales_ratio_data(srd_column), 44, 1))
                srd_data_starting_pos = Asc(Mid(sales_ratio_data(srd_column), 46, 1))

                'If header starts at position 10, and 
                'we're at position 5, we must add 5 spaces before ->
                'and we're then at position 10
                If srd_data_starting_pos > first_time_through Then
                    spaces = srd_data_starting_pos - first_time_through
                    line = line + Space(spaces)
                    first_time_through = srd_data_starting_pos
                End If

                'Add header to the 'line' buffer
                'If (Len(name_header) < data_size) then add enough spaces
                'to pad to data_size
                line = line + Mid(name_header, 1, srd_data_field_size)
                If Len(name_header) < srd_data_field_size Then
                    spaces = srd_data_field_size - Len(name_header)
                    line = line + Space(spaces)
                End If

                ' add in the delimiter 
                line = line + " "
                first_time_through = first_time_through + srd_data_field_size + 1
            Next srd_column

        Catch ex As Exception
            MsgBox("Prep_Name_Headers rtn failed: " & ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Builds the dash underline in `line` with the same column logic as Prep_Name_Headers, so
    ''' dashes line up under the names. `field_size` here tracks the current column, not a width.
    ''' </summary>
    Sub Prep_Dash_Headers()

        Try
            Dim srd_column As Integer
            Dim field_size As Short
            Dim srd_data_field_size As Short
            Dim srd_data_starting_pos As Short
            Dim spaces As Integer

            line = vbNullString 'Clear line buffer
            field_size = 1

            For srd_column = 1 To sales_ratio_data_max_tables

                srd_data_field_size = Asc(Mid(sales_ratio_data(srd_column), 44, 1))
                srd_data_starting_pos = Asc(Mid(sales_ratio_data(srd_column), 46, 1))

                'If header starts at position 10, and 
                'we're at position 5, we must add 5 spaces before ->
                'and we're then at position 10
                If srd_data_starting_pos > field_size Then
                    spaces = srd_data_starting_pos - field_size
                    line = line + Space(spaces)
                    field_size = srd_data_starting_pos
                End If

                'Add dashes to the 'line' buffer
                'with a blank space between fields
                line = line + StrDup(srd_data_field_size, "-")

                line = line + " "
                field_size = field_size + srd_data_field_size + 1
            Next srd_column
        Catch ex As Exception
            MsgBox("Prep_Dash_Headers rtn failed: " & ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Sets the shared `do_i_print_this_page` from `what_page_am_i_on` and the dialog's page range.
    ''' With FromPage 2 and ToPage 4, page 3 prints and pages 1 and 5 do not.
    ''' </summary>
    Sub what_page_to_print()

        Try

            ' print this page by default
            ' if there is no user specified print range, every page is printed
            do_i_print_this_page = True

            ' A FromPage of 0 means no range was chosen, so the default True stands.
            If PrintDialog1.PrinterSettings.FromPage = 0 Then
                Exit Sub
            End If

            If PrintDialog1.PrinterSettings.FromPage <= what_page_am_i_on Then
                If PrintDialog1.PrinterSettings.ToPage >= what_page_am_i_on Then
                Else
                    do_i_print_this_page = False
                End If
            Else
                do_i_print_this_page = False
            End If
        Catch ex As Exception
            MsgBox("what_page_to_print rtn failed: {0} " & ex.ToString & " ABORTING")
        End Try

    End Sub

    ''' <summary>
    ''' The first 48-byte record goes to `sales_ratio_data_first_buffer`; each later record fills
    ''' `sales_ratio_data(1)` onward. FileGet reads as many bytes as the string already holds, which
    ''' is why each buffer is preset to 48 spaces. A file of 5 records gives 4 tables.
    ''' </summary>
    Sub Load_Data_Table()

        Dim i As Integer = 1
        Dim temp_string As String

        Try

            FileOpen(1, sales_ratio_data_pathfile, OpenMode.Binary)

            sales_ratio_data_first_buffer = Space(48)
            FileGet(1, sales_ratio_data_first_buffer)

            'initialize srd[0]
            sales_ratio_data(0) = Space(48)
            ' `srd` is a form-level index, left at the last record read.
            Do While Not (EOF(1))

                srd = i
                temp_string = Space(48)
                FileGet(1, temp_string)
                sales_ratio_data(srd) = temp_string
                i = i + 1
            Loop

            sales_ratio_data_max_tables = i - 1

            FileClose(1)

        Catch ex As Exception
            ' File number 1 is closed on failure as well, so later FileOpen(1, …) calls elsewhere
            ' can reuse the number.
            FileClose(1)
            MsgBox("Load_Data_Table rtn failed: " & ex.ToString)
        End Try

    End Sub


    Private Sub Button_Quit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Quit.Click
        Me.Close()
        Exit Sub

    End Sub

    ''' <summary>
    ''' Writes a zero lock value at byte position 1 of the sales ratio file. The number of bytes
    ''' written follows the declared type of `sales_ratio_index_lock`. LockWrite blocks other
    ''' writers only while the file is open.
    ''' </summary>
    Sub Unlock_Sales_Ratio_Index()
        Try

            sales_ratio_index_lock = 0
            FileOpen(1, sales_ratio_pathfile, OpenMode.Binary, OpenAccess.Write, OpenShare.LockWrite)
            FilePut(1, sales_ratio_index_lock, 1)
            FileClose(1)


        Catch ex As Exception
            MsgBox("Unlock_Sales_Ratio_Index failed: " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The list index plus 1 is the item number, because Populate_lb_srch_item_nr adds items in
    ''' item order from 1. Only items of type code 4 in card 0 are accepted. Clearing SelectedItem
    ''' raises this event again, which exits at the Nothing check.
    ''' </summary>
    Private Sub lb_srch_item_nr1_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lb_srch_item_nr1.SelectedValueChanged

        If lb_srch_item_nr1.SelectedItem = Nothing Then Exit Sub

        selected_assessed_value = CInt(lb_srch_item_nr1.SelectedIndex.ToString) + 1
        Select Case sel.nf_type(0, selected_assessed_value - 1)
            Case 4

            Case Else
                MsgBox("Assessed Value" & " must be an Item defined as a type Double")
                lb_srch_item_nr1.SelectedItem = Nothing
                Exit Sub
        End Select

        lb_srch_item_nr2.Focus()
    End Sub

    ''' <summary>
    ''' Fills list 1 from card 0's fields or list 2 from card 6's fields, in item-number order, so
    ''' list position equals item number minus 1. `which_one` is an Object, so the comparisons with
    ''' 1 and 2 are late-bound.
    ''' </summary>
    Sub Populate_lb_srch_item_nr(ByVal which_one As Object)

        Dim lcv As Integer
        Dim temp_item_nr As Integer

        Try
            If which_one = 1 Then
                lb_srch_item_nr1.BeginUpdate()
                lb_srch_item_nr1.Items.Clear()
                lb_srch_item_nr1.EndUpdate()

                lb_srch_item_nr1.BeginUpdate()
                temp_item_nr = sel.max_factors(0)
                For lcv = 1 To temp_item_nr
                    ' Format "##0" writes the item number with no leading zeros, then the field
                    ' name.
                    lb_srch_item_nr1.Items.Add(Format(lcv, "##0") & " " & sel.field_names(0, lcv - 1))
                Next lcv
                lb_srch_item_nr1.EndUpdate()
            End If

            If which_one = 2 Then
                lb_srch_item_nr2.BeginUpdate()
                lb_srch_item_nr2.Items.Clear()
                lb_srch_item_nr2.EndUpdate()

                lb_srch_item_nr2.BeginUpdate()
                temp_item_nr = sel.max_factors(6)
                For lcv = 1 To temp_item_nr
                    lb_srch_item_nr2.Items.Add(Format(lcv, "##0") & " " & sel.field_names(6, lcv - 1))
                Next lcv
                lb_srch_item_nr2.EndUpdate()
            End If

        Catch ex As Exception
            MsgBox("Populate_lb_srch_item_nr rtn failed: " & which_one & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Same check as the assessed-value list but against card 6. A valid choice moves focus to the
    ''' Start button.
    ''' </summary>
    Private Sub lb_srch_item_nr2_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lb_srch_item_nr2.SelectedValueChanged

        If lb_srch_item_nr2.SelectedItem = Nothing Then Exit Sub
        selected_sales_price = CInt(lb_srch_item_nr2.SelectedIndex.ToString) + 1
        Select Case sel.nf_type(6, selected_sales_price - 1)
            Case 4

            Case Else
                MsgBox("Sales Price" & " must be an Item defined as a type Double")
                lb_srch_item_nr2.SelectedItem = Nothing
                Exit Sub
        End Select

        Button_Start.Focus()


    End Sub

    ''' <summary>
    ''' Always walks entries 1–49, not `sales_ratio_data_max_tables`, and appends to whatever
    ''' ListBox1 already holds. Each row shows byte 1 as two digits and byte 2 as three digits, the
    ''' proper-cased name (characters 3–22), characters 23–43, the field size and the start column.
    ''' `srd` and the size and start variables are form-level, so this loop leaves them changed.
    ''' </summary>
    Sub Populate_lb_sales_ratio_report()

        Try

            ListBox1.BeginUpdate()


            For srd = 1 To 49
                ' An entry that was never loaded compares equal to vbNullString and is skipped.
                If sales_ratio_data(srd) = vbNullString Then Continue For
                srd_data_field_size = Asc(Mid(sales_ratio_data(srd), 44, 1))
                srd_data_starting_pos = Asc(Mid(sales_ratio_data(srd), 46, 1))

                ListBox1.Items.Add(" " & Format(Asc(Mid(sales_ratio_data(srd), 1, 1)), "00") & _
                                          "  " & Format(Asc(Mid(sales_ratio_data(srd), 2, 1)), "000") & _
                                          "  " & StrConv(Routines.WipeOut(Mid(sales_ratio_data(srd), 3, 20)), VbStrConv.ProperCase) & _
                                          " " & Routines.WipeOut(Mid(sales_ratio_data(srd), 23, 21)) & _
                                          "  " & Format(srd_data_field_size, "00") & _
                                          "   " & Format(srd_data_starting_pos, "000"))
            Next
            ListBox1.EndUpdate()

        Catch ex As Exception
            MsgBox("Populate_List_Box rtn failed: " & ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Any click clears the selection, so the list serves only for display.
    ''' </summary>
    Private Sub ListBox1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.Click
        ListBox1.SelectedItem = Nothing
        Exit Sub

    End Sub


    ''' <summary>
    ''' Reads the selection-file record in `temp_selfil_line` by fixed 1-based positions: access key
    ''' 43–44, low and high values, card types 105–109, card number 123, find count 301–302 and the
    ''' read/write flag 303. The search list is filled last.
    ''' </summary>
    Sub Populate_Selfil_Info()

        Populate_gb_ct()
        Populate_gb_cn()
        Populate_lb_selfil_access_key()

        ' selfil_low_value = 45 - 74    (30 Bytes Low Value)
        ' selfil_high_value = 75 - 104  (30 Bytes High Value)
        selfil_low_value = Mid(temp_selfil_line, 45, 30)
        ' A leading NUL marks the lowest possible value. Otherwise the text runs up to the first
        ' NUL; appending vbNullChar ensures InStr finds one, so a value with no NUL shows all 30
        ' characters.
        If Mid(selfil_low_value, 1, 1) = vbNullChar Then
            txt_selfil_low_value.Text = "Low Value"
        Else
            txt_selfil_low_value.Text = VB.Left(selfil_low_value, InStr(selfil_low_value & vbNullChar, vbNullChar) - 1)
        End If
        selfil_high_value = Mid(temp_selfil_line, 75, 30)
        ' A leading Chr(255) marks the highest possible value.
        If Mid(selfil_high_value, 1, 1) = Chr(255) Then
            txt_selfil_high_value.Text = "High Value"
        Else
            txt_selfil_high_value.Text = VB.Left(selfil_high_value, InStr(selfil_high_value & vbNullChar, vbNullChar) - 1)
        End If

        ' The count is two bytes, low byte first: bytes 4 and 1 give 4 + 1×256 = 260. A count of 0
        ' is shown as "All".
        selfil_nr_of_finds = Asc(Mid(temp_selfil_line, 301, 1))
        selfil_nr_of_finds = selfil_nr_of_finds + (Asc(Mid(temp_selfil_line, 302, 1)) * 256)
        If selfil_nr_of_finds = 0 Then
            txt_selfil_nr_of_finds.Text = "All"
        Else
            txt_selfil_nr_of_finds.Text = selfil_nr_of_finds
        End If

        ' Zero selects read-only; any other byte value selects read/write.
        selfil_read_write_flag = Asc(Mid(temp_selfil_line, 303, 1))
        If selfil_read_write_flag = 0 Then
            rb_rw_read_only.Checked = True
        Else
            rb_rw_read_write.Checked = True
        End If

        Populate_selfil_srch_info()

    End Sub

    ''' <summary>
    ''' Clears all nine card-type boxes, then stores five card-type bytes and ticks the box matching
    ''' each one. Values outside 1–9 tick nothing, and a repeated value ticks the same box again.
    ''' </summary>
    Sub Populate_gb_ct()

        Dim temp_ct As Integer
        Try

            cb_ct1.Checked = False
            cb_ct2.Checked = False
            cb_ct3.Checked = False
            cb_ct4.Checked = False
            cb_ct5.Checked = False
            cb_ct6.Checked = False
            cb_ct7.Checked = False
            cb_ct8.Checked = False
            cb_ct9.Checked = False

            selfil_card_type(0) = Asc(Mid(temp_selfil_line, 105, 1))
            temp_ct = Asc(Mid(temp_selfil_line, 105, 1))
            check_ct(temp_ct)

            selfil_card_type(1) = Asc(Mid(temp_selfil_line, 106, 1))
            temp_ct = Asc(Mid(temp_selfil_line, 106, 1))
            check_ct(temp_ct)

            selfil_card_type(2) = Asc(Mid(temp_selfil_line, 107, 1))
            temp_ct = Asc(Mid(temp_selfil_line, 107, 1))
            check_ct(temp_ct)

            selfil_card_type(3) = Asc(Mid(temp_selfil_line, 108, 1))
            temp_ct = Asc(Mid(temp_selfil_line, 108, 1))
            check_ct(temp_ct)

            selfil_card_type(4) = Asc(Mid(temp_selfil_line, 109, 1))
            temp_ct = Asc(Mid(temp_selfil_line, 109, 1))
            check_ct(temp_ct)

        Catch ex As Exception
            MsgBox("Populate_gb_ct rtn failed: " & ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' `ct` is an Object, so each comparison is late-bound. Only values 1–9 change a box, and boxes
    ''' are never unticked here.
    ''' </summary>
    Sub check_ct(ByVal ct As Object)
        If ct = 1 Then cb_ct1.Checked = True
        If ct = 2 Then cb_ct2.Checked = True
        If ct = 3 Then cb_ct3.Checked = True
        If ct = 4 Then cb_ct4.Checked = True
        If ct = 5 Then cb_ct5.Checked = True
        If ct = 6 Then cb_ct6.Checked = True
        If ct = 7 Then cb_ct7.Checked = True
        If ct = 8 Then cb_ct8.Checked = True
        If ct = 9 Then cb_ct9.Checked = True
    End Sub
    Sub Populate_gb_cn()
        Try
            ' A card number of 0 means all cards; any other value selects "select".
            selfil_card_nr(0) = Asc(Mid(temp_selfil_line, 123, 1))
            If selfil_card_nr(0) = 0 Then
                rb_cn_all.Checked = True
            Else
                rb_cn_select.Checked = True
            End If

        Catch ex As Exception
            MsgBox("Populate_gb_cn rtn failed: " & ex.ToString)
        End Try
    End Sub

    Sub Populate_lb_selfil_access_key()
        Try
            ' Two bytes, low byte first: bytes 2 and 0 give key 2, "Parcel ID". Any key above 8
            ' shows the generic static label.
            selfil_access_key = Asc(Mid(temp_selfil_line, 43, 1)) + Asc(Mid(temp_selfil_line, 44, 1)) * 256
            Select Case selfil_access_key
                Case 0
                    txt_selfil_access_key.Text = "0=Unknown"
                Case 1
                    txt_selfil_access_key.Text = "1 P.P.N"
                Case 2
                    txt_selfil_access_key.Text = "2 Parcel ID"
                Case 3
                    txt_selfil_access_key.Text = "3 Owners Name 1"
                Case 4
                    txt_selfil_access_key.Text = "4 Routing No"
                Case 5
                    txt_selfil_access_key.Text = "5 Map/Block/Lot #"
                Case 6
                    txt_selfil_access_key.Text = "6 Sort Property Loc"
                Case 7
                    txt_selfil_access_key.Text = "7 Side/Card No"
                Case 8
                    txt_selfil_access_key.Text = "8 GIS Plan Code"
                Case Else
                    txt_selfil_access_key.Text = "9-999 Static"
            End Select

        Catch ex As Exception
            MsgBox("Populate_lb_selfil_access_key rtn failed: " & ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' Populate_lb_selfil_srch_criteria runs first, before the `selfil_srch_*` arrays are read. Up
    ''' to five criteria rows are listed; each shows the card number and name, the item number and
    ''' name, an operator, the search text and a link word.
    ''' </summary>
    Sub Populate_selfil_srch_info()

        Dim relation As Byte
        Dim i As Integer
        Dim string_to_display As String
        Try


            Populate_lb_selfil_srch_criteria()

            ListBox2.Items.Clear()

            ListBox2.BeginUpdate()
            For i = 0 To 4
                string_to_display = vbNullString
                ' For a numeric element, `= Nothing` means zero, so the first card type of 0 ends
                ' the list.
                If selfil_srch_card_type(i) = Nothing Then
                    Exit For
                End If
                ' Card type and item number are 1-based, hence the −1 when indexing
                ' `sel.card_names` and `sel.field_names`.
                string_to_display = Format(selfil_srch_card_type(i), "0") & " " & sel.card_names(selfil_srch_card_type(i) - 1) & "  " & Format(selfil_srch_item_nr(i), "000") & " " & sel.field_names(selfil_srch_card_type(i) - 1, selfil_srch_item_nr(i) - 1) & "  "
                ' Codes 1–6 map to =, <>, >, <, >= and <=. Any other code shows blanks, so the
                ' columns stay aligned.
                Select Case selfil_srch_condition(i)
                    Case 1
                        string_to_display = string_to_display & "=  "
                    Case 2
                        string_to_display = string_to_display & "<> "
                    Case 3
                        string_to_display = string_to_display & ">  "
                    Case 4
                        string_to_display = string_to_display & "<  "
                    Case 5
                        string_to_display = string_to_display & ">= "
                    Case 6
                        string_to_display = string_to_display & "<= "
                    Case Else
                        string_to_display = string_to_display & "   "
                End Select
                string_to_display = string_to_display & Routines.WipeOut(selfil_srch_string(i)) & " "
                ' Only the low three bits count: 9 And 7 = 1, which shows "And". Results 3–7
                ' append no link word.
                relation = selfil_srch_relation(i) And 7
                Select Case relation
                    Case 0
                        string_to_display = string_to_display & "End"
                    Case 1
                        string_to_display = string_to_display & "And"
                    Case 2
                        string_to_display = string_to_display & "Or "
                End Select
                ListBox2.Items.Add(string_to_display)
            Next i
            ListBox2.EndUpdate()
        Catch ex As Exception
            MsgBox("Populate_selfil_srch_info rtn failed: " & ex.ToString)
        End Try

    End Sub

End Class
