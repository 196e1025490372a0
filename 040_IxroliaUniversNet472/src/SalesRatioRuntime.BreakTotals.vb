Partial Public Class SalesRatioRuntime
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads the break definitions U471Tnnn (365-byte records: card 2, item 3, Lo, 01-09, Hi of 30
    ''' each, the All field 30) into the break arrays. Unused entries are five spaces.
    ''' </summary>
    Sub Load_Break_Table()
        Dim buf As String
        Try
            ' The count and all 10 entries are reset before reading, so a missing file leaves no
            ' breaks defined.
            sales_ratio_break_max_tables = 0
            For srb = 1 To 10
                ' Five spaces give the "  " prefix that Print_Break_Total_Summary treats as no
                ' break.
                sales_ratio_break_card_item(srb) = Space(5)
                srt_break(srb) = Space(30)
                ' All 22 point columns are cleared because after deriving points the summary reads
                ' up to 21 entries for a break.
                For srt = 1 To 22
                    sales_ratio_break_point(srb, srt) = vbNullString
                Next
            Next
            sales_ratio_break_in_use_flag = System.IO.File.Exists(sales_ratio_break_pathfile)
            If Not sales_ratio_break_in_use_flag Then Exit Sub
            FileOpen(1, sales_ratio_break_pathfile, OpenMode.Binary)
            For srb = 1 To 10
                If EOF(1) Then Exit For
                buf = Space(365)
                FileGet(1, buf, , 0)
                If Mid(buf, 1, 2) = "  " Then Exit For
                sales_ratio_break_card_item(srb) = Mid(buf, 1, 5)
                For srt = 1 To 11
                    ' Point srt starts at column 6 + (srt - 1) × 30, so srt 11 (Hi) starts at
                    ' column 306 and the All field at 336.
                    sales_ratio_break_point(srb, srt) = Mid(buf, 6 + (srt - 1) * 30, 30)
                Next
                srt_break(srb) = Mid(buf, 336, 30)
                ' Holds the number of records read. Format_Break_Fields loops up to it.
                sales_ratio_break_max_tables = srb
            Next
            FileClose(1)
        Catch ex As Exception
            MsgBox("Load_Break_Table rtn failed: " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' One break page: the sales of work file 13 grouped by the break field's ranges, a
    ''' PrintBreaksSummary line per range, then the test of uniformity among the groups.
    ''' </summary>
    Sub Print_Break_Total_Summary(ByRef e As Object, ByRef yPos As Object, ByRef count As Object, ByRef leftMargin As Object, ByRef topMargin As Object, ByRef blackPen As Object)
        ' b selects the break record and also the b-th 30-character break field in each work file
        ' 13 record.
        Dim b As Integer = which_break_am_i_on
        Dim pts(22) As String
        Dim npts, nrec, r, g, n, n2, k, ft As Integer
        Dim ValidGroups, FirstRecord, SalesRatioRecord As Integer
        Dim ratio As Single
        Dim assessed, price As Double
        Dim fld, v, result As String
        Try
            If Mid(sales_ratio_break_card_item(b), 1, 2) = "  " Then
                line = Space(50) & "NO BREAKS SPECIFIED"
                Print_Break_Line(e, yPos, count, leftMargin, topMargin)
                Exit Sub
            End If
            srt_card_type = CInt(Mid(sales_ratio_break_card_item(b), 1, 2))
            srt_item_nr = CInt(Mid(sales_ratio_break_card_item(b), 3, 3))
            ' For field type 1, Break_Group compares the break values as text. For any other type
            ' it compares them with Val.
            ft = sel.nf_type(srt_card_type - 1, srt_item_nr - 1)
            DateItem = 0

            line = Space(40) & "BREAK TOTALS BY " & sel.card_names(srt_card_type - 1) & " " & Trim(Routines.WipeOut(sel.field_names(srt_card_type - 1, srt_item_nr - 1)))
            Print_Break_Line(e, yPos, count, leftMargin, topMargin)
            yPos = topMargin + (count * printFont.GetHeight(e.Graphics))
            what_page_to_print()
            If do_i_print_this_page Then
                e.Graphics.DrawLine(blackPen, leftMargin, yPos, leftMargin + 775, yPos)
            End If
            ' Adding 2 leaves a blank row under the rule.
            count = count + 2
            line = LSet("Range", 28) & "  Sales  " & RSet("Assessed", 12) & "  " & RSet("Sale Price", 12) & "   " & RSet("W.Mean", 6) & "  " & RSet("Mean", 6) & Space(5) & RSet("Median", 6) & Space(11) & RSet("StdDev", 6) & "   " & RSet("COD", 6) & " " & RSet("COV", 6)
            Print_Break_Line(e, yPos, count, leftMargin, topMargin)
            count = count + 1

            nrec = LOF(13) / 320
            ' The points entered for the break, unless All = Yes.
            npts = 0
            ' All = YES ignores the entered points and falls through to deriving them.
            If UCase(Mid(srt_break(b), 1, 3)) <> "YES" Then
                ' Non-blank points are packed into pts(1..npts) so gaps close up. For example, Lo,
                ' blank, 05 gives pts(1) = Lo and pts(2) = 05.
                For r = 1 To 11
                    v = Trim(Routines.WipeOut(sales_ratio_break_point(b, r)))
                    If v <> "" Then
                        npts += 1
                        pts(npts) = v
                    End If
                Next
            End If
            If npts = 0 Then
                ' Derive the points from the sorted break field of the valid sales.
                n = 0
                For r = 1 To nrec
                    Seek(13, (r - 1) * 320 + 1)
                    FileGet(13, ratio)
                    FileGet(13, assessed)
                    FileGet(13, price)
                    ' Sales with a zero price are skipped here and again when grouping.
                    If price = 0 Then Continue For
                    fld = Space(30)
                    ' The break field follows 20 bytes of ratio (Single), assessed and price
                    ' (Doubles) in each record. For b = 2 and r = 1 it starts at byte 21 + 30 =
                    ' 51.
                    Seek(13, (r - 1) * 320 + 21 + (b - 1) * 30)
                    FileGet(13, fld)
                    ' Each file 12 entry is 4 + 16 + 30 = 50 bytes: the ratio, padding and the
                    ' break field.
                    FilePut(12, ratio)
                    FilePut(12, Space(16))
                    FilePut(12, fld)
                    n += 1
                Next
                If n > 0 Then
                    n2 = n
                    FactorType = ft
                    ' FactorType is set only for the sort and then reset to 0.
                    SortItems(n, n2, b, k)
                    FactorType = 0
                    For r = 1 To 21
                        v = sales_ratio_break_point(b, r)
                        ' Reading stops at the first empty or null-led derived point.
                        If v = vbNullString OrElse Mid(v, 1, 1) = Chr(0) Then Exit For
                        npts += 1
                        pts(npts) = Trim(v)
                    Next
                End If
            End If

            ' File 13 is scanned once per range, with that range's totals reset before each scan.
            For g = 1 To npts
                SalesInStudy = 0
                BASS = 0
                BSP = 0
                BRO = 0
                BSU = 0
                RatiosLT1 = 0
                RatiosGT1 = 0
                RatiosEQ1 = 0
                RatiosLTMean = 0
                RatiosGTMean = 0
                RatiosEQMean = 0
                Median = 0
                CODM = 0
                ' SalesRatioRecord keeps counting across ranges, so FirstRecord marks where this
                ' range's saved ratios begin. RatiosAboutMean and ChiSquareTest reread them from
                ' there.
                FirstRecord = SalesRatioRecord + 1
                For r = 1 To nrec
                    Seek(13, (r - 1) * 320 + 1)
                    FileGet(13, ratio)
                    FileGet(13, assessed)
                    FileGet(13, price)
                    If price = 0 Then Continue For
                    fld = Space(30)
                    Seek(13, (r - 1) * 320 + 21 + (b - 1) * 30)
                    FileGet(13, fld)
                    If Break_Group(Trim(Routines.WipeOut(fld)), pts, npts, ft) <> g Then Continue For
                    SalesInStudy += 1
                    BASS = BASS + assessed
                    BSP = BSP + price
                    BRO = BRO + ratio
                    BSU = BSU + ratio * ratio
                    ' The file 12 entry is the ratio plus 46 spaces, the same 50-byte width used
                    ' when deriving points.
                    FilePut(12, ratio)
                    FilePut(12, Space(46))
                    RTO = ratio
                    ' The ratio is tagged with ValidGroups + 1, the group number this range
                    ' receives if PrintBreaksSummary counts it as valid.
                    SaveRatio(SalesRatioRecord, ValidGroups + 1)
                Next
                If SalesInStudy > 0 Then
                    n = SalesInStudy
                    n2 = SalesInStudy
                    k = SalesInStudy
                    SortItems(n, n2, 0, k)
                End If
                ' Each range is labeled from its lower point to the next one. The last range is
                ' open-ended and shows "pts(g) +".
                If g < npts Then
                    line = LSet(pts(g) & " - " & pts(g + 1), 28)
                Else
                    line = LSet(pts(g) & " +", 28)
                End If
                PrintBreaksSummary(ValidGroups, FirstRecord, e, yPos, count, leftMargin, topMargin, blackPen)
            Next

            ' The uniformity test needs at least two non-empty groups, with all saved ratios
            ' sorted first. Two groups use Mann-Whitney and three or more use Kruskal-Wallis.
            If ValidGroups > 1 Then
                n = SalesRatioRecord
                n2 = SalesRatioRecord
                SortRatios(n, n2, 0, SalesRatioRecord)
                result = " "
                If ValidGroups > 2 Then
                    KruskalWallisTest(SalesRatioRecord, ValidGroups, result)
                    line = "Kruskal-Wallis Test for Uniformity among Groups" & Space(11) & result
                Else
                    MannWhitneyTest(SalesRatioRecord, result)
                    line = "Mann-Whitney Test for Uniformity among Groups" & Space(13) & result
                End If
                count = count + 1
                Print_Break_Line(e, yPos, count, leftMargin, topMargin)
            End If
        Catch ex As Exception
            MsgBox("Print_Break_Total_Summary rtn failed: " & ex.ToString)
        End Try
    End Sub

    ''' <summary>The range (1..npts) of a break value: below point g+1 is range g, the last is open.</summary>
    Function Break_Group(ByVal v As String, ByVal pts() As String, ByVal npts As Integer, ByVal ft As Integer) As Integer
        ' A value below pts(2) falls in range 1, including values below pts(1). With points 10, 20
        ' and 30 read numerically: 5 gives 1, 25 fails 25 < 20 then passes 25 < 30 and gives 2,
        ' and 35 gives 3.
        For g As Integer = 2 To npts
            If ft = 1 Then
                If v < pts(g) Then Return g - 1
            Else
                If Val(v) < Val(pts(g)) Then Return g - 1
            End If
        Next
        Return npts
    End Function

    ''' <summary>
    ''' The line is placed at row count from topMargin. count advances even when the page is not
    ''' drawn, so later rows stay aligned.
    ''' </summary>
    Sub Print_Break_Line(ByRef e As Object, ByRef yPos As Object, ByRef count As Object, ByRef leftMargin As Object, ByRef topMargin As Object)
        yPos = topMargin + (count * printFont.GetHeight(e.Graphics))
        what_page_to_print()
        If do_i_print_this_page Then
            e.Graphics.DrawString(line, printFont, Brushes.Black, leftMargin, yPos, New StringFormat())
        End If
        count = count + 1
    End Sub

End Class
