Partial Public Class Form4
    Inherits System.Windows.Forms.Form

    '
    'Declarations 
    '

    Private Sub Prt_High_Vertical_Break_Value_not_Type1()
        Try

            ' Takes the break text for table K from the first plane of Brks at index J + 1, and
            ' the labelled loop below strips its leading character while Mid reads the first
            ' character as empty.
            Tbrk = Brks(1, K, J + 1)
26500:      B = 1
            If Mid(Tbrk, B, 1) = "" Then
                Tbrk = Mid(Tbrk, 2)
                GoTo 26500
            End If
            ' Only Typ(K, 1) values 2, 5, 7, 9, 3 and 4 append anything; any other type leaves
            ' line unchanged.
            Select Case Typ(K, 1)
                Case 2, 5, 7, 9
                    ' Val reads the leading numeric part of the text, so non-numeric text gives 0,
                    ' and a zero prints no digits under # placeholders, leaving just the four
                    ' trailing spaces.
                    line = line & Format(Val(Tbrk), "######    ")
                Case 3, 4
                    line = line & Format(Val(Tbrk), "############.##")
            End Select
        Catch ex As Exception
            MsgBox("Prt_High_Vertical_Break_Value_not_Type1 rtn failed: " & ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Prints a frequency row: the count in each column cell, then the row total Rfreq(K, J), then
    ''' the closing border.
    ''' </summary>
    Private Sub Prt_Type1_Row_Cells()
        Try

            ' Pads to a fixed 32 characters whatever prefix line already holds, so the Rtyp marker
            ' always lands at position 33; an empty line gets 32 spaces and reaches length 33.
            line = line & Space(32 - Len(line)) & Mid(Rtyp(K), T, 1)

            ' The last column of Swj11(K, 2) is not counted here; if that value is 1 or less the
            ' loop runs zero times and only the row-total cell is printed.
            For I = 1 To (Swj11(K, 2) - 1)
                ' Pads line to 34 + 16 * (I - 1) characters so each divider sits at position 35 +
                ' 16 * (I - 1): column 1 at 35, column 2 at 51, column 3 at 67.
                line = line & Space(34 + 16 * (I - 1) - Len(line))
                line = line & "|"                         'INDICATES LEFT MARGIN DIVIDER
                If Freq(K, J, I) <> 0 Then
                    ' The format is 15 characters wide for counts up to five digits, which with
                    ' the divider fills the 16-character cell; a zero count leaves the cell blank
                    ' and the next pad fills it.
                    line = line & Format(Freq(K, J, I), "     #####     ")
                End If
            Next I
            ' With 3 columns the row-total divider lands at 35 + 16 * 3 = 83, just after the last
            ' column cell.
            line = line & Space(34 + 16 * (Swj11(K, 2) - 1) - Len(line)) & "|" 'ADD ROWSUM DIVIDER
            If Rfreq(K, J) <> 0 Then
                line = line & Format(Rfreq(K, J), "     #####     ")
            Else
                line = line & Space(15)
            End If

            ' Closes the line with a border at position 131: a 129-character line gets one space
            ' then the bar, while a line already 130 or longer just gets the bar appended.
            If Len(line) > 129 Then
                line = line & "|"
            Else
                line = line & Space(130 - Len(line)) & "|"
            End If

        Catch ex As Exception
            MsgBox("Prt_Type1_Row_Cells rtn failed: " & ex.ToString)
        End Try

    End Sub

    Private Sub Prt_Type2_Row_Cells()
        Try

            ' Unlike the type 1 row, 32 spaces are added after any existing prefix, so the marker
            ' reaches position 33 only when line starts empty.
            line = line & Space(32) & Mid(Rtyp(K), T, 1)

            For I = 1 To (Swj11(K, 2) - 1)
                line = line & Space(34 + 16 * (I - 1) - Len(line))
                line = line & "|"

                If Cases(K) <> 0 Then
                    ' VB's / divides in floating point, so 25 of 200 cases gives 12.5 rather than
                    ' a truncated 0.
                    Percent = (Freq(K, J, I) / Cases(K)) * 100
                    If Percent <> 0.0 Then
                        ' # placeholders drop unused digits, so 12.5 prints as "    12.5" followed
                        ' by "%    ", shorter than 15 characters; the pad at the next divider
                        ' restores alignment.
                        line = line & Format(Percent, "    ###.##")
                        line = line & "%    "
                    End If
                End If
            Next I

            line = line & Space(34 + 16 * (Swj11(K, 2) - 1) - Len(line)) & "|"

            ' The row total and the closing border come from the shared routine, which prints this
            ' row's share of all cases.
            Prt_Total_Percent_By_Row()

        Catch ex As Exception
            MsgBox("Prt_Type2_Row_Cells rtn failed: " & ex.ToString)
        End Try

    End Sub

    Private Sub Prt_Type3_Row_Cells()
        Try

            line = line & Space(32) & Mid(Rtyp(K), T, 1)

            For I = 1 To (Swj11(K, 2) - 1)
                line = line & Space(34 + 16 * (I - 1) - Len(line))
                line = line & "|"

                If Rfreq(K, J) <> 0 Then
                    ' Row percentages divide each cell by its own row total, so the cells of a
                    ' non-empty row add up to about 100.
                    RowPercent = (Freq(K, J, I) / Rfreq(K, J)) * 100
                    If RowPercent <> 0.0 Then
                        line = line & Format(RowPercent, "    ###.##")
                        line = line & "%    "
                    End If
                End If
            Next I

            line = line & Space(34 + 16 * (Swj11(K, 2) - 1) - Len(line)) & "|"
            If Rfreq(K, J) <> 0 Then
                ' Printed as a fixed literal instead of computed, since a row divided by itself is
                ' 100%; an empty row shows a blank total.
                line = line & "    100.00%    "
            Else
                line = line & Space(15)
            End If

            If Len(line) > 129 Then
                line = line & "|"
            Else
                line = line & Space(130 - Len(line)) & "|"
            End If
        Catch ex As Exception
            MsgBox("Prt_Type3_Row_Cells rtn failed: " & ex.ToString)
        End Try

    End Sub

    Private Sub Prt_Type4_Row_Cells()
        Try
            line = line & Space(32) & Mid(Rtyp(K), T, 1)

            For I = 1 To (Swj11(K, 2) - 1)
                line = line & Space(34 + 16 * (I - 1) - Len(line))
                line = line & "|"

                If Cfreq(K, I) <> 0 Then
                    ' Column percentages divide by the column total Cfreq(K, I), so each column
                    ' sums to 100 down the table, and an empty column leaves its cell blank.
                    ColumnPercent = (Freq(K, J, I) / Cfreq(K, I)) * 100
                    If ColumnPercent <> 0.0 Then
                        line = line & Format(ColumnPercent, "    ###.##")
                        line = line & "%    "
                    End If
                End If
            Next I

            line = line & Space(34 + 16 * (Swj11(K, 2) - 1) - Len(line)) & "|"
            ' Like the type 2 row, the total cell shows the row's share of Cases(K), not a column
            ' percentage.
            Prt_Total_Percent_By_Row()

        Catch ex As Exception
            MsgBox("Prt_Type4_Row_Cells rtn failed: " & ex.ToString)
        End Try

    End Sub

    Private Sub Prt_Type5_Row_Cells()
        Try
            line = line & Space(32) & Mid(Rtyp(K), T, 1)

            For I = 1 To (Swj11(K, 2) - 1)
                line = line & Space(34 + 16 * (I - 1) - Len(line))
                line = line & "|"
                If Sum3(K, J, I) <> 0.0 Then
                    ' All placeholders are optional, so 1234.5 prints as "1234.5" left-aligned in
                    ' the cell, with no leading spaces.
                    line = line & Format(Sum3(K, J, I), "############.##")
                End If
            Next I

            line = line & Space(34 + 16 * (Swj11(K, 2) - 1) - Len(line)) & "|" 'ADD ROWSUM DIVIDER
            If RowSum3(K, J) <> 0.0 Then
                line = line & Format(RowSum3(K, J), "############.##")
            Else
                line = line & Space(15)
            End If

            If Len(line) > 129 Then
                line = line & "|"
            Else
                line = line & Space(130 - Len(line)) & "|"
            End If
        Catch ex As Exception
            MsgBox("Prt_Type5_Row_Cells rtn failed: " & ex.ToString)
        End Try

    End Sub

    Private Sub Prt_Type6_Row_Cells()
        Try
            line = line & Space(32) & Mid(Rtyp(K), T, 1)

            For I = 1 To (Swj11(K, 2) - 1)
                line = line & Space(34 + 16 * (I - 1) - Len(line))
                line = line & "|"                         'INDICATES LEFT MARGIN DIVIDER
                If Freq(K, J, I) <> 0 Then
                    ' Cell mean of the summed values over the cell count; the Freq check prevents
                    ' dividing by zero, and a mean of exactly 0 prints blank.
                    Mean3 = Sum3(K, J, I) / Freq(K, J, I)
                    If Mean3 <> 0.0 Then
                        line = line & Format(Mean3, "############.##")
                    End If
                End If
            Next I

            line = line & Space(34 + 16 * (Swj11(K, 2) - 1) - Len(line)) & "|"
            If Rfreq(K, J) <> 0 Then
                ' Row mean uses the row sum over the row count; for example RowSum3 of 90 over
                ' Rfreq of 4 prints 22.5.
                Mean3 = RowSum3(K, J) / Rfreq(K, J)
                If Mean3 <> 0.0 Then
                    line = line & Format(Mean3, "############.##")
                Else
                    line = line & Space(15)
                End If
            Else
                line = line & Space(15)
            End If

            If Len(line) > 129 Then
                line = line & "|"
            Else
                line = line & Space(130 - Len(line)) & "|"
            End If

        Catch ex As Exception
            MsgBox("Prt_Type6_Row_Cells rtn failed: " & ex.ToString)
        End Try

    End Sub

    Private Sub Prt_Type7_Row_Cells()
        Try
            line = line & Space(32) & Mid(Rtyp(K), T, 1)

            For I = 1 To (Swj11(K, 2) - 1)
                line = line & Space(34 + 16 * (I - 1) - Len(line))
                line = line & "|"
                If TotSum3(K) <> 0.0 Then
                    ' Each cell's sum is shown as a percent of the table's grand total TotSum3(K),
                    ' not of its row or column.
                    Percent = (Sum3(K, J, I) / TotSum3(K)) * 100
                    If Percent <> 0.0 Then
                        line = line & Format(Percent, "    ###.##")
                        line = line & "%    "
                    End If
                End If
            Next I

            line = line & Space(34 + 16 * (Swj11(K, 2) - 1) - Len(line)) & "|"
            If TotSum3(K) <> 0.0 Then
                ' The row-total cell gives the row sum's share of the same grand total, so all row
                ' totals together make about 100%.
                Percent = (RowSum3(K, J) / TotSum3(K)) * 100
                If Percent <> 0.0 Then
                    line = line & Format(Percent, "    ###.##")
                    line = line & "%    "
                Else
                    line = line & Space(15)
                End If
            Else
                line = line & Space(15)
            End If
            If Len(line) > 129 Then
                line = line & "|"
            Else
                line = line & Space(130 - Len(line)) & "|"
            End If
        Catch ex As Exception
            MsgBox("Prt_Type7_Row_Cells rtn failed: " & ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Prints this row's count as a percent of Cases(K) in the row-total cell and then closes the
    ''' line at position 131; the type 2 and type 4 rows rely on it to finish their lines.
    ''' </summary>
    Private Sub Prt_Total_Percent_By_Row()
        Try

            If Cases(K) <> 0 Then
                Percent = (Rfreq(K, J) / Cases(K)) * 100
                If Percent <> 0.0 Then
                    line = line & Format(Percent, "    ###.##")
                    line = line & "%    "
                Else
                    ' A zero percent prints 15 spaces so the closing border still lines up.
                    line = line & Space(15)
                End If
            Else
                line = line & Space(15)
            End If
            If Len(line) > 129 Then
                line = line & "|"
            Else
                line = line & Space(130 - Len(line)) & "|"
            End If

        Catch ex As Exception
            MsgBox("Prt_Total_Percent_By_Row rtn failed: " & ex.ToString)
        End Try

    End Sub

    Private Sub Prt_Type1_Column_Total_Cells()
        Try
            ' Aligns the marker at position 33 regardless of the prefix, as the type 1 row does.
            line = line & Space(32 - Len(line)) & Mid(Rtyp(K), T, 1)

            For I = 1 To (Swj11(K, 2) - 1)
                ' Padding is skipped when line has already reached or passed the target position,
                ' so the divider is then appended directly.
                If 34 + 16 * (I - 1) - Len(line) >= 1 Then
                    line = line & Space(34 + 16 * (I - 1) - Len(line))
                End If
                line = line & "|"
                If Cfreq(K, I) <> 0 Then
                    line = line & Format(Cfreq(K, I), "     #####     ")
                End If
            Next I
            line = line & Space(34 + 16 * (Swj11(K, 2) - 1) - Len(line)) & "|"
            ' The grand total is printed without a zero check, so a zero Cases(K) shows 10 spaces
            ' under the # placeholders.
            line = line & Format(Cases(K), "     #####     ")

            If Len(line) > 129 Then
                line = line & "|"
            Else
                line = line & Space(130 - Len(line)) & "|"
            End If

        Catch ex As Exception
            MsgBox("Prt_Type1_Column_Total_Cells rtn failed: " & ex.ToString)
        End Try

    End Sub

    Private Sub Prt_Type2_or_Type3_Column_Total_Cells()
        Try
            line = line & Space(32) & Mid(Rtyp(K), T, 1)

            For I = 1 To (Swj11(K, 2) - 1)
                line = line & Space(34 + 16 * (I - 1) - Len(line))
                line = line & "|"

                If Cases(K) <> 0 Then
                    ' Each column total is shown as a share of all cases, the bottom row matching
                    ' the row-percent and total-percent tables.
                    Percent = (Cfreq(K, I) / Cases(K)) * 100
                    If Percent <> 0.0 Then
                        line = line & Format(Percent, "    ###.##")
                        line = line & "%    "
                    End If
                End If
            Next I

            line = line & Space(34 + 16 * (Swj11(K, 2) - 1) - Len(line)) & "|"

            If Cases(K) <> 0 Then
                line = line & "    100.00%    "
            Else
                line = line & Space(15)
            End If

            If Len(line) > 129 Then
                line = line & "|"
            Else
                line = line & Space(130 - Len(line)) & "|"
            End If
        Catch ex As Exception
            MsgBox("Prt_Type2_or_Type3_Column_Total_Cells rtn failed: " & ex.ToString)
        End Try

    End Sub

    Private Sub Prt_Type4_Column_Total_Cells()
        Try
            line = line & Space(32) & Mid(Rtyp(K), T, 1)

            For I = 1 To (Swj11(K, 2) - 1)
                line = line & Space(34 + 16 * (I - 1) - Len(line))
                line = line & "|"

                If Cfreq(K, I) <> 0 Then
                    ' Every non-empty column is 100% of itself under column percentages; this
                    ' 11-character literal has no trailing spaces, and the next pad fills the rest
                    ' of the cell.
                    line = line & "    100.00%"
                End If
            Next I
            line = line & Space(34 + 16 * (Swj11(K, 2) - 1) - Len(line)) & "|"

            If Cases(K) <> 0 Then
                line = line & "    100.00%    "
            Else
                line = line & Space(15)
            End If

            If Len(line) > 129 Then
                line = line & "|"
            Else
                line = line & Space(130 - Len(line)) & "|"
            End If
        Catch ex As Exception
            MsgBox("Prt_Type4_Column_Total_Cells rtn failed: " & ex.ToString)
        End Try

    End Sub

    Private Sub Prt_Type5_Column_Total_Cells()
        Try
            line = line & Space(32) & Mid(Rtyp(K), T, 1)

            For I = 1 To (Swj11(K, 2) - 1)
                line = line & Space(34 + 16 * (I - 1) - Len(line))
                line = line & "|"
                ' Column sums print left-aligned with no padding, as the type 5 row cells do.
                If ColSum3(K, I) <> 0.0 Then
                    line = line & Format(ColSum3(K, I), "############.##")
                End If
            Next I

            line = line & Space(34 + 16 * (Swj11(K, 2) - 1) - Len(line)) & "|" 'ADD ROWSUM DIVIDER

            ' Prints the table's grand sum in the corner cell, or 15 spaces when it is zero.
            If TotSum3(K) <> 0.0 Then
                line = line & Format(TotSum3(K), "############.##")
            Else
                line = line & Space(15)
            End If

            If Len(line) > 129 Then
                line = line & "|"
            Else
                line = line & Space(130 - Len(line)) & "|"
            End If
        Catch ex As Exception
            MsgBox("Prt_Type5_Column_Total_Cells rtn failed: " & ex.ToString)
        End Try

    End Sub

    Private Sub Prt_Type6_Column_Total_Cells()
        Try
            line = line & Space(32) & Mid(Rtyp(K), T, 1)

            For I = 1 To (Swj11(K, 2) - 1)
                line = line & Space(34 + 16 * (I - 1) - Len(line))
                line = line & "|"                         'INDICATES LEFT MARGIN DIVIDER
                If Cfreq(K, I) <> 0 Then
                    ' Column mean of the summed values; a column with no count is left blank
                    ' instead of divided by zero.
                    Mean3 = ColSum3(K, I) / Cfreq(K, I)
                    If Mean3 <> 0.0 Then
                        line = line & Format(Mean3, "############.##")
                    End If
                End If

            Next I

            line = line & Space(34 + 16 * (Swj11(K, 2) - 1) - Len(line)) & "|"

            If Cases(K) <> 0 Then
                ' The corner cell is the overall mean: for example a TotSum3 of 300 over 12 cases
                ' prints 25.
                Mean3 = TotSum3(K) / Cases(K)
                If Mean3 <> 0.0 Then
                    line = line & Format(Mean3, "############.##")
                Else
                    line = line & Space(15)
                End If
            Else
                line = line & Space(15)
            End If

            If Len(line) > 129 Then
                line = line & "|"
            Else
                line = line & Space(130 - Len(line)) & "|"
            End If
        Catch ex As Exception
            MsgBox("Prt_Type6_Column_Total_Cells rtn failed: " & ex.ToString)
        End Try

    End Sub

    Private Sub Prt_Type7_Column_Total_Cells()
        Try
            line = line & Space(32) & Mid(Rtyp(K), T, 1)

            For I = 1 To (Swj11(K, 2) - 1)
                line = line & Space(34 + 16 * (I - 1) - Len(line))
                line = line & "|"
                If TotSum3(K) <> 0.0 Then
                    ' Column sums as a share of the grand sum, so the bottom row adds up to about
                    ' 100% across the columns.
                    Percent = (ColSum3(K, I) / TotSum3(K)) * 100
                    If Percent <> 0.0 Then
                        line = line & Format(Percent, "    ###.##")
                        line = line & "%    "
                    End If
                End If
            Next I

            line = line & Space(34 + 16 * (Swj11(K, 2) - 1) - Len(line)) & "|"

            ' The 100% corner is gated on Cases(K) rather than on TotSum3(K), so a table with
            ' cases but a zero grand sum still prints 100%.
            If Cases(K) <> 0 Then
                line = line & "    100.00%    "
            Else
                line = line & Space(15)
            End If

            If Len(line) > 129 Then
                line = line & "|"
            Else
                line = line & Space(130 - Len(line)) & "|"
            End If
        Catch ex As Exception
            MsgBox("Prt_Type7_Column_Total_Cells rtn failed: " & ex.ToString)
        End Try

    End Sub

End Class
