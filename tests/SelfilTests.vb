''' <summary>
''' Shared record selection (013 Selfil, SelfilRuntime, SelfilRunDialog): which parcels a module's
''' run reads, on a small data set made here in the dictionary, card-file and U095NX layouts.
''' </summary>
Public Class SelfilTests

    ''' <summary>
    ''' Ten parcels, PPN 1-10: card 1 (key 1 PPN, key 2 parcel id P-000n, LCI R for odd PPNs, ZONE =
    ''' PPN mod 3, PPN_2, byte GRADE = 125 + PPN) and card 2 (LAND_SIZE = PPN*100). Selections: 001 all, 002 ZONE = 2,
    ''' 003 LCI = R, 004 LAND_SIZE > 500.
    ''' </summary>
    Private Shared Function MakeData() As Routines
        ' The trailing separator is needed because file names are appended straight to
        ' z_data_path.
        Dim dir As String = TestData.NewFolder() & IO.Path.DirectorySeparatorChar
        Dim uv As New Routines
        uv.z_data_path = dir
        uv.lsn = 1
        Dim nc As String = LSet("70.USR  Univers ", 16) & Chr(1) & Chr(2) & StrDup(6, vbNullChar) & Chr(3) & Chr(30) & StrDup(6, vbNullChar) & Chr(0) & Chr(3) & StrDup(6, vbNullChar) & Chr(2) & StrDup(7, vbNullChar)
        For c As Integer = 1 To 9
            ' There is one entry per card, with 60 for card 1 and 20 for the others, matching the
            ' record widths of the card files written below.
            nc &= S2(If(c = 1, 60, 20)) & StrDup(7, vbNullChar) & Chr(5) & StrDup(2, vbNullChar) & Mid("BASELANDRBLDCBLDOBY COBYSALENOTEVALU", c * 4 - 3, 4)
        Next
        Put(dir & "U020NC70.USR", nc)
        ' In each row, the fourth value is the length and the fifth is the start position,
        ' matching card 1's record: PPN 3 at 1, parcel id 30 at 4, LCI at 34, ZONE 2 at 35, PPN_2
        ' 4 at 37, GRADE at 41.
        Dim fields(,) As Object = {{1, 1, 0, 3, 1, "PPN"}, {1, 2, 1, 30, 4, "PARCEL_ID"}, {1, 3, 1, 1, 34, "LCI"}, {1, 4, 2, 2, 35, "ZONE"},
                                   {1, 5, 9, 4, 37, "PPN_2"}, {1, 6, 5, 1, 41, "GRADE"}, {2, 1, 0, 6, 1, "KEY"}, {2, 2, 2, 2, 7, "SERIES_CARD"}, {2, 3, 2, 2, 9, "LAND_SIZE"}}
        Dim na(9 * 256 - 1) As String, nf As String = LSet("70.USR", 33)
        For i As Integer = 0 To na.Length - 1 : na(i) = S2(0) : Next
        For f As Integer = 0 To fields.GetLength(0) - 1
            ' The table has 256 slots per card, indexed (card-1)*256 + item-1. For example,
            ' LAND_SIZE (card 2, item 3) is slot 258.
            na((fields(f, 0) - 1) * 256 + fields(f, 1) - 1) = S2(f + 2)
            nf &= S2(f + 1) & Chr(fields(f, 2)) & Chr(fields(f, 3)) & S2(fields(f, 4)) & StrDup(7, vbNullChar) & LSet(fields(f, 5), 20)
        Next
        Put(dir & "U020NA70.USR", StrDup(128, vbNullChar) & String.Join("", na))
        Put(dir & "U020NF70.USR", nf)
        Put(dir & "U020NR70.USR", S2(0) & Space(30))
        Put(dir & "U011NS70.USR", StrDup(1200, vbNullChar))
        Dim card1 As String = "W3BTRV7 60 512 2" & vbLf & "1 3 0" & vbLf & "4 30 3" & vbLf
        Dim card2 As String = "W3BTRV7 20 512 1" & vbLf & "1 6 0" & vbLf
        For ppn As Integer = 1 To 10
            ' For PPN 5, the record holds P-0005, R (odd PPN), ZONE 5 mod 3 = 2, PPN_2 5 as S2(5)
            ' & S2(0), and GRADE byte 130.
            card1 &= Chr(1) & Pad(Routines.GetPPNStr(ppn) & Pad("P-" & ppn.ToString("0000"), 30) & If(ppn Mod 2 = 1, "R", "C") & S2(ppn Mod 3) & S2(ppn) & S2(0) & Chr(125 + ppn), 60)
            ' The six-character KEY is Chr(1), the PPN and two more bytes. SERIES_CARD follows at
            ' 7, and LAND_SIZE at 9 is PPN*100, so PPN 6 gives 600.
            card2 &= Chr(1) & Pad(Chr(1) & Routines.GetPPNStr(ppn) & Chr(1) & Chr(2) & S2(1) & S2(ppn * 100), 20)
        Next
        Put(dir & "U020NB01.MKD", card1)
        Put(dir & "U020NB02.MKD", card2)
        ' The leading record carries 4, equal to the number of entries that follow; the rewrites
        ' below carry 1 and 2 for their one and two entries.
        Put(dir & "U095NX70.USR", Pad(vbNullChar & S2(4), 309) &
            Entry("001", "All parcels", Chr(1), "") & Entry("002", "Zone two", Chr(1), Line(1, 4, 1, "2")) &
            Entry("003", "Residential", Chr(1), Line(1, 3, 1, "R")) & Entry("004", "Land over 500", Chr(1) & Chr(2), Line(2, 3, 3, "500")))
        Return uv
    End Function

    Private Shared Function S2(ByVal v As Integer) As String
        ' Two bytes, low byte first. For example, 600 = 2*256 + 88 gives Chr(88) & Chr(2).
        Return Chr(v And 255) & Chr((v >> 8) And 255)
    End Function
    Private Shared Function Pad(ByVal s As String, ByVal n As Integer) As String
        Return s & StrDup(n - Len(s), vbNullChar)
    End Function
    ''' <summary>A search line: card, item, operator (1 =, 3 &gt;), link 0 (end), value.</summary>
    Private Shared Function Line(ByVal card As Integer, ByVal item As Integer, ByVal op As Integer, ByVal value As String) As String
        Return Pad(Chr(card) & Chr(item) & Chr(op) & Chr(0) & value, 33)
    End Function
    ''' <summary>A U095NX entry (309 bytes): key 1 over the whole file, the cards used, the search lines.</summary>
    Private Shared Function Entry(ByVal num As String, ByVal name As String, ByVal cards As String, ByVal lines As String) As String
        Return Pad(vbNullChar & num & Pad(name, 40) & S2(0) & S2(1) & StrDup(30, vbNullChar) & StrDup(30, Chr(255)) & Pad(cards, 5) & StrDup(26, vbNullChar) & Pad(lines, 165), 309)
    End Function
    Private Shared Sub Put(ByVal file As String, ByVal s As String)
        ' Code page 1252 writes each Chr value as one byte, so binary layouts such as GRADE's
        ' 126-135 keep their byte values.
        IO.File.WriteAllBytes(file, Text.Encoding.GetEncoding(1252).GetBytes(s))
    End Sub

    ''' <summary>The PPNs (PPN_2 field) of the parcels a run returns.</summary>
    Private Shared Function Run(ByVal sel As Selfil) As List(Of Integer)
        Dim done, max As Integer
        Dim ppns As New List(Of Integer)
        ' Read returns False while it delivers a record and True at the end. Each record
        ' contributes its PPN_2, card 1 item 5.
        Do Until sel.Read(done, max)
            ppns.Add(sel.getLongField(1, 5))
        Loop
        Return ppns
    End Function

    Private Shared Function Parms(ByVal uv As Routines, ByVal num As String) As Selfil.SelfilParms
        Dim sel As New Selfil(uv)
        ' SetSelection loads the numbered entry. Its parms are returned so tests can change them
        ' and pass them to a new Selfil.
        sel.SetSelection(num)
        Return sel.selfil_mods
    End Function

    <Fact>
    Public Sub KeyRangeReadsParcelsBetweenLowAndHighPPNOnEveryRun()
        Dim uv As Routines = MakeData()
        Dim p As Selfil.SelfilParms = Parms(uv, "001")
        p.LowKeyVal = Routines.Pad_With_Nulls("3", 30)
        p.HighKeyVal = Routines.Pad_With_Nulls("6", 30)
        Dim sel As New Selfil(uv, p)
        ' The range includes both ends, 3 and 6.
        Assert.Equal(New Integer() {3, 4, 5, 6}, Run(sel))
        ' A second run through the same Selfil (GAR's Start again) reads the same range.
        Assert.Equal(New Integer() {3, 4, 5, 6}, Run(sel))
    End Sub

    <Fact>
    Public Sub SearchConditionKeepsMatchingParcels()
        Dim uv As Routines = MakeData()
        Dim sel As New Selfil(uv)
        sel.SetSelection("002")
        ' ZONE = PPN mod 3 equals 2 for PPNs 2, 5 and 8.
        Assert.Equal(New Integer() {2, 5, 8}, Run(sel))
        ' A byte field compares its byte value, also above 127.
        Put(uv.z_data_path & "U095NX70.USR", Pad(vbNullChar & S2(1), 309) & Entry("001", "Grade over 130", Chr(1), Line(1, 6, 3, "130")))
        sel = New Selfil(uv)
        sel.SetSelection("001")
        ' GRADE = 125 + PPN is over 130 for PPNs 6-10, whose bytes 131-135 lie above 127.
        Assert.Equal(New Integer() {6, 7, 8, 9, 10}, Run(sel))
    End Sub

    <Fact>
    Public Sub SearchConditionOnLinkedCard()
        Dim uv As Routines = MakeData()
        ' On card 2, LAND_SIZE = PPN*100 is over 500 only for PPNs 6-10.
        Assert.Equal(New Integer() {6, 7, 8, 9, 10}, Run(New Selfil(uv, Parms(uv, "004"))))
    End Sub

    <Fact>
    Public Sub ValueListPassesOnAnyValueOrWithTheAndFlagOnEveryValue()
        Dim uv As Routines = MakeData()
        Put(uv.z_data_path & "U095NX70.USR", Pad(vbNullChar & S2(2), 309) &
            Entry("001", "Land up to 100 or 500", Chr(1) & Chr(2), Line(2, 3, 6, "100,500")) &
            Entry("002", "Land over 500 and 300", Chr(1) & Chr(2), Pad(Chr(2) & Chr(3) & Chr(3) & Chr(8) & "500,300", 33)))
        ' Entry 001's value list passes land 100 to 500, PPNs 1-5. Entry 002 writes 8 where Line
        ' writes 0, so both >500 and >300 must hold, giving 6-10.
        Assert.Equal(New Integer() {1, 2, 3, 4, 5}, Run(New Selfil(uv, Parms(uv, "001"))))
        Assert.Equal(New Integer() {6, 7, 8, 9, 10}, Run(New Selfil(uv, Parms(uv, "002"))))
    End Sub

    <Fact>
    Public Sub SampleRateTakesEveryNthMatchingParcel()
        Dim uv As Routines = MakeData()
        Dim p As Selfil.SelfilParms = Parms(uv, "003")
        p.SampleRate = 2
        ' Residential parcels are the odd PPNs 1, 3, 5, 7, 9. A rate of 2 takes every second one:
        ' 1, 5, 9.
        Assert.Equal(New Integer() {1, 5, 9}, Run(New Selfil(uv, p)))
    End Sub

    <Fact>
    Public Sub ChainedTableCriteriaMustAlsoPass()
        Dim uv As Routines = MakeData()
        Dim p As Selfil.SelfilParms = Parms(uv, "002")
        p.ChainedTable = 3
        ' Zone two {2, 5, 8} combined with Residential (odd PPNs) leaves only 5.
        Assert.Equal(New Integer() {5}, Run(New Selfil(uv, p)))
        ' a main selection with no search line still takes the chain's
        p = Parms(uv, "001")
        p.ChainedTable = 2
        Assert.Equal(New Integer() {2, 5, 8}, Run(New Selfil(uv, p)))
    End Sub

    <Fact>
    Public Sub StaticIndexReadsParcelsInItsOrder()
        Dim uv As Routines = MakeData()
        ' Each PPN in the index is followed by Chr(1). KeyNumb 12 reads U155N012, and its order 9,
        ' 3, 5 is kept.
        Put(uv.z_data_path & "U155N012", Routines.GetPPNStr(9) & Chr(1) & Routines.GetPPNStr(3) & Chr(1) & Routines.GetPPNStr(5) & Chr(1))
        Dim p As Selfil.SelfilParms = Parms(uv, "001")
        p.KeyNumb = 12
        Assert.Equal(New Integer() {9, 3, 5}, Run(New Selfil(uv, p)))
        ' PPNs the index names but the card file no longer holds are passed over.
        Put(uv.z_data_path & "U155N012", Routines.GetPPNStr(42) & Chr(1) & Routines.GetPPNStr(9) & Chr(1) & Routines.GetPPNStr(43) & Chr(1) & Routines.GetPPNStr(5) & Chr(1))
        ' PPNs 42 and 43 lie outside 1-10, so only 9 and 5 remain.
        Assert.Equal(New Integer() {9, 5}, Run(New Selfil(uv, p)))
    End Sub

    <Fact>
    Public Sub NewSelectionDropsTheChain()
        Dim uv As Routines = MakeData()
        Dim sel As New Selfil(uv)
        sel.SetSelection("002")
        sel.runparms.ChainedTable = 3
        sel.selfil_chain = "2"
        Assert.Equal(New Integer() {5}, Run(sel))
        sel.SetSelection("002")
        ' SetSelection resets the chain set on runparms and selfil_chain, so the full zone-two set
        ' returns.
        Assert.Equal(New Integer() {2, 5, 8}, Run(sel))
    End Sub

    <Fact>
    Public Sub UpdateWritesChangedCardBack()
        Dim uv As Routines = MakeData()
        Dim sel As New Selfil(uv)
        sel.SetSelection("004")
        Dim done, max As Integer
        ' The first match of 004 (land over 500) is PPN 6.
        Assert.False(sel.Read(done, max))
        ' LAND_SIZE, card 2 item 3, becomes 900, which still passes the over-500 test.
        sel.putIntField(900, 2, 3)
        Assert.True(sel.Update())
        sel.Close()
        ' After Close, reading restarts from the beginning, so the first record is PPN 6 again,
        ' now with the written 900.
        Assert.False(sel.Read(done, max))
        Assert.Equal(6, sel.getLongField(1, 5))
        Assert.Equal(900, sel.getIntField(2, 3))
    End Sub

    <Fact>
    Public Sub RunDialogOKChangesWhatTheRunReads()
        Dim uv As Routines = MakeData()
        Dim sel As New Selfil(uv)
        sel.SetSelection("001")
        Using dlg As New SelfilRunDialog(sel)
            dlg.Show()
            ' Index 1 chooses key 2, the parcel id, as the KeyNumb assert confirms.
            dlg.cbo_selfil_access_key.SelectedIndex = 1
            dlg.txt_selfil_low_value.Text = "P-0003"
            dlg.txt_selfil_high_value.Text = "P-0007"
            dlg.rb_sample_rate_2_32767.Checked = True
            dlg.txt_sample_rate_2_32767.Text = "2"
            dlg.Button_OK.PerformClick()
            Assert.Equal(Windows.Forms.DialogResult.OK, dlg.DialogResult)
        End Using
        Assert.Equal(2S, sel.selfil_mods.KeyNumb)
        Assert.Equal(2S, sel.selfil_mods.SampleRate)
        ' P-0003 to P-0007 gives 3-7, and rate 2 takes 3, 5, 7.
        Assert.Equal(New Integer() {3, 5, 7}, Run(New Selfil(uv, sel.selfil_mods)))
    End Sub
End Class
