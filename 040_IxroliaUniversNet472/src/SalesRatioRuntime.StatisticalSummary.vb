' Builds the statistical summary page of the sales ratio report. It first prepares a sorted copy
' of the ratio data and works out spread measures from the per-sale ratio file, then draws one
' labelled line for each statistic. Records are read from file number 13 as fixed 320-byte
' entries, and the first 50 characters of each are appended to file number 12 for SortItems.
' Shared form fields such as RecordCount, INV, SumRatios, SumSqRatios, the totals and the ratio
' tallies must be filled before this runs, and results such as StandardDeviation, WgtMean and
' MeanRatio are written back to form fields.
Partial Public Class SalesRatioRuntime
    Inherits System.Windows.Forms.Form

#Region "Print_Statistical_Summary"

    ''' <summary>
    ''' Parameters are late-bound Objects passed ByRef, so the caller sees the final yPos and count.
    ''' Every printed line repeats one pattern: compute yPos from count, call what_page_to_print,
    ''' draw only when do_i_print_this_page is set, then advance count.
    ''' </summary>
    Sub Print_Statistical_Summary(ByRef e As Object,
                              ByRef yPos As Object,
                              ByRef count As Object,
                              ByRef leftMargin As Object,
                              ByRef topMargin As Object,
                              ByRef blackPen As Object)

        Try

            Dim RecordNumber As Integer
            Dim Datum As String

            Dim SingleSalesRatio As Single
            Dim AssessedInFile, PriceInFile As Double

            Dim CODeter As Integer

            Dim LastSRArraySub As Integer

            Dim SortNum As Integer
            Dim Depth As Integer

            Dim HoldRatiosArray As String

            Dim NormLookup As String
            Dim ZTestLookup As String

            Dim t As Single
            Dim tValue As Single
            Dim tLookup As String
            Dim zMedian As Single
            Dim BinomialLookup As String


            ' RecordCount - INV is the sample size n for every statistic below, and it is
            ' recomputed inline rather than read back from SalesInStudy.
            SalesInStudy = RecordCount - INV

            ' Rewinds file 13 so that the sequential 320-character reads start at the first
            ' record.
            Seek(13, 1)
            For RecordNumber = 1 To LOF(13) / 320
                HoldRatiosArray = Space(320)
                FileGet(13, HoldRatiosArray)
                Datum = Mid(HoldRatiosArray, 1, 50)
                ' Appends at the current position of file 12, so its length grows by 50 characters
                ' for each record read.
                FilePut(12, Datum)
            Next RecordNumber

            ' Counts the 50-character entries in file 12, which is the item count handed to
            ' SortItems.
            LastSRArraySub = LOF(12) / 50
            SortNum = LastSRArraySub
            Depth = 0

            SortItems(LastSRArraySub, SortNum, Depth, SalesInStudy)

            ' Median is read after SortItems has run, and MDN keeps that value.
            MDN = Median
            ' Guards the divisions by n and n - 1 below. When the guard fails, StandardDeviation,
            ' MeanStandardDeviation and NSTD keep whatever values they already held.
            If (SumRatios <> 0 And ((RecordCount - INV) <> 0) And (RecordCount - INV - 1) <> 0) Then
                ' Uses the shortcut form sqrt((sum of squares - sum²/n)/(n-1)). For example, n=4,
                ' sum=4.0 and sum of squares=4.1 give (4.1-4.0)/3=0.0333, so the result is about
                ' 0.1826.
                StandardDeviation = Math.Sqrt((SumSqRatios - SumRatios / (RecordCount - INV) * SumRatios) / (RecordCount - INV - 1))

                For RecordNumber = 1 To LOF(13) / 320
                    ' Seeks explicitly to each record start, because reading one Single and two
                    ' Doubles uses only 20 of the record's 320 bytes.
                    Seek(13, (RecordNumber - 1) * 320 + 1)
                    FileGet(13, SingleSalesRatio)
                    FileGet(13, AssessedInFile)
                    FileGet(13, PriceInFile)
                    ' Zero-price records are no sales of the study.
                    If PriceInFile = 0 Then Continue For
                    ' Adds up absolute deviations from the median, which the coefficient of
                    ' dispersion uses later.
                    MeanStandardDeviation = MeanStandardDeviation + Math.Abs(SingleSalesRatio - Median)
                    ' Adds up absolute deviations from the mean ratio, SumRatios/n.
                    NSTD = NSTD + Math.Abs(SingleSalesRatio - (SumRatios / (RecordCount - INV)))
                Next RecordNumber


                If (LOF(13) / 320) = 0 Then
                    MeanStandardDeviation = 0
                    NSTD = 0
                Else
                    ' Divides by n even though zero-price records were skipped in the loop.
                    MeanStandardDeviation = MeanStandardDeviation / (RecordCount - INV)
                    NSTD = NSTD / (RecordCount - INV)
                End If


            End If

            line = Space(50) & "STATISTICAL SUMMARY"
            ' Places the line at topMargin plus count font-heights, so count works as a line
            ' index.
            yPos = topMargin + (count * printFont.GetHeight(e.Graphics))
            ' Sets do_i_print_this_page, which decides whether anything is drawn for this line.
            what_page_to_print()
            If do_i_print_this_page Then
                e.Graphics.DrawString(line, printFont, Brushes.Black, leftMargin, yPos, New StringFormat)
            End If
            count = count + 1

            yPos = topMargin + (count * printFont.GetHeight(e.Graphics))
            what_page_to_print()
            If do_i_print_this_page Then
                e.Graphics.DrawLine(blackPen, leftMargin, yPos, leftMargin + 775, yPos)
            End If
            ' Advances three lines after the rule under the heading, while each statistic line
            ' below advances four.
            count = count + 3


            'Number of Sales in Study
            line = "Sales in Study                  " & Space(27) & RSet(Format(SalesInStudy, "####0"), 5)
            yPos = topMargin + (count * printFont.GetHeight(e.Graphics))
            what_page_to_print()
            If do_i_print_this_page Then
                e.Graphics.DrawString(line, printFont, Brushes.Black, leftMargin, yPos, New StringFormat)
            End If
            count = count + 4

            'Total Assessed Value
            line = "Total Assessed Value            " & Space(20) & RSet(Format(TotalAssessedValue, "$###,###,###"), 12)
            yPos = topMargin + (count * printFont.GetHeight(e.Graphics))
            what_page_to_print()
            If do_i_print_this_page Then
                e.Graphics.DrawString(line, printFont, Brushes.Black, leftMargin, yPos, New StringFormat)
            End If
            count = count + 4


            'Total Sale Price
            line = "Total Sale Price                " & Space(20) & RSet(Format(TotalSalePrice, "$###,###,###"), 12)
            yPos = topMargin + (count * printFont.GetHeight(e.Graphics))
            what_page_to_print()
            If do_i_print_this_page Then
                e.Graphics.DrawString(line, printFont, Brushes.Black, leftMargin, yPos, New StringFormat)
            End If
            count = count + 4

            ' CODeter stays -1 unless the weighted mean or the mean ratio is unavailable, and only
            ' the PRD line reads it.
            CODeter = -1
            'Weighted Mean Percentage
            If TotalSalePrice <= 0 Then
                CODeter = 0
                WgtMean = 0
                line = "Weighted Mean %                 " & Space(24) & "No Ratio"
            Else
                ' Gives a percentage. For example, an assessed total of 900,000 against a sale
                ' total of 1,000,000 gives 90.00.
                WgtMean = (TotalAssessedValue / TotalSalePrice) * 100
                line = "Weighted Mean %                 " & Space(25) & RSet(Format(WgtMean, "###0.00"), 7)
            End If
            yPos = topMargin + (count * printFont.GetHeight(e.Graphics))
            what_page_to_print()
            If do_i_print_this_page Then
                e.Graphics.DrawString(line, printFont, Brushes.Black, leftMargin, yPos, New StringFormat)
            End If
            count = count + 4

            If (RecordCount - INV) = 0 Then
                CODeter = 0
                NumRatios = 0
                MeanRatio = 0
                line = "Mean Ratio %                    " & Space(19) & "No Mean Ratio"
            Else
                NumRatios = RecordCount - INV
                ' MeanRatio stays a fraction, such as 1.02, and is multiplied by 100 only for
                ' display.
                MeanRatio = SumRatios / NumRatios
                line = "Mean Ratio %                    " & Space(25) & RSet(Format(MeanRatio * 100, "###0.00"), 7)
            End If
            yPos = topMargin + (count * printFont.GetHeight(e.Graphics))
            what_page_to_print()
            If do_i_print_this_page Then
                e.Graphics.DrawString(line, printFont, Brushes.Black, leftMargin, yPos, New StringFormat)
            End If
            count = count + 4

            't-Test for Level of Assessment (Mean Ratio)
            If StandardDeviation = 0 Or NumRatios = 0 Then
                tLookup = "Failed"
            Else
                ' Tests the mean ratio against 1.0. For example, a mean of 1.05 with SD 0.2 and
                ' n=16 gives 0.05/(0.2/4)=1.0, which tTableLookup turns into the result text.
                tValue = (MeanRatio - 1) / (StandardDeviation / Math.Sqrt(NumRatios))
                tLookup = " "
                tTableLookup(tValue, RecordCount - INV, tLookup)
            End If
            line = "t-Test for Level of Assessment (Mean Ratio)" & Space(15) & tLookup
            yPos = topMargin + (count * printFont.GetHeight(e.Graphics))
            what_page_to_print()
            If do_i_print_this_page Then
                e.Graphics.DrawString(line, printFont, Brushes.Black, leftMargin, yPos, New StringFormat)
            End If
            count = count + 4

            'Median Percentage
            line = "Median %                        " & Space(25) & RSet(Format(Median * 100, "###0.00"), 7)
            yPos = topMargin + (count * printFont.GetHeight(e.Graphics))
            what_page_to_print()
            If do_i_print_this_page Then
                e.Graphics.DrawString(line, printFont, Brushes.Black, leftMargin, yPos, New StringFormat)
            End If
            count = count + 4

            'Binomial Test for Level of Assessment (Median Ratio)
            If RatiosLT1 < RatiosGT1 Then
                ' Takes the smaller side of the ratios below and above 1, and counts each tie as
                ' half.
                NumSmallerRatios = RatiosLT1 + (RatiosEQ1 * 0.5)
            Else
                NumSmallerRatios = RatiosGT1 + (RatiosEQ1 * 0.5)
            End If
            If NumRatios <> 0 Then
                ' Normal approximation for the median test. For example, n=20 with 7 below, 12
                ' above and 1 equal gives a smaller side of 7.5, so z=(9.5-7.5)/sqrt(5)≈0.894.
                zMedian = ((0.5 * (NumRatios - 1)) - NumSmallerRatios) / Math.Sqrt(0.25 * NumRatios)
                BinomialLookup = " "
                zTableLookup(zMedian, BinomialLookup)
            Else
                BinomialLookup = "Failed"
            End If
            line = "Binomial Test for Level of Assessment (Median Ratio)" & Space(6) & BinomialLookup
            yPos = topMargin + (count * printFont.GetHeight(e.Graphics))
            what_page_to_print()
            If do_i_print_this_page Then
                e.Graphics.DrawString(line, printFont, Brushes.Black, leftMargin, yPos, New StringFormat)
            End If
            count = count + 4

            'Standard Deviation
            If (RecordCount - INV) <= 0 Or ((RecordCount - INV) - 1) <= 0 Then
                ' A standard deviation needs at least two sales, so n below 2 prints the text
                ' instead.
                line = "Standard Deviation              " & Space(11) & "No Standard Deviation"
            Else
                line = "Standard Deviation              " & Space(25) & RSet(Format(StandardDeviation, "###0.00"), 7)
            End If
            yPos = topMargin + (count * printFont.GetHeight(e.Graphics))
            what_page_to_print()
            If do_i_print_this_page Then
                e.Graphics.DrawString(line, printFont, Brushes.Black, leftMargin, yPos, New StringFormat)
            End If
            count = count + 4

            'Coefficient of Dispersion - Median Percentage
            If Median <> 0 Then
                ' Mean absolute deviation from the median, as a percentage of the median. For
                ' example, 0.08/0.95*100 gives 8.42.
                line = "Coefficient of Dispersion - Median %" & Space(21) & RSet(Format((MeanStandardDeviation / Median) * 100, "###0.00"), 7)
            Else
                line = "Coefficient of Dispersion - Median %" & Space(19) & "No Median"
            End If
            yPos = topMargin + (count * printFont.GetHeight(e.Graphics))
            what_page_to_print()
            If do_i_print_this_page Then
                e.Graphics.DrawString(line, printFont, Brushes.Black, leftMargin, yPos, New StringFormat)
            End If
            count = count + 4

            'Price Related Differential Percentage
            If CODeter = 0 Then
                line = "Price Related Differential %    " & Space(26) & "No PRD"
            Else
                ' MeanRatio is a fraction and WgtMean is already a percentage, so the factor is
                ' 10000. For example, 1.02/98.0*10000 gives 104.08.
                line = "Price Related Differential %    " & Space(25) & RSet(Format((MeanRatio / WgtMean) * 10000, "###0.00"), 7)
            End If
            yPos = topMargin + (count * printFont.GetHeight(e.Graphics))
            what_page_to_print()
            If do_i_print_this_page Then
                e.Graphics.DrawString(line, printFont, Brushes.Black, leftMargin, yPos, New StringFormat)
            End If
            count = count + 4

            'Coefficient of Variance - Mean Percentage
            If ((RecordCount - INV) = 0) Or (SumRatios = 0) Then
                line = "Coefficient of Variance - Mean %" & Space(25) & "No Mean"
            Else
                ' Standard deviation relative to the mean ratio SumRatios/n, expressed as a
                ' percentage.
                line = "Coefficient of Variance - Mean %" & Space(25) & RSet(Format((StandardDeviation / (SumRatios / (RecordCount - INV))) * 100, "###0.00"), 7)
            End If
            yPos = topMargin + (count * printFont.GetHeight(e.Graphics))
            what_page_to_print()
            If do_i_print_this_page Then
                e.Graphics.DrawString(line, printFont, Brushes.Black, leftMargin, yPos, New StringFormat)
            End If
            count = count + 4

            'Test for Normality
            Select Case SalesInStudy

                ' SalesInStudy picks the normality test: 0 fails, 1 to 25 uses a direct lookup, 26
                ' to 99 uses a binomial z-test, and anything else, including negatives, uses
                ' chi-square.
                Case 0
                    NormLookup = "Binomial"
                    ZTestLookup = "Failed"

                Case 1 To 25
                    NormLookup = "Binomial"
                    ZTestLookup = " "
                    RatiosAboutMean()
                    ' RatiosAboutMean has to run first, because the lookup reads the below-mean
                    ' and above-mean counts it sets.
                    DirectNormalityLookup(SalesInStudy, RatiosLTMean, RatiosGTMean, ZTestLookup)

                Case 26 To 99
                    NormLookup = "Binomial"
                    RatiosAboutMean()
                    If RatiosLTMean < RatiosGTMean Then
                        NumSmallerRatios2 = RatiosLTMean + (RatiosEQMean * 0.5)
                    Else
                        NumSmallerRatios2 = RatiosGTMean + (RatiosEQMean * 0.5)
                    End If
                    If NumRatios <> 0 Then
                        ' Same z formula as the median test, but it counts ratios about the mean
                        ' instead of about 1.
                        t = ((0.5 * (NumRatios - 1)) - NumSmallerRatios2) / Math.Sqrt(0.25 * NumRatios) 'Standard Statistics pg. 185
                        ZTestLookup = " "
                        zTableLookup(t, ZTestLookup)
                    Else
                        ZTestLookup = "Failed"
                    End If

                Case Else
                    NormLookup = "Chi-Square"
                    ZTestLookup = " "
                    ' Gets MeanRatio and StandardDeviation as computed above, so their earlier
                    ' guards affect this result.
                    ChiSquareTest(1, SalesInStudy, MeanRatio, StandardDeviation, ZTestLookup)

            End Select

            ' Pads the label to 58 characters, so the result lines up with the other lines.
            line = LSet(NormLookup & " Test for Normality", 58) & ZTestLookup
            yPos = topMargin + (count * printFont.GetHeight(e.Graphics))
            what_page_to_print()
            If do_i_print_this_page Then
                e.Graphics.DrawString(line, printFont, Brushes.Black, leftMargin, yPos, New StringFormat)
            End If
            count = count + 4

            '95% Confidence Interval
            line = "Confidence Interval" & Space(42) & "95%"
            ' Prints a fixed 95% label with no computed interval.
            yPos = topMargin + (count * printFont.GetHeight(e.Graphics))
            what_page_to_print()
            If do_i_print_this_page Then
                e.Graphics.DrawString(line, printFont, Brushes.Black, leftMargin, yPos, New StringFormat)
            End If
            count = count + 4

        Catch ex As Exception
            ' Any exception stops the page here. Lines not yet drawn are skipped and count stays
            ' where it reached.
            MsgBox("Print_Statistical_Summary rtn failed: " & ex.ToString)
        End Try

    End Sub

#End Region 'Print_Statistical_Summary


End Class
