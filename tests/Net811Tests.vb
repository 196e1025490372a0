Imports System.Windows.Forms
Imports Ixrolia.Univers.Net811

''' <summary>
''' Net811 Import Data: the import definitions (add, edit lines, print, delete) and an import table
''' run over an input file.
''' </summary>
Public Class Net811Tests

    ''' <summary>
    ''' Writes table 001 by hand, imports a two-line file through Form3, then reads parcel 1's card
    ''' 1 back to find the imported value.
    ''' </summary>
    <Fact>
    Public Sub ImportWritesEachRecordsFieldsIntoItsParcel()
        Dim ws As String = TestData.Sample()
        Dim uv As Routines = TestData.Workstation(ws)
        ' Table 001: the parcel ID from columns 1-8, then card 1 item 16 (LAND_VALUE, a 4-byte integer) from 10-17.
        Dim table As String = uv.z_ver & uv.z_user & Chr(0) & Chr(0) & "  UNIVERS -- (c) 1986 --" & Space(4) & _
            Routines.Convert_Integer_to_String(1) & Chr(8) & Chr(0) & Chr(1) & Chr(2) & StrDup(10, Chr(0)) & StrDup(10, Chr(255)) & StrDup(10, Chr(0)) & _
            Routines.Convert_Integer_to_String(10) & Chr(8) & Chr(0) & Chr(1) & Chr(16) & Routines.Pad_With_Nulls(Routines.Convert_True_Integer_to_String(0), 10) & _
            Routines.Pad_With_Nulls(Routines.Convert_True_Integer_to_String(99999999), 10) & Routines.Pad_With_Nulls(Routines.Convert_True_Integer_to_String(0), 10)
        ' Code page 1252 is single-byte, so each Chr code in the string becomes exactly one byte
        ' of the file. Each line is 36 bytes: a 2-byte start column, a 2-byte width, the card, the
        ' item, then low limit, high limit and default in 10 bytes each.
        IO.File.WriteAllText(uv.z_data_path & "U811N001", table, Text.Encoding.GetEncoding(1252))
        ' "0101-001" fills columns 1-8, column 9 is a space and "00123456" fills 10-17, matching
        ' the two table lines.
        IO.File.WriteAllText(IO.Path.Combine(ws, "IMPORT.TXT"), "0101-001 00123456" & vbCrLf & "0999-999 00000001" & vbCrLf)
        Using list As New Form1(uv, Nothing)
            list.Show()
            ' ul picks the table number Form3 runs, here 001.
            list.ul = 1
            Using run As New Form3(list)
                run.Show()
                ' Import_File returns 1 for the two input lines, so the 0999-999 line is not
                ' counted.
                Assert.Equal(1, run.Import_File(IO.Path.Combine(ws, "IMPORT.TXT")))
            End Using
        End Using
        Dim abort, eof, maxRecs, notFound As Object
        ' card_type(0) = 1 limits the read to card 1, and the direct read goes by GetPPNStr(1),
        ' parcel number 1.
        uv.card_type(0) = 1
        uv.Btrieve_Direct_Read(5, abort, eof, 1, Routines.GetPPNStr(1), maxRecs, notFound, 1)
        ' Item 16 is read as the 4 bytes at offset 238 of card 1's buffer, so the text "00123456"
        ' must arrive as the integer 123456.
        Assert.Equal(123456, Routines.Convert_String_to_True_Integer(Mid(uv.DBuf(1), 238, 4)))
    End Sub

    ''' <summary>Raises a control's Leave as moving the focus away does.</summary>
    Private Shared Sub Leave(ByVal c As Control)
        ' OnLeave is protected on Control, so it is reached through reflection. This runs the
        ' handlers that take a typed value from a box, which setting Text alone does not raise.
        GetType(Control).GetMethod("OnLeave", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(c, {EventArgs.Empty})
    End Sub

    ''' <summary>Adds a table through Edit > Add, answering NewImportDialog (its number box is masked).</summary>
    Private Shared Sub AddTable(ByVal list As Form1, ByVal num As String, ByVal descr As String)
        ' A Windows Forms timer ticks on the UI thread's message loop. The modal dialog's own loop
        ' keeps it ticking while PerformClick below is blocked, so the tick is what fills in and
        ' confirms the dialog.
        Using t As New Timer With {.Interval = 50}
            AddHandler t.Tick, Sub()
                                   ' ToList copies OpenForms first, because pressing OK closes the
                                   ' dialog and changes the collection during the loop.
                                   For Each d As NewImportDialog In Application.OpenForms.OfType(Of NewImportDialog)().ToList()
                                       d.add_table_number.Text = num
                                       d.add_table_description.Text = descr
                                       d.OK_Button.PerformClick()
                                   Next
                               End Sub
            ' The timer must be started before the click, since the click does not return until
            ' the dialog has closed.
            t.Start()
            list.AddMenuItem.PerformClick()
        End Using
    End Sub

    <Fact>
    Public Sub DefinitionIsAddedEditedPrintedAndDeleted()
        Dim uv As Routines = TestData.Workstation(TestData.Sample())
        Using list As New Form1(uv, Nothing)
            list.Show()
            ' AddTable leaves the new table open in an editor owned by list, which
            ' OwnedForms.Single picks up.
            AddTable(list, "007", "Values")
            ' The editor opens on the new table's PARCEL ID line; a copy of it becomes card 1 item 16
            ' (LAND_VALUE), starting at column 21 instead of the 22 the editor proposes.
            Dim editor As Form2 = CType(list.OwnedForms.Single(), Form2)
            editor.Button_Insert.PerformClick()
            ' The item list counts from 0, so index 15 is item 16.
            editor.lb_srch_item_nr1.SelectedIndex = 15
            editor.txt_srch_position1.Text = "21"
            ' Leave makes the editor take the 21 from the box before Done stores the line.
            Leave(editor.txt_srch_position1)
            editor.Button_Done.PerformClick()
            Using New Answerer("OK")
                editor.Button_Save.PerformClick()
            End Using
            editor.Close()
            Dim table As String = IO.File.ReadAllText(uv.z_data_path & "U811N007", Text.Encoding.GetEncoding(1252))
            ' Three 36-byte records: the header, the PARCEL ID line and the new line.
            Assert.Equal(36 * 3, table.Length)
            ' The third record starts at byte 73 (36 + 36 + 1): start column 21 and width 4 as
            ' 2-byte low-first values, then card 1 and item 16.
            Assert.Equal(Chr(21) & Chr(0) & Chr(4) & Chr(0) & Chr(1) & Chr(16), Mid(table, 73, 6))

            Dim pdf As String
            Using New Answerer("Yes", "OK")
                pdf = TestData.Printout(Sub() list.PrintToolStripMenuItem.PerformClick())
            End Using
            Assert.Matches("002 +021 +04 +Unp \.0 +01=BASE +016=Land_Value +-999999999 +999999999 +0", TestData.PdfText(pdf))

            Using New Answerer("Yes")
                list.DeleteMenuItem.PerformClick()
            End Using
            ' A delete confirmed with Yes must remove both the list entry and the table file.
            Assert.Equal(0, list.ListBox1.Items.Count)
            Assert.False(IO.File.Exists(uv.z_data_path & "U811N007"))
        End Using
    End Sub

    <Fact>
    Public Sub PrintingATableWhileItsEditorIsOpenKeepsTheEditorsUnsavedLines()
        Dim uv As Routines = TestData.Workstation(TestData.Sample())
        Using list As New Form1(uv, Nothing)
            list.Show()
            AddTable(list, "007", "Values")
            Dim editor As Form2 = CType(list.OwnedForms.Single(), Form2)
            ' Insert then Done leaves a new line in the editor that is not yet saved.
            editor.Button_Insert.PerformClick()
            editor.Button_Done.PerformClick()
            list.PrintDocument1.PrintController = New PageCounter
            ' Selecting the table makes the print cover the same table the editor holds.
            list.ListBox1.SelectedIndex = 0
            Using New Answerer("Yes", "OK")
                list.PrintToolStripMenuItem.PerformClick()
            End Using
            Using New Answerer("OK")
                editor.Button_Save.PerformClick()
            End Using
            editor.Close()
        End Using
        ' Still three records after Save, so printing the table from the list did not replace the
        ' editor's unsaved line.
        Assert.Equal(36 * 3, IO.File.ReadAllText(uv.z_data_path & "U811N007", Text.Encoding.GetEncoding(1252)).Length)
    End Sub

    <Fact>
    Public Sub ATableOfOnlyItsHeaderKeepsTheHeaderWhenSavedAgain()
        Dim uv As Routines = TestData.Workstation(TestData.Sample())
        Using list As New Form1(uv, Nothing)
            list.Show()
            AddTable(list, "007", "Values")
            Dim editor As Form2 = CType(list.OwnedForms.Single(), Form2)
            Using New Answerer("Yes", "OK")
                ' Deleting the only line and then saving leaves the table with just its header.
                editor.Button_Delete.PerformClick()
                editor.Button_Save.PerformClick()
            End Using
            editor.Close()
            ' Modify reopens the header-only table in a fresh editor.
            list.ModifyMenuItem.PerformClick()
            editor = CType(list.OwnedForms.Single(), Form2)
            Using New Answerer("OK")
                ' Saving a second time must keep the header exactly as it was; the assert compares
                ' the whole file with it.
                editor.Button_Save.PerformClick()
            End Using
            editor.Close()
        End Using
        Assert.Equal(uv.z_ver & uv.z_user & Chr(0) & Chr(0) & "  UNIVERS -- (c) 1986 --" & Space(4), _
                     IO.File.ReadAllText(uv.z_data_path & "U811N007", Text.Encoding.GetEncoding(1252)))
    End Sub

    <Fact>
    Public Sub InsertOnATableWithNoLinesMakesItsFirstLine()
        Dim uv As Routines = TestData.Workstation(TestData.Sample())
        Using list As New Form1(uv, Nothing)
            list.Show()
            AddTable(list, "007", "Values")
            Dim editor As Form2 = CType(list.OwnedForms.Single(), Form2)
            Using a As New Answerer("Yes", "OK", "OK", "OK", "OK")
                ' Delete empties the table before Insert is tried on it.
                editor.Button_Delete.PerformClick()
                editor.Button_Insert.PerformClick()
                editor.Button_Done.PerformClick()
                editor.Button_Save.PerformClick()
                ' Only the delete confirmation and the Save box; the spare answers close error boxes.
                Assert.Equal(2, a.Texts.Count)
            End Using
            editor.Close()
        End Using
        ' The header, then the PARCEL ID line at column 1 for 20, with the Low/High Value limits.
        Dim table As String = IO.File.ReadAllText(uv.z_data_path & "U811N007", Text.Encoding.GetEncoding(1252))
        ' The header plus one line. Mid from byte 37 is the whole second record: column 1, width
        ' 20, card 1, item 2, then the limit fields.
        Assert.Equal(36 * 2, table.Length)
        Assert.Equal(Chr(1) & Chr(0) & Chr(20) & Chr(0) & Chr(1) & Chr(2) & StrDup(10, Chr(0)) & StrDup(10, Chr(255)) & StrDup(10, Chr(0)), Mid(table, 37))
    End Sub

    <Fact>
    Public Sub DeletingATableWhoseFileIsInUseReleasesTheIndexLock()
        Dim ws As String = TestData.Sample()
        Dim uv As Routines = TestData.Workstation(ws)
        Dim file As String = IO.Path.Combine(ws, "..", "data", "U811N007")
        Using list As New Form1(uv, Nothing)
            list.Show()
            AddTable(list, "007", "Values")
            list.OwnedForms.Single().Close()
            ' Immutable, as root here deletes a read-only file.
            Diagnostics.Process.Start("chattr", "+i " & file).WaitForExit()
            Try
                Using a As New Answerer("Yes", "OK")
                    list.DeleteMenuItem.PerformClick()
                    ' The second box carries the DeleteRequest failure, so the delete took its
                    ' failure path.
                    Assert.Contains("DeleteRequest rtn failed", a.Texts(1))
                End Using
            Finally
                ' Finally clears the attribute even when the assert fails, so the file can be
                ' deleted again.
                Diagnostics.Process.Start("chattr", "-i " & file).WaitForExit()
            End Try
            ' Another station can take the index lock again.
            Dim other As New TableIndex(uv.z_data_path & "U811NX" & uv.z_ver & uv.z_user, 46, CByte(uv.z_lsn) + 1)
            ' lockIndex succeeding shows the failed delete did not leave the index locked.
            Assert.True(other.lockIndex())
            other.unlockIndex()
        End Using
    End Sub

    <Fact>
    Public Sub SummaryListsEveryTableFromTheFirst()
        Dim uv As Routines = TestData.Workstation(TestData.Sample())
        Using list As New Form1(uv, Nothing)
            list.Show()
            For Each num As String In {"001", "002"}
                AddTable(list, num, "Table " & num)
                ' Closing each editor keeps OwnedForms down to one form, so Single works on the
                ' next pass.
                list.OwnedForms.Single().Close()
            Next
            ' With nothing selected, the print covers the listing of all tables rather than one
            ' definition.
            list.ListBox1.ClearSelected()
            Dim pdf As String
            Using New Answerer("Yes", "OK")
                pdf = TestData.Printout(Sub() list.PrintToolStripMenuItem.PerformClick())
            End Using
            Dim text As String = TestData.PdfText(pdf)
            ' (?m) makes ^ match at the start of each line of the extracted text.
            Assert.Matches("(?m)^ *001 +Table 001 ", text)
            Assert.Matches("(?m)^ *002 +Table 002 ", text)
        End Using
    End Sub

    <Fact>
    Public Sub ImportKeepsToTheLimitsAndSkipsACardTheParcelLacks()
        Dim ws As String = TestData.Sample()
        Dim uv As Routines = TestData.Workstation(ws)
        ' The station works on Selfil 001 (cards 1 2 3 6 7), so series cards are written.
        Dim station As Byte() = IO.File.ReadAllBytes(uv.SysParName)
        station((CInt(uv.z_lsn) * 50 + 50) * 4 + 20) = 1
        IO.File.WriteAllBytes(uv.SysParName, station)
        ' Table 001: the parcel ID from columns 1-8, then card 3 item 3 (YEAR_BUILT, a Short) from
        ' 10-13, limits 1800-2100, default 0.
        Dim table As String = uv.z_ver & uv.z_user & Chr(0) & Chr(0) & "  UNIVERS -- (c) 1986 --" & Space(4) & _
            Routines.Convert_Integer_to_String(1) & Chr(8) & Chr(0) & Chr(1) & Chr(2) & StrDup(10, Chr(0)) & StrDup(10, Chr(255)) & StrDup(10, Chr(0)) & _
            Routines.Convert_Integer_to_String(10) & Chr(4) & Chr(0) & Chr(3) & Chr(3) & Routines.Pad_With_Nulls(Routines.Convert_Integer_to_String(1800), 10) & _
            Routines.Pad_With_Nulls(Routines.Convert_Integer_to_String(2100), 10) & Routines.Pad_With_Nulls(Routines.Convert_Integer_to_String(0), 10)
        IO.File.WriteAllText(uv.z_data_path & "U811N001", table, Text.Encoding.GetEncoding(1252))
        ' 0102-005 is a residential parcel given a year below the limits; 0201-010 is commercial and
        ' has no card 3.
        IO.File.WriteAllText(IO.Path.Combine(ws, "IMPORT.TXT"), "0102-005 1700" & vbCrLf & "0201-010 1999" & vbCrLf)
        Using list As New Form1(uv, Nothing), a As New Answerer("OK")
            list.Show()
            list.ul = 1
            Using run As New Form3(list)
                run.Show()
                ' Both lines are counted, although one value is below 1800 and the other parcel
                ' has no card 3, and no box appears.
                Assert.Equal(2, run.Import_File(IO.Path.Combine(ws, "IMPORT.TXT")))
            End Using
            Assert.Empty(a.Texts)
        End Using
        ' YEAR_BUILT reads 0, the table's default, and not 1700.
        Assert.Equal(0S, YearBuilt(uv))
    End Sub

    <Fact>
    Public Sub YearBuiltPickedInTheEditorImportsIntoCard3()
        Dim ws As String = TestData.Sample()
        Dim uv As Routines = TestData.Workstation(ws)
        Dim station As Byte() = IO.File.ReadAllBytes(uv.SysParName)
        station((CInt(uv.z_lsn) * 50 + 50) * 4 + 20) = 1
        IO.File.WriteAllBytes(uv.SysParName, station)
        ' The parcel ID in columns 1-20 (the new table's first line), YEAR_BUILT in 22-25.
        IO.File.WriteAllText(IO.Path.Combine(ws, "IMPORT.TXT"), "0102-005" & Space(13) & "1987" & vbCrLf)
        Using list As New Form1(uv, Nothing)
            list.Show()
            AddTable(list, "001", "Years")
            Dim editor As Form2 = CType(list.OwnedForms.Single(), Form2)
            Using a As New Answerer("OK", "OK")
                editor.Button_Insert.PerformClick()
                ' Both lists count from 0, so index 2 is the third entry: card 3 and item 3.
                editor.lb_srch_card_type1.SelectedIndex = 2
                editor.lb_srch_item_nr1.SelectedIndex = 2
                editor.txt_srch_size1.Text = "4"
                ' Leave makes the editor take width 4 before Done stores the line.
                Leave(editor.txt_srch_size1)
                editor.Button_Done.PerformClick()
                editor.Button_Save.PerformClick()
                ' Only the Save box: the 2-byte item's picture gives its limits without an overflow.
                Assert.Equal(1, a.Texts.Count)
            End Using
            editor.Close()
            ' The table was added as 001, so ul = 1 makes Form3 run it.
            list.ul = 1
            Using run As New Form3(list)
                run.Show()
                Assert.Equal(1, run.Import_File(IO.Path.Combine(ws, "IMPORT.TXT")))
            End Using
        End Using
        Assert.Equal(1987S, YearBuilt(uv))
    End Sub

    ''' <summary>YEAR_BUILT (card 3 item 3) of parcel 0102-005, read back through Routines.</summary>
    Private Shared Function YearBuilt(ByVal uv As Routines) As Short
        Dim abort, eof, maxRecs, notFound, present As Object
        ' Clearing first drops card types left by an earlier read, so only cards 1 and 3 are asked
        ' for.
        Array.Clear(uv.card_type, 0, uv.card_type.Length)
        uv.card_type(0) = 1
        uv.card_type(1) = 3
        ' The key is the parcel ID padded with nulls to 30 bytes.
        uv.Btrieve_Normal_Read(5, abort, eof, 2, Routines.Pad_With_Nulls("0102-005", 30), maxRecs, notFound, 1, present)
        ' Item 3 is the 2 bytes at offset 8 of card 3's buffer, read as a Short.
        Return Routines.Convert_String_to_Integer(Mid(uv.DBuf(3), 8, 2))
    End Function
End Class
