Imports System.Windows.Forms
Imports Ixrolia.Univers.Net133

''' <summary>
''' Net133 Report Generator: the report list (add, copy, rename, delete), the line editor, the
''' calculations and the options, export and import, the printouts and the run, on the sample data.
''' </summary>
Public Class Net133Tests

    ''' <summary>
    ''' The list is built over a MainMenu on a throwaway Form with the same Routines and is shown.
    ''' Windows that its commands open then become its owned forms, which Owned looks up.
    ''' </summary>
    Private Shared Function OpenList(ByVal uv As Routines) As Form1
        Dim list As New Form1(uv, New Ixrolia.Univers.MainMenu(New Form, uv, Nothing))
        list.Show()
        Return list
    End Function

    ''' <summary>
    ''' z_data_path is joined to the name with no separator added. Code page 1252 maps each byte to
    ''' one character, so lengths and Mid positions in the assertions count bytes.
    ''' </summary>
    Private Shared Function ReportFile(ByVal uv As Routines, ByVal name As String) As String
        Return IO.File.ReadAllText(uv.z_data_path & name, Text.Encoding.GetEncoding(1252))
    End Function

    ''' <summary>
    ''' Last takes the most recently added owned form of type T. It throws when there is none, so a
    ''' test fails right here if the command opened no such window.
    ''' </summary>
    Private Shared Function Owned(Of T As Form)(ByVal list As Form1) As T
        Return list.OwnedForms.OfType(Of T).Last
    End Function

    ''' <summary>Adds report num through Form1's own Add, closing the editor it opens.</summary>
    Private Shared Sub AddReport(ByVal list As Form1, ByVal num As String, ByVal descr As String)
        ' The index stays locked around Process_Add_Table, which gets the number both as text
        ' (ultext) and as an integer (ul): CInt("004") gives 4.
        list.tblIdx.lockIndex()
        list.ultext = num
        list.ul = CInt(num)
        list.Process_Add_Table(descr)
        list.tblIdx.unlockIndex()
        ' Add leaves an editor open on the new report. Its changed flag is cleared before Close so
        ' that it closes as unchanged.
        Dim editor As Form2 = Owned(Of Form2)(list)
        editor.something_changed = False
        editor.Close()
    End Sub

    ''' <summary>
    ''' Runs, on each modal window the job raises, the next action: a text names the button to
    ''' press ("=text" fills the text box or file name first), a delegate works the window itself.
    ''' </summary>
    Private Class Driver
        Implements IDisposable
        ''' <summary>
        ''' A Windows Forms timer ticks on the UI thread, and those ticks keep arriving inside a
        ''' dialog's modal loop. That is how Tick reaches windows that block the PerformClick call
        ''' which raised them.
        ''' </summary>
        Private WithEvents timer As New Timer With {.Interval = 50}
        ''' <summary>
        ''' Each entry is either a button text or an Action(Of Form). At most one is taken per tick,
        ''' in the order given.
        ''' </summary>
        Private ReadOnly actions As Queue(Of Object)
        ''' <summary>
        ''' This holds one entry per modal window handled: its caption, a colon, then its private
        ''' msgbox_text when the form declares that field. Tests count these entries or check the
        ''' last message.
        ''' </summary>
        Public ReadOnly Texts As New List(Of String)
        Sub New(ByVal ParamArray action() As Object)
            actions = New Queue(Of Object)(action)
            timer.Start()
        End Sub
        Private Sub Tick(ByVal sender As Object, ByVal e As EventArgs) Handles timer.Tick
            ' The forms are reversed so the newest one is looked at first, and copied with ToList
            ' because an action may close a form while the loop runs.
            For Each f As Form In Application.OpenForms.Cast(Of Form).Reverse.ToList
                ' Non-modal or hidden forms are passed over. Once the queue is empty nothing more
                ' is answered, so any later modal window stays open.
                If Not f.Modal OrElse Not f.Visible OrElse actions.Count = 0 Then Continue For
                Dim msg = f.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                Texts.Add(f.Text & ": " & If(msg Is Nothing, "", CStr(msg.GetValue(f))))
                Dim action As Object = actions.Dequeue()
                ' A delegate gets the window and ends the tick, so it must press whatever it needs
                ' on its own.
                If TypeOf action Is Action(Of Form) Then CType(action, Action(Of Form))(f) : Exit For
                Dim answer As String = CStr(action)
                For Each c As Control In All(f)
                    ' With "=text", every TextBox in the window gets the text and the answer
                    ' becomes "OK". So "=New name" fills the rename box and then presses OK.
                    If answer.StartsWith("=") AndAlso TypeOf c Is TextBox Then c.Text = answer.Substring(1) : answer = "OK"
                Next
                For Each c As Control In All(f)
                    ' Texts are compared with "&" removed because that character marks a mnemonic.
                    ' If no visible button matches, nothing is pressed, yet the action is still
                    ' used up.
                    If TypeOf c Is Button AndAlso c.Visible AndAlso c.Text.Replace("&", "") = answer Then CType(c, Button).PerformClick() : Exit For
                Next
                ' Only one modal window is answered per tick.
                Exit For
            Next
        End Sub
        ''' <summary>
        ''' This walks the tree depth first and returns every descendant of c, children before their
        ''' own children, but not c itself.
        ''' </summary>
        Public Shared Function All(ByVal c As Control) As List(Of Control)
            Dim l As New List(Of Control)
            For Each child As Control In c.Controls
                l.Add(child)
                l.AddRange(All(child))
            Next
            Return l
        End Function
        ''' <summary>
        ''' Disposing stops the timer, which is the end of each Using block, and any actions still
        ''' queued are dropped.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            timer.Dispose()
        End Sub
    End Class

    ''' <summary>The open-file dialog: types the file name (the middle of its three boxes) and presses Open.</summary>
    Private Shared Function OpenFile(ByVal path As String) As Action(Of Form)
        Return Sub(f)
                   ' The open-file dialog's combo boxes are sorted top to bottom, so index 1 is
                   ' the middle one. First throws if no Open button exists.
                   Dim boxes = Driver.All(f).OfType(Of ComboBox).OrderBy(Function(c) c.Top).ToList
                   boxes(1).Text = path
                   Driver.All(f).OfType(Of Button).First(Function(b) b.Text.Replace("&", "") = "Open").PerformClick()
               End Sub
    End Function

    ''' <summary>A line dialog: ticks Change Type (after this tick, as it opens the type list modally).</summary>
    Private Shared ReadOnly ChangeType As Action(Of Form) =
        Sub(f)
            Dim yes = Driver.All(f).OfType(Of RadioButton).First(Function(r) r.Name = "rb_change_type_yes")
            ' The check is posted with BeginInvoke so Tick returns first. The type list's modal
            ' loop then starts afterwards, and a later tick finds that list as a new window.
            f.BeginInvoke(New MethodInvoker(Sub() yes.Checked = True))
        End Sub

    ''' <summary>The type list: picks the type with the given letter.</summary>
    Private Shared Function PickType(ByVal letter As String) As Action(Of Form)
        Return Sub(f)
                   Dim t As FormType = CType(f, FormType)
                   ' The first entry whose text begins with the letter is selected; First throws
                   ' when none does.
                   t.ListBox1.SelectedIndex = Enumerable.Range(0, t.ListBox1.Items.Count).First(Function(i) t.ListBox1.Items(i).ToString.StartsWith(letter))
               End Sub
    End Function

    ''' <summary>FormC: sets the constant text and presses Done.</summary>
    Private Shared Function Constant(ByVal text As String) As Action(Of Form)
        Return Sub(f)
                   Dim c As FormC = CType(f, FormC)
                   ' The constant is put straight into the field before Done, rather than typed
                   ' into a control.
                   c.ud_data_constant = text
                   c.Button_Done.PerformClick()
               End Sub
    End Function

    ''' <summary>Report 001 with a second line and one calculation, written through the editor and Form3.</summary>
    Private Shared Sub TwoLinesAndACalc(ByVal list As Form1)
        ' Insert on the selected title line opens FormC, and the driver fills it, which gives a
        ' second line. Save then raises one box that needs OK.
        AddReport(list, "001", "Parcel sheet")
        list.ListBox1.SelectedIndex = 0
        list.ModifyMenuItem.PerformClick()
        Dim editor As Form2 = Owned(Of Form2)(list)
        editor.ListBox1.SelectedIndex = 0
        Using New Driver(Constant("TOTAL VALUE"))
            editor.Button_Insert.PerformClick()
        End Using
        Using New Driver("OK")
            editor.Button_Save.PerformClick()
        End Using
        editor.Close()
        list.ListBox1.SelectedIndex = 0
        list.CalculationsMenuItem.PerformClick()
        Dim calcs As Form3 = Owned(Of Form3)(list)
        calcs.Button_Add.PerformClick()
        calcs.txt_desc.Text = "90 PCT"
        calcs.txt_card1.Text = "1" : calcs.txt_item1.Text = "18"
        ' Operator index 2 is written to the report as byte 3, as the saved-calculation test reads
        ' back at offset 172.
        calcs.cbo_op.SelectedIndex = 2
        ' Card "C" makes the second operand the constant 0.9, which is stored as an 8-byte double.
        calcs.txt_card2.Text = "C" : calcs.txt_const2.Text = "0.9"
        calcs.Button_Done.PerformClick()
        Using New Driver("OK")
            calcs.Button_Save.PerformClick()
        End Using
        calcs.Close()
    End Sub

    <Fact>
    Public Sub TheDesktopsReportGeneratorItemOpensTheList()
        Dim ws As String = TestData.Sample()
        Dim exe As String = IO.Path.Combine(IO.Path.GetDirectoryName(ws), "exe")
        ' The exe folder beside the workspace gets an empty UV133N76.dll and a copy of Parcels.exe
        ' from the test's base directory before the loader starts.
        IO.File.WriteAllText(IO.Path.Combine(exe, "UV133N76.dll"), "")
        IO.File.Copy(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Parcels.exe"), IO.Path.Combine(exe, "Parcels.exe"))
        ChDir(ws)
        Dim loader As New Loader
        ' The Loader's private splash field is filled through reflection before Show, so Show
        ' finds a SplashScreen already in it.
        GetType(Loader).GetField("splash", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(loader, New SplashScreen)
        loader.Show()
        ' Single requires exactly one desktop to be open; a leftover one from another test would
        ' fail here.
        Dim desktop As Ixrolia.Univers.MainMenu = Application.OpenForms.OfType(Of Ixrolia.Univers.MainMenu)().Single()
        Try
            desktop.Menu_Report_Generator.PerformClick()
            ' The list is found among the desktop's MDI children by its Tag "Net133", and IsType
            ' checks that it is a Form1.
            Dim list As Form1 = Assert.IsType(Of Form1)(desktop.MdiChildren.Single(Function(f) CStr(f.Tag) = "Net133"))
            Assert.True(list.Visible)
            Assert.Single(list.SelfilComboBox.Items)            ' the sample's one Selfil table
        Finally
            ' The desktop is closed even on failure, which keeps the Single lookup above valid for
            ' later runs.
            desktop.Close()
        End Try
    End Sub

    <Fact>
    Public Sub AddCopyRenameAndDeleteReports()
        Dim uv As Routines = TestData.Workstation(TestData.Sample())
        Using list As Form1 = OpenList(uv)
            AddReport(list, "004", "Parcel sheet")
            Assert.Contains("Parcel sheet", list.ListBox1.Items(0).ToString)
            Dim report As String = ReportFile(uv, "U133N004")
            ' A new report is two 48-byte records: 2 × 48 = 96.
            Assert.Equal(96, report.Length)
            ' Offset 55 is 48 + 7, so this reads the second record from its seventh byte: the type
            ' letter C followed by the 16 characters "Report Generator", 17 bytes in all.
            Assert.Equal("C" & "Report Generator", Mid(report, 55, 17))

            list.ListBox1.SelectedIndex = 0
            list.tblIdx.lockIndex()
            list.ultext = "009"
            list.ul = 9
            ' Copying uses the same lock, number and description pattern as Add, and it also
            ' leaves an editor open.
            list.Process_Copy_Table("Copy of it")
            list.tblIdx.unlockIndex()
            Owned(Of Form2)(list).Close()
            Assert.Equal(2, list.ListBox1.Items.Count)
            ' The copy U133N009 must be byte for byte the file of 004.
            Assert.Equal(report, ReportFile(uv, "U133N009"))

            list.ListBox1.SelectedIndex = 1
            Using New Driver("=New name")
                list.RenameMenuItem.PerformClick()
            End Using
            ' After the copy, 009 sits at index 1, so the rename applies to the copy.
            Assert.Contains("New name", list.ListBox1.Items(1).ToString)

            list.ListBox1.SelectedIndex = 0
            ' "Yes" answers the delete confirmation; the report's file must be removed as well as
            ' its entry.
            Using New Driver("Yes")
                list.DeleteMenuItem.PerformClick()
            End Using
            Assert.Single(list.ListBox1.Items)
            Assert.False(IO.File.Exists(uv.z_data_path & "U133N004"))
        End Using
    End Sub

    <Fact>
    Public Sub CopyKeepsTheLineAndCalculationCountsAndTheOptions()
        Dim uv As Routines = TestData.Workstation(TestData.Sample())
        Using list As Form1 = OpenList(uv)
            TwoLinesAndACalc(list)
            Dim entry As String = list.tblIdx.indexRec("001")
            ' Byte 47 of an index entry holds the characters per inch, as the options test shows
            ' with 12. Writing 17 here gives the copy a value that Add would not produce.
            Mid(entry, 47, 1) = Chr(17)
            list.tblIdx.indexRec("001") = entry
            list.ListBox1.SelectedIndex = 0
            list.tblIdx.lockIndex()
            list.ultext = "009"
            list.ul = 9
            list.Process_Copy_Table("Copy of it")
            list.tblIdx.unlockIndex()
            Dim editor As Form2 = Owned(Of Form2)(list)
            ' The copied report opens in an editor that shows both lines and counts one
            ' calculation table.
            Assert.Equal(2, editor.ListBox1.Items.Count)
            Assert.Equal(1, editor.univers_calc_data_max_tables)
            editor.Close()
            Dim copy As String = list.tblIdx.indexRec("009")
            ' Byte 44 (page number option) and everything from byte 47 on, including the counts at
            ' 79 to 82, must match. Bytes 1 to 43 hold the number and the description, which
            ' differ between the two entries.
            Assert.Equal(Mid(entry, 44, 1) & Mid(entry, 47), Mid(copy, 44, 1) & Mid(copy, 47))
        End Using
    End Sub

    <Fact>
    Public Sub ChangingALinesTypeOpensTheNewTypesDialogAndStoresItsLine()
        Dim uv As Routines = TestData.Workstation(TestData.Sample())
        Using list As Form1 = OpenList(uv)
            AddReport(list, "001", "Types")
            list.ListBox1.SelectedIndex = 0
            list.ModifyMenuItem.PerformClick()
            Dim editor As Form2 = Owned(Of Form2)(list)
            editor.ud = 1 : editor.ud_item_type = "Z" : editor.ud_data = "Print Zero Values Mode On "
            editor.Process_Done_Logic()
            editor.ListBox1.SelectedIndex = 0
            ' The driver ticks Change Type, picks D in the type list, and then presses Done in the
            ' D dialog with its default fields.
            Using New Driver(ChangeType, PickType("D"), "Done")
                editor.Button_Modify.PerformClick()
            End Using
            ' Byte 7 of a 48-byte line holds the type letter, so the 42 bytes from there give "D"
            ' plus the default data text, card 1 item 2 left justified.
            Assert.Equal("DC-Type 01 Item 002 LEFT JUSTIFIED", RTrim(Routines.WipeOut(Mid(editor.univers_data(1), 7, 42))))
            editor.something_changed = False
            editor.Close()
        End Using
    End Sub

    <Fact>
    Public Sub RenameKeepsThePageNumberOption()
        Dim uv As Routines = TestData.Workstation(TestData.Sample())
        Using list As Form1 = OpenList(uv)
            AddReport(list, "002", "Old name")
            list.ListBox1.SelectedIndex = 0
            list.OptionsToolStripMenuItem.PerformClick()
            Dim options As Form4 = Owned(Of Form4)(list)
            ' A value of 3 is what leaving the page number group sets.
            options.ud_opt_page_in_corner = 3
            Using New Driver("OK")
                options.Button_Save.PerformClick()
            End Using
            options.Close()
            list.ListBox1.SelectedIndex = 0
            Using New Driver("=New name")
                list.RenameMenuItem.PerformClick()
            End Using
            ' Bytes 5 to 43 (39 bytes) of the 82-byte entry hold the description, and byte 44 must
            ' still hold the page number option after the rename.
            Assert.Equal("New name", RTrim(Routines.WipeOut(Mid(list.tblIdx.indexRec("002"), 5, 39))))
            Assert.Equal(Chr(3), Mid(list.tblIdx.indexRec("002"), 44, 1))
        End Using
    End Sub

    <Fact>
    Public Sub EditorCalculationsAndOptionsSaveToTheReportAndItsIndexEntry()
        Dim uv As Routines = TestData.Workstation(TestData.Sample())
        Using list As Form1 = OpenList(uv)
            TwoLinesAndACalc(list)
            Dim report As String = ReportFile(uv, "U133N001")
            ' Four 48-byte records: the first, two lines and one calculation, so 48 × 4 = 192.
            Assert.Equal(48 * 4, report.Length)
            Assert.Equal("C" & "TOTAL VALUE" & Chr(0), Mid(report, 103, 13))
            ' The calculation record starts at 145 = 3 × 48 + 1 with byte 1, then the description
            ' padded to 10.
            Assert.Equal(Chr(1) & LSet("90 PCT", 10), Mid(report, 145, 11))
            ' From 145 + 25 come card 1, item 18, operator 3 (index 2) and card C.
            Assert.Equal(Chr(1) & Chr(18) & Chr(3) & "C", Mid(report, 170, 4))
            ' The constant is kept as an 8-byte double at 145 + 38.
            Assert.Equal(0.9, Routines.Convert_String_to_Double(Mid(report, 183, 8)))
            Dim entry As String = list.tblIdx.indexRec("001")
            ' Bytes 79 to 82 of the entry read 2, 0, 1, 0 after two lines and one calculation. The
            ' interleaving test reads 2, 0, 0, 0 and 1, 0, 0, 0 for reports with no calculation.
            Assert.Equal(Chr(2) & Chr(0) & Chr(1) & Chr(0), Mid(entry, 79, 4))

            list.ListBox1.SelectedIndex = 0
            list.OptionsToolStripMenuItem.PerformClick()
            Dim options As Form4 = Owned(Of Form4)(list)
            options.ud_opt_cpi = 12
            Using New Driver("OK")
                options.Button_Save.PerformClick()
            End Using
            options.Close()
            Assert.Equal(Chr(12), Mid(list.tblIdx.indexRec("001"), 47, 1))
        End Using
    End Sub

    <Fact>
    Public Sub ExportWritesTheExtFileAndImportBringsTheReportBack()
        Dim uv As Routines = TestData.Workstation(TestData.Sample())
        Using list As Form1 = OpenList(uv)
            TwoLinesAndACalc(list)
            Dim report As String = ReportFile(uv, "U133N001")
            Dim entry As String = list.tblIdx.indexRec("001")
            list.ListBox1.SelectedIndex = 0
            ' "Yes" answers the export question and "OK" answers the completion box.
            Using New Driver("Yes", "OK")
                list.ExportMenuItem.PerformClick()
            End Using
            Dim ext As String = ReportFile(uv, "U133N001.EXT")
            ' The .EXT file is a zero byte and the number, then bytes 5 to 82 of the index entry,
            ' then the whole report: 1 + 3 + 78 + 192 = 274 bytes.
            Assert.Equal(Chr(0) & "001" & Mid(entry, 5) & report, ext)

            list.ListBox1.SelectedIndex = 0
            Using New Driver("Yes")
                list.DeleteMenuItem.PerformClick()
            End Using
            ' while station 9 holds the index, the import adds nothing and says so
            Dim station9 As New TableIndex(uv.z_data_path & "U133NX70.USR", 82, 9)
            station9.lockIndex()
            Dim index As String = ReportFile(uv, "U133NX70.USR")
            ' The file name is typed into the open dialog with forward slashes, and "OK" answers
            ' the message box that follows.
            Using d As New Driver(OpenFile(uv.z_data_path.Replace("\", "/") & "U133N001.EXT"), "OK")
                list.ImportMenuItem.PerformClick()
                Assert.EndsWith("Table index is locked by another user, please try again.", d.Texts.Last)
            End Using
            ' The index file must be left as it was and the list must stay empty while the lock is
            ' held.
            Assert.Equal(index, ReportFile(uv, "U133NX70.USR"))
            Assert.Empty(list.ListBox1.Items)
            station9.unlockIndex()
            Using d As New Driver(OpenFile(uv.z_data_path.Replace("\", "/") & "U133N001.EXT"), "OK")
                list.ImportMenuItem.PerformClick()
                Assert.EndsWith("Import completed successfully.", d.Texts.Last)
            End Using
            Assert.Single(list.ListBox1.Items)
            Assert.Equal(report, ReportFile(uv, "U133N001"))
            ' The imported entry matches the exported one in every byte but the first.
            Assert.Equal(Mid(entry, 2), Mid(list.tblIdx.indexRec("001"), 2))
        End Using
    End Sub

    <Fact>
    Public Sub CommandsOnAnotherReportLeaveTheOpenEditorsReportAlone()
        Dim uv As Routines = TestData.Workstation(TestData.Sample())
        Using list As Form1 = OpenList(uv)
            AddReport(list, "001", "First")
            AddReport(list, "002", "Second")
            Dim second As String = ReportFile(uv, "U133N002")
            ' A cancelled rename of 002 while the editor, then the calculations, are open on 001.
            For Each open As ToolStripMenuItem In {list.ModifyMenuItem, list.CalculationsMenuItem}
                list.ListBox1.SelectedIndex = 0
                ' The editor, and on the second pass the calculations window, opens on 001.
                ' Selection then moves to 002 for a rename that is cancelled.
                open.PerformClick()
                list.ListBox1.SelectedIndex = 1
                Using New Driver("Cancel")
                    list.RenameMenuItem.PerformClick()
                End Using
                list.OwnedForms.Last.Close()
                ' After that window closes, 001 must no longer report a lock.
                Assert.Equal(0, CInt(list.tblIdx.lockCheck("001")))
            Next
            ' Export, print and import of 002, each while the editor holds an unsaved line in 001.
            list.PrintDocument1.PrintController = New PageCounter
            ' Export comes first because the import command reads the U133N002.EXT that export
            ' writes.
            Dim commands As Action() = {
                Sub()
                    Using New Driver("Yes", "OK")
                        list.ExportMenuItem.PerformClick()
                    End Using
                End Sub,
                Sub()
                    Using New Driver("Yes", "OK")
                        list.PrintToolStripMenuItem.PerformClick()
                    End Using
                End Sub,
                Sub()
                    Using New Driver(OpenFile(uv.z_data_path.Replace("\", "/") & "U133N002.EXT"), "Yes", "OK")
                        list.ImportMenuItem.PerformClick()
                    End Using
                End Sub}
            For Each command As Action In commands
                list.ListBox1.SelectedIndex = 0
                list.ModifyMenuItem.PerformClick()
                Dim editor As Form2 = Owned(Of Form2)(list)
                ' A fresh report has one line, so slot 2 first gets a blank 48-byte record for
                ' Process_Done_Logic to fill.
                editor.univers_data(2) = StrDup(48, Chr(0))
                editor.ud = 2 : editor.ud_start_row = 2 : editor.ud_start_col = 1 : editor.ud_item_type = "C" : editor.ud_data = "NOT SAVED YET"
                editor.Process_Done_Logic()
                list.ListBox1.SelectedIndex = 1
                command()
                ' Each command on 002 must leave 002's file alone and the editor still pointed at
                ' 001's file.
                Assert.Equal(second, ReportFile(uv, "U133N002"))
                Assert.EndsWith("U133N001", editor.univers_data_pathfile)
                Using New Driver("OK")
                    editor.Button_Save.PerformClick()
                End Using
                editor.Close()
                Assert.Contains("NOT SAVED YET", ReportFile(uv, "U133N001"))
                ' Saving afterwards still writes the pending line into 001, which then counts two
                ' lines while 002 keeps one.
                Assert.Equal(Chr(2) & Chr(0) & Chr(0) & Chr(0), Mid(list.tblIdx.indexRec("001"), 79, 4))
                Assert.Equal(Chr(1) & Chr(0) & Chr(0) & Chr(0), Mid(list.tblIdx.indexRec("002"), 79, 4))
            Next
        End Using
    End Sub

    <Fact>
    Public Sub PrintsTheSummaryAndOneReportsDefinition()
        Dim uv As Routines = TestData.Workstation(TestData.Sample())
        Using list As Form1 = OpenList(uv)
            TwoLinesAndACalc(list)
            Dim summary As New PageCounter
            list.PrintDocument1.PrintController = summary
            ' With no report selected, Print produces the one-page summary of all reports.
            list.ListBox1.SelectedIndex = -1
            Using d As New Driver("Yes", "OK")
                list.PrintToolStripMenuItem.PerformClick()
                ' Exactly two windows appear, the question and the closing box, and the driver
                ' answers both.
                Assert.Equal(2, d.Texts.Count)
            End Using
            Assert.Equal(1, summary.Pages)

            Dim definition As New PageCounter
            list.PrintDocument1.PrintController = definition
            list.ListBox1.SelectedIndex = 0
            Using d As New Driver("Yes", "OK")
                list.PrintToolStripMenuItem.PerformClick()
                Assert.Equal(2, d.Texts.Count)
            End Using
            Assert.Equal(3, definition.Pages) ' lines, calculations, options
        End Using
    End Sub

    <Fact>
    Public Sub PrintAfterThePreviewPrintsAllThreeDefinitionPages()
        Dim uv As Routines = TestData.Workstation(TestData.Sample())
        Using list As Form1 = OpenList(uv)
            TwoLinesAndACalc(list)
            list.ListBox1.SelectedIndex = 0
            ' "Yes" answers the question, and the delegate then closes the preview window without
            ' printing.
            Using New Driver("Yes", New Action(Of Form)(Sub(f) f.Close()))
                list.PrintPreviewToolStripMenuItem.PerformClick()
            End Using
            ' Print in the preview window prints the same document again.
            Dim printed As New PageCounter
            list.PrintDocument1.PrintController = printed
            ' Printing the same document again after the preview must still give all three
            ' definition pages.
            list.PrintDocument1.Print()
            Assert.Equal(3, printed.Pages)
        End Using
    End Sub

    ''' <summary>Report num added, its line 1 made a data line on row 2 (card 1 item 2, the parcel id) and saved in the editor.</summary>
    Private Shared Sub ParcelIdReport(ByVal list As Form1, ByVal num As String)
        AddReport(list, num, "Parcel sheet")
        list.ListBox1.SelectedIndex = 0
        list.ModifyMenuItem.PerformClick()
        Dim editor As Form2 = Owned(Of Form2)(list)
        editor.ud = 1 : editor.ud_start_row = 2 : editor.ud_item_type = "D" : editor.ud_data = "C-Type 01 Item 002 LEFT JUSTIFIED"
        editor.Process_Done_Logic()
        Using New Driver("OK")
            editor.Button_Save.PerformClick()
        End Using
        editor.Close()
    End Sub

    ''' <summary>The sample with PRC_PREVIEW=NO: Start prints straight to the default printer (CUPS' PDF printer).</summary>
    Private Shared Function NoPreview() As Routines
        Dim ws As String = TestData.Sample()
        ' The setting is appended before TestData.Workstation builds the Routines, so that the
        ' Routines see it.
        IO.File.AppendAllText(IO.Path.Combine(ws, "UNIVERS.INI"), "PRC_PREVIEW=NO" & vbCrLf)
        Return TestData.Workstation(ws)
    End Function

    ''' <summary>Runs report num (the list's first) on the Selfil; the runtime, with the report's options shown.</summary>
    Private Shared Function RunReport(ByVal list As Form1, ByVal uv As Routines, ByVal num As String) As Ixrolia.Univers.Net134.ReportRuntime
        list.SelfilComboBox.ComboBox.SelectedIndex = 0
        list.ListBox1.SelectedIndex = 0
        list.Button_Run.PerformClick()
        ' The runtime is found among the list's owned forms by the Tag "Net134" plus the number,
        ' for example "Net134003".
        Dim run As Ixrolia.Univers.Net134.ReportRuntime = Assert.IsType(Of Ixrolia.Univers.Net134.ReportRuntime)(list.OwnedForms.Single(Function(f) CStr(f.Tag) = "Net134" & num))
        Assert.Contains(num & " Parcel sheet", run.Text)
        Dim sys As String = IO.File.ReadAllText(uv.SysParName, Text.Encoding.GetEncoding(1252))
        ' The runtime's block in the system parameter file begins at (z_lsn × 50 + 50) × 4 + 1;
        ' for z_lsn 1 that is 401. It holds "!", the report number as a byte (3 for "003") and a
        ' zero.
        Assert.Equal("!" & Chr(CInt(num)) & Chr(0), Mid(sys, (uv.z_lsn * 50 + 50) * 4 + 1, 3))
        Assert.True(run.cb_cpi_10.Checked)
        Assert.Equal(11D, run.num_ipp.Value)
        Assert.True(run.cb_print_landscape_no.Checked)
        Return run
    End Function

    <Fact>
    Public Sub RunPrintsANewReportWithTheOptionsAddGaveIt()
        Dim uv As Routines = NoPreview()
        Using list As Form1 = OpenList(uv)
            ParcelIdReport(list, "003")
            Using d As New Driver("OK", "OK")
                Dim runtime As Ixrolia.Univers.Net134.ReportRuntime = RunReport(list, uv, "003")
                ' The printout of the new report holds "0101-001", the sample's parcel id from
                ' card 1 item 2.
                Assert.Contains("0101-001", TestData.PdfText(TestData.Printout(Sub() runtime.Button_Start.PerformClick())))
                ' No modal window may appear on the way, so both queued "OK" answers stay unused.
                Assert.Empty(d.Texts)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub DoubleClickWithNoReportSelectedRunsNothing()
        Dim uv As Routines = TestData.Workstation(TestData.Sample())
        Using list As Form1 = OpenList(uv)
            AddReport(list, "001", "Parcel sheet")
            list.SelfilComboBox.ComboBox.SelectedIndex = 0
            list.ListBox1.SelectedIndex = -1
            ' The protected OnMouseDoubleClick is called through reflection with two clicks at (5,
            ' 5), as a real double-click would be. With no selection, no runtime may open.
            GetType(ListBox).GetMethod("OnMouseDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(list.ListBox1, {New MouseEventArgs(MouseButtons.Left, 2, 5, 5, 0)})
            Assert.Empty(list.OwnedForms.OfType(Of Ixrolia.Univers.Net134.ReportRuntime))
        End Using
    End Sub

    <Fact>
    Public Sub OptionsSavedAsTheFormShowsThemRun()
        Dim uv As Routines = NoPreview()
        Using list As Form1 = OpenList(uv)
            ParcelIdReport(list, "012")
            list.ListBox1.SelectedIndex = 0
            list.OptionsToolStripMenuItem.PerformClick()
            Dim options As Form4 = Owned(Of Form4)(list)
            Assert.True(options.rb_cpi_10.Checked)
            Assert.Equal(11D, options.num_ipp.Value)
            Assert.Equal(1D, options.num_rpp.Value)
            options.ud_opt_page_in_corner = 3                   ' the page number on, as leaving its group sets it
            Using New Driver("OK")
                options.Button_Save.PerformClick()
            End Using
            options.Close()
            ' Bytes 47 to 56 of the entry: 10 characters per inch, 6, the items per page as the
            ' text "11.0", 1 report per page, then "NNN".
            Assert.Equal(Chr(10) & Chr(6) & "11.0" & Chr(1) & "NNN", Mid(list.tblIdx.indexRec("012"), 47, 10))
            Using d As New Driver("OK", "OK")
                Dim runtime As Ixrolia.Univers.Net134.ReportRuntime = RunReport(list, uv, "012")
                ' The saved page number option must reach the runtime's form.
                Assert.True(runtime.cb_page_in_corner_yes.Checked)
                Assert.Contains("0101-001", TestData.PdfText(TestData.Printout(Sub() runtime.Button_Start.PerformClick())))
                Assert.Empty(d.Texts)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub RepeatThenDoneStoresEachLineOnce()
        Dim uv As Routines = TestData.Workstation(TestData.Sample())
        Using list As Form1 = OpenList(uv)
            AddReport(list, "001", "Parcel sheet")
            list.ListBox1.SelectedIndex = 0
            list.ModifyMenuItem.PerformClick()
            Dim editor As Form2 = Owned(Of Form2)(list)
            editor.ListBox1.SelectedIndex = 0
            ' Repeat and Done are pressed after the driver's tick, as each may raise a modal window.
            Dim press As Func(Of String, Action(Of Form)) = Function(name) Sub(f) f.BeginInvoke(New MethodInvoker(Sub() CType(f.Controls(name), Button).PerformClick()))
            Dim item15OnRow2 As Action(Of Form) =
                Sub(f)
                    ' Index 14 is the fifteenth entry, item 15.
                    CType(f, FormD).cbo_srch_item_nr1.SelectedIndex = 14
                    editor.ud_start_row = 2                     ' as leaving the row box sets it
                    CType(f, FormD).Button_Done.PerformClick()
                End Sub
            ' The title's dialog: Repeat; the new line's: type D, card 1 item 15 on row 2, Done; the
            ' title's dialog, left open: Done. The last three answer an error box or a further dialog.
            Using d As New Driver(press("Button_Repeat"), ChangeType, PickType("D"), item15OnRow2, press("Button_Done"), "OK", press("Button_Done"), "OK")
                editor.Button_Modify.PerformClick()
                ' Five windows: the title dialog, the new line's dialog, the type list, FormD and
                ' the title dialog again. The three answers left over were never needed.
                Assert.Equal(5, d.Texts.Count)
            End Using
            Assert.Equal(2, editor.ListBox1.Items.Count)
            Assert.StartsWith(" 001  001  001    C  Report Generator", CStr(editor.ListBox1.Items(0)))
            Assert.StartsWith(" 002  002  001    D  C-Type 01 Item 015", CStr(editor.ListBox1.Items(1)))
            editor.something_changed = False
            editor.Close()
        End Using
    End Sub
End Class
