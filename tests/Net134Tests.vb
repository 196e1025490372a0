Imports System.Windows.Forms
Imports Ixrolia.Univers.Net134

''' <summary>
''' Net134 ReportRuntime: the set-up it shows and a run over the selected sample parcels, on a
''' report written here in the Report Generator's file layouts (U133NX entry, U133Nnnn lines and
''' calcs) and a value table in Net202's layout.
''' </summary>
Public Class Net134Tests

    ''' <summary>One 48-byte line record: line nr, row, col (Shorts), type, data.</summary>
    Private Shared Function ReportLine(ByVal nr As Short, ByVal row As Short, ByVal col As Short, ByVal type As String, ByVal data As String) As String
        Return Routines.Convert_Short_To_2Bytes(nr) & Routines.Convert_Short_To_2Bytes(row) & Routines.Convert_Short_To_2Bytes(col) &
            type & Routines.Pad_With_Nulls(data, 41)
    End Function

    ''' <summary>One 48-byte calc record: nr, description, format, card1, item1, op, card2, item2, constants, rounding.</summary>
    Private Shared Function CalcLine(ByVal nr As Integer, ByVal desc As String, ByVal fmt As String, ByVal card1 As Integer, ByVal item1 As Integer,
                                     ByVal op As Integer, ByVal card2 As Integer, ByVal item2 As Integer, ByVal c1 As Double, ByVal c2 As Double, ByVal round As Short) As String
        Return Chr(nr) & LSet(desc, 10) & LSet(fmt, 14) & Chr(card1) & Chr(item1) & Chr(op) & Chr(card2) & Chr(item2) &
            Routines.Convert_Double_to_String(c1) & Routines.Convert_Double_to_String(c2) & Routines.Convert_Short_To_2Bytes(round)
    End Function

    ''' <summary>
    ''' Report 001 on the sample: its index entry with the options as the Report Generator's
    ''' Options form saves them, and its file with the given lines and calcs.
    ''' </summary>
    Private Shared Sub WriteReport(ByVal uv As Routines, ByVal lines() As String, ByVal calcs() As String)
        Dim idx As New TableIndex(uv.z_data_path & "U133NX" & uv.z_ver & uv.z_user, 82, CByte(uv.z_lsn))
        idx.lockIndex()
        idx.addEntry("001", "PARCEL SHEET")
        idx.unlockIndex()
        Dim rec As String = idx.indexRec("001")
        Mid(rec, 1, 1) = Chr(0)
        Mid(rec, 44, 1) = Chr(0)                                 ' page number in corner: no
        Mid(rec, 47, 4) = Chr(10) & Chr(6) & "11.0"              ' 10 cpi, 6 lpi, 11 in
        Mid(rec, 53, 4) = Chr(1) & "NNN"                         ' 1 rpp, portrait, no date, simplex
        Mid(rec, 57, 11) = Chr(3) & Chr(73) & Chr(15) & "03.0" & "02.5"   ' sketch card 3 item 73, 15 lines, 3 x 2.5 in
        Mid(rec, 68, 4) = "N" & Chr(3) & Chr(88) & Chr(15)       ' additions card 3 item 88, 15 lines
        Mid(rec, 79, 4) = Routines.Convert_Short_To_2Bytes(CShort(lines.Length)) & Routines.Convert_Short_To_2Bytes(CShort(calcs.Length))
        idx.indexRec("001") = rec
        Dim header As String = LSet(uv.z_ver & uv.z_user & Chr(0) & Chr(0) & "  UNIVERS -- (c) 1986 --", 48)
        IO.File.WriteAllText(uv.z_data_path & "U133N001", header & String.Join("", lines) & String.Join("", calcs), Text.Encoding.GetEncoding(1252))
    End Sub

    ''' <summary>The sample with report 001 and a ready runtime over Selfil table 001 (all parcels).</summary>
    Private Shared Function OpenRuntime(ByVal lines() As String, ByVal calcs() As String, Optional ByVal ini As String = "") As ReportRuntime
        Dim ws As String = TestData.Sample()
        IO.File.AppendAllText(IO.Path.Combine(ws, "UNIVERS.INI"), ini)
        Dim uv As Routines = TestData.Workstation(ws)
        WriteReport(uv, lines, calcs)
        WriteValueTable(uv)
        Dim sel As New Selfil(uv, "001")
        Dim run As New ReportRuntime(uv, 1, sel.selfil_mods)
        run.Show()
        Application.DoEvents()
        Return run
    End Function

    ''' <summary>
    ''' Value table 050 as Net202 writes it: header file U202N050.USR (168 bytes, then 24 bytes per
    ''' row and column header) and cell file U202N050; rows STYLE 1-3, one column, one 12-char name.
    ''' </summary>
    Private Shared Sub WriteValueTable(ByVal uv As Routines)
        Dim h As String = Chr(3) & Chr(1) & Chr(2) & Chr(0) & LSet("STYLE", 8) & Chr(1) & Chr(1) & Chr(2) & Chr(0) & LSet("NAME", 8) &
            Chr(12) & Chr(1) & Chr(1) & Chr(112) & StrDup(18, Chr(0)) & StrDup(2, Chr(0)) & LSet("NAME", 12) & StrDup(108, Chr(0))
        For Each v As Short In {1, 2, 3, 1}
            h &= Routines.Convert_Short_To_2Bytes(v) & StrDup(22, Chr(0))
        Next
        IO.File.WriteAllText(uv.z_data_path & "U202N050" & uv.z_user, h, Text.Encoding.GetEncoding(1252))
        IO.File.WriteAllText(uv.z_data_path & "U202N050", LSet("RANCH", 12) & LSet("COLONIAL", 12) & LSet("CAPE COD", 12), Text.Encoding.GetEncoding(1252))
    End Sub

    ''' <summary>The report the tests run: every kind of line but eject.</summary>
    Private Shared ReadOnly Sheet() As String = {
        ReportLine(1, 1, 1, "C", "PARCEL SHEET"),
        ReportLine(2, 2, 1, "F", "C-Type 01 Item 002 NAME"),
        ReportLine(3, 2, 15, "D", "C-Type 01 Item 002 "),
        ReportLine(4, 3, 1, "D", "C-Type 01 Item 003 "),
        ReportLine(5, 4, 1, "C", "TOTAL VALUE"),
        ReportLine(6, 4, 15, "D", "C-Type 01 Item 018 $$,$$$,$$$"),
        ReportLine(7, 5, 1, "C", "90 PCT"),
        ReportLine(8, 5, 15, "T", "T-Calc 001"),
        ReportLine(9, 6, 1, "A", "ADD-012"),
        ReportLine(10, 7, 1, "C", "STYLE"),
        ReportLine(11, 7, 15, "V", "C-Type 03 Item 005 V-Tbl 050 000 000 000"),
        ReportLine(12, 8, 1, "Z", "Print Zero Values Mode Off"),
        ReportLine(13, 9, 1, "S", "Line-# 01 ")}
    ''' <summary>Calc 1: TOTAL_VALUE x 0.9, rounded to hundreds.</summary>
    Private Shared ReadOnly SheetCalcs() As String = {
        CalcLine(1, "90 PCT", "##,###,###", 1, 18, 3, 67, 0, 0, 0.9, 2)}

    ''' <summary>Closes the preview once it has made its pages (its wait cursor is gone), and keeps their count.</summary>
    Private Shared Function PreviewPages(ByVal start As Action) As Integer
        Dim pages As Integer = -1
        Dim t As New Timer With {.Interval = 200}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms
                                   Dim pv As UniversPreview = TryCast(f, UniversPreview)
                                   If pv IsNot Nothing AndAlso pv.PageCount > 0 AndAlso pv.Cursor Is Cursors.Default Then
                                       t.Stop()
                                       pages = pv.PageCount
                                       pv.Close()
                                       Exit For
                                   End If
                               Next
                           End Sub
        t.Start()
        start()
        t.Dispose()
        Return pages
    End Function

    <Fact>
    Public Sub ShowsTheReportsLinesCalculationsOptionsAndSelection()
        Using run As ReportRuntime = OpenRuntime(Sheet, SheetCalcs)
            Assert.Equal(13, run.ListBox1.Items.Count)
            Assert.Equal(" 011  007  015    V  C-Type 03 Item 005 V-Tbl 050 000 000 000", RTrim(CStr(run.ListBox1.Items(10))))
            Assert.Single(run.ListBox3.Items)
            Assert.StartsWith("001 90 PCT", CStr(run.ListBox3.Items(0)))
            ' The options as the Report Generator's Options form saves them (lpi as a character code).
            Assert.True(run.cb_cpi_10.Checked)
            Assert.True(run.cb_lpi_6.Checked)
            Assert.Equal(11D, run.num_ipp.Value)
            Assert.Equal("3 RBLD", run.txt_sketch_card.Text)
            Assert.Equal("3 RBLD", run.txt_addition_card.Text)
            Assert.Equal("Report Generator Data, Selection = 001 Parcel Sheet", run.gb_report_generator_selection.Text)
            Assert.Equal("Selfil Selection = 001 All Parcels", run.gb_selfil_selection.Text)
            Assert.True(run.cb_ct3.Checked)
        End Using
    End Sub

    <Fact>
    Public Sub StartPreviewsOnePagePerSelectedRecord()
        Using run As ReportRuntime = OpenRuntime(Sheet, SheetCalcs)
            Assert.True(run.CheckBoxPreview.Checked)
            ' Selfil 001 reads the eight parcels, the two with a second series twice.
            Assert.Equal(10, PreviewPages(Sub() run.Button_Start.PerformClick()))
            Assert.True(run.IsDisposed)
        End Using
    End Sub

    ''' <summary>PRC_PREVIEW=NO prints straight to the default printer, CUPS' PDF printer here.</summary>
    <Fact>
    Public Sub StartPrintsValuesCalculationsAdditionsValueTableAndSketch()
        Dim text As String = TestData.PdfText(TestData.Printout(Sub()
                                                   Using run As ReportRuntime = OpenRuntime(Sheet, SheetCalcs, "PRC_PREVIEW=NO" & vbCrLf)
                                                       run.Button_Start.PerformClick()
                                                   End Using
                                               End Sub))
        Assert.NotNull(text)
        Dim page1() As String = text.Split(Chr(12))(0).Split(New Char() {ChrW(10)}).Select(Function(l) RTrim(l)).ToArray()
        Assert.Equal("Parcel_Id     0101-001", page1(1))
        Assert.Equal("SMITH JOHN & MARY", page1(2))
        Assert.Equal("TOTAL VALUE     $210,000", page1(3))
        Assert.Equal("90 PCT            189,000", page1(4))
        Assert.Equal("ONE STORY FRAME", page1(5))
        Assert.Equal("STYLE         CAPE COD", page1(6))
        ' The sketch: the house's areas named from CAT\GFX001.DAT, and its dimensions.
        Assert.Contains(page1, Function(l) l.Contains("1S FR"))
        Assert.Contains(page1, Function(l) l.Contains("GAR"))
        Assert.Contains(page1, Function(l) l.Trim = "40")
    End Sub

    <Fact>
    Public Sub NegativeCalculationRoundsToItsDecimals()
        Dim lines() As String = {ReportLine(1, 1, 1, "T", "T-Calc 001")}
        Dim calcs() As String = {CalcLine(1, "LOSS", "###.##", 67, 0, 3, 67, 0, -1.006, 1, 0)}
        Mid(calcs(0), 47, 2) = Routines.Convert_Integer_to_String(-2)   ' two decimals, as Form3 writes it
        Dim text As String = TestData.PdfText(TestData.Printout(Sub()
                                                   Using run As ReportRuntime = OpenRuntime(lines, calcs, "PRC_PREVIEW=NO" & vbCrLf)
                                                       run.Button_Start.PerformClick()
                                                   End Using
                                               End Sub))
        Assert.Equal("-1.01", text.Split(Chr(12))(0).Trim)
    End Sub

    <Fact>
    Public Sub EjectContinuesTheSameRecordOnANewPage()
        Dim lines() As String = {ReportLine(1, 1, 1, "D", "C-Type 01 Item 002 "), ReportLine(2, 2, 1, "E", ""), ReportLine(3, 1, 1, "D", "C-Type 01 Item 003 ")}
        Using run As ReportRuntime = OpenRuntime(lines, {}, "PRC_PREVIEW=NO" & vbCrLf)
            Dim counter As New PageCounter
            run.PrintDocument1.PrintController = counter
            run.Button_Start.PerformClick()
            Assert.Equal(20, counter.Pages)
        End Using
    End Sub
End Class
