' Sorts fixed-width records in place in two binary files opened under numbers 12 and 16, then
' derives statistics from the sorted data. SortItems orders the 50-byte records of file 12 with a
' gap-halving insertion sort. It then either fills sales_ratio_break_point with 21 break points,
' or finds the median and the deviation sums CODM and CODMEAN. Finally it empties file 12 by
' deleting and reopening it. SaveRatio appends RTO and a one-byte tag to file 16 and tallies
' ratios against 1, and SortRatios then orders those 5-byte records by ratio.
Imports System.IO

Partial Public Class SalesRatioRuntime
	Inherits System.Windows.Forms.Form

	Sub SortItems(ByRef SRT As Object, ByRef SRT1 As Object, ByRef SS As Object, ByRef SalesInStudy As Object)
		Dim x As String
		Dim y As String
		Dim BUField As String
		Dim B As String
		Dim X0 As Single
		Dim Y0 As Single
		Dim XBU As Single
		Dim YBU As Single
		Dim F0 As Single
		Dim AA As Double
		Dim BB As Double
		Dim F As Integer
		Dim G As Integer
		Dim FLD As String
		Dim II As Integer
		Dim JJ As Integer
		Dim KK As Integer
		Dim BD1 As System.DateTime
		Dim BD2 As System.DateTime

		Dim FLDBU2 As String
		Dim FLDBU1 As String
		Dim FLD1 As String
		Dim FLD2 As String
		Dim FLDBuf1 As String
		Dim FLDBuf2 As String
		Dim IndexBU1 As String
		Dim IndexBU2 As String

		Try
			FLDBU1 = vbNullString
			FLDBU2 = vbNullString

			FLD1 = vbNullString
			FLD2 = vbNullString
			IndexBU1 = vbNullString
			IndexBU2 = vbNullString

			' SRT is the gap and SRT1 the record count; for example, a starting gap of 8 is halved
			' to 4, 2 and then 1, and the final pass is a plain insertion sort.
			Do While SRT > 1
				SRT = SRT \ 2
				For F = 1 To SRT1 - SRT
					For G = F To 1 Step -SRT
						' Record G starts at byte (G-1)*50+1, so G=3 reads from byte 101.
						Seek(12, (G - 1) * 50 + 1)
						If SS Then
							B = Space(50)
							FileGet(12, B)
							' In text mode the sort key is characters 21 to 50, and the whole
							' 50-character record is kept so it can be swapped unchanged.
							FLDBU1 = Mid(B, 21, 30)
							IndexBU1 = B
						Else
							' In numeric mode a record is a 4-byte Single key followed by 46 bytes
							' of payload, which together fill 50 bytes.
							FileGet(12, X0)
							FLDBuf1 = Space(46)
							FileGet(12, FLDBuf1)
							XBU = X0
							FLD1 = FLDBuf1
						End If

						Seek(12, (G + SRT - 1) * 50 + 1)
						If SS Then
							B = Space(50)
							FileGet(12, B)
							FLDBU2 = Mid(B, 21, 30)
							IndexBU2 = B
						Else
							FileGet(12, Y0)
							FLDBuf2 = Space(46)
							FileGet(12, FLDBuf2)
							YBU = Y0
							FLD2 = FLDBuf2
						End If


						If SS Then
							If FactorType = 1 Then
								' FactorType 1 compares keys as strings; other types compare them
								' through Val. In both, an ordered pair jumps out of the inner
								' loop, because everything further back in this gap chain is
								' already ordered.
								If FLDBU1 <= FLDBU2 Then GoTo NextLoop2

								'          History
								B = IndexBU2
								Seek(12, (G - 1) * 50 + 1)
								FilePut(12, B)
								B = IndexBU1
								Seek(12, (G + SRT - 1) * 50 + 1)
								FilePut(12, B)
							Else
								If Val(FLDBU1) <= Val(FLDBU2) Then GoTo NextLoop2

								B = IndexBU2
								Seek(12, (G - 1) * 50 + 1)
								FilePut(12, B)
								B = IndexBU1
								Seek(12, (G + SRT - 1) * 50 + 1)
								FilePut(12, B)
							End If
						Else
							' Only an out-of-order pair is written back, with the two records
							' exchanging slots.
							If X0 <= Y0 Then GoTo NextLoop2
							Seek(12, ((G - 1) * 50) + 1)

							FilePut(12, YBU)
							FilePut(12, FLD2)
							Seek(12, (G + SRT - 1) * 50 + 1)

							FilePut(12, XBU)
							FilePut(12, FLD1)
						End If
					Next
