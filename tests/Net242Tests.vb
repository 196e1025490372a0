Imports Ixrolia.Univers.Net242

''' <summary>
''' Net242 the comparable sales runtime, on the sample: table 001 (card 3 living area, year built,
''' style, grade and more; card 7 sale price; estimates to card 1) over Selfil 001, with its sales
''' set in the layout Net241's Generate writes.
''' </summary>
Public Class Net242Tests

    ''' <summary>Slots: card, item, selection weight, adjustment, selection type, adjustment type.</summary>
    Private Shared ReadOnly Slots(,) As Single = {{3, 138, 1, 50, 1, 1}, {3, 3, 10, 500, 1, 1}, {3, 5, 100, 0, 2, 0}, {3, 4, 300, 0, 2, 0},
        {1, 9, 0, 0, 0, 0}, {7, 4, 0, 0, 0, 0}, {7, 5, 0, 0, 0, 0}, {3, 7, 0, 0, 0, 0}, {3, 8, 0, 0, 0, 0}, {3, 9, 0, 0, 0, 0}, {1, 15, 0, 0, 0, 0}}

    ''' <summary>
    ''' Table 001 in U241NX, its U241N001.USR (parameters: parcel id 1/2, sale price 7/5, MRA 1/32,
    ''' market estimate 1/31, weighted estimate 1/33; output device; 4 comps; distance 999; the subject
    ''' is the sale whose parcel id's 8 characters match; Euclidean) and U241N001.DAT from Selfil 001.
    ''' </summary>
    Private Shared Function MakeTable(ByVal uv As Routines, ByVal device As Integer, Optional ByVal groups As Boolean = False) As Selfil.SelfilParms
        ' Registers table 001 in the table index so Form1 can find it by number, with the index
        ' locked around the single addEntry.
        Dim idx As New TableIndex(uv.z_data_path & "U241NX" & uv.z_ver & uv.z_user, 46, CByte(uv.z_lsn))
        idx.lockIndex()
        idx.addEntry("001", "SINGLE FAMILY")
        idx.unlockIndex()
        ' The .USR file is seventeen 48-byte records of nulls. Index 0 is left unused so that
        ' rec(r) is record r, and String.Join below takes only indices 1-17, which is 816 bytes.
        Dim rec(17) As String
        For r As Integer = 1 To 17 : rec(r) = StrDup(48, Chr(0)) : Next
        ' Record 4 starts with the card bytes of the six parameters in positions 1-6 and their
        ' item bytes in 7-12. Parcel id is positions 1 and 7 (card 1 item 2) and sale price is 2
        ' and 8 (card 7 item 5). Then come the output device, the comp count 4 and the two-byte
        ' distance 999, 16 characters in all. The fourth pair is left 0 here.
        Mid(rec(4), 1, 16) = Chr(1) & Chr(7) & Chr(1) & Chr(0) & Chr(1) & Chr(1) & Chr(2) & Chr(5) & Chr(32) & Chr(0) & Chr(31) & Chr(33) &
            Chr(device) & Chr(4) & Routines.Convert_Integer_to_String(999)
        ' With groups, the empty fourth pair becomes card 1 item 12, the neighbourhood field that
        ' the .NDX written below is keyed on.
        If groups Then Mid(rec(4), 4, 1) = Chr(1) : Mid(rec(4), 10, 1) = Chr(12)
        ' Bytes 22-26 hold the 8 compared characters of the parcel id as a two-byte integer,
        ' followed by the remaining three characters of the parameters.
        Mid(rec(4), 22, 5) = Routines.Convert_Integer_to_String(8) & "  2"
        ' Each slot is one column across records 5-17. Records 5 and 6 hold each slot's card and
        ' item byte. Records 7-10 and 11-14 hold its selection weight and adjustment as 4-byte
        ' singles, 12 per record. Record 15 holds a 1 for every slot, and 16 and 17 hold the two
        ' type bytes. The 11 slots fit in records 7 and 11; a fourteenth slot (s = 13) would go to
        ' record 8 at byte 5.
        For s As Integer = 0 To Slots.GetLength(0) - 1
            Mid(rec(5), s + 1, 1) = Chr(Slots(s, 0))
            Mid(rec(6), s + 1, 1) = Chr(Slots(s, 1))
            Mid(rec(7 + s \ 12), (s Mod 12) * 4 + 1, 4) = Routines.Convert_Single_to_String(Slots(s, 2))
            Mid(rec(11 + s \ 12), (s Mod 12) * 4 + 1, 4) = Routines.Convert_Single_to_String(Slots(s, 3))
            Mid(rec(15), s + 1, 1) = Chr(1)
            Mid(rec(16), s + 1, 1) = Chr(Slots(s, 4))
            Mid(rec(17), s + 1, 1) = Chr(Slots(s, 5))
        Next
        Put(uv.z_data_path & "U241N001.USR", String.Join("", rec, 1, 17))
        ' the sales set: header, then each sale's slot fields, parcel id, sale price and MRA value
        Dim sel As New Selfil(uv)
        ' SetSelection loads Selfil 001, and its selfil_mods are what Form1 is later given, so
        ' they are returned at the end.
        sel.SetSelection("001")
        Dim parms As Selfil.SelfilParms = sel.selfil_mods
        Dim done, max As Integer
        Dim sales As New List(Of String)
        ' Ordinal comparison keeps the neighbourhood keys in byte order, and that order fixes the
        ' order of the group records in the .NDX.
        Dim nbhd As New SortedDictionary(Of String, List(Of Integer))(StringComparer.Ordinal)
        Do Until sel.Read(done, max)
            ' Only sales with a positive price on card 7 item 5 enter the set, so the record
            ' count, the group counts and every pointer cover only those.
            If sel.getLongField(7, 5) > 0 Then
                Dim r As String = ""
                For s As Integer = 0 To Slots.GetLength(0) - 1
                    ' Each slot adds its raw field bytes in Slots order, so the record layout
                    ' follows the table's slot order.
                    Dim c As Integer = Slots(s, 0), i As Integer = Slots(s, 1), data As String = sel.buffCopy(c, i)
                    ' For a field of type 5, the first byte is taken as a code. The slot becomes
                    ' that byte, the code's value as an integer field and up to 12 characters of
                    ' its name, padded or cut to 15 characters by LSet.
                    If sel.nf_type(c - 1, i - 1) = 5 Then data = LSet(data & Routines.Convert_Integer_to_String(sel.CategoricalValue(c, i, Asc(data))) & Mid(sel.CategoricalName(c, i, Asc(data)), 1, 12), 15)
                    r &= data
                Next
                ' Every sale record ends with the parcel id, the sale price and the MRA value. The
                ' .DAT header gives one length for all records, so each record must come out the
                ' same length.
                sales.Add(r & sel.buffCopy(1, 2) & sel.buffCopy(7, 5) & sel.buffCopy(1, 32))
                ' Sales are grouped by card 1 item 12, used as a 1-byte key.
                If Not nbhd.ContainsKey(sel.buffCopy(1, 12)) Then nbhd.Add(sel.buffCopy(1, 12), New List(Of Integer))
                ' The pointer is the sale's record number in the .DAT, with the header counted as
                ' record 1. After the first Add, Count is 1, so the first sale is record 2.
                nbhd(sel.buffCopy(1, 12)).Add(sales.Count + 1)
            End If
        Loop
        sel.Close()
        ' The first sale record gives the record length for all of them; this throws if no sale
        ' had a price.
        Dim len As Integer = sales(0).Length
        ' The header is the sale count as a 4-byte integer, the record length as a 2-byte integer,
        ' and a padded text cut to len - 6. That makes the header exactly one record long, so sale
        ' n starts at record n + 1.
        Put(uv.z_data_path & "U241N001.DAT", Routines.Convert_True_Integer_to_String(sales.Count) & Routines.Convert_Integer_to_String(len) &
            LSet("07-01-2024", len - 6) & String.Join("", sales))
        ' by neighbourhood (card 1 item 12, 1 byte): header, group records (key, first pointer record, count), pointers
        If groups Then
            ' Every .NDX record is 9 bytes. The header is the group count, the value 1 and five
            ' spaces (2 + 2 + 5). A group record is the key plus two 4-byte integers, and a
            ' pointer record is the same.
            Dim ndx As String = Routines.Convert_Integer_to_String(nbhd.Count) & Routines.Convert_Integer_to_String(1) & Space(5)
            ' Records are numbered from 1 with the header first. With three groups, the group
            ' records are 2-4 and the first pointer record is 5.
            Dim ptrs As String = "", first As Integer = nbhd.Count + 2
            For Each g As String In nbhd.Keys
                ndx &= g & Routines.Convert_True_Integer_to_String(first) & Routines.Convert_True_Integer_to_String(nbhd(g).Count)
                ' Each group's pointers are written together in the same key order. For example, a
                ' first group of 4 sales takes pointer records 5-8, and the next group starts at
                ' 9.
                first += nbhd(g).Count
                For Each n As Integer In nbhd(g)
                    ' A pointer record repeats the group key, then gives the sale's .DAT record
                    ' number and a trailing 0.
                    ptrs &= g & Routines.Convert_True_Integer_to_String(n) & Routines.Convert_True_Integer_to_String(0)
                Next
            Next
            Put(uv.z_data_path & "U241N001.NDX", ndx & ptrs)
        End If
        Return parms
    End Function

    Private Shared Sub Put(ByVal file As String, ByVal s As String)
        ' Writes one byte per character in code page 1252, so that file offsets line up with the
        ' Mid positions used to build the string.
        IO.File.WriteAllBytes(file, Text.Encoding.GetEncoding(1252).GetBytes(s))
    End Sub

    ''' <summary>Opens the runtime for table 001 and presses Start; returns the run window.</summary>
    Private Shared Function Start(ByVal uv As Routines, ByVal parms As Selfil.SelfilParms, ByVal preview As Boolean) As Form1
        ' The preview box decides whether a printed device goes to the preview; pressing Start
        ' then runs table 001.
        Dim f As New Form1(uv, 1, parms)
        f.Show()
        f.CheckBoxPreview.Checked = preview
        f.Button_Start.PerformClick()
        Return f
    End Function

    Private Shared Function Run() As CompSelection
        ' DoEvents lets pending messages run so that a run window opened by Start is listed in
        ' OpenForms. The first CompSelection found is returned, or Nothing when none is open.
        Windows.Forms.Application.DoEvents()
        For Each f As Windows.Forms.Form In Windows.Forms.Application.OpenForms
            If TypeOf f Is CompSelection Then Return CType(f, CompSelection)
        Next
        Return Nothing
    End Function

    Private Shared Function Screen(ByVal run As CompSelection) As String
        Dim lines As New List(Of String)
        For n As Integer = 1 To 24
            ' The screen is the 24 boxes txt_line_01 to txt_line_24, searched through child
            ' controls; a missing box throws. In the split result, index n - 1 is line n, so
            ' lines(2) is txt_line_03.
            lines.Add(run.Controls.Find("txt_line_" & n.ToString("00"), True)(0).Text)
        Next
        Return String.Join(vbLf, lines)
    End Function

    ''' <summary>A record of a card file in the record manager stand-in's format, by the start of its key.</summary>
    Private Shared Function Card(ByVal uv As Routines, ByVal c As Integer, ByVal key As String) As String
        ' The .MKD file is read as 1252 text. Its header lines are separated by LF; the first line
        ' carries the record length in its second space-separated field and the number of further
        ' header lines in its fourth. at ends just past all header lines.
        Dim data As String = Text.Encoding.GetEncoding(1252).GetString(IO.File.ReadAllBytes(uv.z_data_path & "U020NB0" & c & ".MKD"))
        Dim head() As String = Split(data, vbLf)
        Dim reclen As Integer = CInt(Split(head(0))(1)), at As Integer = 0
        For n As Integer = 0 To CInt(Split(head(0))(3))
            at += Len(head(n)) + 1
        Next
        ' Records follow at a stride of reclen + 1 characters, each with one leading character
        ' before its data. The key is compared with the start of the data, and the first match is
        ' returned whole, or Nothing if none matches.
        For at = at To Len(data) - 1 Step reclen + 1
            If data.Substring(at + 1, Len(key)) = key Then Return data.Substring(at + 1, reclen)
        Next
        Return Nothing
    End Function

    <Fact>
    Public Sub ScreenRunShowsEachSubjectWithItsNearestComparables()
        Dim uv As Routines = TestData.Workstation(TestData.Sample())
        ' Device 0 runs the table to the screen.
        Dim f As Form1 = Start(uv, MakeTable(uv, 0), False)
        Dim cs As CompSelection = Run()
        Dim lines() As String = Split(Screen(cs), vbLf)
        ' subject 0101-001: its own sale is left out; the nearest is 0102-005 (14 years, same grade, other style)
        Assert.Equal("Parcel ID:  0101-001      0102-005      0101-002      0101-002      0102-006", lines(2).TrimEnd)
        Assert.Equal("Comp. Distance:                    172           324           326           472", lines(14).TrimEnd)
        Assert.Equal("Adjusted Sale Price:           182,500       258,500       258,000       194,500", lines(17).TrimEnd)
        Assert.Equal("Style       3-CAPE COD    2-TWO STORY   1-RANCH       2-TWO STORY   2-TWO STORY", lines(6).TrimEnd)
        Assert.Equal("Sale_Price  245,000       189,500       262,000       262,000       212,000", lines(10).TrimEnd)
        Assert.Equal("Mkt Estimate:    223,400    F.C.C.:  3", lines(20).TrimEnd)
        ' Each Step moves on to the next subject card, so two steps reach the third.
        cs.Button_Step.PerformClick()
        cs.Button_Step.PerformClick()
        lines = Split(Screen(cs), vbLf)
        ' the third subject (0101-002's second card): its weighted estimate 211,300 and three comps, so the
        ' market estimate is the mean of the middle two of 186,500 198,500 211,300 249,000
        Assert.StartsWith("Parcel ID:  0101-002      0102-006      0102-005      0101-001", lines(2))
        Assert.Equal("Mkt Estimate:    204,900    F.C.C.:  3", lines(20).TrimEnd)
        cs.Close()
        f.Close()
    End Sub

    <Fact>
    Public Sub NeighbourhoodGroupIsSearchedFirstThenTheOtherGroups()
        Dim uv As Routines = TestData.Workstation(TestData.Sample())
        ' The same table with the neighbourhood group parameter set and the .NDX written.
        Dim parms As Selfil.SelfilParms = MakeTable(uv, 0, True)
        Using f As New Form1(uv, 1, parms)
            f.Show()
            Using cs As New CompSelection(uv, f)
                ' Built directly, initializeAndSetup fills the screen from the table without a
                ' run, showing 9 priced sales in 3 neighbourhood groups. The regex allows any
                ' spacing between them.
                cs.initializeAndSetup()
                Assert.Matches("Parcels: 9 +Neighborhood Groups: 3", Screen(cs))
            End Using
        End Using
        ' A full run with groups gives the same comps as the run without groups, because the
        ' subject's own group is too small and the other groups are searched as well.
        Dim rf As Form1 = Start(uv, parms, False)
        Dim cs2 As CompSelection = Run()
        Dim lines() As String = Split(Screen(cs2), vbLf)
        ' fewer than 10 comps in 0101-001's group (DOWNTOWN: 0101-002 twice, 0201-010), so the others are searched too
        Assert.Equal("Parcel ID:  0101-001      0102-005      0101-002      0101-002      0102-006", lines(2).TrimEnd)
        Assert.Equal("Comp. Distance:                    172           324           326           472", lines(14).TrimEnd)
        cs2.Close()
        rf.Close()
    End Sub

    <Fact>
    Public Sub SecondScreenFormatWritesNoFactorRowOverTheDistanceAndSaleLines()
        Dim uv As Routines = TestData.Workstation(TestData.Sample())
        ' Device 1 selects the second screen format.
        Dim f As Form1 = Start(uv, MakeTable(uv, 1), False)
        Dim cs As CompSelection = Run()
        Dim shown As New List(Of String)
        For Each n As String In {"txt_line_10", "txt_line_11"}
            Dim line As Windows.Forms.Control = cs.Controls.Find(n, True)(0)
            AddHandler line.TextChanged, Sub() shown.Add(line.Text)
        Next
        cs.Button_Step.PerformClick()
        ' screen format 2 (COMP2): five factor rows (rows 5-9), then the distance and sale price lines;
        ' the sixth and seventh factors (Sale_Date, Sale_Price) get no row
        Dim lines() As String = Split(Screen(cs), vbLf)
        Assert.StartsWith("Property_Lo", lines(8))
        Assert.StartsWith("Comp. Distance:", lines(9))
        Assert.StartsWith("Sale Price:", lines(10))
        Assert.DoesNotContain(shown, Function(t) t.StartsWith("Sale_"))
        cs.Close()
        f.Close()
    End Sub

    <Fact>
    Public Sub RunWritesTheEstimatesAndComparablesToTheSubjectsCards()
        Dim uv As Routines = TestData.Workstation(TestData.Sample())
        Dim f As Form1 = Start(uv, MakeTable(uv, 0), False)
        Dim cs As CompSelection = Run()
        ' The card files are read only after both forms are closed.
        cs.Close()
        f.Close()
        ' This is the first subject's card 1 record, found by its key bytes. The market estimate
        ' 223,400 from the first screen appears as a 4-byte integer at both 312 and 320.
        Dim base As String = Card(uv, 1, Chr(0) & Chr(0) & Chr(1))
        Assert.Equal(223400, Routines.Convert_String_to_True_Integer(Mid(base, 312, 4)))
        Assert.Equal(223400, Routines.Convert_String_to_True_Integer(Mid(base, 320, 4)))
        ' This is card 9 of the same subject. Comparable 1's parcel id is at 7 and comparable 2's
        ' at 37 (30 characters each). Comparable 1's address is at 157, its sale price at 347 as
        ' an 8-byte double, and its 2-byte year at 487. The values 0102-005 and 189,500 match the
        ' first screen's first comparable.
        Dim valu As String = Card(uv, 9, Chr(1) & Chr(0) & Chr(0) & Chr(1) & Chr(1) & Chr(9))
        Assert.Equal("0102-005", RTrim(Routines.WipeOut(Mid(valu, 7, 30))))
        Assert.Equal("7 OAK AVE", RTrim(Routines.WipeOut(Mid(valu, 157, 30))))
        Assert.Equal(189500.0, Routines.Convert_String_to_Double(Mid(valu, 347, 8)))
        Assert.Equal(1972, Routines.Convert_String_to_Integer(Mid(valu, 487, 2)))
        Assert.Equal("0101-002", RTrim(Routines.WipeOut(Mid(valu, 37, 30))))
    End Sub

    ''' <summary>Runs the printed report into the preview (and saves it as text); returns its page count.</summary>
    Private Shared Function Preview(ByVal uv As Routines, ByVal device As Integer, ByVal textFile As String) As Integer
        ' pages stays -1 if no preview with pages is ever found, so the caller's page-count check
        ' fails.
        Dim pages As Integer = -1
        ' The timer runs during the run. Its ticks find the preview and wait until it has pages
        ' and no wait cursor. They then read the page count, save the text if a file was given,
        ' and close the preview.
        Dim t As New Windows.Forms.Timer With {.Interval = 200}
        AddHandler t.Tick, Sub()
                               For Each w As Windows.Forms.Form In Windows.Forms.Application.OpenForms
                                   Dim pv As UniversPreview = TryCast(w, UniversPreview)
                                   ' the report reads its subjects while the preview renders it: wait for the whole of it
                                   If pv IsNot Nothing AndAlso pv.PageCount > 0 AndAlso pv.Cursor IsNot Windows.Forms.Cursors.WaitCursor Then
                                       t.Stop()
                                       pages = pv.PageCount
                                       If textFile IsNot Nothing Then pv.SaveAsText(textFile)
                                       pv.Close()
                                       Exit For
                                   End If
                               Next
                           End Sub
        t.Start()
        ' With preview on, the printed output goes to the preview that the timer closes.
        Dim f As Form1 = Start(uv, MakeTable(uv, device), True)
        t.Dispose()
        f.Close()
        Return pages
    End Function

    <Fact>
    Public Sub PrintedReportPreviewsOnePagePerSubject()
        Dim uv As Routines = TestData.Workstation(TestData.Sample())
        ' report format 1 (205 columns, landscape): one page for each of the Selfil's ten subject cards
        Assert.Equal(10, Preview(uv, 4, Nothing))
    End Sub

    <Fact>
    Public Sub SaveAsTextWritesTheReportOfEverySubject()
        Dim uv As Routines = TestData.Workstation(TestData.Sample())
        ' A fresh folder holds the saved text.
        Dim file As String = IO.Path.Combine(TestData.NewFolder(), "comps.txt")
        Preview(uv, 5, file)
        Dim report As String = IO.File.ReadAllText(file)
        ' report format 2: every subject, its comparables' sale prices (a 4-byte integer field) and estimates
        Assert.Equal(10, System.Text.RegularExpressions.Regex.Matches(report, "COMPARABLE SALES ANALYSIS REPORT").Count)
        Assert.Matches("Parcel ID: +0101-001 +0102-005 +0101-002 +0101-002 +0102-006", report)
        Assert.Matches("Sale_Price +245,000 +189,500 +262,000 +262,000 +212,000", report)
        Assert.Matches("Market Estim +223,400", report)
    End Sub

    <Fact>
    Public Sub SaveAsTextToAFileInUseSaysItFailed()
        Dim uv As Routines = TestData.Workstation(TestData.Sample())
        Dim file As String = IO.Path.Combine(TestData.NewFolder(), "comps.txt")
        Dim shown As String = Nothing
        Dim t As New Windows.Forms.Timer With {.Interval = 200}
        AddHandler t.Tick, Sub()
                               ' The message box is found by its form type name, and its text is
                               ' read from the private msgbox_text field by reflection. The box is
                               ' then closed so the run can go on.
                               Dim box As Windows.Forms.Form = Windows.Forms.Application.OpenForms.Cast(Of Windows.Forms.Form).FirstOrDefault(Function(w) w.GetType.Name = "MessageBoxForm")
                               If box Is Nothing Then Return
                               t.Stop()
                               shown = CStr(box.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(box))
                               box.Close()
                           End Sub
        t.Start()
        ' the file is held open, unshared, as another program would hold it
        Using held As New IO.FileStream(file, IO.FileMode.Create, IO.FileAccess.Write, IO.FileShare.None)
            ' Preview's own timer saves into the held file, which fails. This test's timer
            ' captures the message shown for that failure.
            Preview(uv, 5, file)
        End Using
        t.Dispose()
        Assert.Contains("txtFileGenerate rtn failed", shown)
    End Sub
    ''' <summary>The pages of the PDF the CUPS PDF printer (the default printer) writes to ~/PDF after started.</summary>
    Private Shared Function PdfPages(ByVal started As Date, Optional ByRef pdf As String = Nothing) As Integer
        ' The PDF is looked for in the PDF folder under HOME.
        Dim pdfDir As String = IO.Path.Combine(Environment.GetEnvironmentVariable("HOME"), "PDF")
        ' This waits up to 60 half-second steps (30 s) for a PDF written after started. It checks
        ' only once the print queue is empty and takes the first match.
        For i As Integer = 1 To 60
            Threading.Thread.Sleep(500)
            If IO.Directory.Exists(pdfDir) AndAlso Not TestData.Queued() Then
                pdf = IO.Directory.GetFiles(pdfDir, "*.pdf").FirstOrDefault(Function(p) IO.File.GetLastWriteTime(p) > started)
            End If
            If pdf IsNot Nothing Then Exit For
        Next
        Assert.NotNull(pdf)
        ' cups-pdf may still be writing it: wait until its size holds.
        Dim size As Long = -1
        ' Up to 20 more steps are taken, stopping when two reads half a second apart give the same
        ' length. size starts at -1, so the first read never matches.
        For i As Integer = 1 To 20
            Threading.Thread.Sleep(500)
            If New IO.FileInfo(pdf).Length = size Then Exit For
            size = New IO.FileInfo(pdf).Length
        Next
        Dim content As String = System.Text.Encoding.ASCII.GetString(IO.File.ReadAllBytes(pdf))
        ' This counts page objects. The \b after Page keeps the /Type /Pages tree node out of the
        ' count.
        Return System.Text.RegularExpressions.Regex.Matches(content, "/Type\s*/Page\b").Count
    End Function

    <Fact>
    Public Sub PrintedReportGoesToThePrinter()
        Dim uv As Routines = TestData.Workstation(TestData.Sample())
        Dim parms As Selfil.SelfilParms = MakeTable(uv, 5)
        ' Started is set one second back so that a PDF stamped at about the start still counts as
        ' newer.
        Dim started As Date = Date.Now.AddSeconds(-1)
        Dim t As New Windows.Forms.Timer With {.Interval = 200}
        ' Device 5 prints. The tick presses OK in the Print dialog once it appears, then stops so
        ' OK is pressed only once.
        AddHandler t.Tick, Sub()
                               Dim ok As Windows.Forms.Button = Nothing
                               For Each w As Windows.Forms.Form In Windows.Forms.Application.OpenForms
                                   If w.Text = "Print" Then ok = w.Controls.OfType(Of Windows.Forms.Button).FirstOrDefault(Function(b) b.Text = "OK")
                               Next
                               If ok IsNot Nothing Then
                                   t.Stop()
                                   ok.PerformClick()
                               End If
                           End Sub
        t.Start()
        Dim f As Form1 = Start(uv, parms, False)
        t.Dispose()
        f.Close()
        ' The PDF should hold one page per subject card, ten in all.
        Assert.Equal(10, PdfPages(started))
    End Sub
    <Fact>
    Public Sub PreviewPrintsARangeBetweenTwoSavesAsText()
        Dim uv As Routines = TestData.Workstation(TestData.Sample())
        Dim parms As Selfil.SelfilParms = MakeTable(uv, 5)
        Dim started As Date = Date.Now.AddSeconds(-1)
        Dim saved As Boolean
        Dim file As String = IO.Path.Combine(TestData.NewFolder(), "comps.txt")
        Dim t As New Windows.Forms.Timer With {.Interval = 300}
        ' The first tick with a finished preview saves a full report to a throwaway folder and
        ' sets saved. It then clicks the first tool strip item, which opens the Print dialog that
        ' t2 answers.
        AddHandler t.Tick, Sub()
                               Dim pv As UniversPreview = Windows.Forms.Application.OpenForms.OfType(Of UniversPreview).FirstOrDefault()
                               If pv IsNot Nothing AndAlso pv.PageCount > 0 AndAlso pv.Cursor IsNot Windows.Forms.Cursors.WaitCursor Then
                                   t.Stop()
                                   pv.SaveAsText(IO.Path.Combine(TestData.NewFolder(), "comps.txt"))
                                   saved = True
                                   pv.Controls.OfType(Of Windows.Forms.ToolStrip).First().Items(0).PerformClick()
                                   ' the range printed is not the report saved next
                                   pv.SaveAsText(file)
                                   pv.Close()
                               End If
                           End Sub
        ' the preview's Print asks the print dialog for pages 2-3 (another timer: the first is busy in its click)
        Dim t2 As New Windows.Forms.Timer With {.Interval = 300}
        AddHandler t2.Tick, Sub()
                                Dim dlg As Windows.Forms.Form = Windows.Forms.Application.OpenForms.Cast(Of Windows.Forms.Form).FirstOrDefault(Function(w) w.Text = "Print")
                                ' t2 does nothing until the first save is done, so it answers a
                                ' Print dialog only after that save.
                                If Not saved OrElse dlg Is Nothing Then Return
                                t2.Stop()
                                Dim range As Windows.Forms.GroupBox = dlg.Controls.OfType(Of Windows.Forms.GroupBox).First(Function(g) g.Text = "Print range")
                                ' Choosing the Pages option with range 2-3 means the PDF must hold
                                ' exactly two report headings.
                                range.Controls.OfType(Of Windows.Forms.RadioButton).First(Function(r) r.Text = "Pa&ges").Checked = True
                                range.Controls.OfType(Of Windows.Forms.TextBox).First().Text = "2"
                                range.Controls.OfType(Of Windows.Forms.TextBox).Last().Text = "3"
                                dlg.Controls.OfType(Of Windows.Forms.Button).First(Function(b) b.Text = "OK").PerformClick()
                            End Sub
        t.Start()
        t2.Start()
        Dim f As Form1 = Start(uv, parms, True)
        t.Dispose()
        t2.Dispose()
        f.Close()
        Dim pdf As String = Nothing
        ' PdfPages fills in the PDF path through its ByRef argument; its page count is not used
        ' here.
        PdfPages(started, pdf)
        Assert.Equal(2, System.Text.RegularExpressions.Regex.Matches(TestData.PdfText(pdf), "COMPARABLE SALES ANALYSIS REPORT").Count)
        ' The text saved after printing still holds all 10 subjects.
        Assert.Equal(10, System.Text.RegularExpressions.Regex.Matches(IO.File.ReadAllText(file), "COMPARABLE SALES ANALYSIS REPORT").Count)
    End Sub
End Class
