Imports System.Windows.Forms
Imports Ixrolia.Univers.Net471

''' <summary>
''' Net471 sales ratio tables (add, edit lines and breaks, delete, print) and the run through
''' Net472's SalesRatioRuntime, on the sample data.
''' </summary>
Public Class Net471Tests

    ''' <summary>
    ''' Builds the list form with a new main menu parented to a throwaway Form and shows it, so each
    ''' test can drive its menus and buttons as a user would; callers dispose it through Using.
    ''' </summary>
    Private Shared Function OpenList(ByVal uv As Routines) As Form1
        Dim list As New Form1(uv, New Ixrolia.Univers.MainMenu(New Form, uv, Nothing))
        list.Show()
        Return list
    End Function

    ''' <summary>
    ''' Reads a data file whole as Windows-1252 text, so each byte becomes one character and Mid
    ''' positions and Length equal byte offsets and sizes in the file; the path is joined by plain
    ''' concatenation, so z_data_path must already end with a separator.
    ''' </summary>
    Private Shared Function DataFile(ByVal uv As Routines, ByVal name As String) As String
        Return IO.File.ReadAllText(uv.z_data_path & name, Text.Encoding.GetEncoding(1252))
    End Function

    ''' <summary>
    ''' Runs, on the topmost modal box the job raises, the next action (one that returns False is
    ''' kept for a later box), and keeps the boxes' titles and texts.
    ''' </summary>
    Private Class Answerer
        Implements IDisposable
        ''' <summary>
        ''' A WinForms timer ticks on the UI thread, so Tick runs while a modal box's own message
        ''' loop is pumping and can act on that box; it polls every 50 ms.
        ''' </summary>
        Private WithEvents timer As New Timer With {.Interval = 50}
        ''' <summary>
        ''' Actions are tried strictly in order: one that returns False stays at the head of the
        ''' queue and is tried again on a later tick against whatever box is then open.
        ''' </summary>
        Private ReadOnly answers As Queue(Of Func(Of Form, Boolean))
        ''' <summary>
        ''' Gets one "title: text" entry per accepted action; the text part is empty when the box's
        ''' type has no msgbox_text field.
        ''' </summary>
        Public ReadOnly Texts As New List(Of String)
        ''' <summary>
        ''' The timer starts here, so the Answerer must exist before the call that raises the box,
        ''' which is why every use wraps the triggering PerformClick in its Using block.
        ''' </summary>
        Sub New(ByVal ParamArray answer() As Func(Of Form, Boolean))
            answers = New Queue(Of Func(Of Form, Boolean))(answer)
            timer.Start()
        End Sub
        Private Sub Tick(ByVal sender As Object, ByVal e As EventArgs) Handles timer.Tick
            ' Once the queue is empty, later boxes are left alone; a box nobody answers keeps its
            ' modal loop running and the test waits on it.
            If answers.Count = 0 Then Exit Sub
            ' Of the open forms, the last one that is modal is taken, which is the innermost box
            ' when one modal box opens another.
            Dim f As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(x) x.Modal)
            If f Is Nothing Then Exit Sub
            ' Stopping the timer while the action runs keeps a second tick from answering the same
            ' box again if the action lets messages be processed.
            timer.Stop()
            ' Actions must return quickly; those in this file post their click or close with
            ' BeginInvoke and return at once.
            If answers.Peek()(f) Then
                answers.Dequeue()
                ' The text is read by reflection from a non-public instance field, so boxes
                ' without that field still get an entry, with only their title.
                Dim msg = f.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                Texts.Add(f.Text & ": " & If(msg Is Nothing, "", CStr(msg.GetValue(f))))
            End If
            ' Restarted in both branches, so a box that the head action rejected is looked at
            ' again 50 ms later.
            timer.Start()
        End Sub
        Public Sub Dispose() Implements IDisposable.Dispose
            ' Only the timer is released; any actions still queued are dropped without running.
            timer.Dispose()
        End Sub
    End Class

    ''' <summary>
    ''' Wraps a button caption as an Answerer action that succeeds when a matching button is found
    ''' and its click queued.
    ''' </summary>
    Private Shared Function Press(ByVal button As String) As Func(Of Form, Boolean)
        Return Function(f) Click(f, button)
    End Function

    ''' <summary>
    ''' Searches depth-first through nested containers, so buttons inside panels are found; captions
    ''' are compared with the "&amp;" accelerator markers removed, so "&amp;OK" matches "OK", and
    ''' the first match in control order wins.
    ''' </summary>
    Private Shared Function Click(ByVal c As Control, ByVal button As String) As Boolean
        For Each child As Control In c.Controls
            If TypeOf child Is Button AndAlso child.Text.Replace("&", "") = button Then
                ' The click is posted rather than performed inline, so Tick returns before the box
                ' closes and its modal loop unwinds in the normal order.
                c.FindForm.BeginInvoke(New MethodInvoker(AddressOf CType(child, Button).PerformClick))
                Return True
            End If
            If Click(child, button) Then Return True
        Next
        Return False
    End Function

    ''' <summary>Adds table num through Edit > Add and its dialog; closes the editor it opens.</summary>
    Private Shared Sub AddTable(ByVal list As Form1, ByVal num As String, ByVal descr As String)
        ' Any modal form other than NewSalesRatioDialog is rejected and left open, while the
        ' action waits for the dialog itself.
        Using New Answerer(Function(f)
                               Dim d As NewSalesRatioDialog = TryCast(f, NewSalesRatioDialog)
                               If d Is Nothing Then Return False
                               d.add_table_number.Text = num
                               d.add_table_description.Text = descr
                               ' OK is posted with BeginInvoke for the same reason as in Click:
                               ' the dialog closes after the action has returned.
                               d.BeginInvoke(New MethodInvoker(AddressOf d.OK_Button.PerformClick))
                               Return True
                           End Function)
            ' PerformClick does not return while the dialog is modal; the Answerer fills it in and
            ' closes it from its timer.
            list.AddMenuItem.PerformClick()
        End Using
        ' The changed flag is cleared before Close; no Answerer is active here, so a box raised on
        ' close would not be answered.
        list.editorForm.something_changed = False
        list.editorForm.Close()
    End Sub

    ''' <summary>
    ''' The report's printout, read back from the PDF printer (CUPS writes each printout to ~/PDF, under one
    ''' name for all): the first since started that shows the given break title.
    ''' </summary>
    Private Shared Function PrintedReport(ByVal started As Date, ByVal breakTitle As String) As String
        Dim pdfDir As String = IO.Path.Combine(Environment.GetEnvironmentVariable("HOME"), "PDF")
        ' Polls 240 times at 250 ms, about 60 seconds, then gives up with an empty string, which
        ' then fails the callers' Matches asserts.
        For i As Integer = 1 To 240
            Threading.Thread.Sleep(250)
            If Not IO.Directory.Exists(pdfDir) Then Continue For
            For Each pdf As String In IO.Directory.GetFiles(pdfDir, "*.pdf")
                ' Older files are skipped; callers set started one second before Now, so a file
                ' stamped within the same second still counts.
                If IO.File.GetLastWriteTime(pdf) < started Then Continue For
                ' Each attempt copies into a new folder so pdftotext reads a fixed snapshot of the
                ' shared-name file; a copy that fails with an IOException, as while the file is
                ' still being written, is skipped and tried on the next pass.
                Dim copy As String = IO.Path.Combine(TestData.NewFolder(), "report.pdf")
                Try
                    IO.File.Copy(pdf, copy, True)
                Catch ex As IO.IOException
                    Continue For
                End Try
                ' "-layout" keeps the columns apart with runs of spaces, which the " +" patterns
                ' in the asserts rely on; "-" sends the text to standard output. The path is
                ' passed unquoted, so the copy's folder must not contain spaces.
                Dim p As Process = Process.Start(New ProcessStartInfo("pdftotext", "-layout " & copy & " -") With {.UseShellExecute = False, .RedirectStandardOutput = True})
                Dim text As String = p.StandardOutput.ReadToEnd()
                p.WaitForExit()
                ' Both markers must be present because every printout shares one name: an earlier
                ' report, a partial file or another printout is skipped and polling goes on.
                If text.Contains("SALES RATIO REPORT") AndAlso text.Contains(breakTitle) Then Return text
            Next
        Next
        Return ""
    End Function

    ''' <summary>Opens the runtime on the sample's table 001 from the list's Run, assessed value CURRENT_TOTAL, sale price SALE_AMOUNT.</summary>
    Private Shared Function OpenRun(ByVal list As Form1) As Ixrolia.Univers.Net472.SalesRatioRuntime
        list.SelfilComboBox.ComboBox.SelectedIndex = 0 ' 001 all parcels
        ' The first entry in the table list, which the sample holds as table 001.
        list.ListBox1.SelectedIndex = 0
        list.Button_Run.PerformClick()
        ' The runtime is found among the list's owned forms by its Tag "Net472"; First throws if
        ' Run opened none.
        Dim run = CType(list.OwnedForms.First(Function(f) CStr(f.Tag) = "Net472"), Ixrolia.Univers.Net472.SalesRatioRuntime)
        ' The two field lists are set by fixed positions, 105 and 11, so a change in the order of
        ' the item lists would point them at other fields.
        run.lb_srch_item_nr1.SelectedIndex = 105
        run.lb_srch_item_nr2.SelectedIndex = 11
        Return run
    End Function

    <Fact>
    Public Sub RunPrintsDetailLinesStatisticsAndBreakPages()
        Dim uv As Routines = TestData.Workstation(TestData.Sample())
        ' Taken one second early so PrintedReport still accepts a PDF whose write time was rounded
        ' down.
        Dim started As Date = Date.Now.AddSeconds(-1)
        Using list As Form1 = OpenList(uv)
            Dim run = OpenRun(list)
            Assert.Contains("Sales Ratios By Neighborhood", run.gb_sales_ratio_report_selection.Text)
            ' With preview off, Start sends the report straight to the printer, whose output
            ' PrintedReport reads back.
            run.CheckBoxPreview.Checked = False
            Using New Answerer(Press("OK"))
                run.Button_Start.PerformClick()
            End Using
            ' The run form disposes itself once the report has printed and its closing OK box is
            ' answered.
            Assert.True(run.IsDisposed)
        End Using
        ' pdftotext can render the "ffi" in "Coefficient" as the single ligature character U+FB03;
        ' replacing it lets the plain-text pattern on the dispersion line match.
        Dim report As String = PrintedReport(started, "BREAK TOTALS BY BASE Neighborhood").Replace(ChrW(&HFB03), "ffi")
        ' one line per record the Selfil reads; the parcel without a sale prints 0
        Assert.Matches("0101-001 +210,000 +245,000 +0\.86", report)
        Assert.Matches("0101-003 +158,000 +0 +0\.00", report)
        ' The break groups below count 4 + 2 + 3 = 9 sales, the same total as the study.
        Assert.Matches("Sales in Study +9\b", report)
        ' The three groups' assessed totals add up to it: 1,812,000 + 367,000 + 4,295,000 =
        ' 6,474,000.
        Assert.Matches("Total Assessed Value +\$6,474,000", report)
        ' Assessed total over sale total: 6,474,000 / (2,019,000 + 401,500 + 4,240,000 =
        ' 6,660,500) = 0.9720.
        Assert.Matches("Weighted Mean % +97\.20", report)
        Assert.Matches("Mean Ratio % +96\.23", report)
        Assert.Matches("Median % +94\.46", report)
        Assert.Matches("Coefficient of Dispersion - Median % +9\.22", report)
        ' the break on NEIGHBORHOOD at 1, 2, 3: four, two and three valid sales
        Assert.Contains("BREAK TOTALS BY BASE Neighborhood", report)
        ' Range, sales, assessed total, sale total, then the group's ratios; 1,812,000 / 2,019,000
        ' = 0.8975 gives the 89.75.
        Assert.Matches("1 - 2 +4 +\$1,812,000 +\$2,019,000 +89\.75 +96\.61", report)
        Assert.Matches("2 - 3 +2 +\$367,000 +\$401,500", report)
        ' The last break value has no upper bound and prints as "3 +".
        Assert.Matches("3 \+ +3 +\$4,295,000 +\$4,240,000", report)
        ' The run's temporary work file must be gone once the report has finished.
        Assert.False(IO.File.Exists(uv.z_start_in_path & "\UV472TMP.001"))
    End Sub

    <Fact>
    Public Sub RunPreviewShowsTheReportAndPrintsItFromThere()
        Dim uv As Routines = TestData.Workstation(TestData.Sample())
        Dim pages As Integer
        Dim started As Date
        Using list As Form1 = OpenList(uv)
            Dim run = OpenRun(list)
            ' Three actions in order: print from the preview once it has pages, answer the OK box
            ' that follows the printout, then close the preview so Start returns.
            Using New Answerer(Function(f)
                                   Dim pv As UniversPreview = TryCast(f, UniversPreview)
                                   ' A preview with no pages yet is rejected, so the action waits
                                   ' until the report has been laid out.
                                   If pv Is Nothing OrElse pv.PageCount = 0 Then Return False
                                   pages = pv.PageCount
                                   ' Taken just before Print is posted, so only the printout made
                                   ' from the preview is accepted.
                                   started = Date.Now.AddSeconds(-1)
                                   ' The Print item is looked up by its text on the preview's
                                   ' first ToolStrip.
                                   Dim print As ToolStripItem = pv.Controls.OfType(Of ToolStrip).First.Items.Cast(Of ToolStripItem).First(Function(i) i.Text = "Print")
                                   pv.BeginInvoke(New MethodInvoker(AddressOf print.PerformClick))
                                   Return True
                               End Function, Press("OK"), Function(f)
                                                             If TypeOf f IsNot UniversPreview Then Return False
                                                             f.BeginInvoke(New MethodInvoker(AddressOf f.Close))
                                                             Return True
                                                         End Function)
                run.Button_Start.PerformClick()
            End Using
        End Using
        Assert.Equal(3, pages) ' detail, statistical summary, one break page
        Dim report As String = PrintedReport(started, "BREAK TOTALS BY BASE Neighborhood")
        Assert.Matches("Sales in Study +9\b", report)
        Assert.Matches("Median % +94\.46", report)
        Assert.Matches("1 - 2 +4 +\$1,812,000", report)
    End Sub
    <Fact>
    Public Sub AddEditsTheLinesAndBreaksThenPrintsAndDeletesTheTable()
        Dim uv As Routines = TestData.Workstation(TestData.Sample())
        Using list As Form1 = OpenList(uv)
            AddTable(list, "004", "Ratios by area")
            Assert.Contains("Ratios by area", list.ListBox1.Items(1).ToString)
            ' After the add, the index holds 138 characters, and the new table's number and
            ' description start at position 94, 43 characters wide (Mid is 1-based).
            Dim index As String = DataFile(uv, "U471NX70.USR")
            Assert.Equal(138, index.Length)
            Assert.Equal(Chr(1) & Chr(2) & Chr(0), Mid(index, 1, 3)) ' locked by station 1, two entries
            Assert.Equal("004Ratios by area", RTrim(Mid(index, 94, 43)))
            ' Line records are 48 characters long, so position 49 opens the second record, the new
            ' table's default PARCEL ID line.
            Assert.Equal(Chr(1) & Chr(2) & "PARCEL ID", RTrim(Mid(DataFile(uv, "U471N004"), 49, 11)))

            ' the line editor: the sales ratio column before the parcel id
            list.ListBox1.SelectedIndex = 1
            list.ModifyMenuItem.PerformClick()
            Dim editor As Form2 = list.editorForm
            editor.ListBox1.SelectedIndex = 0
            editor.Button_Insert.PerformClick()
            ' Card type 9 and item 0 are list positions; the record check below shows that
            ' together they give the SALES RATIO column.
            editor.cbo_card_type.SelectedIndex = 9
            editor.cbo_item_nr.SelectedIndex = 0
            editor.Button_Done.PerformClick()
            Using New Answerer(Press("OK"))
                editor.Button_Save.PerformClick()
            End Using
            editor.Close()
            Dim lines As String = DataFile(uv, "U471N004")
            ' Three 48-character records now, one more than before the insert.
            Assert.Equal(48 * 3, lines.Length)
            ' The second record is now the sales ratio line, so the PARCEL ID line has moved to
            ' the third record.
            Assert.Equal(Chr(51) & Chr(1) & "SALES RATIO", RTrim(Mid(lines, 49, 13)))
            Assert.Equal("####.##", RTrim(Mid(lines, 71, 21)))
            ' Positions 92 and 140 are the same offset in two records: 49 + 43 = 92 in the second,
            ' 97 + 43 = 140 in the third.
            Assert.Equal(Chr(7) & Chr(0) & Chr(1) & Chr(0), Mid(lines, 92, 4))
            Assert.Equal(Chr(20) & Chr(0) & Chr(9) & Chr(0), Mid(lines, 140, 4))

            ' the break editor: NEIGHBORHOOD at 1 and 2
            list.ListBox1.SelectedIndex = 1
            list.Button_Total.PerformClick()
            Dim breaks As Form3 = list.totalsForm
            breaks.Button_Insert.PerformClick()
            breaks.cbo_card_type.SelectedIndex = 0
            breaks.cbo_item_nr.SelectedIndex = 11
            ' The break values go one per line in the text box, here 1 and 2.
            breaks.txt_data_format.Text = "1" & vbCrLf & "2"
            breaks.Button_Done.PerformClick()
            Using New Answerer(Press("OK"))
                breaks.Button_Save.PerformClick()
            End Using
            breaks.Close()
            Dim brk As String = DataFile(uv, "U471T004")
            ' Break files are 365 characters: a 5-character head, 330 characters of break values
            ' in 30-character slots, then the 30-character All field starting at 336; the same
            ' layout is written directly in later tests.
            Assert.Equal(365, brk.Length)
            Assert.Equal("01012" & LSet("1", 30) & LSet("2", 30) & Chr(0), Mid(brk, 1, 66))
            Assert.Equal(LSet("NO", 30), Mid(brk, 336))

            ' printouts: the list of tables, and table 004's lines and breaks
            Dim listing As New PageCounter
            ' The page counter replaces the print controller, so pages are counted without
            ' reaching a printer.
            list.PrintDocument1.PrintController = listing
            ' With no table selected, Print prints the list of tables through PrintDocument1; with
            ' one selected, further down, it prints that table's lines and breaks through
            ' PrintDocument2.
            list.ListBox1.SelectedIndex = -1
            ' Print first asks one Yes question; Single checks that no other box appeared.
            Using a As New Answerer(Press("Yes"))
                list.PrintToolStripMenuItem.PerformClick()
                Assert.Single(a.Texts)
            End Using
            Assert.Equal(1, listing.Pages)
            Dim definition As New PageCounter
            list.PrintDocument2.PrintController = definition
            list.ListBox1.SelectedIndex = 1
            Using a As New Answerer(Press("Yes"))
                list.PrintToolStripMenuItem.PerformClick()
                Assert.Single(a.Texts)
            End Using
            Assert.Equal(1, definition.Pages)

            list.ListBox1.SelectedIndex = 1
            ' The delete asks for confirmation, answered with Yes.
            Using New Answerer(Press("Yes"))
                list.DeleteMenuItem.PerformClick()
            End Using
            Assert.Equal(1, list.ListBox1.Items.Count)
            Assert.False(IO.File.Exists(uv.z_data_path & "U471N004"))
            list.Close()
        End Using
        Assert.Equal(Chr(0) & Chr(1) & Chr(0), Mid(DataFile(uv, "U471NX70.USR"), 1, 3)) ' unlocked, table 001 left
    End Sub

    <Fact>
    Public Sub PrintPreviewShowsTheListWithoutPrintingIt()
        Dim uv As Routines = TestData.Workstation(TestData.Sample())
        Using list As Form1 = OpenList(uv)
            Dim printed As New PageCounter
            list.PrintDocument1.PrintController = printed
            list.ListBox1.SelectedIndex = -1
            ' Preview raises the same Yes question and then a PrintPreviewDialog, which the second
            ' action closes.
            Using a As New Answerer(Press("Yes"), Function(f)
                                                      If TypeOf f IsNot PrintPreviewDialog Then Return False
                                                      f.BeginInvoke(New MethodInvoker(AddressOf f.Close))
                                                      Return True
                                                  End Function)
                list.PrintPreviewToolStripMenuItem.PerformClick()
                Assert.Equal(2, a.Texts.Count)
            End Using
            ' The preview renders through its own controller, so a count of zero shows that the
            ' list was not also printed.
            Assert.Equal(0, printed.Pages)
            list.Close()
        End Using
    End Sub

    <Fact>
    Public Sub RunRefusesATableIndexAnotherStationHoldsAndLeavesItsLock()
        Dim uv As Routines = TestData.Workstation(TestData.Sample())
        ' The index is opened directly in binary mode under file number 9, and its first byte is
        ' set to 5.
        FileOpen(9, uv.z_data_path & "U471NX70.USR", OpenMode.Binary)
        FilePut(9, CByte(5), 1) ' station 5 holds the index
        FileClose(9)
        ' The runtime is built without a list, so no list form holds the index here.
        Dim sel As New Selfil(uv)
        sel.SetSelection(0)
        Dim run As New Ixrolia.Univers.Net472.SalesRatioRuntime(uv, 1, sel.selfil_mods)
        Using a As New Answerer(Press("OK"))
            run.Show()
            ' No modal loop is running at this point, so DoEvents pumps messages for up to 40 × 50
            ' ms, about 2 seconds, letting the Answerer's timer fire and the run close.
            For i = 1 To 40
                Application.DoEvents()
                Threading.Thread.Sleep(50)
                If run.IsDisposed Then Exit For
            Next
            Assert.Contains("in use by station nr 5", a.Texts.Single)
        End Using
        Assert.True(run.IsDisposed)
        ' Index 0 of the string is the file's first byte, so the other station's 5 is still there
        ' after the refusal.
        Assert.Equal(5, AscW(DataFile(uv, "U471NX70.USR")(0)))
    End Sub
    <Fact>
    Public Sub RunHandsTheIndexLockBackToTheListWhenTheReportCloses()
        Dim uv As Routines = TestData.Workstation(TestData.Sample())
        Using list As Form1 = OpenList(uv)
            OpenRun(list).Button_Quit.PerformClick()
            ' the list still holds the index, so another station is kept out while it stays open
            Assert.Equal(CInt(uv.z_lsn), AscW(DataFile(uv, "U471NX70.USR")(0)))
            ' closing the list with the report still open frees the index
            OpenRun(list)
            list.Close()
        End Using
        Assert.Equal(0, AscW(DataFile(uv, "U471NX70.USR")(0)))
    End Sub
    <Fact>
    Public Sub RunDerivesTheBreakPointsFromTheSalesWhenTheBreakIsAll()
        Dim uv As Routines = TestData.Workstation(TestData.Sample())
        ' break on LCI (text), All = Yes: the ranges come from the sorted values of the sales
        IO.File.WriteAllText(uv.z_data_path & "U471T001", "01117" & StrDup(330, Chr(0)) & LSet("YES", 30), Text.Encoding.GetEncoding(1252))
        Dim started As Date = Date.Now.AddSeconds(-1)
        Using list As Form1 = OpenList(uv)
            Dim run = OpenRun(list)
            run.CheckBoxPreview.Checked = False
            Using New Answerer(Press("OK"))
                run.Button_Start.PerformClick()
            End Using
        End Using
        Dim report As String = PrintedReport(started, "BREAK TOTALS BY BASE Lci")
        ' The ranges come from the text values found in the sales themselves, here C and R, rather
        ' than from stored break points.
        Assert.Matches("C - R +4 +\$5,325,000 +\$5,490,000", report)
        Assert.Matches("R \+ +5 +\$1,149,000 +\$1,170,500", report)
        Assert.Contains("Mann-Whitney", report)
    End Sub
    <Fact>
    Public Sub RunFooterNamesTheTableRun()
        Dim uv As Routines = TestData.Workstation(TestData.Sample())
        Dim started As Date = Date.Now.AddSeconds(-1)
        Using list As Form1 = OpenList(uv)
            ' A second table is added and run in place of 001, so the footer must name 004.
            AddTable(list, "004", "Ratios by area")
            list.SelfilComboBox.ComboBox.SelectedIndex = 0
            list.ListBox1.SelectedIndex = 1
            list.Button_Run.PerformClick()
            ' The same steps as OpenRun, except that the second table in the list is selected.
            Dim run = CType(list.OwnedForms.First(Function(f) CStr(f.Tag) = "Net472"), Ixrolia.Univers.Net472.SalesRatioRuntime)
            run.lb_srch_item_nr1.SelectedIndex = 105
            run.lb_srch_item_nr2.SelectedIndex = 11
            run.CheckBoxPreview.Checked = False
            ' large paper, so the footer below line 80 is on the printed page
            run.PrintDocument1.DefaultPageSettings.PaperSize = New Drawing.Printing.PaperSize("Large", 1700, 2200)
            Using New Answerer(Press("OK"))
                run.Button_Start.PerformClick()
            End Using
        End Using
        ' The new table has no breaks, and this heading picks its printout out of the PDF folder.
        Dim report As String = PrintedReport(started, "NO BREAKS SPECIFIED")
        Assert.Matches("004 +- +Ratios by area +Page 1", report)
        ' The footer must not name table 001.
        Assert.DoesNotMatch("001 +- ", report)
    End Sub
    <Fact>
    Public Sub RunTestsEachBreakGroupOnItsOwnSales()
        Dim uv As Routines = TestData.Workstation(TestData.Sample())
        ' 0202-003 (sold for 640,000) assessed at 1,920,000: its ratio 3.00 lifts its group's mean
        ' above the group's other seven ratios
        Dim sel As New Selfil(uv)
        sel.SetSelection(0)
        Dim done, max As Integer
        Do Until sel.Read(done, max)
            ' The record sold for 640,000 gets an assessed value of 1,920,000, a ratio of
            ' 1,920,000 / 640,000 = 3.00, and Update writes it back.
            If sel.getDoubleField(7, 12) = 640000 Then sel.putDoubleField(1920000, 1, 106) : sel.Update()
        Loop
        ' Closed before the list opens, so the run reads the changed record.
        sel.Close()
        ' break on SALE_AMOUNT (a Double shown as ###,###,###) at 0 and 200000: one sale below,
        ' eight above
        IO.File.WriteAllText(uv.z_data_path & "U471T001", "07012" & LSet("0", 30) & LSet("200000", 30) & StrDup(270, Chr(0)) & LSet("NO", 30), Text.Encoding.GetEncoding(1252))
        Dim started As Date = Date.Now.AddSeconds(-1)
        Using list As Form1 = OpenList(uv)
            Dim run = OpenRun(list)
            run.CheckBoxPreview.Checked = False
            ' wide paper, so the normality flag at the end of the line is on the printed page
            run.PrintDocument1.DefaultPageSettings.PaperSize = New Drawing.Printing.PaperSize("Wide", 1700, 1100)
            Using New Answerer(Press("OK"))
                run.Button_Start.PerformClick()
            End Using
        End Using
        Dim report As String = PrintedReport(started, "0 - 200000")
        ' seven of the eight ratios lie below the group's mean and one above: normal at 8 sales
        Dim line As String = report.Split(ChrW(10)).Single(Function(l) l.StartsWith("200000 +"))
        ' The upper group shows 8 sales with assessed total 7,640,000 against sale total
        ' 6,471,000, and the line ends in the normality value.
        Assert.Matches("^200000 \+ +8 +\$7,640,000 +\$6,471,000 .* 59\.00$", line.TrimEnd)
    End Sub
    ''' <summary>A printer that fails as the job starts, as a missing or stopped one does.</summary>
    Private Class FailingPrinter
        Inherits Drawing.Printing.PrintController
        ''' <summary>
        ''' Throwing as the job starts makes Print fail before any page is drawn.
        ''' </summary>
        Public Overrides Sub OnStartPrint(ByVal document As Drawing.Printing.PrintDocument, ByVal e As Drawing.Printing.PrintEventArgs)
            Throw New Drawing.Printing.InvalidPrinterException(document.PrinterSettings)
        End Sub
    End Class
    <Fact>
    Public Sub RunThatFailsToPrintClosesItsWorkFilesSoTheNextRunPrints()
        Dim uv As Routines = TestData.Workstation(TestData.Sample())
        Using list As Form1 = OpenList(uv)
            Dim run = OpenRun(list)
            run.CheckBoxPreview.Checked = False
            run.PrintDocument1.PrintController = New FailingPrinter
            ' Two boxes are answered with OK; the last one carries the failure message.
            Using a As New Answerer(Press("OK"), Press("OK"))
                run.Button_Start.PerformClick()
                Assert.Contains("Process_Start_Button rtn failed", a.Texts.Last)
            End Using
            ' The work file must be gone after the failure, so the second Start below can run
            ' again.
            Assert.False(IO.File.Exists(uv.z_start_in_path & "\UV472TMP.001"))
            Dim printed As New PageCounter
            run.PrintDocument1.PrintController = printed
            Using New Answerer(Press("OK"))
                ' The same run form stays open after the failure and is started again; this time
                ' it prints three pages through the counter and then disposes itself.
                run.Button_Start.PerformClick()
            End Using
            Assert.Equal(3, printed.Pages)
            Assert.True(run.IsDisposed)
        End Using
    End Sub
End Class
