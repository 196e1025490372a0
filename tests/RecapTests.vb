Imports Forms = System.Windows.Forms
Imports Ixrolia.Univers.Recap

''' <summary>
''' Recap (044): load a saved recap, build a new one from the sample's parcels, and the detail and summary previews,
''' through Panel and RecapList on a sample copy. The modal windows are answered from a timer: each message box is
''' noted and closed, the recap list gets the test's answer, and a preview is closed once its pages are made.
''' </summary>
Public Class RecapTests
    Implements IDisposable

    ''' <summary>
    ''' These flags let reflection reach the private instance fields and methods of Panel and of the
    ''' WinForms forms used below.
    ''' </summary>
    Private Const Hidden As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
    Private ReadOnly messages As New List(Of String)
    Private ReadOnly pages As New List(Of Integer)
    Private listAnswer As Action(Of RecapList)
    ''' <summary>
    ''' A 100 ms timer keeps ticking inside every modal loop a test opens, so it can answer windows
    ''' that would otherwise block the test.
    ''' </summary>
    Private WithEvents answerTimer As New Forms.Timer With {.Interval = 100}

    Public Sub New()
        ' The timer starts before any test body runs, so windows opened by the first click are
        ' already answered.
        answerTimer.Start()
    End Sub

    ''' <summary>
    ''' Dispose closes whatever is still open, so a failing test does not leave a modal window
    ''' behind for the next one.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        answerTimer.Stop()
        ' ToList snapshots OpenForms, because closing a form removes it from the collection during
        ' the loop.
        For Each f As Forms.Form In Forms.Application.OpenForms.Cast(Of Forms.Form)().ToList()
            f.Close()
        Next
    End Sub

    Private Sub Answer(ByVal sender As Object, ByVal e As EventArgs) Handles answerTimer.Tick
        For Each f As Forms.Form In Forms.Application.OpenForms.Cast(Of Forms.Form)().ToList()
            ' Forms that are not visible are skipped, since they have nothing to answer yet or are
            ' already closing.
            If Not f.Visible Then Continue For
            ' The message box is recognised by its implementation type name, and its text is read
            ' from a private field. Recording the text lets tests assert the exact sequence of
            ' messages.
            If f.GetType().Name = "MessageBoxForm" Then
                messages.Add(CStr(f.GetType().GetField("msgbox_text", Hidden).GetValue(f)))
                f.Close()
                ' Each tick handles one window and returns. Any window it brings up is handled on
                ' a later tick.
                Return
            End If
            If TypeOf f Is RecapList AndAlso listAnswer IsNot Nothing Then
                Dim act As Action(Of RecapList) = listAnswer
                ' listAnswer is cleared before it runs, so the answer is given once even if the
                ' list stays open for later ticks.
                listAnswer = Nothing
                ' Run after this tick: a message box the answer brings needs the timer ticking again.
                f.BeginInvoke(act, f)
                Return
            End If
            ' A preview is recorded and closed only after PageCount shows its pages have been
            ' made.
            If TypeOf f Is UniversPreview AndAlso CType(f, UniversPreview).PageCount > 0 Then
                pages.Add(CType(f, UniversPreview).PageCount)
                f.Close()
                Return
            End If
            If TypeOf f Is Forms.PrintPreviewDialog Then
                ' The private page_infos array stays null until the print preview has generated
                ' its pages. Its length is then the page count.
                Dim made As Array = GetType(Forms.PrintPreviewControl).GetField("page_infos", Hidden).GetValue(CType(f, Forms.PrintPreviewDialog).PrintPreviewControl)
                If made IsNot Nothing Then
                    pages.Add(made.Length)
                    f.Close()
                    Return
                End If
            End If
        Next
    End Sub

    Private Shared Function Open(ByVal ws As String) As Panel
        ' The Panel works on the folder that TestData.Workstation gives for ws and is shown before
        ' the test clicks it.
        Dim p As New Panel(TestData.Workstation(ws), Nothing)
        p.Show()
        Return p
    End Function

    ''' <summary>A recap line as Export_Write lays it out.</summary>
    Private Shared Function Line(ByVal typeCode As String, ByVal account As String, ByVal owner As String, ByVal qty As String, ByVal value As String, Optional ByVal mapBlockLot As String = "") As String
        ' Columns are fixed: code 1-9, account 10-29, map-block-lot right-aligned 30-49, owner
        ' 50-69, quantity right-aligned 70-79, value right-aligned 80-91.
        Return LSet(typeCode, 9) & LSet(account, 20) & RSet(mapBlockLot, 20) & LSet(owner, 20) & RSet(qty, 10) & RSet(value, 12)
    End Function

    Private Shared Function Field(Of T)(ByVal p As Panel, ByVal name As String) As T
        Return CType(GetType(Panel).GetField(name, Hidden).GetValue(p), T)
    End Function

    ''' <summary>
    ''' Fill stands in for a finished run. It loads the lines, sets data_max to the last index,
    ''' stamps the date and time, and enables both view buttons.
    ''' </summary>
    Private Shared Sub Fill(ByVal p As Panel, ByVal ParamArray lines() As String)
        For i As Integer = 0 To lines.Length - 1
            p.data_collection(i) = lines(i)
        Next
        p.data_max = lines.Length - 1
        p.File_DateString = "12-01-2026"
        p.File_TimeString = "10:20:30"
        p.Button_View_Detail.Enabled = True
        p.Button_View_Summary.Enabled = True
    End Sub

    ''' <summary>
    ''' The five lines form four classes. ALND01 has two lines (4,000 + 36,000 = 40,000); ALND03,
    ''' BLDG101 and BLDGRGA have one line each.
    ''' </summary>
    Private Shared ReadOnly Classes() As String = {
        Line("ALND01", "0102-006", "BROWN DAVID", "1.0", "36,000"),
        Line("ALND01", "0101-001", "SMITH JOHN & MARY", "1.0", "4,000"),
        Line("ALND03", "0201-010", "MAIN STREET RETAIL L", "1.0", "120,000"),
        Line("BLDG101", "0102-006", "BROWN DAVID", "1.0", "140,000"),
        Line("BLDGRGA", "0102-006", "BROWN DAVID", "2.0", "12,000")}

    <Fact>
    Public Sub StartRecapListsSavedRecapsAndLoadsTheChosenOne()
        Dim ws As String = TestData.Sample()
        ' A saved recap starts with its "date,time" stamp line, followed by recap lines. The list
        ' shows that stamp next to the path.
        IO.File.WriteAllText(IO.Path.Combine(ws, "UVRECAP.S04"), "12-01-2026,10:20:30" & vbCrLf & Classes(0) & vbCrLf & Classes(2) & vbCrLf)
        Using p As Panel = Open(ws)
            Dim listed As String = Nothing
            listAnswer = Sub(l)
                             listed = CStr(l.ListBox1.Items(0))
                             l.ListBox1.SelectedIndex = 0
                             ' ListBox has no PerformClick, so its protected OnClick is invoked to
                             ' fire the list's click handling on the selected entry.
                             GetType(Forms.Control).GetMethod("OnClick", Hidden).Invoke(l.ListBox1, New Object() {EventArgs.Empty})
                         End Sub
            ' The click opens RecapList modally. The timer answers it by choosing entry 0, then
            ' closes the "Recap File Loaded" box.
            p.Button_Start_Recap.PerformClick()
            Assert.Equal(p.MyPath & "\UVRECAP.S04,  File Datetime Stamp = 12-01-2026,10:20:30", listed)
            Assert.Equal({"Recap File Loaded"}, messages)
            ' Two lines were saved, so data_max, the last index, is 1.
            Assert.Equal(1, p.data_max)
            Assert.Equal(Classes(2), p.data_collection(1))
            Assert.Equal("10:20:30", p.File_TimeString)
            Assert.True(p.Button_View_Detail.Enabled And p.Button_View_Summary.Enabled And Not p.Button_Start_Recap.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub StartRecapTwiceBuildsAndSavesTheSortedRecap()
        Dim ws As String = TestData.Sample()
        Using p As Panel = Open(ws)
            ' The first click brings up the saved-recap list, which this answer quits. The second
            ' click then runs a new recap.
            listAnswer = Sub(l) l.Button_Quit.PerformClick()
            p.Button_Start_Recap.PerformClick()
            p.Button_Start_Recap.PerformClick()
            Assert.Equal({"Recap Collection/Sorting Finished"}, messages)
            ' The working file UVRECAP.00, which the merge test below uses as input, must not be
            ' left after the run.
            Assert.False(IO.File.Exists(IO.Path.Combine(ws, "UVRECAP.00")))
            Dim lines() As String = IO.File.ReadAllLines(IO.Path.Combine(ws, "UVRECAP.S00"))
            Assert.Matches("^\d\d-\d\d-\d{4},\d\d:\d\d:\d\d$", lines(0))
            ' 8 parcels: 10 land lines, 6 dwellings, 4 commercial buildings, 4 pavings, 6 garages.
            Assert.Equal(31, lines.Length)
            ' Saved lines gain the map-block-lot column, here 0102-00-006 for account 0102-006.
            Assert.Equal(Line("ALND01", "0102-006", "BROWN DAVID", "1.0", "36,000", "0102-00-006"), lines(1))
            ' Each key is the code (columns 1-9) plus the owner (columns 50-69). Ordinal order of
            ' these keys proves the lines are sorted by code, then owner.
            Dim keys As List(Of String) = lines.Skip(1).Select(Function(l) Left(l, 9) & Mid(l, 50, 20)).ToList()
            Assert.Equal(keys.OrderBy(Function(k) k, StringComparer.Ordinal), keys)
            Assert.True(p.Button_View_Detail.Enabled And p.Button_View_Summary.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub QuitWhileTheRecapRunsStopsItWithNothingSavedOrLeftOpen()
        ' The Quit handler and the run's abort branch each show the message; Quit while sorting by name has no branch.
        For Each stage As String In {"Collecting Data", "Merge Dups", "Sorting by Code", "Sorting by Name"}
            Dim ws As String = TestData.Sample()
            messages.Clear()
            Using p As Panel = Open(ws)
                Dim quitAt As String = stage
                ' Quit is clicked while the label shows the stage, so the run's next DoEvents handles it.
                AddHandler p.Label2.TextChanged, Sub() If p.Label2.Text = quitAt Then p.BeginInvoke(New Action(AddressOf p.Button_Quit.PerformClick))
                listAnswer = Sub(l) l.Button_Quit.PerformClick()
                p.Button_Start_Recap.PerformClick()
                p.Button_Start_Recap.PerformClick()
                Assert.Equal(Enumerable.Repeat("Recap processing aborted", If(stage = "Sorting by Name", 1, 2)), messages)
                ' No sorted recap may be saved from an aborted run.
                Assert.Empty(IO.Directory.GetFiles(ws, "UVRECAP.S*"))
                For Each f As String In IO.Directory.GetFiles(ws, "UVRECAP.*")
                    ' Opening with FileShare.None throws if the run still holds a stream on the
                    ' file, so this checks that nothing is left open.
                    IO.File.Open(f, IO.FileMode.Open, IO.FileAccess.ReadWrite, IO.FileShare.None).Close()
                Next
            End Using
        Next
    End Sub

    <Fact>
    Public Sub CancelWhenAllHundredSortedRecapsExistAbortsTheRun()
        Dim ws As String = TestData.Sample()
        ' S00 to S99 all exist, so a new run finds no free sorted-recap name.
        For i As Integer = 0 To 99
            IO.File.WriteAllText(IO.Path.Combine(ws, "UVRECAP.S" & i.ToString("00")), "")
        Next
        Using p As Panel = Open(ws)
            listAnswer = Sub(l) l.Button_Quit.PerformClick()
            p.Button_Start_Recap.PerformClick()
            p.Button_Start_Recap.PerformClick()
            ' The timer closes the question unanswered, which is Cancel.
            Assert.Equal({"You have 100 sorted recaps.", "Recap processing aborted"}, messages.Select(Function(m) Split(m, "  ")(0)))
            ' The summary button stays disabled because no recap was produced.
            Assert.False(p.Button_View_Summary.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub ViewDetailPreviewsOnePagePerClassWithItsSubtotal()
        Using p As Panel = Open(TestData.Sample())
            Fill(p, Classes)
            p.Button_View_Detail.PerformClick()
            ' One page per class gives four pages for the four classes in Classes.
            Assert.Equal({4}, pages)
            ' Codes keep the nine-character padding of their column.
            Assert.Equal({"ALND01   ", "ALND03   ", "BLDG101  ", "BLDGRGA  "}, Field(Of String())(p, "code_total_code").Take(4))
            Assert.Equal({"HOMESITE    ", "COMM SITE   ", "RESIDENTIAL DWELLING", "DETACHED GARAGE"}, Field(Of String())(p, "code_total_cat").Take(4))
            Assert.Equal({2, 1, 1, 1}, Field(Of Integer())(p, "code_total_count").Take(4))
            Assert.Equal({40000, 120000, 140000, 12000}, Field(Of Integer())(p, "code_total_value").Take(4))
        End Using
    End Sub

    <Fact>
    Public Sub ViewSummaryPreviewsTheClassesWithLandAndBuildingTotals()
        Using p As Panel = Open(TestData.Sample())
            Fill(p, Classes)
            p.Button_View_Summary.PerformClick()
            Assert.Equal({1}, pages)
            ' The land lines ALND01 x2 and ALND03 give count 3, quantity 3.0 and 36,000 + 4,000 +
            ' 120,000 = 160,000. BLDG101 and BLDGRGA give count 2, quantity 1.0 + 2.0 and 140,000
            ' + 12,000 = 152,000.
            Assert.Equal({3, 2}, Field(Of Integer())(p, "grand_total_count"))
            Assert.Equal({3.0F, 3.0F}, Field(Of Single())(p, "grand_total_qty"))
            Assert.Equal({160000, 152000}, Field(Of Integer())(p, "grand_total_value"))
        End Using
    End Sub

    <Fact>
    Public Sub MergeFoldsNeighbourLinesAndTheSortsOrderByCodeThenOwnerFromTheFirstLine()
        Dim ws As String = TestData.Sample()
        ' The two DOYLE ALND02 lines are neighbours with the same account, so they should merge.
        ' The other lines arrive out of code and owner order.
        IO.File.WriteAllLines(IO.Path.Combine(ws, "UVRECAP.00"), {
            Line("ALND03", "0001", "SMITH", "1.0", "4,000"),
            Line("ALND01", "0002", "WEST", "1.0", "1,000"),
            Line("ALND01", "0003", "ADAMS", "1.0", "2,000"),
            Line("ALND02", "0004", "DOYLE", "1.0", "1,000"),
            Line("ALND02", "0004", "DOYLE", "1.0", "500")})
        Using p As Panel = Open(ws)
            For Each member As String In {"Process_Data_Collection", "Process_Sort_Code", "Process_Sort_Name"}
                ' The three stages are invoked directly, in this order, without the list or the
                ' timer being involved.
                GetType(Panel).GetMethod(member, Hidden).Invoke(p, Nothing)
            Next
            ' The reader held in the private field sr is closed here, so the test does not leave
            ' the input file open.
            Field(Of IO.StreamReader)(p, "sr").Close()
            Assert.Equal(3, p.data_max)
            ' DOYLE merges to quantity 1.0 + 1.0 = 2.0 and value 1,000 + 500 = 1,500. ADAMS sorts
            ' before WEST within ALND01. The Nothing in slot 4 shows that nothing is stored past
            ' data_max = 3.
            Assert.Equal({Line("ALND01", "0003", "ADAMS", "1.0", "2,000"), Line("ALND01", "0002", "WEST", "1.0", "1,000"),
                          Line("ALND02", "0004", "DOYLE", "2.0", "1,500"), Line("ALND03", "0001", "SMITH", "1.0", "4,000"), Nothing},
                         p.data_collection.Take(5))
        End Using
    End Sub
End Class
