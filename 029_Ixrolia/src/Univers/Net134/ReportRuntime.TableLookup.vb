Namespace Univers.Net134
Partial Public Class ReportRuntime
    Inherits System.Windows.Forms.Form

    ' ############### Variable Declarations ######################################


    '==========================================================================
    '== This part of the ReportRuntime contains the ROUTINES to support   =====
    '== various library type functions.                                  =====
    '==========================================================================


    '== The following are the UNIVERS calc data definitions.

    '== A counter variable used to count through The Pointer table.      =====

    '== The local options variables record the values we set in the ===
    '== options table.  These variables are used to minimize the   ===
    '== disk access to and from the Options table.                ===
    '=*============================================================*=

    ' The following variable indexes the Univers Table Index (UIT).

    '== The following are the UIT (Univers Table Index) lookup variables ===
    '== that make up the library routines to return data values.          ===

    '== used as a boolean if processing into the table...             ===
    '== Row Processing = False if NOT processing a UIT                ===
    '==                = True if PROCESSING a UIT Lookup req'd       ===
    '=*===============================================================*=
    '=*==============================================================*=
    '== The following UIT Vars describe the ROW headers in the     =====
    '== header of the UIT.                                         =====
    '=*==============================================================*=

    '== this is the type of data to match the arg. if a string we'll ===
    '== trim it with rtrim if a real or integer don't.              ===

    '=*======================================================================*=
    '== The following routine allows work to be done with lists in tables. ===== 
    '== We changed the "data rows" from contiguous rows to non-contiguous ===== 
    '== groups. Hence we have to look for a number or character array.   =====  
    '=======================================================================*=

    '== The following is the data row search argument that allows ===== 
    '== us to do table look-ups with lists.                        ===== 
    '=*======================================================================*=

    '=*======================================================================*=
    '=*======================================================================*=

    'Required by the Windows Form Designer

    ' =*=*=*=*=*=*=*=*=*=*=*=*=*=* S U B R O U T I N E S =*=*=*=*=*=*=*=*=*=*=*=*=*=*=*=*=*


    Public Sub Update_UD_Calc_Items_From_Table()
        ' Each record is fixed-width and Mid counts from 1: number at 1, description 2-11, format
        ' 12-25, card, item and op bytes 26-30, two 8-char constants at 31 and 39, rounding at
        ' 47-48. A one-char field holds its value as the character code, so Chr(12) reads as 12. A
        ' record too short for a field gives an empty Mid, and Asc of an empty string throws.
        ud_calc_nr = Asc(Mid(univers_calc_data(_calcDataIndex), 1, 1))
        ud_calc_desc = Mid(univers_calc_data(_calcDataIndex), 2, 10)
        ud_calc_format = Mid(univers_calc_data(_calcDataIndex), 12, 14)
        ud_calc_card_type1 = Asc(Mid(univers_calc_data(_calcDataIndex), 26, 1))
        ud_calc_item_nr1 = Asc(Mid(univers_calc_data(_calcDataIndex), 27, 1))
        ud_calc_op_code = Asc(Mid(univers_calc_data(_calcDataIndex), 28, 1))
        ud_calc_card_type2 = Asc(Mid(univers_calc_data(_calcDataIndex), 29, 1))
        ud_calc_item_nr2 = Asc(Mid(univers_calc_data(_calcDataIndex), 30, 1))
        ud_calc_constant1 = Routines.Convert_String_to_Double(Mid(univers_calc_data(_calcDataIndex), 31, 8))
        ud_calc_constant2 = Routines.Convert_String_to_Double(Mid(univers_calc_data(_calcDataIndex), 39, 8))
        ud_calc_round = Routines.Convert_String_to_Integer(Mid(univers_calc_data(_calcDataIndex), 47, 2))
    End Sub

    Public Sub Update_UD_Opt_Items_From_Table()
        ' The options start at position 44, and positions 45-46 are not read. Each one-char
        ' numeric field holds its value as the character code.
        ud_opt_page_in_corner = Asc(Mid(tblIdx.indexRec(_currentRecordIndex), 44, 1))
        ud_opt_cpi = Asc(Mid(tblIdx.indexRec(_currentRecordIndex), 47, 1))
        ud_opt_lpi = Asc(Mid(tblIdx.indexRec(_currentRecordIndex), 48, 1))
        ud_opt_ipp = Routines.WipeOut(Mid(tblIdx.indexRec(_currentRecordIndex), 49, 4))
        ud_opt_rpp = Asc(Mid(tblIdx.indexRec(_currentRecordIndex), 53, 1))
        ud_opt_print_landscape = Mid(tblIdx.indexRec(_currentRecordIndex), 54, 1)
        ud_opt_date_in_corner = Mid(tblIdx.indexRec(_currentRecordIndex), 55, 1)
        ud_opt_print_duplex = Mid(tblIdx.indexRec(_currentRecordIndex), 56, 1)
        ud_opt_sketch_card = Asc(Mid(tblIdx.indexRec(_currentRecordIndex), 57, 1))
        ud_opt_sketch_item = Asc(Mid(tblIdx.indexRec(_currentRecordIndex), 58, 1))
        ud_opt_sketch_lines = Asc(Mid(tblIdx.indexRec(_currentRecordIndex), 59, 1))
        ud_opt_sketch_width = Routines.WipeOut(Mid(tblIdx.indexRec(_currentRecordIndex), 60, 4))
        ud_opt_sketch_height = Routines.WipeOut(Mid(tblIdx.indexRec(_currentRecordIndex), 64, 4))
        ud_opt_display_sketch_errors = Mid(tblIdx.indexRec(_currentRecordIndex), 68, 1)
        ud_opt_addition_card = Asc(Mid(tblIdx.indexRec(_currentRecordIndex), 69, 1))
        ud_opt_addition_item = Asc(Mid(tblIdx.indexRec(_currentRecordIndex), 70, 1))
        ud_opt_addition_lines = Asc(Mid(tblIdx.indexRec(_currentRecordIndex), 71, 1))
    End Sub

    Public Sub Find_Calc_Nr(ByVal which_calc_nr)
        Try
            found_calc_nr = 0
            Dim calcIndex As Integer
            ' Slot 0 is never searched, so a result of 0 means no match. When numbers repeat, the
            ' first record with the number wins.
            For calcIndex = 1 To univers_calc_data_max_tables
                ' The match is on the character code at position 1. This is the same encoding
                ' Update_UD_Calc_Items_From_Table reads into ud_calc_nr.
                If which_calc_nr = Asc(Mid(univers_calc_data(calcIndex), 1, 1)) Then
                    found_calc_nr = calcIndex
                    Exit For
                End If
            Next calcIndex
        Catch exc As Exception
            ' An error before any match leaves found_calc_nr at 0, which looks the same as not
            ' found.
            MsgBox("Find_Calc_Nr rtn failed: " & exc.ToString)
        End Try
    End Sub

    Public Sub what_page_to_print()
        do_i_print_this_page = True
        ' A FromPage of 0 means no range was chosen, so every page prints.
        If PrintDialog1.PrinterSettings.FromPage <> 0 Then
            ' A page prints only when FromPage <= page <= ToPage. With 3 to 5, pages 3, 4 and 5
            ' print, and pages 2 and 6 do not.
            If PrintDialog1.PrinterSettings.FromPage <= what_page_am_i_on Then
                If PrintDialog1.PrinterSettings.ToPage < what_page_am_i_on Then
                    do_i_print_this_page = False
                    Exit Sub
                End If
            Else
                do_i_print_this_page = False
            End If
        End If
    End Sub



    Public Sub Find_Table_Element()
        Try
            found_table_lookup_error = True
            ' Only 30 table slots exist. The loop variable is the field that Find_TE_NonDirect and
            ' the row check below read, so it must stay on the matched slot. With no match it ends
            ' at 30.
            For _tableElementIndex = 0 To 29
                If uit_pointer(_tableElementIndex) = uit_current_pointer Then
                    found_table_lookup_error = False
                    Exit For
                End If
            Next _tableElementIndex
            ' uit_row_processing is set only after a slot is found.
            If found_table_lookup_error = True Then Exit Sub
            '== Set uit_row_processing TRUE so others know =========== =====
            '== that we're processing a table and we can call  ========= =====
            '== the Find_Table_Element at any time.           ========= =====
            '=*=*=*=*=*=*=*=*=*=*=*=*=*=*=*=*=*=*=*=*=*=*=*=*=*=*=*=*=*=*==
            uit_row_processing = True

            '== case statement on the search method.  Remember that in  =====
            '== the UIT table we have to be able to look for a          =====
            '== non-contiguous value if a list is possible.             =====
            '=*=*=*=*=*=*=*=*=*=*=*=*=*=*=*=*=*=*=*=*=*=*=*=*=*=*=*=*==
            Select Case (uit_row_search_method(_tableElementIndex))
                ' Every search method takes the non-direct path.
                Case Else
                    Find_TE_NonDirect()
            End Select
            If found_table_lookup_error Then Exit Sub
            '== Lets make sure we're not over the number of rows in this table
            If uit_found_row > uit_row_count(_tableElementIndex) - 1 Then
                found_table_lookup_error = True
            End If
        Catch exc As Exception
            MsgBox("Find_Table_Element rtn failed: " & exc.ToString)
        End Try
    End Sub

    Public Sub Find_TE_NonDirect()
        Try
            Dim queryResult As Object = Nothing
            ' Type 1 compares as Integer, 2 as Single and 3 as right-trimmed text. Any other type
            ' leaves the query as Nothing.
            Select Case (uit_row_hdr_type(_tableElementIndex))
                Case 1
                    queryResult = CInt(Val(row_arg))
                Case 2
                    queryResult = CSng(Val(row_arg))
                Case 3
                    queryResult = RTrim(row_arg)
            End Select
            Dim row As Integer
            Dim foundOne As Boolean = False
            ' At most 99 header values, rows 0 to 98, are examined.
            For row = 0 To 98
                '== if any of our values in the row header list match the current row header value ===
                '== keep track of the row found and set a boolean so we know 
                If uit_row_hdr_value(_tableElementIndex, row) = queryResult Then
                    foundOne = True
                    Exit For
                End If

                ' == if (row == HowManyRows(RowIndex) OR we read a value > the query value previously seen
                '     stop processing since row sequence is low to high thus next value > ===
                If uit_row_hdr_value(_tableElementIndex, row) > queryResult Or row = uit_row_count(_tableElementIndex) Then
                    Exit For
                End If
            Next row

            '== we have a discontiguous list and we've now looked through the   ===== 
            '== row values of the table until we have either exhausted the list ===== 
            '== or found our single queried occurance.                          ===== 
            '=*=========================================================================
            found_table_lookup_error = False
            '== if bool tells us a match with the row value == queried value then ===== 
            '== the row is the current value of row which allows us to pass back ===== 
            '== the value.                                                        =====
            '=*=========================================================================
            If foundOne Then
                ' Exit For leaves row on the matching index.
                uit_found_row = row
            Else
                found_table_lookup_error = True
            End If
        Catch exc As Exception
            ' Setting the flag makes Find_Table_Element stop before its row bound test.
            found_table_lookup_error = True
            MsgBox("Find_TE_NonDirect rtn failed: " & exc.ToString)
        End Try
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
End Namespace
