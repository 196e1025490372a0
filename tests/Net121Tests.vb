Imports System.Windows.Forms
Imports Ixrolia.Univers.Net121

''' <summary>
''' Net121 Quick Print: the table list (add, copy, rename, delete), the table editor, the
''' printouts and the run over the selected parcels, on the sample data.
''' </summary>
Public Class Net121Tests

    ''' <summary>A fresh copy of the sample data set, as the workstation sees it.</summary>
    Private Shared Function MakeData() As Routines
        Return TestData.Workstation(TestData.Sample())
    End Function

    Private Shared Function OpenList(ByVal uv As Routines) As Form1
        Dim list As New Form1(uv, New Ixrolia.Univers.MainMenu(New Form, uv, Nothing))
        list.Show()
        Return list
    End Function

    Private Shared Function TableFile(ByVal uv As Routines, ByVal num As String) As String
        Return IO.File.ReadAllText(uv.z_data_path & "U121N" & num, Text.Encoding.GetEncoding(1252))
    End Function

    ''' <summary>Adds table ul through Form1's own Add, closing the editor it opens.</summary>
    Private Shared Sub AddTable(ByVal list As Form1, ByVal num As String, ByVal descr As String)
        ' This mirrors the Add menu: lock the index, set the number as text and as integer, add,
        ' then unlock.
        list.tblIdx.lockIndex()
        list.ultext = num
        list.ul = CInt(num)
        list.Process_Add_Table(descr)
        list.tblIdx.unlockIndex()
        ' something_changed is cleared before Close, and no Answerer is set up for it.
        list.editorForm.something_changed = False
        list.editorForm.Close()
    End Sub

    <Fact>
    Public Sub AddWritesTheIndexEntryAndTheTableWithParcelIdAndCopyCopiesIt()
        Dim uv As Routines = MakeData()
        Using list As Form1 = OpenList(uv)
            AddTable(list, "007", "Parcel list")
            Assert.Contains("Parcel list", list.ListBox1.Items(0).ToString)
            Dim table As String = TableFile(uv, "007")
            ' A new table is 96 bytes, a 48-byte header plus one 48-byte column entry for PARCEL
            ' ID.
            Assert.Equal(96, table.Length)
            ' A column entry starts with its card and item numbers, then the name. The format is
            ' at 71 to 91, and at 92 to 95 come the size, 20 here, then the start position, 1.
            Assert.Equal(Chr(1) & Chr(2) & "PARCEL ID", RTrim(Mid(table, 49, 11)))
            Assert.Equal(Chr(20) & Chr(0) & Chr(1) & Chr(0), Mid(table, 92, 4))

            list.ListBox1.SelectedIndex = 0
            list.tblIdx.lockIndex()
            list.ultext = "012"
            list.ul = 12
            list.Process_Copy_Table("Copy of it")
            list.tblIdx.unlockIndex()
            list.editorForm.Close()
            Assert.Equal(2, list.ListBox1.Items.Count)
            ' The copy of row 0 into 012 is byte-for-byte.
            Assert.Equal(table, TableFile(uv, "012"))
        End Using
    End Sub

    <Fact>
    Public Sub RenameChangesTheDescriptionAndDeleteRemovesEntryAndFile()
        Dim uv As Routines = MakeData()
        Using list As Form1 = OpenList(uv)
            AddTable(list, "003", "Old name")
            list.ListBox1.SelectedIndex = 0
            Using New Answerer("=New name")
                list.RenameMenuItem.PerformClick()
            End Using
            Assert.Contains("New name", list.ListBox1.Items(0).ToString)

            list.ListBox1.SelectedIndex = 0
            Using New Answerer("Yes")
                list.DeleteMenuItem.PerformClick()
            End Using
            Assert.Equal(0, list.ListBox1.Items.Count)
            Assert.False(IO.File.Exists(uv.z_data_path & "U121N003"))
        End Using
        ' The index is reopened after the list is gone, so this checks the entry was written out
        ' as removed and not just dropped from the ListBox.
        Assert.Empty(New TableIndex(uv.z_data_path & "U121NX70.USR", 46, 1).indexList)
    End Sub

    <Fact>
    Public Sub EditorSetsAColumnFromTheCatalogueInsertsAndSavesWithPositions()
        Dim uv As Routines = MakeData()
        Using list As Form1 = OpenList(uv)
            AddTable(list, "005", "Land")
            list.ListBox1.SelectedIndex = 0
            list.ModifyMenuItem.PerformClick()
            Dim editor As Form2 = list.editorForm
            ' Inserting at row 0 puts the new column ahead of PARCEL ID.
            editor.ListBox1.SelectedIndex = 0
            editor.Button_Insert.PerformClick()
            editor.cbo_card_type.SelectedIndex = 1
            ' Card index 1 and item index 2 give card 2, item 3, and the catalogue fills in the
            ' name "Frontage".
            editor.cbo_item_nr.SelectedIndex = 2
            Assert.Equal("Frontage", editor.txt_item_name.Text)
            editor.txt_data_format.Text = "#,##0"
            editor.num_field_size.Value = 8
            editor.Button_Done.PerformClick()
            Using New Answerer("OK")
                editor.Button_Save.PerformClick()
            End Using
            editor.Close()
        End Using
        Dim table As String = TableFile(uv, "005")
        Assert.Equal(48 * 3, table.Length)
        Assert.Equal(Chr(2) & Chr(3) & "Frontage", RTrim(Mid(table, 49, 11)))
        Assert.Equal("#,##0", RTrim(Mid(table, 71, 21)))
        Assert.Equal(Chr(8) & Chr(0) & Chr(1) & Chr(0), Mid(table, 92, 4))
        ' PARCEL ID follows, one space after the 8 columns.
        Assert.Equal(Chr(1) & Chr(2) & "PARCEL ID", RTrim(Mid(table, 97, 11)))
        Assert.Equal(Chr(20) & Chr(0) & Chr(10) & Chr(0), Mid(table, 140, 4))
    End Sub

    <Fact>
    Public Sub EditorRefusesToSaveALineLongerThan132()
        Dim uv As Routines = MakeData()
        Using list As Form1 = OpenList(uv)
            AddTable(list, "006", "Too wide")
            Dim before As String = TableFile(uv, "006")
            list.ListBox1.SelectedIndex = 0
            list.ModifyMenuItem.PerformClick()
            Dim editor As Form2 = list.editorForm
            ' Each Insert and Done may raise a box. The spare "OK"s answer those, and Clear leaves
            ' only the box that Save raises.
            Using a As New Answerer("OK", "OK", "OK", "OK")
                For i = 1 To 6
                    editor.ListBox1.SelectedIndex = 0
                    editor.Button_Insert.PerformClick()
                    editor.Button_Done.PerformClick()
                Next
                a.Texts.Clear()
                editor.Button_Save.PerformClick()
                Assert.Contains("maximum print length of 132", a.Texts.Single)
            End Using
            ' something_changed is cleared so Close doesn't try to save. The unchanged file then
            ' shows the refused Save wrote nothing.
            editor.something_changed = False
            editor.Close()
            Assert.Equal(before, TableFile(uv, "006"))
        End Using
    End Sub

    <Fact>
    Public Sub PrintsTheTableListingAndOneTablesDefinition()
        Dim uv As Routines = MakeData()
        Using list As Form1 = OpenList(uv)
            AddTable(list, "001", "First")
            AddTable(list, "002", "Second")
            Dim listing As New PageCounter
            list.PrintDocument1.PrintController = listing
            list.ListBox1.SelectedIndex = -1
            ' Only one box appears, so the spare "OK"s are dropped.
            Using a As New Answerer("Yes", "OK", "OK")
                list.PrintToolStripMenuItem.PerformClick()
                Assert.Single(a.Texts)
            End Using
            Assert.Equal(1, listing.Pages)

            Dim definition As New PageCounter
            list.PrintDocument2.PrintController = definition
            list.ListBox1.SelectedIndex = 1
            Using a As New Answerer("Yes", "OK", "OK")
                list.PrintToolStripMenuItem.PerformClick()
                Assert.Single(a.Texts)
            End Using
            Assert.Equal(1, definition.Pages)
        End Using
    End Sub

    <Fact>
    Public Sub RunPreviewShowsTheSelectedParcelsAndTheAverages()
        Dim uv As Routines = MakeData()
        Using list As Form1 = OpenList(uv)
            AddTable(list, "004", "Land sizes")
            Dim editor As New Form2(list)
            editor.Load_Table()
            ' Column 2 is written straight into the table. It starts at 22 because PARCEL ID is 20
            ' wide at 1: 1 + 20 + 1 = 22.
            editor.ud = 2
            editor.ud_card_type = 1 : editor.ud_item_nr = 18 : editor.ud_item_name = "TOTAL VALUE" : editor.ud_data_format = "#,###,##0"
            editor.ud_data_field_size = 10 : editor.ud_data_starting_pos = 22
            editor.Update_UD_Items_To_Table()
            editor.Unload_Table()
            list.SelfilComboBox.ComboBox.SelectedIndex = 0 ' 001 all parcels
            list.ListBox1.SelectedIndex = 0
            list.Button_Run.PerformClick()
            ' The run form is found by its Tag, which ends in the table number 004.
            Dim run As Form4 = CType(list.OwnedForms.First(Function(f) CStr(f.Tag) = "Form4004"), Form4)
            run.rb_view_results_yes.Checked = True
            run.CheckBoxAverages.Checked = True
            run.Button_Start.PerformClick()
            ' DoEvents lets the report form appear before it is looked up.
            Application.DoEvents()
            Dim report As Form3 = CType(list.OwnedForms.First(Function(f) TypeOf f Is Form3), Form3)
            Dim lines = report.ListBoxResults.Items.Cast(Of String).Where(Function(s) s <> "").ToList
            Assert.Equal(10, lines.Count) ' one line per series: PPN 2 and 5 have two
            Assert.Equal("0101-001" & Space(16) & "210,000", RTrim(lines(0)))
            report.ButtonYes.PerformClick()
            lines = report.ListBoxResults.Items.Cast(Of String).Where(Function(s) s <> "").ToList
            Assert.StartsWith("Total_Value", lines(1))
            ' The average is the total over the 10 series lines: 6,632,000 / 10 = 663,200.
            Assert.EndsWith("6,632,000.000" & Space(14) & "663,200.000", RTrim(lines(1)))
        End Using
    End Sub
End Class
