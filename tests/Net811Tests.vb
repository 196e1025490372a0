Imports Ixrolia.Univers.Net811

''' <summary>
''' Net811 Import Data: an import table run over an input file.
''' </summary>
Public Class Net811Tests

    <Fact>
    Public Sub ImportWritesEachRecordsFieldsIntoItsParcel()
        Dim ws As String = TestData.Sample()
        Dim uv As Routines = TestData.Workstation(ws)
        ' Table 001: the parcel ID from columns 1-8, then card 1 item 16 (LAND_VALUE, a 4-byte integer) from 10-17.
        Dim table As String = uv.z_ver & uv.z_user & Chr(0) & Chr(0) & "  UNIVERS -- (c) 1986 --" & Space(4) & _
            Routines.Convert_Integer_to_String(1) & Chr(8) & Chr(0) & Chr(1) & Chr(2) & StrDup(10, Chr(0)) & StrDup(10, Chr(255)) & StrDup(10, Chr(0)) & _
            Routines.Convert_Integer_to_String(10) & Chr(8) & Chr(0) & Chr(1) & Chr(16) & Routines.Pad_With_Nulls(Routines.Convert_True_Integer_to_String(0), 10) & _
            Routines.Pad_With_Nulls(Routines.Convert_True_Integer_to_String(99999999), 10) & Routines.Pad_With_Nulls(Routines.Convert_True_Integer_to_String(0), 10)
        IO.File.WriteAllText(uv.z_data_path & "U811N001", table, Text.Encoding.GetEncoding(1252))
        IO.File.WriteAllText(IO.Path.Combine(ws, "IMPORT.TXT"), "0101-001 00123456" & vbCrLf & "0999-999 00000001" & vbCrLf)
        Using list As New Form1(uv, Nothing)
            list.Show()
            list.ul = 1
            Using run As New Form3(list)
                run.Show()
                Assert.Equal(1, run.Import_File(IO.Path.Combine(ws, "IMPORT.TXT")))
            End Using
        End Using
        Dim abort, eof, maxRecs, notFound As Object
        uv.card_type(0) = 1
        uv.Btrieve_Direct_Read(5, abort, eof, 1, Routines.GetPPNStr(1), maxRecs, notFound, 1)
        Assert.Equal(123456, Routines.Convert_String_to_True_Integer(Mid(uv.DBuf(1), 238, 4)))
    End Sub
End Class
