' Computes means and sample standard deviations from running totals held in form fields, then
' prints them as a double-spaced, two-column statistical summary on a print page, along with case
' counts and highlight counts. The caller passes in the page event args, the margins and a shared
' line counter, all by reference. The method advances that counter by two for every line, so the
' caller can continue below the summary. Each line is drawn only if the do_i_print_this_page flag,
' read right after calling what_page_to_print, is True. The counter advances whether or not the
' line is drawn.
Option Strict Off
Option Explicit On
Imports System.Math
Imports VB = Microsoft.VisualBasic
Partial Public Class Form4
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	''' <summary>
	''' count comes in by reference and goes back to the caller 40 higher after a full run of 20
	''' lines. yPos is overwritten with the position of the last line, whether that line was drawn
	''' or skipped.
	''' </summary>
	Public Sub Print_Statistical_Summary(ByRef e As Object, ByRef yPos As Object, ByRef count As Object, ByRef leftMargin As Object, ByRef topMargin As Object, ByRef blackPen As Object)
		' All results are Single. Several variable names differ from the labels they are printed
		' under; for example, per_absmean prints as the mean of absolute difference. Follow the
		' label lines below when changing a figure.
		Dim abs_t_value, per_absmean, sd_score, abs_score, per_stdev, abs_stdev, ABS_MEAN, PER_MEAN_DEV, ABS_MEAN_DEV As Single

		Try
19860:		ABS_MEAN = 0
			' Every result starts at 0. Any statistic whose guard below fails, or all of them when
			' KS is 0, therefore prints as 0.00.
			PER_MEAN_DEV = 0
			sd_score = 0
			per_stdev = 0
			per_absmean = 0
			abs_stdev = 0
			ABS_MEAN_DEV = 0
			abs_score = 0
			abs_t_value = 0
			' When KS is 0, nothing is computed and every statistic line prints 0.00, but the
			' count lines still print their values.
			If KS <> 0 Then
				If VF12 <> 0 Then
					' Mean over VF12 cases; for example, TDIFF 30 over 10 cases gives 3.
					per_absmean = TDIFF / VF12
				End If
				If VF12 - 1 <> 0 Then
					' Sample standard deviation from a sum of squares: sqrt((sum of squares -
					' n*mean^2)/(n-1)). With values 1, 2 and 3, SDAD is 14, n is 3 and the mean is
					' 2, so (14-12)/2 = 1 and the result is 1. This needs per_absmean computed
					' first.
					abs_stdev = (Sqrt((SDAD - (VF12 * (per_absmean ^ 2))) / (VF12 - 1)))
				End If
				If KS - INVF1 <> 0 Then
					' The same mean-then-deviation pattern repeats with three more base counts: KS
					' - INVF1, KS - INVF2 and VF12 - INV12.
					ABS_MEAN = TDENO / (KS - INVF1)
				End If
				If KS - INVF1 - 1 <> 0 Then
					' Uses ABS_MEAN from the step just above, so these two steps must stay in this
					' order. The n-1 guard only rules out a zero divisor.
					sd_score = (Sqrt((F1OBS - (KS - INVF1) * (ABS_MEAN ^ 2)) / (KS - INVF1 - 1)))
				End If
				If KS - INVF2 <> 0 Then
					PER_MEAN_DEV = TNUMO / (KS - INVF2)
				End If
				If KS - INVF2 - 1 <> 0 Then
					' Same formula, with F2OBS as the sum of squares over KS - INVF2 cases and
					' PER_MEAN_DEV as the mean.
					per_stdev = (Sqrt((F2OBS - (KS - INVF2) * (PER_MEAN_DEV ^ 2)) / (KS - INVF2 - 1)))
				End If
				If VF12 - INV12 <> 0 Then
					' The divisor VF12 - INV12 is the same count printed as valid cases for
					' percentage difference.
					ABS_MEAN_DEV = TPDIF / (VF12 - INV12)
				End If
				If VF12 - INV12 - 1 <> 0 Then
					abs_score = (Sqrt((SDPD - (VF12 - INV12) * (ABS_MEAN_DEV ^ 2)) / (VF12 - INV12 - 1)))
				End If
				' t = sqrt(VF12) * mean / deviation, e.g. VF12=10, mean 3, deviation 2 gives
				' about 4.74. It stays 0 whenever the deviation is 0, including the single-case case.
				If abs_stdev <> 0 Then
					abs_t_value = Sqrt(VF12) * per_absmean / abs_stdev
				End If
			End If

19970:		line = "STATISTICAL SUMMARY"
			' Each line sits count font heights below the top margin. Because count grows by 2 per
			' line, the lines are double-spaced.
			yPos = topMargin + count * printFont.GetHeight(e.Graphics)
			what_page_to_print()
			' Drawing is skipped when the flag is False, but count still advances below, so every
			' line keeps the same position whichever page is being printed.
			If do_i_print_this_page = True Then
				e.Graphics.DrawString(line, printFont, System.Drawing.Brushes.Black, leftMargin, yPos, New System.Drawing.StringFormat)
			End If
			count = count + 2

			' The label is padded or cut to 60 characters and the value right-aligned in 14,
			' giving fixed 74-character rows. RSet cuts any value longer than 14 characters.
			line = VB.LSet("Total Number of Cases", 60) & VB.RSet(CStr(KS), 14)
			yPos = topMargin + count * printFont.GetHeight(e.Graphics)
			what_page_to_print()
			If do_i_print_this_page = True Then
				e.Graphics.DrawString(line, printFont, System.Drawing.Brushes.Black, leftMargin, yPos, New System.Drawing.StringFormat)
			End If
			count = count + 2

			line = VB.LSet("Number of Valid Cases for Calculating Absolute   Difference", 60) & VB.RSet(CStr(VF12), 14)
			yPos = topMargin + count * printFont.GetHeight(e.Graphics)
			what_page_to_print()
			If do_i_print_this_page = True Then
				e.Graphics.DrawString(line, printFont, System.Drawing.Brushes.Black, leftMargin, yPos, New System.Drawing.StringFormat)
			End If
			count = count + 2

			' Prints VF12 - INV12, matching the divisor used for ABS_MEAN_DEV.
			line = VB.LSet("Number of Valid Cases for Calculating Percentage Difference", 60) & VB.RSet(CStr(VF12 - INV12), 14)
			yPos = topMargin + count * printFont.GetHeight(e.Graphics)
			what_page_to_print()
			If do_i_print_this_page = True Then
				e.Graphics.DrawString(line, printFont, System.Drawing.Brushes.Black, leftMargin, yPos, New System.Drawing.StringFormat)
			End If
			count = count + 2

			' The format gives thousands separators and two decimals; for example, 1234.5 prints
			' as 1,234.50.
			line = VB.LSet("Mean of Comparison Factor #1 ", 60) & VB.RSet(Format(ABS_MEAN, "###,###,##0.00"), 14)
			yPos = topMargin + count * printFont.GetHeight(e.Graphics)
			what_page_to_print()
			If do_i_print_this_page = True Then
				e.Graphics.DrawString(line, printFont, System.Drawing.Brushes.Black, leftMargin, yPos, New System.Drawing.StringFormat)
			End If
			count = count + 2

			line = VB.LSet("Standard Deviation of Comparison Factor #1 ", 60) & VB.RSet(Format(sd_score, "###,###,##0.00"), 14)
			yPos = topMargin + count * printFont.GetHeight(e.Graphics)
			what_page_to_print()
			If do_i_print_this_page = True Then
				e.Graphics.DrawString(line, printFont, System.Drawing.Brushes.Black, leftMargin, yPos, New System.Drawing.StringFormat)
			End If
			count = count + 2

			line = VB.LSet("Mean of Comparison Factor #2 ", 60) & VB.RSet(Format(PER_MEAN_DEV, "###,###,##0.00"), 14)
			yPos = topMargin + count * printFont.GetHeight(e.Graphics)
			what_page_to_print()
			If do_i_print_this_page = True Then
				e.Graphics.DrawString(line, printFont, System.Drawing.Brushes.Black, leftMargin, yPos, New System.Drawing.StringFormat)
			End If
			count = count + 2

			line = VB.LSet("Standard deviation of Comparison Factor #2 ", 60) & VB.RSet(Format(per_stdev, "###,###,##0.00"), 14)
			yPos = topMargin + count * printFont.GetHeight(e.Graphics)
			what_page_to_print()
			If do_i_print_this_page = True Then
				e.Graphics.DrawString(line, printFont, System.Drawing.Brushes.Black, leftMargin, yPos, New System.Drawing.StringFormat)
			End If
			count = count + 2

			' The absolute-difference mean printed here is per_absmean, not ABS_MEAN.
			line = VB.LSet("Mean of Absolute Difference ", 60) & VB.RSet(Format(per_absmean, "###,###,##0.00"), 14)
			yPos = topMargin + count * printFont.GetHeight(e.Graphics)
			what_page_to_print()
			If do_i_print_this_page = True Then
				e.Graphics.DrawString(line, printFont, System.Drawing.Brushes.Black, leftMargin, yPos, New System.Drawing.StringFormat)
			End If
			count = count + 2

			line = VB.LSet("Standard Deviation of Absolute Difference ", 60) & VB.RSet(Format(abs_stdev, "###,###,##0.00"), 14)
			yPos = topMargin + count * printFont.GetHeight(e.Graphics)
			what_page_to_print()
			If do_i_print_this_page = True Then
				e.Graphics.DrawString(line, printFont, System.Drawing.Brushes.Black, leftMargin, yPos, New System.Drawing.StringFormat)
			End If
			count = count + 2

			line = VB.LSet("Mean of Absolute Percentage Difference ", 60) & VB.RSet(Format(ABS_MEAN_DEV, "###,###,##0.00"), 14)
			yPos = topMargin + count * printFont.GetHeight(e.Graphics)
			what_page_to_print()
			If do_i_print_this_page = True Then
				e.Graphics.DrawString(line, printFont, System.Drawing.Brushes.Black, leftMargin, yPos, New System.Drawing.StringFormat)
			End If
			count = count + 2

			line = VB.LSet("Standard Deviation of Percentage Difference ", 60) & VB.RSet(Format(abs_score, "###,###,##0.00"), 14)
			yPos = topMargin + count * printFont.GetHeight(e.Graphics)
			what_page_to_print()
			If do_i_print_this_page = True Then
				e.Graphics.DrawString(line, printFont, System.Drawing.Brushes.Black, leftMargin, yPos, New System.Drawing.StringFormat)
			End If
			count = count + 2

			' The highlight counts AH1 to AH3 and PH1 to PH3 print as plain CStr values, without
			' number formatting.
			line = VB.LSet("Number of Absolute Highlights  -  1", 60) & VB.RSet(CStr(AH1), 14)
			yPos = topMargin + count * printFont.GetHeight(e.Graphics)
			what_page_to_print()
			If do_i_print_this_page = True Then
				e.Graphics.DrawString(line, printFont, System.Drawing.Brushes.Black, leftMargin, yPos, New System.Drawing.StringFormat)
			End If
			count = count + 2

			line = VB.LSet("Number of Absolute Highlights  -  2", 60) & VB.RSet(CStr(AH2), 14)
			yPos = topMargin + count * printFont.GetHeight(e.Graphics)
			what_page_to_print()
			If do_i_print_this_page = True Then
				e.Graphics.DrawString(line, printFont, System.Drawing.Brushes.Black, leftMargin, yPos, New System.Drawing.StringFormat)
			End If
			count = count + 2

			line = VB.LSet("Number of Absolute Highlights  -  3", 60) & VB.RSet(CStr(AH3), 14)
			yPos = topMargin + count * printFont.GetHeight(e.Graphics)
			what_page_to_print()
			If do_i_print_this_page = True Then
				e.Graphics.DrawString(line, printFont, System.Drawing.Brushes.Black, leftMargin, yPos, New System.Drawing.StringFormat)
			End If
			count = count + 2

			line = VB.LSet("Number of Absolute Percentage Highlights  -  1", 60) & VB.RSet(CStr(PH1), 14)
			yPos = topMargin + count * printFont.GetHeight(e.Graphics)
			what_page_to_print()
			If do_i_print_this_page = True Then
				e.Graphics.DrawString(line, printFont, System.Drawing.Brushes.Black, leftMargin, yPos, New System.Drawing.StringFormat)
			End If
			count = count + 2

			line = VB.LSet("Number of Absolute Percentage Highlights  -  2", 60) & VB.RSet(CStr(PH2), 14)
			yPos = topMargin + count * printFont.GetHeight(e.Graphics)
			what_page_to_print()
			If do_i_print_this_page = True Then
				e.Graphics.DrawString(line, printFont, System.Drawing.Brushes.Black, leftMargin, yPos, New System.Drawing.StringFormat)
			End If
			count = count + 2

			line = VB.LSet("Number of Absolute Percentage Highlights  -  3", 60) & VB.RSet(CStr(PH3), 14)
			yPos = topMargin + count * printFont.GetHeight(e.Graphics)
			what_page_to_print()
			If do_i_print_this_page = True Then
				e.Graphics.DrawString(line, printFont, System.Drawing.Brushes.Black, leftMargin, yPos, New System.Drawing.StringFormat)
			End If
			count = count + 2

			' abs_t_value stays 0 when its guard skipped the calculation, so that case prints the
			' same as a computed zero.
			line = VB.LSet("Absolute t - Value for Absolute Difference ", 60) & VB.RSet(Format(abs_t_value, "###,###,##0.00"), 14)
			yPos = topMargin + count * printFont.GetHeight(e.Graphics)
			what_page_to_print()
			If do_i_print_this_page = True Then
				e.Graphics.DrawString(line, printFont, System.Drawing.Brushes.Black, leftMargin, yPos, New System.Drawing.StringFormat)
			End If
			count = count + 2

			' The t-value has VF12 - 1 degrees of freedom. It prints -1 when VF12 is 0.
			line = VB.LSet("Degrees of Freedom ", 60) & VB.RSet(CStr(VF12 - 1), 14)
			yPos = topMargin + count * printFont.GetHeight(e.Graphics)
			what_page_to_print()
			If do_i_print_this_page = True Then
				e.Graphics.DrawString(line, printFont, System.Drawing.Brushes.Black, leftMargin, yPos, New System.Drawing.StringFormat)
			End If
			count = count + 2

		Catch ex As Exception
			' Any exception stops the summary at the failing line and shows a message box. count
			' keeps the increments already made, so the caller continues from that point.
			MsgBox("Print_Statistical_Summary rtn failed: " & ex.ToString())
		End Try

	End Sub
#End Region 
End Class
