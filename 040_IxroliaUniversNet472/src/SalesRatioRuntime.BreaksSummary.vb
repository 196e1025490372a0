' Formats one summary row of sales-ratio statistics for a group of sales and draws it on the print
' page. PrintBreaksSummary appends columns to the shared line text: sale count, assessed and sale
' totals, aggregate, mean and median ratios, and dispersion figures. It adds one-letter flags for
' failed tests, then places the row from count and advances count by three. RatiosAboutMean
' re-reads the group's ratios from open file 16 and tallies those below, above or equal to the
' mean, which the normality tests for up to 99 sales use.
Option Strict Off
Option Explicit On
Partial Public Class SalesRatioRuntime
	Inherits System.Windows.Forms.Form
	
    Public Sub PrintBreaksSummary(ByRef ValidGroups As Object, ByRef FirstRecord As Object, ByRef e As Object, ByRef yPos As Object, ByRef count As Object, ByRef leftMargin As Object, ByRef topMargin As Object, ByRef blackPen As Object)
        Try
            ' The count is right-aligned in five characters; a group with zero sales gets only
            ' this column.
            line = line & Space(2) & RSet(Format(SalesInStudy, "####0"), 5) & Space(2)
            If SalesInStudy > 0 Then
                ' ValidGroups only counts groups with at least one sale.
                ValidGroups = ValidGroups + 1
                line = line & RSet(Format(BASS, "$###,###,##0"), 12) & Space(2)
                line = line & RSet(Format(BSP, "$###,###,##0"), 12) & Space(3)
                ' Eight blanks match the six-character ratio plus two spaces, so later columns
                ' stay aligned when the sale total is zero.
                If BSP = 0 Then
                    line = line & Space(8)
                Else
                    line = line & RSet(Format(BASS / BSP * 100, "##0.00"), 6) & Space(2) 'ratio
                End If
                ' BRO is used as the sum of ratios and BSU as the sum of squared ratios, as the
                ' sample variance (BSU - BRO²/n)/(n-1) below requires.
                MeanRatio = BRO / SalesInStudy
                line = line & RSet(Format(MeanRatio * 100, "##0.00"), 6) & Space(5) ' mean
                'get the standard deviation
                If SalesInStudy > 1 Then
                    StdDev = System.Math.Sqrt((BSU - (BRO * BRO) / SalesInStudy) / (SalesInStudy - 1))
                Else
                    StdDev = 0
                End If
                Dim Tvalue, Zvalue As Single
                Dim mean05 As String
                If StdDev = 0 Then
                    mean05 = "Failed"
                Else
                    ' The t statistic tests the mean ratio against 1; for example, mean 0.9,
                    ' StdDev 0.1 and 4 sales give -0.1/(0.1/2) = -2.
                    Tvalue = (MeanRatio - 1) / (StdDev / System.Math.Sqrt(CDbl(SalesInStudy)))
                    mean05 = " "
                    Call tTableLookup(Tvalue, SalesInStudy, mean05)
                End If
                If mean05 = "Passed" Then
                    line = line & Space(5)
                Else
                    line = line & "M" & Space(4)
                End If
                line = line & RSet(Format(Median * 100, "##0.00"), 6) & Space(6)
                ' The sign test takes the smaller side of 1, with ties counted as half; for
                ' example, 9 sales with 2 below and 1 equal give 2.5, so Z = (4 - 2.5)/1.5 = 1.0.
                If RatiosLT1 < RatiosGT1 Then
                    NumSmallerRatios = RatiosLT1 + RatiosEQ1 * 0.5
                Else
                    NumSmallerRatios = RatiosGT1 + RatiosEQ1 * 0.5
                End If
                Zvalue = ((0.5 * (SalesInStudy - 1)) - NumSmallerRatios) / System.Math.Sqrt(0.25 * SalesInStudy)
                Dim med05 As String = " "
                Call zTableLookup(Zvalue, med05)
                If med05 = "Passed" Then
                    line = line & "    "
                Else
                    line = line & "N" & Space(3)
                End If

                If SalesInStudy <= 1 Then
                    line = line & Space(8)
                Else
                    line = line & Space(1) & RSet(Format(StdDev, "##0.00"), 6) & Space(1)
                End If
                ' The dispersion column is left blank when Median is zero, which avoids dividing
                ' by it.
                If Val(Median) = 0 Then
                    line = line & Space(9)
                Else
                    line = line & Space(2) & RSet(Format(100 * CODM / Median, "##0.00"), 6) & Space(1)
                End If
                If SalesInStudy <= 1 Or BRO = 0 Then
                    line = line & Space(10)
                Else
                    ' The standard deviation is recomputed here and shown as a percentage of the
                    ' mean ratio.
                    line = line & RSet(Format(100 * System.Math.Sqrt((BSU - (BRO * BRO) / SalesInStudy) / (SalesInStudy - 1)) / MeanRatio, "##0.00"), 6) & Space(4)
                End If
                ' The normality test depends on group size. A failure prints B for 1 to 99 sales
                ' and X above that, while Passed prints a blank.
                Select Case SalesInStudy
                    Case 1 To 25
                        mean05 = "B"
                        Call RatiosAboutMean(FirstRecord)
                        Dim Mean05Upper10 As String = " "
                        Call DirectNormalityLookup(SalesInStudy, RatiosLTMean, RatiosGTMean, Mean05Upper10)
                        med05 = Mean05Upper10

                    Case 26 To 99
                        mean05 = "B"
                        Call RatiosAboutMean(FirstRecord)
                        If RatiosLTMean < RatiosGTMean Then
                            NumSmallerRatios2 = RatiosLTMean + RatiosEQMean * 0.5
                        Else
                            NumSmallerRatios2 = RatiosGTMean + RatiosEQMean * 0.5
                        End If
                        Dim Zvalue2 As Single
                        Zvalue2 = ((0.5 * (SalesInStudy - 1)) - NumSmallerRatios2) / System.Math.Sqrt(0.25 * SalesInStudy)
                        med05 = " "
                        Call zTableLookup(Zvalue2, med05)

                    Case Else

                        mean05 = "X"
                        med05 = " "
                        Call ChiSquareTest(FirstRecord, SalesInStudy, MeanRatio, StdDev, med05)

                End Select
                If med05 = "Passed" Then
                    line = line & " "
                Else
                    line = line & mean05
                End If
            End If


            ' Rows are placed count font heights below the top margin. Adding 3 to count spaces
            ' rows three lines apart, and ppcnt rises whether or not the page is drawn.
            yPos = topMargin + (count) * printFont.GetHeight(e.Graphics)
            Call what_page_to_print() 'sets do_i_print_this_page
            If do_i_print_this_page Then
                e.Graphics.DrawString(line, printFont, Brushes.Black, leftMargin, yPos, New System.Drawing.StringFormat())
            End If
            count = count + 3
            ppcnt = ppcnt + 1
        Catch ex As Exception
            MsgBox("PrintBreaksSummary rtn failed: " & ex.ToString)
        End Try
    End Sub
	'used for breaks of 1-99
	Sub RatiosAboutMean(Optional ByVal FirstRecord As Integer = 1)
		Dim xx As Integer
		Try
			Dim RatioInFile As Single
			For xx = FirstRecord To FirstRecord + SalesInStudy - 1
				' Each ratio is read at byte position (xx-1)*5+1, so record 1 starts at byte 1 and
				' record 3 at byte 11.
				Seek(16, (((xx - 1) * 5) + 1))
				FileGet(16, RatioInFile)
				' Ratios within 0.0001 of the mean count as equal. The tallies add to whatever
				' values the counters already hold.
				Select Case RatioInFile
					Case Is < MeanRatio - 0.0001
						RatiosLTMean = RatiosLTMean + 1
					Case Is > MeanRatio + 0.0001
						RatiosGTMean = RatiosGTMean + 1
					Case Else
						RatiosEQMean = RatiosEQMean + 1
				End Select
			Next xx
		Catch ex As Exception
			MsgBox("RatiosAboutMean rtn failed: " & ex.ToString)
		End Try
	End Sub
End Class