NextLoop2:
				Next
			Loop
			'  is there space in the list
			If (FactorType = 1) And (SRT > 0) Then
				Seek(12, 1)
				If SS Then
					B = Space(50)
					FileGet(12, B)
					FLDBU1 = Mid(B, 21, 30)
					If Not FLDBU1 = StrDup(30, " "c) Then
						BUField = FLDBU1
						' This reads the last record, which after the ascending sort holds the
						' largest key.
						Seek(12, (LOF(12) / 50 - 1) * 50 + 1)
						B = Space(50)
						FileGet(12, B)
						FLD = Mid(B, 21, 30)
						' SPAN samples 20 evenly spaced records; for example, 100 records give
						' SPAN 5, so break points 2 to 20 come from the 6th, 11th and so on up to
						' the 96th record.
						SPAN = Int(LOF(12) / 50 / 20)
						sales_ratio_break_point(SS, 1) = Trim(Routines.WipeOut(BUField))

						For II = 1 To 19
							Seek(12, (II * SPAN) * 50 + 1)
							B = Space(50)
							FileGet(12, B)
							sales_ratio_break_point(SS, II + 1) = Trim(Routines.WipeOut(Mid(B, 21, 30)))
						Next

						sales_ratio_break_point(SS, 21) = Trim(Routines.WipeOut(FLD))

						' This pass removes adjacent duplicate break points by shifting later
						' entries left and padding with Chr(0) strings. It decrements JJ so the
						' same slot is tested again, and it stops at the first empty or padded
						' entry.
						For JJ = 1 To 21
							If sales_ratio_break_point(SS, JJ) = vbNullString Then Exit For
							If sales_ratio_break_point(SS, JJ) = StrDup(30, Chr(0)) Then Exit For
							If sales_ratio_break_point(SS, JJ) = sales_ratio_break_point(SS, JJ + 1) Then
								For KK = JJ + 1 To 21
									If sales_ratio_break_point(SS, KK + 1) = vbNullString Then
										sales_ratio_break_point(SS, KK) = StrDup(30, Chr(0))
									Else
										sales_ratio_break_point(SS, KK) = sales_ratio_break_point(SS, KK + 1)
									End If
								Next
								JJ = JJ - 1
							End If
						Next
					End If
					GoTo 16360
				End If
			End If
			'  Find the median
			For JJ = 1 To LOF(12) / 50
				Seek(12, (JJ - 1) * 50 + 1)
				If SS Then
					B = Space(50)
					FileGet(12, B)
					FLDBU1 = Mid(B, 21, 30)
					If FLDBU1 = StrDup(30, " "c) Then
						Continue For
					End If

					SalesInStudy = (SRT1 - JJ) + 1
					BB = Val(FLDBU1)
					Seek(12, (LOF(12) / 50 - 1) * 50 + 1)
					B = Space(50)
					FileGet(12, B)
					AA = Val(Mid(B, 21, 30))
				Else
					FileGet(12, X0)
					If X0 = 0 Then
						Continue For
					End If

					SalesInStudy = (SRT1 - JJ) + 1
					BB = X0
					Seek(12, (LOF(12) / 50 - 1) * 50 + 1)
					FileGet(12, X0)
					AA = X0
				End If

				GoTo NextLoop0
			Next
			SalesInStudy = 0
NextLoop0:

16240:
			If SS Then
			Else
				' If no filled record was found, the statistics are zeroed and the break-point and
				' deviation steps are skipped.
				If SalesInStudy / 2 <= 0 Then
					Median = 0
					CODM = 0
					CODMEAN = 0
					GoTo 16380
				ElseIf SalesInStudy Mod 2 <> 0 Then
					' For an odd count the middle filled record is used; with SRT1=10 and
					' SalesInStudy=7, II=4 gives zero-based offset 6, which is the 7th record.
					II = ((SalesInStudy \ 2) + 1)
					Seek(12, (II + SRT1 - SalesInStudy - 1) * 50 + 1)
					FileGet(12, Median)
				Else
					' For an even count the median is the average of the two middle filled
					' records.
					II = SalesInStudy \ 2
					Seek(12, (II + SRT1 - SalesInStudy - 1) * 50 + 1)
					FileGet(12, Median)

					Seek(12, (((II + 1) + SRT1 - SalesInStudy - 1) * 50) + 1)
					FileGet(12, F0)

					Median = (Median + F0) / 2

				End If
				GoTo 16360
			End If

16270:
			' With DateItem set, AA and BB are read as yyyyMMdd digits. The month picks a
			' 9-character slot of the name string, so month 03 starts at position 19. SPAN becomes
			' one twentieth of the day span.
			If Not DateItem = 0 Then
				y = Mid("  January February    March    April      May     June     July   AugustSeptember  October November December", CInt(((CDbl(Mid(CStr(AA), 5, 2)) - 1) * 9) + 1), 9) & Str(Mid(CStr(AA), 7, 2)) & ", " & Mid(CStr(AA), 1, 4)
				BD1 = CDate(y)
				x = Mid("  January February    March    April      May     June     July   AugustSeptember  October November December", CInt(((CDbl(Mid(CStr(BB), 5, 2)) - 1) * 9) + 1), 9) & Str(Mid(CStr(BB), 7, 2)) & ", " & Mid(CStr(BB), 1, 4)
				BD2 = CDate(x)
				SPAN = DateDiff(DateInterval.Day, BD2, BD1) / 20
			Else
				' For example, BB=100 and AA=300 give SPAN 10.
				SPAN = (AA - BB) / 20
			End If
			sales_ratio_break_point(SS, 1) = LTrim(Str(BB))
			Select Case FactorType
				Case 2, 5, 7, Is >= 9
