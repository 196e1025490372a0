' Implements the statistical checks behind a sales ratio study: a normality test, either
' chi-square over eight bands or a direct lookup of ratios on the thinner side of the mean, then a
' rank test of assessment differences across groups, Kruskal-Wallis for several groups or
' Mann-Whitney for two. The rank tests and the chi-square test read ratio records from open file
' number 16, where each record is five bytes, a Single ratio followed by a Byte group number,
' addressed by 1-based byte position. Each test writes "Passed" or "Failed", or a skip message,
' into a ByRef result. The table lookups turn a statistic into that verdict at the .05 level.
' Stats sorts a 1-based array and derives summary figures, and Populate_lb_selfil_srch_criteria
' unpacks five search criteria from the shared temp_selfil_line string into shared arrays.
Imports System.Math

Partial Public Class SalesRatioRuntime
    Inherits System.Windows.Forms.Form

    Public Sub Populate_lb_selfil_srch_criteria()

        Dim SearchItemSet As Object

        Try

            ' Each criterion is a 33-character block starting at position 136, so item n starts at
            ' 136 + 33n; for example, item 2 starts at 202. The block holds four single-character
            ' codes, stored as character codes through Asc, followed by a 29-character search
            ' string (4 + 29 = 33).
            For SearchItemSet = 0 To 4

                selfil_srch_card_type(SearchItemSet) = Asc(Mid(temp_selfil_line, 33 * SearchItemSet + 136, 1))
                selfil_srch_item_nr(SearchItemSet) = Asc(Mid(temp_selfil_line, 33 * SearchItemSet + 137, 1))
                selfil_srch_condition(SearchItemSet) = Asc(Mid(temp_selfil_line, 33 * SearchItemSet + 138, 1))
                selfil_srch_relation(SearchItemSet) = Asc(Mid(temp_selfil_line, 33 * SearchItemSet + 139, 1))
                selfil_srch_string(SearchItemSet) = Mid(temp_selfil_line, 33 * SearchItemSet + 140, 29)

            Next
        Catch ex As Exception
            MsgBox("Populate_lb_srch_lines rtn failed: " & ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Compares the ratios of SalesInStudy consecutive records starting at FirstRecord with a
    ''' normal curve. The mean and standard deviation are supplied by the caller, so they must
    ''' describe the same records.
    ''' </summary>
    Public Sub ChiSquareTest(FirstRecord, SalesInStudy, MeanRatio, StandardDeviation, ByRef NormalityTestResult)

        Dim RatioBoundary(7) As Single
        Dim ChiSquareCrit As Single
        Dim ExpectedCount(8) As Integer
        Dim ObservedCount(8) As Integer
        Dim NextSaleRatio As Single
        Dim RatioGroup As Integer
        Dim Member As Integer
        Dim Boundary As Integer
        Dim ChiSquare As Single
        Dim GroupStat As Single

        ChiSquareCrit = 14.07 '.05 level of significance with 7 degrees of freedom
        Try
            ' The multipliers 0.52, 1.04 and 1.65 cut the normal curve into eight bands holding
            ' 20, 15, 10 and 5 percent on each side of the mean, which matches the expected shares
            ' assigned below.
            RatioBoundary(1) = MeanRatio - (1.65 * StandardDeviation)       'Establishing group boundaries
            RatioBoundary(2) = MeanRatio - (1.04 * StandardDeviation)
            RatioBoundary(3) = MeanRatio - (0.52 * StandardDeviation)
            RatioBoundary(4) = MeanRatio
            RatioBoundary(5) = MeanRatio + (0.52 * StandardDeviation)
            RatioBoundary(6) = MeanRatio + (1.04 * StandardDeviation)
            RatioBoundary(7) = MeanRatio + (1.65 * StandardDeviation)

            ' ExpectedCount is Integer, so each product is rounded with banker's rounding. For
            ' example, with 30 sales the counts are 2, 3, 4, 6, 6, 4, 3, 2, since 1.5 rounds to 2
            ' and 4.5 rounds to 4.
            ExpectedCount(1) = 0.05 * SalesInStudy      'Expected count based on Normal Distribution
            ExpectedCount(2) = 0.1 * SalesInStudy
            ExpectedCount(3) = 0.15 * SalesInStudy
            ExpectedCount(4) = 0.2 * SalesInStudy
            ExpectedCount(5) = 0.2 * SalesInStudy
            ExpectedCount(6) = 0.15 * SalesInStudy
            ExpectedCount(7) = 0.1 * SalesInStudy
            ExpectedCount(8) = 0.05 * SalesInStudy

            For Member = FirstRecord To FirstRecord + SalesInStudy - 1		'This loop counts ratios in groups 
                ' Record Member starts at byte (Member - 1) * 5 + 1 because each record is a
                ' 4-byte Single plus a 1-byte group number; only the ratio is read here.
                Seek(16, ((Member - 1) * 5) + 1)
                FileGet(16, NextSaleRatio, -1)

                RatioGroup = 0                                                 'Ratios placed in correct group
                ' The first boundary the ratio lies below decides its band. A ratio exactly equal
                ' to a boundary goes to the band above it, and a ratio at or above the last
                ' boundary falls through to band 8.
                For Boundary = 1 To 7
                    If NextSaleRatio < RatioBoundary(Boundary) Then
                        RatioGroup = Boundary
                        Exit For
                    End If
                Next Boundary
                If RatioGroup = 0 Then
                    RatioGroup = 8
                End If

                ObservedCount(RatioGroup) = ObservedCount(RatioGroup) + 1    'Update Observed Counts
            Next Member

            ChiSquare = 0
            For Member = 1 To 8                                          'Evaluating the test statistic
                ' Adds (observed - expected)^2 / expected for each of the eight bands.
                GroupStat = ((ObservedCount(Member) - ExpectedCount(Member)) ^ 2) / ExpectedCount(Member)
                ChiSquare = ChiSquare + GroupStat
            Next Member

            If ChiSquare <= ChiSquareCrit Then			        'Setting Normality test criterion
                NormalityTestResult = "Passed"
            Else
                NormalityTestResult = "Failed"
            End If
        Catch ex As Exception
            MsgBox("ChiSquareTest rtn failed: " & ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Used as a normality check that needs no bands. The smaller of the counts below and above the
    ''' mean must reach a minimum that depends on the sample size.
    ''' </summary>
    Public Sub DirectNormalityLookup(SalesInStudy, RatiosLTMean, RatiosGTMean, ByRef NormalityTestResult)

        Dim RatiosOnOneSideOfMean As Integer
        Dim MinimumRatios(25) As Integer

        Try
            ' The Minimum Ratios required on one side of the mean to avoid rejecting the hypothesis of normality
            ' are based on a .05 level of significance

            MinimumRatios(1) = 0
            MinimumRatios(2) = 0
            MinimumRatios(3) = 0
            MinimumRatios(4) = 0
            MinimumRatios(5) = 0
            MinimumRatios(6) = 1
            MinimumRatios(7) = 1
            MinimumRatios(8) = 1
            MinimumRatios(9) = 2
            MinimumRatios(10) = 2
            MinimumRatios(11) = 2
            MinimumRatios(12) = 3
            MinimumRatios(13) = 3
            MinimumRatios(14) = 3
            MinimumRatios(15) = 4
            MinimumRatios(16) = 4
            MinimumRatios(17) = 4
            MinimumRatios(18) = 5
            MinimumRatios(19) = 5
            MinimumRatios(20) = 6
            MinimumRatios(21) = 6
            MinimumRatios(22) = 6
            MinimumRatios(23) = 7
            MinimumRatios(24) = 7
            MinimumRatios(25) = 8

            ' Takes the thinner side of the mean. For example, 12 sales with 8 below and 4 above
            ' give 4, which meets the minimum of 3 and passes.
            If RatiosLTMean > RatiosGTMean Then
                RatiosOnOneSideOfMean = RatiosGTMean
            Else
                RatiosOnOneSideOfMean = RatiosLTMean
            End If

            ' SalesInStudy indexes the table directly, so only sample sizes 1 to 25 have a
            ' minimum.
            If RatiosOnOneSideOfMean >= MinimumRatios(SalesInStudy) Then
                NormalityTestResult = "Passed"
            Else
                NormalityTestResult = "Failed"
            End If
        Catch ex As Exception
            MsgBox("DirectNormalityLookup rtn failed: " & ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Tests whether ratios differ across GroupsInStudy groups using rank sums. Ranks are record
    ''' positions in file 16, so the code requires the records to be stored in ascending ratio
    ''' order, with group numbers from 1 to GroupsInStudy.
    ''' </summary>
    Public Sub KruskalWallisTest(SalesInStudy, GroupsInStudy, ByRef AssessmentDiffTestResult)

        Dim GroupSum(GroupsInStudy) As Single
        Dim GroupCount(GroupsInStudy) As Integer
        Dim GroupMember(30) As Single
        Dim GroupNumber As Byte
        Dim KruskalWallisTestStat As Single
        Dim PreviousRatio As Single
        Dim NextRatio As Single
        Dim TargetRatio As Single
        Dim Rank As Single
        Dim Member As Integer
        Dim SmallestGroupSize As Integer
        Dim Sigma As Single

        Try
            ' Despite its name, GroupMember holds chi-square critical values indexed by degrees of
            ' freedom from 1 to 30. The statistic is later compared against entry GroupsInStudy -
            ' 1.
            GroupMember(1) = 3.84 ' .05 level of significance for 1 degree of freedom
            GroupMember(2) = 5.99
            GroupMember(3) = 7.82
            GroupMember(4) = 9.49
            GroupMember(5) = 11.07
            GroupMember(6) = 12.59
            GroupMember(7) = 14.07
            GroupMember(8) = 15.51
            GroupMember(9) = 16.92
            GroupMember(10) = 18.31
            GroupMember(11) = 19.68
            GroupMember(12) = 21.03
            GroupMember(13) = 22.36
            GroupMember(14) = 23.68
            GroupMember(15) = 25.0
            GroupMember(16) = 26.3
            GroupMember(17) = 27.59
            GroupMember(18) = 28.87
            GroupMember(19) = 30.14
            GroupMember(20) = 31.41
            GroupMember(21) = 32.67
            GroupMember(22) = 33.92
            GroupMember(23) = 35.17
            GroupMember(24) = 36.42
            GroupMember(25) = 37.65
            GroupMember(26) = 38.88
            GroupMember(27) = 40.11
            GroupMember(28) = 41.34
            GroupMember(29) = 42.56
            GroupMember(30) = 43.77

            'Setting group stats to 0
            For Member = 1 To GroupsInStudy
                GroupCount(Member) = 0
                GroupSum(Member) = 0
            Next Member

            ' A sentinel far below any real ratio, so the first record is never treated as a tie
            ' with a previous one.
            PreviousRatio = -999999
            'Evaluating Rank Sums for each group
            For Member = 1 To SalesInStudy
                Seek(16, ((Member - 1) * 5) + 1)
                FileGet(16, TargetRatio, -1)
                FileGet(16, GroupNumber, -1)

                ' Ties are adjusted by half a rank toward the neighbor with the same ratio. For
                ' example, equal ratios at positions 4 and 5 both get rank 4.5.
                Rank = Member
                If TargetRatio = PreviousRatio Then Rank = Rank - 0.5

                If Member < SalesInStudy Then
                    ' Peeks at the next record's ratio to detect a tie ahead. The last record has
                    ' no successor, so it is skipped.
                    Seek(16, (Member * 5) + 1)
                    FileGet(16, NextRatio, -1)
                    If TargetRatio = NextRatio Then Rank = Rank + 0.5
                End If

                ' The group byte indexes the sums directly, so a group number outside 1 to
                ' GroupsInStudy cannot be counted.
                GroupSum(GroupNumber) = GroupSum(GroupNumber) + Rank
                GroupCount(GroupNumber) = GroupCount(GroupNumber) + 1
                PreviousRatio = TargetRatio
            Next Member

            SmallestGroupSize = GroupCount(1)
            'Checking that all groups have a minimum sample size
            For Member = 2 To GroupsInStudy
                If GroupCount(Member) < SmallestGroupSize Then SmallestGroupSize = GroupCount(Member)
            Next Member

            ' The statistic is computed only when every group has at least six members. This also
            ' keeps the division by GroupCount away from zero.
            If SmallestGroupSize > 5 Then
                Sigma = 0
                For Member = 1 To GroupsInStudy
                    Sigma = Sigma + ((GroupSum(Member) ^ 2) / GroupCount(Member))
                Next Member

                ' H = 12 / (N(N+1)) * Σ(R²/n) - 3(N+1), where R is a group's rank sum, n its size
                ' and N the total number of sales.
                KruskalWallisTestStat = ((12 / (SalesInStudy * (SalesInStudy + 1))) * Sigma) - (3 * (SalesInStudy + 1))
                If KruskalWallisTestStat <= GroupMember(GroupsInStudy - 1) Then
                    AssessmentDiffTestResult = "Passed"
                Else
                    AssessmentDiffTestResult = "Failed"
                End If
            Else
                AssessmentDiffTestResult = "Test not performed due to small sample size in one or more groups"
            End If

        Catch ex As Exception
            MsgBox("KruskalWallisTest rtn failed: " & ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Compares two groups by the same rank-sum reading of file 16 as KruskalWallisTest, so the
    ''' same ascending-order precondition applies. A group number of 1 counts as group one, and any
    ''' other value counts as group two.
    ''' </summary>
    Public Sub MannWhitneyTest(SalesInStudy, ByRef AssessmentDiffTestResult)

        Dim GroupOneCount As Integer = 0
        Dim GroupTwoCount As Integer = 0
        Dim GroupNumber As Byte
        Dim PreviousRatio As Single
        Dim NextRatio As Single
        Dim Rank As Single
        Dim GroupOneSum As Single = 0
        Dim GroupTwoSum As Single = 0
        Dim GroupOneStat As Single
        Dim GroupTwoStat As Single
        Dim SmallerGroupSize As Integer
        Dim LargerGroupSize As Integer
        Dim usmall As Single
        Dim TargetRatio As Single
        Dim Member As Integer
        Dim Sigma As Single

        Try
            'evaluating Rank Sums for both groups
            PreviousRatio = -999999
            For Member = 1 To SalesInStudy
                Seek(16, ((Member - 1) * 5) + 1)
                FileGet(16, TargetRatio, -1)
                FileGet(16, GroupNumber, -1)

                Rank = Member
                If TargetRatio = PreviousRatio Then Rank = Rank - 0.5

                If Member < SalesInStudy Then
                    Seek(16, (Member * 5) + 1)
                    FileGet(16, NextRatio, -1)
                    If TargetRatio = NextRatio Then Rank = Rank + 0.5
                End If

                If GroupNumber = 1 Then
                    GroupOneSum = GroupOneSum + Rank
                    GroupOneCount = GroupOneCount + 1
                Else
                    GroupTwoSum = GroupTwoSum + Rank
                    GroupTwoCount = GroupTwoCount + 1
                End If
                PreviousRatio = TargetRatio
            Next Member

            'Using the smaller group for smaller group sample size
            If GroupOneCount < GroupTwoCount Then
                SmallerGroupSize = GroupOneCount
                LargerGroupSize = GroupTwoCount
            Else
                SmallerGroupSize = GroupTwoCount
                LargerGroupSize = GroupOneCount
            End If

            ' U1 = n1*n2 + n1(n1+1)/2 - R1. For example, with n1 = 3, n2 = 4 and R1 = 6, U1 = 12 +
            ' 6 - 6 = 12, and the complementary U2 below is 0.
            GroupOneStat = (GroupOneCount * GroupTwoCount) + ((GroupOneCount * (GroupOneCount + 1)) / 2) - GroupOneSum

            ' For larger samples, U is converted to z = (U1 - n1*n2/2) / sqrt(n1*n2*(N+1)/12) and
            ' judged against the normal critical value.
            If SmallerGroupSize > 8 Or LargerGroupSize > 20 Then        'using normal approximation to get z
                Sigma = (GroupOneStat - ((GroupOneCount * GroupTwoCount) / 2)) / Sqrt(GroupOneCount * GroupTwoCount * (GroupOneCount + GroupTwoCount + 1) / 12)
                zTableLookup(Sigma, AssessmentDiffTestResult)
            Else
                ' Reached only when the smaller group has 8 or fewer members and the larger has at
                ' most 20. The U table covers larger groups of 9 to 20, so a larger group of 8 or
                ' fewer is not tested.
                If LargerGroupSize > 8 Then        ' lookup up U value in U table
                    GroupTwoStat = (GroupOneCount * GroupTwoCount) - GroupOneStat
                    ' The table lookup uses the smaller of U1 and U2, because the critical values
                    ' are lower bounds.
                    If GroupOneStat < GroupTwoStat Then usmall = GroupOneStat Else usmall = GroupTwoStat
                    uTableLookup(usmall, SmallerGroupSize, LargerGroupSize, AssessmentDiffTestResult)
                Else
                    AssessmentDiffTestResult = "Test not performed due to small sample size"
                End If
            End If

        Catch ex As Exception
            MsgBox("MannWhitneyTest rtn failed: " & ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Works on elements 1 to UBound, ignoring element 0. The array is sorted in place, and because
    ''' arrays are reference types, the caller's array is reordered even though the parameter is
    ''' passed ByVal.
    ''' </summary>
    Public Sub Stats(ByVal NumArray() As Single, ByRef Mean As Single, ByRef Median As Single,
    ByRef StanDev As Single, ByRef Min As Single, ByRef Max As Single)

        Dim SumSquared As Single		' SumSquared as Single
        Dim ArrayCount As Integer		' ArrayCount as Integer
        Dim Head As Integer				' Head as Integer
        Dim Tail As Integer				' Tail as Integer
        Dim TempVar As Single			' TempVar as Single
        Dim Sum As Single		' Sum as Single
        Dim Iterator As Integer

        Try
            ' When UBound is 0, nothing is computed and the ByRef outputs keep whatever values the
            ' caller passed in.
            ArrayCount = UBound(NumArray)

            If ArrayCount >= 1 Then
                ' Insertion sort in ascending order: each element shifts larger predecessors up
                ' one slot until its position is found.
                For Head = 2 To ArrayCount
                    TempVar = NumArray(Head)
                    'Sort Array
                    Tail = Head - 1
                    Do While TempVar < NumArray(Tail) And Tail > 0
                        NumArray(Tail + 1) = NumArray(Tail)
                        Tail = Tail - 1
                    Loop
                    NumArray(Tail + 1) = TempVar
                Next Head

                For Head = 1 To ArrayCount
                    Sum = Sum + NumArray(Head)
                    SumSquared = SumSquared + (NumArray(Head) ^ 2)
                Next Head

                Min = NumArray(1)
                Max = NumArray(ArrayCount)
                ' The two sides are equal only when ArrayCount is even. For 4 values, 5\2 = 2 =
                ' 4\2, so the median averages elements 2 and 3. For 5 values, 3 ≠ 2, so the median
                ' is element 3.
                If (ArrayCount + 1) \ 2 = ArrayCount \ 2 Then
                    Iterator = ArrayCount \ 2
                    Median = (NumArray(Iterator) + NumArray(Iterator + 1)) / 2
                Else
                    Median = NumArray((ArrayCount + 1) \ 2)
                End If
                Mean = Sum / ArrayCount
                If ArrayCount = 1 Then
                    StanDev = 0
                Else
                    ' Sample standard deviation from running sums: sqrt((Σx² - n*mean²) / (n -
                    ' 1)).
                    StanDev = Sqrt((SumSquared - (ArrayCount * Mean * Mean)) / (ArrayCount - 1))
                End If
            End If

        Catch ex As Exception
            MsgBox("Stats rtn failed: " & ex.ToString)
        End Try

    End Sub

    Public Sub TruncTrailZeros(ByRef A As String)
        Try
            ' Cuts the string at its first Chr(0) and drops everything after it. For example, "AB"
            ' & Chr(0) & "CD" becomes "AB", since InStr returns 3 and Mid keeps 2 characters.
            If InStr(A, Chr(0)) <> 0 Then A = Mid(A, 1, InStr(A, Chr(0)) - 1)
        Catch ex As Exception
            MsgBox("TruncTrailZeros rtn failed: " & ex.ToString)
        End Try
    End Sub

    Public Sub tTableLookup(ByVal tTestValue As Single, ByVal SalesInStudy As Integer, ByRef tTestResult As String)

        Dim tValue(34) As Single
        Dim DegFreedom As Integer
        Dim IndexVar As Integer

        Try
            tValue(1) = 12.706			'Setting Value table for dif in proportion test
            tValue(2) = 4.303				'For a two sided test with .05 significance
            tValue(3) = 3.182
            tValue(4) = 2.776
            tValue(5) = 2.571
            tValue(6) = 2.447
            tValue(7) = 2.365
            tValue(8) = 2.306
            tValue(9) = 2.262
            tValue(10) = 2.228
            tValue(11) = 2.201
            tValue(12) = 2.179
            tValue(13) = 2.16
            tValue(14) = 2.145
            tValue(15) = 2.131
            tValue(16) = 2.12
            tValue(17) = 2.11
            tValue(18) = 2.101
            tValue(19) = 2.093
            tValue(20) = 2.086
            tValue(21) = 2.08
            tValue(22) = 2.074
            tValue(23) = 2.069
            tValue(24) = 2.064
            tValue(25) = 2.06
            tValue(26) = 2.056
            tValue(27) = 2.052
            tValue(28) = 2.048
            tValue(29) = 2.045
            tValue(30) = 2.042
            tValue(31) = 2.021
            tValue(32) = 2
            tValue(33) = 1.98
            tValue(34) = 1.96

            ' Entries 1 to 30 are used directly by degrees of freedom. Beyond that, bands map to
            ' the rows for 40, 60 and 120 degrees of freedom and the limiting value 1.96. For
            ' example, 50 sales give 49 degrees of freedom, which selects index 32 and a critical
            ' value of 2.000.
            DegFreedom = SalesInStudy - 1
            Select Case DegFreedom 			'Setting Degrees of freedom for looking up t test value
                ' With fewer than two sales there are no degrees of freedom, so the test is
                ' reported as failed without a lookup.
                Case Is < 1
                    tTestResult = "Failed"
                    Exit Sub
                Case 1 To 30
                    IndexVar = DegFreedom
                Case 31 To 40
                    IndexVar = 31
                Case 41 To 60
                    IndexVar = 32
                Case 61 To 120
                    IndexVar = 33
                Case Else
                    IndexVar = 34
            End Select

            ' The comparison uses the absolute value because the test is two-sided.
            If Abs(tTestValue) <= tValue(IndexVar) Then 'Setting test statistic
                tTestResult = "Passed"
            Else
                tTestResult = "Failed"
            End If
        Catch ex As Exception
            MsgBox("tTableLookup rtn failed: " & ex.ToString)
        End Try

    End Sub

    Public Sub uTableLookup(ByVal SmallerU As Single, ByVal SmallerCount As Integer, ByVal LargerCount As Integer,
    ByRef AssessmentDiffTestResult As String)
        ' Each row is the smaller group size and holds twelve 3-character fields, one for each
        ' larger group size from 9 to 20. Val reads each field as a number, so a field such as
        ' "105" packed against its neighbor still parses correctly.
        Dim UStat(20) As String
        Dim UTestCrit As Single
        Try
            UStat(2) = "  0  0  0  1  1  1  1  1  2  2  2  2"   ' Stats for 2
            UStat(3) = "  2  3  3  4  4  5  5  6  6  7  7  8"   ' Stats for 3
            UStat(4) = "  4  5  6  7  8  9 10 11 11 12 13 13"   ' Stats for 4
            UStat(5) = "  7  8  9 11 12 13 14 15 17 18 19 20"   ' Stats for 5
            UStat(6) = " 10 11 13 14 16 17 19 21 22 24 25 27"   ' Stats for 6
            UStat(7) = " 12 14 16 18 20 22 24 26 28 30 32 34"   ' Stats for 7
            UStat(8) = " 15 17 19 22 24 26 29 31 34 36 38 41"   ' Stats for 8
            UStat(9) = " 17 20 23 26 28 31 34 37 39 42 45 48"   ' Stats for 9
            UStat(10) = " 20 23 26 29 33 36 39 42 45 48 52 55"   ' Stats for 10
            UStat(11) = " 23 26 30 33 37 40 44 47 51 55 58 62"   ' Stats for 11
            UStat(12) = " 26 29 33 37 41 45 49 53 57 61 65 69"   ' Stats for 12
            UStat(13) = " 28 33 37 41 45 50 54 59 63 67 72 76"   ' Stats for 13
            UStat(14) = " 31 36 40 45 50 55 59 64 67 74 78 83"   ' Stats for 14
            UStat(15) = " 34 39 44 49 54 59 64 70 75 80 85 90"   ' Stats for 15
            UStat(16) = " 37 42 47 53 59 64 70 75 81 86 92 98"   ' Stats for 16
            UStat(17) = " 39 45 51 57 63 67 75 81 87 93 99105"   ' Stats for 17
            UStat(18) = " 42 48 55 61 67 74 80 86 93 99106112"   ' Stats for 18
            UStat(19) = " 45 52 58 65 72 78 85 92 99106113119"   ' Stats for 19
            UStat(20) = " 48 55 62 69 76 83 90 98105112119127"   ' Stats for 20

            ' Sizes outside the table's rows and columns are reported as failed rather than looked
            ' up.
            If SmallerCount < 2 Or SmallerCount > 20 Or LargerCount < 9 Or LargerCount > 20 Then
                AssessmentDiffTestResult = "Failed"
            Else
                ' The column for the larger size starts at character (LargerCount - 9) * 3 + 1.
                ' For example, a smaller size of 5 and a larger size of 12 read characters 10 to
                ' 12 of row 5, " 11", giving a critical value of 11.
                UTestCrit = Val(Mid(UStat(SmallerCount), ((LargerCount - 9) * 3) + 1, 3))

                ' Small U values indicate a difference between groups, so a U at or below the
                ' critical value fails.
                If SmallerU <= UTestCrit Then
                    AssessmentDiffTestResult = "Failed"
                Else
                    AssessmentDiffTestResult = "Passed"
                End If
            End If

        Catch ex As Exception
            MsgBox("uTableLookup rtn failed: " & ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Two-sided check at the .05 level: a z value within ±1.96 passes. MannWhitneyTest calls it
    ''' for its large-sample case.
    ''' </summary>
    Public Sub zTableLookup(ByVal zValue As Single, ByRef BinomialTestResult As String)

        Dim zTestCrit As Single

        Try
            zTestCrit = 1.96 ' z value for .05 significance level
            If Abs(zValue) <= zTestCrit Then
                BinomialTestResult = "Passed"
            Else
                BinomialTestResult = "Failed"
            End If

        Catch ex As Exception
            MsgBox("zTableLookup rtn failed: " & ex.ToString)
        End Try

    End Sub

End Class
