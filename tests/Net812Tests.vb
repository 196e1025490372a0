Imports System.Windows.Forms
Imports Ixrolia.Univers.Net812

''' <summary>
''' Net812 Data Export: the export definitions (add, edit lines, delete, print) and the export run
''' over the selected parcels, on the sample data.
''' </summary>
Public Class Net812Tests

    ''' <summary>
    ''' Form1 gets a MainMenu built on a new host form. Show raises Load before the test drives the
    ''' list.
    ''' </summary>
    Private Shared Function OpenList(ByVal uv As Routines) As Form1
        Dim list As New Form1(uv, New Ixrolia.Univers.MainMenu(New Form, uv, Nothing))
        list.Show()
        Return list
    End Function

    ''' <summary>
    ''' Code page 1252 is single-byte, so Length and Mid positions on the result count bytes of the
    ''' file.
    ''' </summary>
    Private Shared Function TableFile(ByVal uv As Routines, ByVal num As String) As String
        Return IO.File.ReadAllText(uv.z_data_path & "U812N" & num, Text.Encoding.GetEncoding(1252))
    End Function

    ''' <summary>Adds table num through Form1's own Add, closing the editor it opens.</summary>
    Private Shared Sub AddTable(ByVal list As Form1, ByVal num As String, ByVal descr As String)
        ' The table index is locked for the add and freed right after, so later steps can lock it
        ' again.
        list.tblIdx.lockIndex()
        ' The table number is set both as text and as integer before the add.
        list.ultext = num
        list.ul = CInt(num)
        list.Process_Add_Table(descr)
        list.tblIdx.unlockIndex()
        ' Clearing something_changed lets the editor close as unchanged.
        list.editorForm.something_changed = False
        list.editorForm.Close()
    End Sub

    ''' <summary>Appends a field to table num as the editor stores it.</summary>
    Private Shared Sub AddField(ByVal list As Form1, ByVal card As Byte, ByVal item As Byte, ByVal name As String, ByVal fmt As String, ByVal size As Short)
        ' A separate editor on the same list loads the table file itself and writes it back.
        Dim editor As New Form2(list)
        editor.univers_data_pathfile = list.data_path & "U812N" & Format(list.ul, "000")
        editor.Load_Table()
        ' A line number one past univers_data_max_tables makes the update append after the
        ' existing lines.
        editor.ud = editor.univers_data_max_tables + 1
        editor.ud_card_type = card : editor.ud_item_nr = item : editor.ud_item_name = name : editor.ud_data_format = fmt
        editor.ud_data_field_size = size
        editor.Update_UD_Items_To_Table()
        editor.Unload_Table()
    End Sub

    ''' <summary>
    ''' Presses, in each modal box the job raises, the button (or fills the text boxes) named next,
    ''' and keeps the boxes' texts.
    ''' </summary>
    Private Class Answerer
        Implements IDisposable
        ''' <summary>
        ''' The Forms timer ticks in the message loop of whichever modal box is showing, so answers
        ''' arrive while the test's click is still blocked.
        ''' </summary>
        Private WithEvents timer As New Timer With {.Interval = 50}
        ''' <summary>
        ''' One answer per modal box, taken in the order the boxes appear.
        ''' </summary>
        Private ReadOnly answers As Queue(Of String)
        ''' <summary>
        ''' One entry per answered box, in the form "title: message".
        ''' </summary>
        Public ReadOnly Texts As New List(Of String)
        Sub New(ByVal ParamArray answer() As String)
            answers = New Queue(Of String)(answer)
            timer.Start()
        End Sub
        Private Sub Tick(ByVal sender As Object, ByVal e As EventArgs) Handles timer.Tick
            For Each f As Form In Application.OpenForms
                ' Non-modal forms are skipped, and once the queue is empty further boxes are left
                ' alone.
                If Not f.Modal OrElse answers.Count = 0 Then Continue For
                ' msgbox_text is read through reflection only where the form's type has such a
                ' private field; other forms give their title alone.
                Dim msg = f.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                Texts.Add(f.Text & ": " & If(msg Is Nothing, "", CStr(msg.GetValue(f))))
                Dim answer As String = answers.Dequeue()
                For Each c As Control In All(f)
                    ' An answer starting with "=" types its remainder into every text box of the
                    ' form and then presses OK.
                    If answer.StartsWith("=") AndAlso TypeOf c Is TextBoxBase Then c.Text = answer.Substring(1)
                Next
                If answer.StartsWith("=") Then answer = "OK"
                For Each c As Control In All(f)
                    ' Button texts are compared without "&", so "&Yes" matches "Yes".
                    If TypeOf c Is Button AndAlso c.Text.Replace("&", "") = answer Then CType(c, Button).PerformClick() : Exit For
                Next
                ' One box per tick. Stopping here also ends the OpenForms loop before the pressed
                ' button closes a form.
                Exit For
            Next
        End Sub
        ''' <summary>
        ''' Depth-first list of all descendants, each control followed by its own children.
        ''' </summary>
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

    <Fact>
    Public Sub AddWritesTheEntryAndTheParcelIdLineAndDeleteRemovesBoth()
        Dim uv As Routines = TestData.Workstation(TestData.Sample())
        Using list As Form1 = OpenList(uv)
            ' "=7" types 7 into the new table's number box and confirms; "Yes" answers the next
            ' box.
            Using New Answerer("=7", "Yes")
                list.AddMenuItem.PerformClick()
                Assert.IsType(Of Form2)(list.editorForm)
                list.editorForm.Close()
            End Using
            Assert.Contains("7", list.ListBox1.Items(0).ToString)
            Dim table As String = TableFile(uv, "007")
            ' 96 bytes is two 48-byte records: the header and the parcel ID line.
            Assert.Equal(96, table.Length)
            ' Record 2 starts at byte 49 with card 1 and item 2, followed by the name.
            Assert.Equal(Chr(1) & Chr(2) & "PARCEL ID", RTrim(Mid(table, 49, 11)))
            ' Bytes 92-95, 44 into the record, hold width 20 and start column 1 as 2-byte
            ' low-first values.
            Assert.Equal(Chr(20) & Chr(0) & Chr(1) & Chr(0), Mid(table, 92, 4))

            list.ListBox1.SelectedIndex = 0
            Using New Answerer("Yes")
                list.DeleteMenuItem.PerformClick()
            End Using
            Assert.Equal(0, list.ListBox1.Items.Count)
            Assert.False(IO.File.Exists(uv.z_data_path & "U812N007"))
        End Using
    End Sub

    <Fact>
    Public Sub EditorInsertsAFieldFromTheCatalogueAndSavesItWithPositions()
        Dim uv As Routines = TestData.Workstation(TestData.Sample())
        Using list As Form1 = OpenList(uv)
            AddTable(list, "005", "Values")
            list.ListBox1.SelectedIndex = 0
            list.ModifyMenuItem.PerformClick()
            Dim editor As Form2 = list.editorForm
            editor.ListBox1.SelectedIndex = 0
            editor.Button_Insert.PerformClick()
            editor.cbo_card_type.SelectedIndex = 0
            ' Index 15 is item 16, whose name the catalogue fills in.
            editor.cbo_item_nr.SelectedIndex = 15
            Assert.Equal("Land_Value", editor.txt_item_name.Text)
            editor.txt_data_format.Text = "########"
            editor.num_field_size.Value = 8
            editor.Button_Done.PerformClick()
            Using New Answerer("OK")
                editor.Button_Save.PerformClick()
            End Using
            editor.Close()
        End Using
        Dim table As String = TableFile(uv, "005")
        Assert.Equal(48 * 3, table.Length)
        ' Record 2 now holds card 1 item 16, so the inserted line comes before the parcel ID line.
        Assert.Equal(Chr(1) & Chr(16) & "Land_Value", RTrim(Mid(table, 49, 12)))
        ' Land_Value has width 8 and starts at column 1.
        Assert.Equal(Chr(8) & Chr(0) & Chr(1) & Chr(0), Mid(table, 92, 4))
        ' The parcel ID follows right after the 8 columns.
        Assert.Equal(Chr(20) & Chr(0) & Chr(9) & Chr(0), Mid(table, 140, 4))
    End Sub

    <Fact>
    Public Sub PrintsTheTableListingAndOneDefinition()
        Dim uv As Routines = TestData.Workstation(TestData.Sample())
        Using list As Form1 = OpenList(uv)
            AddTable(list, "001", "First")
            AddTable(list, "002", "Second")
            Dim pages As New PageCounter
            ' One PageCounter serves both prints, so its count adds up across them.
            list.PrintDocument1.PrintController = pages
            ' With no selection, the print is the table listing.
            list.ListBox1.SelectedIndex = -1
            Using a As New Answerer("Yes", "OK", "OK")
                list.PrintToolStripMenuItem.PerformClick()
                Assert.Equal("Print: ", a.Texts.Last) ' the confirmation, the print dialog and no error
            End Using
            Assert.Equal(1, pages.Pages)

            ' Selecting the second table prints its definition, one more page, hence the total of
            ' 2.
            list.ListBox1.SelectedIndex = 1
            Using a As New Answerer("Yes", "OK", "OK")
                list.PrintToolStripMenuItem.PerformClick()
                Assert.Equal("Print: ", a.Texts.Last) ' the confirmation, the print dialog and no error
            End Using
            Assert.Equal(2, pages.Pages)
        End Using
    End Sub

    <Fact>
    Public Sub PrintingATableWhileItsEditorIsOpenKeepsTheEditorsUnsavedLines()
        Dim uv As Routines = TestData.Workstation(TestData.Sample())
        Using list As Form1 = OpenList(uv)
            list.tblIdx.lockIndex()
            list.ultext = "001"
            list.ul = 1
            ' Called directly, Process_Add_Table leaves its editor open on table 001.
            list.Process_Add_Table("Edited")
            list.tblIdx.unlockIndex()
            Dim editor As Form2 = list.editorForm
            editor.ListBox1.SelectedIndex = 0
            editor.Button_Insert.PerformClick()
            ' The inserted line is left unsaved while the list prints.
            editor.Button_Done.PerformClick()
            list.PrintDocument1.PrintController = New PageCounter
            list.ListBox1.SelectedIndex = 0
            Using New Answerer("Yes", "OK")
                list.PrintToolStripMenuItem.PerformClick()
            End Using
            Using New Answerer("OK")
                editor.Button_Save.PerformClick()
            End Using
            editor.Close()
        End Using
        ' Three 48-byte records, so Save wrote the editor's line in spite of the print.
        Assert.Equal(48 * 3, TableFile(uv, "001").Length)
    End Sub

    ''' <summary>Runs table 001 over Selfil 001 (all parcels) from Form1's Execute, returning the output lines.</summary>
    Private Shared Function RunExport(ByVal list As Form1, ByVal setup As Action(Of Form3)) As String()
        ' Index 0 is Selfil 001, and the table is the first in the list.
        list.SelfilComboBox.ComboBox.SelectedIndex = 0
        list.ListBox1.SelectedIndex = 0
        ' Execute opens the run form, which the list keeps in runForm.
        list.Button_Execute.PerformClick()
        Dim run As Form3 = list.runForm
        ' setup sets the run's options before Start.
        setup(run)
        Using a As New Answerer("OK")
            run.Button_Start.PerformClick()
            ' Single requires exactly one box; the part after ":" is its message.
            Assert.Equal("Export Completed", a.Texts.Single.Split(":"c)(1).Trim)
        End Using
        ' run.Filename is the output file the run wrote.
        Return IO.File.ReadAllLines(run.Filename, Text.Encoding.GetEncoding(1252))
    End Function

    <Fact>
    Public Sub ExportWritesOneDelimitedLinePerSelectedRecord()
        Dim uv As Routines = TestData.Workstation(TestData.Sample())
        Using list As Form1 = OpenList(uv)
            AddTable(list, "001", "Land values")
            ' AddField appends after the parcel ID line, so the columns come out as PARCEL ID,
            ' LAND_VALUE, TOTAL_ACRES, GROUND_FLOOR_AREA.
            AddField(list, 1, 16, "LAND_VALUE", "#,###,##0", 9)
            AddField(list, 1, 15, "TOTAL_ACRES", "##0.00", 6)
            AddField(list, 3, 64, "GROUND_FLOOR_AREA", "#,##0.00", 8)
            ' cb_include_fieldnames puts the quoted name row first.
            Dim lines = RunExport(list, Sub(run) run.cb_include_fieldnames.Checked = True)
            Assert.Equal("""PARCEL ID"",""LAND_VALUE"",""TOTAL_ACRES"",""GROUND_FLOOR_AREA""", lines(0))
            ' Real numbers lose their picture's leading and trailing zeros and its thousands commas.
            Assert.Equal("""0101-001"",42,000,.25,1120", lines(1))
        End Using
    End Sub

    <Fact>
    Public Sub ExportWritesFixedLengthRecordsWhenNoDelimiterIsChosen()
        Dim uv As Routines = TestData.Workstation(TestData.Sample())
        Using list As Form1 = OpenList(uv)
            AddTable(list, "001", "Land values")
            AddField(list, 1, 16, "LAND_VALUE", "###,###,###", 11)
            Dim lines = RunExport(list, Sub(run) run.rb_none.Checked = True)
            ' Numbers are zero-filled to their size, without the picture's commas.
            Assert.Equal("0101-001" & Space(12) & "00000042000", lines(0))
        End Using
        ' The choice is kept in the table's header byte 46.
        Assert.Equal(Chr(6), Mid(TableFile(uv, "001"), 46, 1))
    End Sub

    <Fact>
    Public Sub ExportIntoAMissingFolderIsNotReportedCompleted()
        Dim uv As Routines = TestData.Workstation(TestData.Sample())
        Using list As Form1 = OpenList(uv)
            AddTable(list, "001", "Land values")
            list.SelfilComboBox.ComboBox.SelectedIndex = 0
            list.ListBox1.SelectedIndex = 0
            list.Button_Execute.PerformClick()
            Dim run As Form3 = list.runForm
            ' The "missing" folder is never created under the new folder.
            run.txt_export_pathfile.Text = IO.Path.Combine(TestData.NewFolder(), "missing", "OUT.TXT")
            ' Twelve OK answers cover however many error boxes the failed run raises.
            Using a As New Answerer(Enumerable.Repeat("OK", 12).ToArray())
                run.Button_Start.PerformClick()
                Assert.DoesNotContain(a.Texts, Function(t) t.Contains("Export Completed"))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub ExportRefusesATableAnotherStationIsEditing()
        Dim uv As Routines = TestData.Workstation(TestData.Sample())
        Using list As Form1 = OpenList(uv)
            AddTable(list, "001", "Busy")
            ' A TableIndex on the same index file with station 2 stands for another station, and
            ' lockEntry marks table 001 as in use by it.
            Dim other As New TableIndex(uv.z_data_path & "U812NX70.USR", 46, 2)
            other.lockEntry("001")
            list.SelfilComboBox.ComboBox.SelectedIndex = 0
            list.ListBox1.SelectedIndex = 0
            Using a As New Answerer("OK")
                list.Button_Execute.PerformClick()
                ' DoEvents runs pending messages, so the refusal is finished before the checks.
                Application.DoEvents()
                Assert.Contains("locked by another user", a.Texts.Single)
            End Using
            ' The refused run form has been disposed.
            Assert.True(list.runForm.IsDisposed)
        End Using
    End Sub
End Class