16290:
					II = 1
					' For these factor types, break points step by 1 when the range is narrow,
					' otherwise by whole SPAN steps, until a point reaches AA.
					If SPAN <= 1 Then
16300:
						Do While Val(sales_ratio_break_point(SS, II)) < AA
							sales_ratio_break_point(SS, II + 1) = Mid(Str(BB + (1 * II)), 2)
							II += 1
						Loop
					Else
16310:
						Do While Val(sales_ratio_break_point(SS, II)) < AA
							sales_ratio_break_point(SS, II + 1) = Mid(Str(Int(BB + SPAN * II)), 2)
							II += 1
						Loop
					End If
				Case 3, 4, 6, 8
16350:
					' These factor types always produce 20 steps after BB, ending at BB+20*SPAN,
					' which equals AA.
					If Not DateItem = 0 Then
						For II = 1 To 20
							AA = SPAN * II
							sales_ratio_break_point(SS, II + 1) = Format(DateAdd(DateInterval.Day, AA, BD2), "yyyyMMdd")
						Next
					Else
						For II = 1 To 20
							sales_ratio_break_point(SS, II + 1) = LTrim(Str(BB + (SPAN * II)))
						Next
					End If
				Case Else
			End Select

16360:
			' CODM averages the absolute distance of each record's leading Single from Median over
			' every record in file 12, counting empty ones too.
			CODM = 0
			CODMEAN = 0
			For II = 1 To LOF(12) / 50
				Seek(12, (II - 1) * 50 + 1)
				FileGet(12, F0)
				CODM = CODM + System.Math.Abs(F0 - Median)
				CODMEAN = CODMEAN + Math.Abs(Median - (BRO / SalesInStudy))
			Next
			If LOF(12) / 50 = 0 Then
				CODM = 0
				CODMEAN = 0
			Else
				CODM = CODM / (LOF(12) / 50)
				CODMEAN = CODMEAN / (LOF(12) / 50)
			End If

16380:
			' Deleting and reopening under the same number leaves file 12 empty for the next run.
			FileClose(12)
			File.Delete(sales_ratio_temp_break_pathfile)
			FileOpen(12, sales_ratio_temp_break_pathfile, OpenMode.Binary)
		Catch ex As Exception
			' Errors are only shown, so the file may remain partly sorted.
			MsgBox("SortItems rtn failed: " & ex.ToString())
		End Try

	End Sub


	Sub SortRatios(ByRef SRT As Object, ByRef SRT1 As Object, ByRef SS As Object, ByRef SalesInStudy As Object)
		Dim II As Integer
		Dim JJ As Integer
		Dim X0 As Single
		Dim Y0 As Single
		Dim XBU As Byte
		Dim YBU As Byte

		Try
			' The record count comes from SalesInStudy, and the first pass uses half of it as the
			' gap.
			SRT = SalesInStudy
			SRT1 = SRT
			Do While SRT > 1
				SRT = SRT \ 2
				For II = 1 To SRT1 - SRT
					For JJ = II To 1 Step -SRT
						' Each ratio record is 5 bytes, a Single ratio followed by a tag byte, and
						' the tag moves with its ratio when records are swapped.
						Seek(16, (JJ - 1) * 5 + 1)
						FileGet(16, X0)
						FileGet(16, XBU)

						Seek(16, (JJ + SRT - 1) * 5 + 1)
						FileGet(16, Y0)
						FileGet(16, YBU)
						If X0 <= Y0 Then
							GoTo NextLoop2
						End If

						Seek(16, ((JJ - 1) * 5) + 1)
						FilePut(16, Y0)
						FilePut(16, YBU)

						Seek(16, (JJ + SRT - 1) * 5 + 1)
						FilePut(16, X0)
						FilePut(16, XBU)
					Next
NextLoop2:
				Next
			Loop
		Catch ex As Exception
			MsgBox("SortRatios rtn failed: " & ex.ToString())
		End Try

	End Sub


	Sub SaveRatio(ByRef SalesRatioRecord As Object, ByRef P As Object)
		Try
			' The counter is incremented before writing, so the first ratio lands at byte 1.
			SalesRatioRecord += 1
			Seek(16, ((SalesRatioRecord - 1) * 5) + 1)

			FilePut(16, RTO)
			FilePut(16, Chr(P))

			' Ratios within 0.0001 of 1 are counted as equal to 1.
			Select Case RTO
				Case Is < 0.9999
					RatiosLT1 += 1
				Case Is > 1.0001
					RatiosGT1 += 1
				Case Else
					RatiosEQ1 += 1
			End Select
		Catch ex As Exception
			MsgBox("SaveRatio rtn failed: " & ex.ToString())
		End Try

	End Sub
End Class
