Imports Ixrolia.Univers.Net203

''' <summary>
''' Net203 Maintain Value Procedure on the sample (procedure 001, 13 lines): the list, the line editor and its
''' Go To and Find and Replace.
''' </summary>
Public Class Net203Tests

    ''' <summary>The desktop started on a copy of the sample as DesktopTests starts it, Maintain Value Procedure chosen; data is the data folder.</summary>
    Private Shared Function Desktop(ByRef data As String) As MainMenu
        ' TestData.Sample returns the workstation folder; the data folder sits beside it and gets
        ' a trailing "/" so table file names can be appended directly.
        Dim ws As String = TestData.Sample()
        data = IO.Path.Combine(IO.Path.GetDirectoryName(ws), "data") & "/"
        ' Both files are written empty, so only their presence in the exe folder can matter to
        ' what runs next.
        IO.File.WriteAllText(IO.Path.Combine(IO.Path.GetDirectoryName(ws), "exe", "UV203N76.dll"), "")
        IO.File.WriteAllText(IO.Path.Combine(IO.Path.GetDirectoryName(ws), "exe", "UV201N76.dll"), "")
        ' The current directory becomes the workstation folder, so relative paths used while
        ' loading resolve against it.
        ChDir(ws)
        Dim loader As New Loader
        ' The Loader's private splash field is filled through reflection before Show, so Show
        ' finds a SplashScreen already in place.
        GetType(Loader).GetField("splash", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(loader, New SplashScreen)
        loader.Show()
        ' Last takes the most recently opened MainMenu among the open forms.
        Dim desk As MainMenu = System.Windows.Forms.Application.OpenForms.OfType(Of MainMenu)().Last()
        ' Choosing the menu opens the Net203 list, which is then found in desk.formList under the
        ' key "Net203".
        desk.Menu_Maintain_Value_Procedure.PerformClick()
        Return desk
    End Function

    ''' <summary>Fills the NewTableDialog the list raises with this number and description and presses OK.</summary>
    Private Shared Function NewTable(ByVal number As String, ByVal description As String) As EventHandler
        ' The variable is declared before the lambda is assigned so the lambda can refer to itself
        ' and remove its own Idle handler.
        Dim answer As EventHandler = Nothing
        answer = Sub(s, e)
                     ' The open forms are copied with ToList first, because pressing OK closes the
                     ' dialog and changes Application.OpenForms during the loop.
                     For Each d As NewTableDialog In System.Windows.Forms.Application.OpenForms.OfType(Of NewTableDialog)().ToList()
                         ' Hidden dialogs are skipped and the handler stays attached, so a later
                         ' Idle can still answer the dialog once it is visible.
                         If Not d.Visible Then Continue For
                         ' The handler is removed before the fields are filled, so the next Idle
                         ' cannot answer a second dialog.
                         RemoveHandler System.Windows.Forms.Application.Idle, answer
                         d.add_table_number.Text = number
                         d.add_table_description.Text = description
                         d.OK_Button.PerformClick()
                     Next
                 End Sub
        ' Idle also fires from a modal dialog's message loop, which lets this handler answer the
        ' dialog while the caller's PerformClick is still blocked. The handler is returned so the
        ' caller can detach it if no dialog came up.
        AddHandler System.Windows.Forms.Application.Idle, answer
        Return answer
    End Function

    <Fact>
    Public Sub ListCopiesAProcedureAndPrintsTheList()
        Dim data As String = Nothing
        Dim desk As MainMenu = Desktop(data)
        Dim lst As Form1 = CType(desk.formList("Net203"), Form1)
        ' The handler must be attached before the click, because the modal dialog keeps
        ' PerformClick from returning until OK closes it.
        Dim answer As EventHandler = NewTable("2", "Copy of land")
        lst.CopyMenuItem.PerformClick()
        ' The handler is detached again in case it was never used, so it cannot answer a dialog
        ' raised later.
        RemoveHandler System.Windows.Forms.Application.Idle, answer
        ' Copying table 001 as table 2 must give a byte-for-byte identical U203N002.
        Assert.Equal(IO.File.ReadAllBytes(data & "U203N001"), IO.File.ReadAllBytes(data & "U203N002"))
        Assert.Equal(2, lst.ListBox1.Items.Count)
        ' The print is captured and turned into text; both descriptions must appear in it.
        Dim text As String = TestData.PdfText(TestData.Printout(Sub() lst.PrintMenuItem.PerformClick()))
        Assert.Contains("Land value by land use", text)
        Assert.Contains("Copy of land", text)
        desk.Close()
    End Sub

    <Fact>
    Public Sub ModifyEditsTheLinesSavesAndGivesTheListBack()
        Dim data As String = Nothing
        Dim desk As MainMenu = Desktop(data)
        CType(desk.formList("Net203"), Form1).Button_Modify.PerformClick()
        Dim editor As Form2 = CType(desk.formList("Net203edit"), Form2)
        ' Opening the editor takes the list out of formList; closing the editor puts it back, as
        ' the last asserts show.
        Assert.False(desk.formList.Contains("Net203"))
        Assert.Equal(13, editor.ListBox1.Items.Count)
        ' A second choice of the menu must not open another child: the only MDI child left is the
        ' editor tagged "Net203edit".
        desk.Menu_Maintain_Value_Procedure.PerformClick()   ' activates the open editor
        Assert.Equal({"Net203edit"}, desk.MdiChildren.Select(Function(f) CStr(f.Tag)))
        ' ClearSelected drops any earlier selection, so Copy takes only line index 2.
        editor.ListBox1.ClearSelected()
        editor.ListBox1.SelectedIndex = 2                  ' L 010
        editor.CopyToolStripMenuItem.PerformClick()
        editor.ListBox1.SelectedIndex = 10                 ' T 010
        editor.PasteToolStripMenuItem.PerformClick()
        editor.ListBox1.SelectedIndex = 0                  ' the comment line
        ' The queued answers are used in order: "Yes" for the delete confirmation, then "OK" for
        ' the save message.
        Using New Answerer("Yes", "OK")
            editor.Button_Delete.PerformClick()
            editor.Button_Save.PerformClick()
        End Using
        ' Code page 1252 maps each byte to one character, so character positions in the string
        ' match byte offsets in the file.
        Dim saved As String = IO.File.ReadAllText(data & "U203N001", Text.Encoding.GetEncoding(1252))
        Assert.Equal(14, Asc(saved(0)))
        ' Records are 64 characters long, and Mid is 1-based, so record n starts at 64 * n + 1.
        ' For example, record 10 starts at character 641. The two asserts place the pasted copy of
        ' L 010 directly after T 010.
        Assert.Equal("T 010" & Chr(254), Mid(saved, 64 * 10 + 1, 6))
        Assert.Equal("L 010" & Chr(254), Mid(saved, 64 * 11 + 1, 6))
        editor.Close()
        Assert.IsType(Of Form1)(desk.formList("Net203"))
        desk.Close()
    End Sub

    <Fact>
    Public Sub AnEditedLineIsSavedAndExecuteValueProcedureComputesIt()
        Dim data As String = Nothing
        Dim desk As MainMenu = Desktop(data)
        CType(desk.formList("Net203"), Form1).Button_Modify.PerformClick()
        Dim editor As Form2 = CType(desk.formList("Net203edit"), Form2)
        editor.ListBox1.ClearSelected()
        editor.ListBox1.SelectedIndex = 6                  ' A 1016  002 + a000: LAND_VALUE = acres x rate + 0
        editor.Button_Modify.PerformClick()
        ' Modify loads the line's text into txt_valgen_line without its command letter. The letter
        ' is edited separately in txt_command.
        Assert.Equal("1016  002 + a000", editor.txt_valgen_line.Text)
        editor.txt_valgen_line.Text = "1016  002 + a500"
        Using a As New Answerer("OK", "OK")
            editor.Button_Done.PerformClick()
            editor.Button_Save.PerformClick()
            ' Only one box is recorded, the save message, so Done raised none.
            Assert.Equal({"Table Saved: Value Procedure Table Data Saved"}, a.Texts)
        End Using
        editor.Close()
        desk.Menu_Execute_Value_Procedure.PerformClick()
        ' Execute Value Procedure opens the Net201 list. Its Start opens a Net200 run form owned
        ' by that list.
        Dim lst As Net201.Form1 = CType(desk.formList("Net201"), Net201.Form1)
        lst.SelfilComboBox.SelectedIndex = 0                ' 001 ALL PARCELS
        lst.Button_Start.PerformClick()
        Dim run As Net200.Form1 = CType(lst.OwnedForms(0), Net200.Form1)
        run.Button_Start.PerformClick()
        ' Pause raises a box, and "Delete" is the button pressed on it.
        Using New Answerer("Delete")
            run.OwnedForms.OfType(Of Net200.Form3)().Single().Button_Pause.PerformClick()
        End Using
        Dim cards As New Routines With {.z_data_path = data}
        ' These land values are read back from the cards after the run. They depend on the edited
        ' line having been saved before Execute Value Procedure.
        Assert.Equal(25500, Net200Tests.LandValueOf(cards, 1))
        Assert.Equal(525500, Net200Tests.LandValueOf(cards, 8))
        desk.Close()
    End Sub

    <Fact>
    Public Sub GoToOpensOneWindowAndSelectsNothing()
        Dim uv As Routines = TestData.Workstation(TestData.Sample())
        ' Form2 is opened directly on table 1 with the sample's Routines, without the desktop.
        Using editor As New Form2(uv, Nothing, 1)
            editor.Show()
            editor.GoToToolStripMenuItem.PerformClick()
            ' The second click activates the window already open, so Single finds exactly one
            ' Form5.
            editor.GoToToolStripMenuItem.PerformClick()     ' activates the open one
            Dim jump As Form5 = editor.OwnedForms.OfType(Of Form5)().Single()
            jump.num_goto.Value = 12
            jump.Button_Done.PerformClick()
            Assert.Equal(-1, editor.ListBox1.SelectedIndex)
            Assert.Empty(editor.OwnedForms.OfType(Of Form5)())
        End Using
    End Sub

    <Fact>
    Public Sub ReplaceChangesTheLineFindNextSelected()
        Dim uv As Routines = TestData.Workstation(TestData.Sample())
        Using editor As New Form2(uv, Nothing, 1), find As New Form4(editor)
            editor.Show()
            find.Show()
            find.cmb_find_what.Text = "L 0"
            find.txt_replace_with.Text = "L 7"
            find.Button_Find_Next.PerformClick()
            ' Find Next selects the first line containing "L 0", at list index 2.
            Assert.Equal(2, editor.ListBox1.SelectedIndex)   ' line 3, L 010
            find.Button_Replace.PerformClick()
            Assert.Equal("L 710", RTrim(editor.univers_data(3)))
            Assert.Equal("L 090", RTrim(editor.univers_data(12)))
            Assert.True(editor.something_changed)
            ' Unload_Table writes the changed table, as the file read after the Using block shows
            ' with "L 710" in record 3.
            editor.Unload_Table()
        End Using
        Dim saved As String = IO.File.ReadAllText(uv.z_data_path & "U203N001", Text.Encoding.GetEncoding(1252))
        Assert.Equal("L 710" & Chr(254), Mid(saved, 64 * 3 + 1, 6))
    End Sub

    <Fact>
    Public Sub RoundScaleOutsideMinus10To10IsRefused()
        Dim uv As Routines = TestData.Workstation(TestData.Sample())
        Using editor As New Form2(uv, Nothing, 1)
            editor.Show()
            editor.ListBox1.ClearSelected()
            editor.ListBox1.SelectedIndex = 6
            editor.Button_Modify.PerformClick()
            editor.txt_command.Text = "r"
            ' The second parameter, 50, lies outside the range −10 to 10 that the round command
            ' accepts, so Done shows a box.
            editor.txt_valgen_line.Text = "1016 50"
            Using a As New Answerer("OK")
                editor.Button_Done.PerformClick()
                Assert.Contains(a.Texts, Function(t) t.EndsWith("Command parameter # 2 is invalid."))
            End Using
            editor.txt_valgen_line.Text = "1016 2"
            ' No Answerer is used here because a valid parameter raises no box.
            editor.Button_Done.PerformClick()
            ' The accepted line is stored with its command letter in front, at univers_data(7) for
            ' list index 6.
            Assert.Equal("r 1016 2", RTrim(editor.univers_data(7)))
        End Using
    End Sub
End Class
