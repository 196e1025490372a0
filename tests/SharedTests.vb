''' <summary>
''' Shared code that every job rests on: the parameter files.
''' </summary>
Public Class SharedTests

    <Fact>
    Public Sub ParameterFileTakesFirstKeyValueMatch()
        Dim dir As String = TestData.NewFolder()
        ' USER_NAME appears twice, the first time with trailing spaces, and DATA_PATH has spaces
        ' around the equals sign.
        IO.File.WriteAllText(IO.Path.Combine(dir, "UNIVERS.INI"), "EXE_PATH=C:\EXE\" & vbCrLf & "USER_NAME=Town Office  " & vbCrLf & "USER_NAME=Other" & vbCrLf & "DATA_PATH = X" & vbCrLf)
        Dim uv As New Routines
        Assert.Equal("Town Office", uv.Get_Univers_Parameter_File(dir, "UNIVERS.INI", "USER_NAME"))
        ' A space between the key and the equals sign stops the match, so Nothing comes back.
        Assert.Null(uv.Get_Univers_Parameter_File(dir, "UNIVERS.INI", "DATA_PATH"))
        Assert.Throws(Of ApplicationException)(Function() uv.Get_Univers_Parameter_File(dir, "NONE.INI", "X"))
    End Sub

    <Fact>
    Public Sub IndexEntryAfterARecordWithNoNumberIsRenamedInPlace()
        Dim file As String = IO.Path.Combine(TestData.NewFolder(), "U111NX70.USR")
        Dim entry As String = vbNullChar & "005" & LSet("Old name", 42)
        ' In code page 1252 each character is one byte: 92 bytes (a null, Chr(2), then nulls) come
        ' before the 46-character entry, so the entry is the third 46-byte block.
        IO.File.WriteAllBytes(file, Text.Encoding.GetEncoding(1252).GetBytes(vbNullChar & Chr(2) & StrDup(44 + 46, vbNullChar) & entry))
        Dim idx As New TableIndex(file, 46, 1)
        Assert.True(idx.lockIndex())
        Assert.True(idx.renameEntry("005", "New name"))
        idx.unlockIndex()
        ' Reopening the file shows the renamed entry as the only one listed.
        Assert.StartsWith(" 005      New name ", Assert.Single(New TableIndex(file, 46, 1).indexList))
    End Sub
End Class
