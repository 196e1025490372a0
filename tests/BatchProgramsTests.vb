''' <summary>
''' The ten batch programs (002 DELREC … 045 VALIDKEY), each run as its own exe under Mono in a
''' workstation folder made from sample/, as the data-maintenance front end would start it: the key
''' on line 9 of U000N001, the key number and options as arguments, the answer back on line 9.
''' Cards are read back with LOAD.
''' </summary>
Public Class BatchProgramsTests

    Private ReadOnly ws As String
    Private ReadOnly data As String

    Public Sub New()
        ws = TestData.Sample()
        data = IO.Path.Combine(ws, "..", "data")
    End Sub

    ''' <summary>As the desktop's Loader: U000V000 names the station, line 9 of U000Nnnn holds the key;
    ''' runs bin/&lt;exe&gt;.exe in ws and returns line 9.</summary>
    Private Function Run(ByVal key As String, ByVal exe As String, ByVal args As String, Optional ByVal lsn As String = "001") As String
        IO.File.WriteAllLines(IO.Path.Combine(ws, "U000V000"), {"CLT=" & lsn, "1"})
        Dim u000n As String = IO.Path.Combine(ws, "U000N" & lsn)
        Dim lines() As String = IO.File.ReadAllLines(u000n)
        lines(8) = key
        IO.File.WriteAllLines(u000n, lines)
        Dim psi As New Diagnostics.ProcessStartInfo("mono", """" & IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, exe & ".exe") & """ " & args)
        psi.WorkingDirectory = ws
        psi.UseShellExecute = False
        psi.EnvironmentVariables("MONO_IOMAP") = "all"
        Using p As Diagnostics.Process = Diagnostics.Process.Start(psi)
            Assert.True(p.WaitForExit(60000), exe & " did not end")
        End Using
        Return IO.File.ReadAllLines(u000n)(8)
    End Function

    ''' <summary>Line n (1-based) of CARDcc.001 as LOAD wrote it.</summary>
    Private Function Card(ByVal c As Integer, ByVal line As Integer) As String
        Return IO.File.ReadAllLines(IO.Path.Combine(ws, "CARD" & c.ToString("00") & ".001"))(line - 1)
    End Function

    Private Function PPNLock() As Byte()
        Return IO.File.ReadAllBytes(IO.Path.Combine(data, "PPNLOCK.DAT"))
    End Function

    <Fact>
    Public Sub DelRecRemovesSeriesAndRenumbersTheLaterOnes()
        Assert.Equal("3", Run("2", "ADDREC", "1"))          ' parcel 2: series 1, 2 (frontage 80) and a blank 3
        Assert.Equal("2", Run("2", "DELREC", "1 2"))
        Assert.Equal("2", Run("2", "VALIDKEY", "1"))
        Assert.Equal("", Run("2", "LOAD", "1 2"))
        Assert.Equal("010000000200202", Card(2, 1))         ' the former series 3 is now series 2
        Assert.Equal("0", Card(2, 3))
        Assert.Equal("2", Card(2, 76))                       ' SERIES_CARD
        Assert.Equal("2", Card(1, 21))                       ' MAX_SUB_CARD
    End Sub

    <Fact>
    Public Sub AddParTakesTheNextPPNAndCreatesItsCards()
        IO.File.WriteAllLines(IO.Path.Combine(ws, "ADDPAR.001"), {"R", "", "", "", "", "", "", ""})
        Assert.StartsWith("Value for unique key 2 is missing", Run("", "ADDPAR", ""))
        IO.File.WriteAllLines(IO.Path.Combine(ws, "ADDPAR.001"), {"R", "0103-001", "", "", "", "", "", ""})
        Assert.Equal("9", Run("", "ADDPAR", ""))
        Assert.False(IO.File.Exists(IO.Path.Combine(ws, "ADDPAR.001")))
        Assert.Equal("", Run("0103-001", "LOAD", "2"))
        Assert.Equal("9", Card(1, 1))
        Assert.Equal("R", Card(1, 117))
        Assert.Equal("1", Card(1, 21))
        Assert.Equal("010000000900103", Card(3, 1))
        Assert.Equal("1", Card(3, 188))
    End Sub

    <Fact>
    Public Sub AddRecAddsTheNextSeries()
        Assert.Equal("2", Run("1", "ADDREC", "1"))
        Assert.Equal("", Run("1", "LOAD", "1 2"))
        Assert.Equal("2", Card(1, 21))
        Assert.Equal("2", Card(1, 23))                       ' MAX_RES_CARD
        Assert.Equal("010000000100204", Card(4, 1))
        Assert.Equal("2", Card(2, 77))                       ' SEQUENCE_NUMBER
    End Sub

    <Fact>
    Public Sub ChgLCISwitchesAParcelOfTwoSeriesToResidential()
        Assert.Equal("R", Run("5", "CHGLCI", "1"))
        Assert.Equal("", Run("5", "LOAD", "1"))
        Assert.Equal("R", Card(1, 117))
        Assert.Equal("1", Card(1, 21))
        Assert.Equal("010000000500103", Card(3, 1))         ' the new cards are series 1
        Assert.Equal("1", Card(3, 188))
        Assert.Equal("010000000500104", Card(4, 1))
        Assert.False(IO.File.Exists(IO.Path.Combine(ws, "CARD05.001")))
    End Sub

    <Fact>
    Public Sub LoadWritesTheCardsOfASeriesAndLocksTheParcel()
        Assert.Equal("LOCKED", Run("2", "LOAD", "1 2 LOCK"))
        Assert.Equal("JONES ROBERT", Card(1, 3))
        Assert.Equal("010000000200203", Card(3, 1))
        Assert.Equal("2", Card(3, 188))
        Assert.Equal("1", Card(7, 3))                        ' cards 7-9 are series 1
        Assert.False(IO.File.Exists(IO.Path.Combine(ws, "CARD05.001")))
        Assert.Equal(New Byte() {0, 0, 2}, PPNLock().Take(3).ToArray())
    End Sub

    <Fact>
    Public Sub LoadAnswersTheRecordManagersErrorForAMissingParcel()
        Assert.StartsWith("Btrieve error 4 in operation 105 for card 1 ", Run("99", "LOAD", "1"))
        Assert.False(IO.File.Exists(IO.Path.Combine(ws, "CARD01.001")))
    End Sub

    <Fact>
    Public Sub UpdateWritesTheEditedCardsBack()
        Assert.Equal("LOCKED", Run("3", "LOAD", "1 1 LOCK"))
        Dim card1 As String = IO.Path.Combine(ws, "CARD01.001")
        Dim lines() As String = IO.File.ReadAllLines(card1)
        lines(2) = "GARCIA MARIA & LUIS"
        IO.File.WriteAllLines(card1, lines)
        Assert.Equal("UNLOCKED", Run("3", "UPDATE", "1 1 UNLOCK"))
        Assert.False(IO.File.Exists(card1))
        Assert.Equal("", Run("3", "LOAD", "1"))
        Assert.Equal("GARCIA MARIA & LUIS", Card(1, 3))
        Assert.Equal(Today.ToString("yyyyMMdd"), Card(1, 27))   ' LAST_UPDATE
        Assert.Equal(New Byte() {0, 0, 0}, PPNLock().Take(3).ToArray())
    End Sub

    <Fact>
    Public Sub ParListWritesAPageOfParcels()
        ' Loader writes MENU001.INI; [KEY_ITEM] 7 and 8 name the side card and GIS plan code items.
        IO.File.WriteAllLines(IO.Path.Combine(ws, "MENU001.INI"), {"[KEY_ITEM]", "7=38", "8=69"})
        Assert.Equal("BOTTOM", Run("3", "PARLIST", "1 INIT"))
        Dim page() As String = IO.File.ReadAllLines(IO.Path.Combine(ws, "PARCELS.001"))
        Assert.Equal(8 * 13, page.Length)                    ' fewer than 20 parcels: the whole file
        Assert.Equal({"001001", "SMITH JOHN & MARY", "0101-00-001", "12 MAIN ST"}, page.Take(4).ToArray())
        Assert.Equal("1", page(9))                           ' PPN
        Assert.Equal("@#$", page(12))
    End Sub

    <Fact>
    Public Sub ParLockLocksAParcelForOneStation()
        Assert.Equal("LOCKED", Run("0201-010", "PARLOCK", "2"))
        Assert.Equal(New Byte() {0, 0, 4}, PPNLock().Take(3).ToArray())
        IO.File.Copy(IO.Path.Combine(ws, "U000N001"), IO.Path.Combine(ws, "U000N002"))
        Assert.Equal("UNAVAILABLE", Run("4", "PARLOCK", "1", "002"))          ' a second station
    End Sub

    <Fact>
    Public Sub ParUnlckReleasesThisStationsLock()
        Assert.Equal("LOCKED", Run("4", "PARLOCK", "1"))
        Assert.Equal("UNLOCKED", Run("", "PARUNLCK", ""))
        Assert.Equal(New Byte() {0, 0, 0}, PPNLock().Take(3).ToArray())
    End Sub

    <Fact>
    Public Sub ValidKeyAnswersTheSeriesCount()
        Assert.Equal("2", Run("5", "VALIDKEY", "1"))
        Assert.Equal("0", Run("99", "VALIDKEY", "1"))
        Assert.Equal("1", Run("0102-005", "VALIDKEY", "2"))
        Assert.Equal("-1", Run("SMITH JOHN & MARY", "VALIDKEY", "3"))   ' key 3 allows duplicates
    End Sub
End Class
