Imports System.Windows.Forms
Imports Ixrolia.Univers.Net155

''' <summary>
''' Net155 Static Index Definitions, opened from the desktop's menu on the sample data: the index list (add, copy,
''' rename, delete), the definition in IndexEditor, the generation over a Selfil (read back through Selfil) and the
''' list's printout.
''' </summary>
Public Class Net155Tests

    ''' <summary>Utilities > Static Index Definitions in a MainMenu whose loader creates the list as the Loader does.</summary>
    Private Shared Function OpenFromMenu(ByVal uv As Routines) As StaticIndexList
        ' The module rights the Loader writes at start (security off: every module present).
        Using fs As New IO.FileStream(uv.SysParName, IO.FileMode.Open)
            fs.Position = (uv.lsn * 50 + 50) * 4 + 120
            fs.Write(Enumerable.Repeat(CByte(1), 34).ToArray, 0, 34)
        End Using
        Dim menu As Ixrolia.Univers.MainMenu = Nothing
        menu = New Ixrolia.Univers.MainMenu(New Form, uv, Function(tag) If(tag = "Net155", New StaticIndexList(uv, menu), Nothing))
        menu.Show()
        menu.Menu_Static_Index_Creation.PerformClick()
        Return CType(menu.formList("Net155"), StaticIndexList)
    End Function

    ''' <summary>
    ''' Answers the modal boxes in order: "number|description" fills the New Static Index box, "=text" an input box's
    ''' text, else the button of that name; the Processing box's OK is pressed once it is enabled and all else answered.
    ''' </summary>
    Private Class Boxes
        Implements IDisposable
        Private WithEvents timer As New Timer With {.Interval = 100}
        Private ReadOnly answers As Queue(Of String)
        Public ReadOnly Texts As New List(Of String)
        Sub New(ByVal ParamArray answer() As String)
            answers = New Queue(Of String)(answer)
            timer.Start()
        End Sub
        Private Sub Tick(ByVal sender As Object, ByVal e As EventArgs) Handles timer.Tick
            For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
                If Not f.Modal Then Continue For
                If TypeOf f Is ProcessingDialog Then
                    Dim p As ProcessingDialog = CType(f, ProcessingDialog)
                    If answers.Count = 0 AndAlso p.OK_Button.Enabled Then p.OK_Button.PerformClick() : Exit For
                    Continue For
                End If
                If answers.Count = 0 Then Exit For
                Dim msg = f.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                Texts.Add(f.Text & ": " & If(msg Is Nothing, "", CStr(msg.GetValue(f))))
                Dim answer As String = answers.Dequeue()
                If TypeOf f Is NewIndexDialog Then
                    CType(f, NewIndexDialog).add_table_number.Text = answer.Split("|"c)(0)
                    CType(f, NewIndexDialog).add_table_description.Text = answer.Split("|"c)(1)
                    answer = "OK"
                End If
                For Each c As Control In All(f)
                    If answer.StartsWith("=") AndAlso TypeOf c Is TextBox Then c.Text = answer.Substring(1) : answer = "OK"
                Next
                ' A box that the generation's worker thread shows is pressed on that thread.
                For Each c As Control In All(f)
                    If TypeOf c Is Button AndAlso c.Text.Replace("&", "") = answer Then f.BeginInvoke(New MethodInvoker(AddressOf CType(c, Button).PerformClick)) : Exit For
                Next
                Exit For
            Next
        End Sub
        Private Function All(ByVal c As Control) As List(Of Control)
            Dim l As New List(Of Control)
            For Each child As Control In c.Controls
                l.Add(child)
                l.AddRange(All(child))
            Next
            Return l
        End Function
        Public Sub Dispose() Implements IDisposable.Dispose
            timer.Dispose()
        End Sub
    End Class

    Private Shared Function Editor(ByVal list As StaticIndexList) As IndexEditor
        Return list.OwnedForms.OfType(Of IndexEditor).SingleOrDefault
    End Function

    ''' <summary>Picks a card, then a factor, in the grid's new row as a user does.</summary>
    Private Shared Sub AddKey(ByVal grid As DataGridView, ByVal card As String, ByVal factor As String)
        Dim row As Integer = grid.NewRowIndex
        For Each pick In {New With {.col = 0, .value = card}, New With {.col = 2, .value = factor}}
            grid.CurrentCell = grid.Rows(row).Cells(pick.col)
            grid.BeginEdit(True)
            CType(grid.EditingControl, ComboBox).SelectedItem = pick.value
            grid.EndEdit()
        Next
    End Sub

    ''' <summary>Adds index 020 "Owner order" keyed on owner name, then parcel id, and saves it with OK.</summary>
    Private Shared Function Define(ByVal list As StaticIndexList) As IndexEditor
        Using New Boxes("020|Owner order")
            list.AddMenuItem.PerformClick()
        End Using
        Dim ed As IndexEditor = Editor(list)
        AddKey(ed.DataGridView1, "BASE (1)", "OWNER_NAME")
        AddKey(ed.DataGridView1, "BASE (1)", "PARCEL_ID")
        Return ed
    End Function

    Private Shared Function Rec(ByVal list As StaticIndexList, ByVal num As String) As String
        Return New TableIndex(list.data_path & "U155NX70.USR", 420, 1).indexRec(num)
    End Function

    ''' <summary>The PPNs a Selfil run reads through static index num (selection 001, all parcels).</summary>
    Private Shared Function ReadThrough(ByVal uv As Routines, ByVal num As Short) As String
        Dim s As New Selfil(uv)
        s.SetSelection("001")
        Dim p As Selfil.SelfilParms = s.selfil_mods
        p.KeyNumb = num
        Dim sel As New Selfil(uv, p)
        Dim done, max As Integer
        Dim ppns As New List(Of Integer)
        Do Until sel.Read(done, max)
            If Not ppns.Contains(sel.getLongField(1, 20)) Then ppns.Add(sel.getLongField(1, 20))
        Loop
        Return String.Join(",", ppns)
    End Function

    <Fact>
    Public Sub ListAddsCopiesRenamesAndDeletesIndexes()
        Dim uv As Routines = TestData.Workstation(TestData.Sample())
        Dim list As StaticIndexList = OpenFromMenu(uv)
        Using New Boxes("020|Owner order", "Yes")
            list.AddMenuItem.PerformClick()
            Editor(list).Close()
        End Using
        Assert.StartsWith(" 020      Owner order ", list.ListBox1.Items(0).ToString)
        IO.File.WriteAllText(uv.z_data_path & "U155N020", "ABC" & Chr(1))
        Using New Boxes("30|Copy of owner order")
            list.CopyMenuItem.PerformClick()
        End Using
        Editor(list).Close()
        Assert.Equal("ABC" & Chr(1), IO.File.ReadAllText(uv.z_data_path & "U155N030"))
        list.ListBox1.SelectedIndex = 1
        Using New Boxes("=Owner order copy")
            list.RenameMenuItem.PerformClick()
        End Using
        Assert.Equal({"020 Owner order", "030 Owner order copy"}, New TableIndex(uv.z_data_path & "U155NX70.USR", 420, 1).indexList.Select(Function(l) Mid(l, 2, 4) & RTrim(Mid(l, 11, 40))))
        list.ListBox1.SelectedIndex = 0
        Using New Boxes("Yes")
            list.DeleteMenuItem.PerformClick()
        End Using
        Assert.Equal(1, list.ListBox1.Items.Count)
        Assert.False(IO.File.Exists(uv.z_data_path & "U155N020"))
        list.UniversMenu.Close()
    End Sub

    <Fact>
    Public Sub EditorWritesTheKeyFieldsAndItsMenuStandsInTheDesktops()
        Dim uv As Routines = TestData.Workstation(TestData.Sample())
        Dim list As StaticIndexList = OpenFromMenu(uv)
        Dim ed As IndexEditor = Define(list)
        Assert.Contains(ed.EditToolStripMenuItem, list.UniversMenu.menuStrip.Items.Cast(Of ToolStripItem))
        Assert.Equal("Str|Left Justified|30", String.Join("|", ed.DataGridView1.Rows(0).Cells.Cast(Of DataGridViewCell).Skip(3).Select(Function(c) c.Value)))
        ed.Button_OK.PerformClick()
        Dim r As String = Rec(list, "020")
        Assert.Equal(Chr(1) & Chr(3) & Routines.Pad_With_Nulls("OWNER_NAME", 20) & Chr(1) & Chr(0) & Chr(30), Mid(r, 47, 25))
        Assert.Equal(Chr(1) & Chr(2) & Routines.Pad_With_Nulls("PARCEL_ID", 20) & Chr(1) & Chr(0) & Chr(30), Mid(r, 72, 25))
        Assert.Equal(StrDup(75, Chr(0)) & Chr(1), Mid(r, 97, 76))
        ' After the editor closes the desktop shows the list's menu once (not "File Edit File Edit").
        Assert.Same(list.EditToolStripMenuItem, list.UniversMenu.menuStrip.Items.Cast(Of ToolStripItem).Single(Function(i) i.Text = "&Edit"))
        ' The editor's File > Exit closes the desktop, as the list's does.
        list.ListBox1.SelectedIndex = 0
        list.Button_Modify.PerformClick()
        Editor(list).ExitToolStripMenuItem.PerformClick()
        Assert.True(list.UniversMenu.IsDisposed)
    End Sub

    ''' <summary>In a new index, a click on the new row while row 1 holds only its card shows "Empty Fields Not Allowed"
    ''' and keeps row 1; once complete and left, a Length typed into it is undone back to its 30.</summary>
    <Fact>
    Public Sub ClickOnAnotherRowChecksTheRowAndUndoGivesItsValuesBack()
        Dim uv As Routines = TestData.Workstation(TestData.Sample())
        Dim list As StaticIndexList = OpenFromMenu(uv)
        Using New Boxes("010|By owner name")
            list.AddMenuItem.PerformClick()
        End Using
        Dim g As DataGridView = Editor(list).DataGridView1
        TestData.ClickCell(g, 0, 0)
        g.BeginEdit(True) : CType(g.EditingControl, ComboBox).SelectedItem = "BASE (1)"
        TestData.ClickCell(g, 0, 2)
        Using box As New Boxes("OK")
            TestData.ClickCell(g, 1, 0)
            Assert.Equal({"Empty Fields Not Allowed: No empty values are allowed within a Static Index definition. Please insure that every column has appropriate values"}, box.Texts)
        End Using
        Assert.Equal(0, g.CurrentCell.RowIndex)
        g.BeginEdit(True) : CType(g.EditingControl, ComboBox).SelectedItem = "OWNER_NAME"
        TestData.ClickCell(g, 1, 0)
        TestData.ClickCell(g, 0, 5)
        g.BeginEdit(True) : g.EditingControl.Text = "20" : g.EndEdit()
        Editor(list).UndoToolStripMenuItem.PerformClick()
        Assert.Equal("BASE (1)|3|OWNER_NAME|30", String.Join("|", {0, 1, 2, 5}.Select(Function(c) CStr(g.Rows(0).Cells(c).Value))))
        Using New Boxes("Yes")
            Editor(list).Close()
        End Using
        list.UniversMenu.Close()
    End Sub

    <Fact>
    Public Sub GenerateSortsTheSelectedParcelsIntoTheIndexThatSelfilReads()
        Dim uv As Routines = TestData.Workstation(TestData.Sample())
        Dim list As StaticIndexList = OpenFromMenu(uv)
        Dim ed As IndexEditor = Define(list)
        ed.SelfilComboBox.SelectedIndex = 0
        Using b As New Boxes("OK")
            ed.StartButton.PerformClick()
            Assert.Contains(b.Texts, Function(t) t.StartsWith("Static Index Complete: "))
        End Using
        Assert.Equal("Static Index Generated and In Use", ed.lbl_generate_error.Text)
        Dim index As Byte() = IO.File.ReadAllBytes(uv.z_data_path & "U155N020")
        Assert.Equal(0, index.Length Mod 4)
        ' Owners in order: BROWN 6, GARCIA 3, JONES 2, MAIN STREET 4, RIVERSIDE 5, SMITH 1 (0101-001) and 8, WILSON 7.
        Assert.Equal("6,3,2,4,5,1,8,7", ReadThrough(uv, 20))
        Assert.Equal(1S, Routines.Convert_String_to_Integer(Mid(Rec(list, "020"), 398, 2)))
        ed.Close()
        list.ListBox1.SelectedIndex = 0
        Using New Boxes("21|Copy")
            list.CopyMenuItem.PerformClick()
        End Using
        ' The copy keeps the definition and criteria with the generated file.
        Assert.Equal(3, Editor(list).DataGridView1.Rows.Count)
        Assert.Equal("Static Index Generated and In Use", Editor(list).lbl_generate_error.Text)
        Assert.Equal("6,3,2,4,5,1,8,7", ReadThrough(uv, 21))
        ' OK on a changed definition of a generated index: No keeps the editor open, Yes saves it and drops the index.
        AddKey(Editor(list).DataGridView1, "BASE (1)", "PPN")
        Using New Boxes("No")
            Editor(list).Button_OK.PerformClick()
        End Using
        Assert.NotNull(Editor(list))
        Assert.True(IO.File.Exists(uv.z_data_path & "U155N021"))
        Using New Boxes("Yes")
            Editor(list).Button_OK.PerformClick()
        End Using
        Assert.Null(Editor(list))
        Assert.False(IO.File.Exists(uv.z_data_path & "U155N021"))
        list.UniversMenu.Close()
    End Sub

    <Fact>
    Public Sub PrintsAndPreviewsTheIndexList()
        Dim uv As Routines = TestData.Workstation(TestData.Sample())
        Dim list As StaticIndexList = OpenFromMenu(uv)
        Using New Boxes("020|Owner order", "Yes")
            list.AddMenuItem.PerformClick()
            Editor(list).Close()
        End Using
        Dim text As String = TestData.PdfText(TestData.Printout(Sub()
                                                                     Using New Boxes("OK")
                                                                         list.PrintToolStripMenuItem.PerformClick()
                                                                     End Using
                                                                 End Sub))
        Assert.Contains("Static Index FILE", text)
        Assert.Contains("020      Owner order", text)
        Dim shown As Boolean
        Dim t As New Timer With {.Interval = 300}
        AddHandler t.Tick, Sub()
                               If list.PrintPreviewDialog1.Visible Then t.Stop() : shown = True : list.PrintPreviewDialog1.Close()
                           End Sub
        t.Start()
        list.PrintPreviewToolStripMenuItem.PerformClick()
        t.Dispose()
        Assert.True(shown)
        list.UniversMenu.Close()
    End Sub
End Class
