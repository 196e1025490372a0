Imports Ixrolia.Univers.Net203

''' <summary>
''' Net203 Maintain Value Procedure: the list and the editor's Find and Replace.
''' </summary>
Public Class Net203Tests

    Private Function Routines_For(ByVal dir As String) As Routines
        Dim uv As New Routines
        uv.z_data_path = dir & IO.Path.DirectorySeparatorChar
        uv.z_lsn = "001"
        Return uv
    End Function

    <Fact>
    Public Sub ListShowsTheProceduresOfTheIndex()
        Dim uv As Routines = Routines_For(TestData.NewFolder())
        IO.File.WriteAllBytes(uv.z_data_path & "U203NX" & uv.z_ver & uv.z_user, New Byte(45) {})
        Dim idx As New TableIndex(uv.z_data_path & "U203NX" & uv.z_ver & uv.z_user, 46, 1)
        idx.lockIndex()
        idx.addEntry("007", "Residential land")
        idx.unlockIndex()
        Using list As New Form1(uv, Nothing)
            list.Show()
            Assert.Equal(1, list.ListBox1.Items.Count)
            Assert.Contains("Residential land", list.ListBox1.Items(0).ToString)
            Assert.True(list.Button_Modify.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub ReplaceChangesTheNextMatchingLineAndSaveKeepsIt()
        Dim uv As Routines = Routines_For(TestData.NewFolder())
        Dim procedure As String = Chr(3) & StrDup(63, Chr(0)) & LSet("! first rate" & Chr(254), 64) & LSet("A @ABC aRATE * a100" & Chr(254), 64)
        IO.File.WriteAllText(uv.z_data_path & "U203N001", procedure, Text.Encoding.GetEncoding(1252))
        Using editor As New Form2(uv, Nothing, 1), find As New Form4(editor)
            editor.Show()
            find.Show()
            find.cmb_find_what.Text = "rate"
            find.txt_replace_with.Text = "LAND"
            find.Button_Replace.PerformClick()
            Assert.Equal("! first LAND", RTrim(editor.univers_data(1)))
            Assert.Equal("A @ABC aRATE * a100", RTrim(editor.univers_data(2)))
            Assert.True(editor.something_changed)
            editor.Unload_Table()
        End Using
        Dim saved As String = IO.File.ReadAllText(uv.z_data_path & "U203N001", Text.Encoding.GetEncoding(1252))
        Assert.Equal("! first LAND" & Chr(254), Mid(saved, 65, 13))
    End Sub
End Class
