''' <summary>
''' The sample's card files read and written through Routines' card-table reads (Btrv underneath), as 043 and 044 do.
''' </summary>
Public Class SampleDataTests
    Private Shared Function Cards(ByVal ws As String) As Routines
        Dim uv As New Routines
        ' DATA_PATH comes from the workstation's UNIVERS.INI, so reads go to the sample's card
        ' files.
        uv.z_data_path = uv.Get_Univers_Parameter_File(ws, "UNIVERS.INI", "DATA_PATH")
        uv.z_lsn = "001"
        uv.card_type(0) = 1
        Return uv
    End Function

    ' op 5/6/7/12/13 on card 1 by key keyNo; returns the record, or Nothing when the read found none (status 4, or 9 which also closes).
    Private Shared Function Read(ByVal uv As Routines, ByVal op As Short, ByVal keyNo As Integer, Optional ByVal key As String = "") As String
        Dim abort, eof, maxRecs, notFound As Object
        ' The key is padded with nulls to 30 characters before the read. The record it finds lands
        ' in DBuf(1).
        uv.Btrieve_Direct_Read(op, abort, eof, keyNo, Routines.Pad_With_Nulls(key, 30), maxRecs, notFound, 1)
        Return uv.DBuf(1)
    End Function

    Private Shared Function ParcelId(ByVal rec As String) As String
        ' The parcel id is the 30 characters from position 4, right after the 3-character PPN.
        Return Routines.WipeOut(Mid(rec, 4, 30)).Trim
    End Function

    <Fact>
    Public Sub CardReadByPpnAndByParcelId()
        Dim uv As Routines = Cards(TestData.Sample())
        Assert.Equal("0201-010", ParcelId(Read(uv, 5, 1, Routines.GetPPNStr(4))))
        Assert.Equal("C", Mid(uv.DBuf(1), 438, 1))
        ' The first three characters of a record hold the PPN, which GetPPNbr turns back into a
        ' number.
        Assert.Equal(7, CInt(Routines.GetPPNbr(Left(Read(uv, 5, 2, "0101-003"), 3))))
    End Sub

    <Fact>
    Public Sub UpdateIsSeenByASecondReader()
        Dim ws As String = TestData.Sample()
        Dim uv As Routines = Cards(ws)
        Dim rec As String = Read(uv, 5, 1, Routines.GetPPNStr(3))
        ' The owner field at 34-63 is overwritten and null-padded to its full 30 characters.
        Mid(rec, 34, 30) = Routines.Pad_With_Nulls("GARCIA-LOPEZ MARIA", 30)
        uv.DBuf(1) = rec
        Dim abort, eof, present As Object
        uv.Btrieve_Update(abort, eof, 1, "", Space(122) & Chr(1), 1, present)
        ' A fresh Routines does its own reads, so finding the new name through it shows the update
        ' reached the file.
        Dim other As Routines = Cards(ws)
        Assert.Equal("GARCIA-LOPEZ MARIA", Routines.WipeOut(Mid(Read(other, 5, 3, "GARCIA-LOPEZ MARIA"), 34, 30)).Trim)
        Assert.Equal(3, CInt(Routines.GetPPNbr(Left(other.DBuf(1), 3))))
    End Sub

    <Fact>
    Public Sub MissingParcelGivesStatus4()
        Dim uv As Routines = Cards(TestData.Sample())
        Assert.Null(Read(uv, 5, 1, Routines.GetPPNStr(99)))
        Assert.Equal(4S, uv.BStat)
    End Sub

    <Fact>
    Public Sub NextAndPreviousFollowTheParcelIdKey()
        Dim uv As Routines = Cards(TestData.Sample())
        Dim order() As String = {"0101-001", "0101-002", "0101-003", "0102-005", "0102-006", "0201-010", "0201-011", "0202-003"}
        ' The first read starts at 0101-001, and each following read steps on, so eight reads walk
        ' all eight sample parcels in parcel-id order.
        Dim seen As New List(Of String) From {ParcelId(Read(uv, 12, 2))}
        For i As Integer = 2 To order.Length
            seen.Add(ParcelId(Read(uv, 6, 2)))
        Next
        Assert.Equal(order, seen.ToArray())
        Assert.Equal("0202-003", ParcelId(Read(uv, 13, 2)))
        Assert.Equal("0201-011", ParcelId(Read(uv, 7, 2)))
        Assert.Equal("0201-010", ParcelId(Read(uv, 7, 2)))
        Read(uv, 12, 2)
        ' Stepping back from the first record finds nothing, so Read returns Nothing.
        Assert.Null(Read(uv, 7, 2))
    End Sub
End Class
