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
        Dim sel As New Selfil(uv, "001")
        Dim run As New ReportRuntime(uv, 1, sel.selfil_mods)
        run.Show()
        Application.DoEvents()
        Return run
    End Function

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
        ReportLine(10, 7, 1, "S", "Line-# 01 ")}
    Private Shared ReadOnly SheetCalcs() As String = {
        CalcLine(1, "90 PCT", "##,###,###", 1, 18, 3, 67, 0, 0, 0.9, 2)}

    <Fact>
    Public Sub TrialPrintsToPdf()
        Dim run As ReportRuntime = OpenRuntime(Sheet, SheetCalcs, "PRC_PREVIEW=NO" & vbCrLf)
        Shell("import -window root /tmp/net134-setup.png", AppWinStyle.Hide, True)
        run.Process_Start(False)
    End Sub
End Class
