Imports System.Windows.Forms
Imports Ixrolia.Univers.Net020

''' <summary>
''' Net020 Database Definitions on the sample data: the card summary, a card's factors, the factor
''' editor behind the daily password, the format and categorical editors, and the four reports.
''' </summary>
Public Class Net020Tests

    ''' <summary>
    ''' A single-byte code page turns each file byte into one character, so string positions match
    ''' byte offsets in the asserts and Chr values compare directly.
    ''' </summary>
    Private Shared ReadOnly Ansi As Text.Encoding = Text.Encoding.GetEncoding(1252)

    Private Shared Function Open(ByVal uv As Routines) As Form1
        ' The form is given a menu built on a blank parent with no factory, which is enough for
        ' the tests that open it directly.
        Dim f As New Form1(uv, New Ixrolia.Univers.MainMenu(New Form, uv, Nothing))
        f.Show()
        Return f
    End Function

    Private Shared Function DataFile(ByVal uv As Routines, ByVal name As String) As String
        ' Data file names are the base name followed by the version and user suffixes, the same
        ' way the program builds them.
        Return IO.File.ReadAllText(uv.z_data_path & name & uv.z_ver & uv.z_user, Ansi)
    End Function

    ''' <summary>Runs a control's protected On... event raiser, as a mouse or focus change would.</summary>
    Private Shared Sub Raise(ByVal c As Control, ByVal name As String, ByVal e As EventArgs)
        ' The On... method is looked up by its exact argument type, taken from e's runtime type;
        ' OnMouseDoubleClick must get a MouseEventArgs. Reflection is needed because these raisers
        ' are protected.
        c.GetType.GetMethod(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing,
                            {e.GetType}, Nothing).Invoke(c, {e})
    End Sub

    Private Shared Function Owned(Of T As Form)(ByVal f As Form1) As T
        ' Single also checks that exactly one window of that type is owned, so a second copy or a
        ' missing window fails the test.
        Return f.OwnedForms.OfType(Of T).Single
    End Function

    ''' <summary>
    ''' Answers, in each modal box the job raises, the button named next ("=text" fills the text box
    ''' and presses OK; "Close" closes a print preview once its pages are laid out), and keeps the
    ''' boxes' texts.
    ''' </summary>
    Private Class Answerer
        Implements IDisposable
        ''' <summary>
        ''' A Windows Forms timer ticks on the UI thread and keeps ticking inside a modal box's
        ''' message loop, so it can answer while ShowDialog blocks the test.
        ''' </summary>
        Private WithEvents timer As New Timer With {.Interval = 50}
        Private ReadOnly answers As Queue(Of String)
        Public ReadOnly Texts As New List(Of String)
        Sub New(ByVal ParamArray answer() As String)
            answers = New Queue(Of String)(answer)
            timer.Start()
        End Sub
        Private Sub Tick(ByVal sender As Object, ByVal e As EventArgs) Handles timer.Tick
            For Each f As Form In Application.OpenForms
                ' Forms that are not modal, such as the open job windows, are skipped; once the
                ' queue is empty, further boxes are left alone.
                If Not f.Modal OrElse answers.Count = 0 Then Continue For
                Dim answer As String = answers.Peek()
                If TypeOf f Is PrintPreviewDialog Then
                    ' While the preview has not laid out its pages the answer is not used up, and
                    ' the next tick tries again.
                    If CType(f, PrintPreviewDialog).PrintPreviewControl.StartPage < 0 Then Exit For
                    Texts.Add(f.Text)
                    answers.Dequeue()
                    f.Close()
                    Exit For
                End If
                answers.Dequeue()
                ' Boxes whose type has a private msgbox_text field give their message as well;
                ' other boxes give only their title.
                Dim msg = f.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                Texts.Add(f.Text & ": " & If(msg Is Nothing, "", CStr(msg.GetValue(f))))
                For Each c As Control In All(f)
                    ' After the first text box is filled, answer becomes "OK", so only that first
                    ' text box gets the text and OK is then pressed.
                    If answer.StartsWith("=") AndAlso TypeOf c Is TextBox Then c.Text = answer.Substring(1) : answer = "OK"
                Next
                For Each c As Control In All(f)
                    ' Ampersands are removed so that buttons with access keys, such as "&Yes",
                    ' still match the answer.
                    If TypeOf c Is Button AndAlso c.Text.Replace("&", "") = answer Then CType(c, Button).PerformClick() : Exit For
                Next
                ' Only one box is answered per tick, and it always uses the answer at the front of
                ' the queue.
                Exit For
            Next
        End Sub
        ''' <summary>
        ''' The search is recursive and depth-first, so buttons and text boxes inside panels or
        ''' group boxes are found too.
        ''' </summary>
        Private Function All(ByVal c As Control) As List(Of Control)
            Dim l As New List(Of Control)
            For Each child As Control In c.Controls
                l.Add(child)
                l.AddRange(All(child))
            Next
            Return l
        End Function
        ''' <summary>
        ''' Disposing stops the answers; any answers left in the queue are dropped.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            timer.Dispose()
        End Sub
    End Class

    <Fact>
    Public Sub OpensFromTheDesktopMenuOnceAndSummarisesTheNineCards()
        Dim uv As Routines = TestData.Workstation(TestData.Sample())
        ' The desktop's start enables the module in the station's block (UV020N76 is in EXE).
        Dim u011 As Byte() = IO.File.ReadAllBytes(uv.SysParName)
        ' For station 1 the index is (1 × 50 + 50) × 4 + 120 = 520, the station's flag for this
        ' module.
        u011((uv.lsn * 50 + 50) * 4 + 120) = 1
        IO.File.WriteAllBytes(uv.SysParName, u011)
        Dim menu As Ixrolia.Univers.MainMenu = Nothing
        Dim made As Integer
        ' The factory counts each form it makes; the second menu click must reuse the open child,
        ' so the count stays at 1.
        menu = New Ixrolia.Univers.MainMenu(New Form, uv, Function(tag)
                                                              made += 1
                                                              Return New Form1(uv, menu)
                                                          End Function)
        menu.Show()
        menu.Menu_Maintain_Factor_Base.PerformClick()
        menu.Menu_Maintain_Factor_Base.PerformClick()
        Assert.Equal(1, made)
        ' The form opens as an MDI child of the menu, and there is only one.
        Dim f As Form1 = CType(menu.MdiChildren.Single, Form1)
        Assert.Equal("Net020", f.Tag)
        Assert.Equal(9, f.ListBox1.Items.Count)
        Assert.Equal("  1    BASE    175     534       0      7/1/2024      7/1/2024", f.ListBox1.Items(0))
        Assert.Equal("  6    COBY    133    1006       0      7/1/2024      7/1/2024", f.ListBox1.Items(5))
        ' The keys' items come from SYSTEM.INI.
        Assert.Equal(20, f.ppn_2(0))
        Assert.Equal(77, f.sequence_number(1))
        menu.Close()
    End Sub

    <Fact>
    Public Sub DoubleClickingACardListsItsFactorsAndACategorysLevels()
        Using f As Form1 = Open(TestData.Workstation(TestData.Sample()))
            f.ListBox1.SelectedIndex = 2
            ' This is a left-button double click (click count 2) at 10,10, sent the way a real
            ' mouse double click would arrive.
            Raise(f.ListBox1, "OnMouseDoubleClick", New MouseEventArgs(MouseButtons.Left, 2, 10, 10, 0))
            Dim fd As FactorDisplay = Owned(Of FactorDisplay)(f)
            Assert.EndsWith("RBLD", fd.Text)
            Assert.Equal(200, fd.ListBox1.Items.Count)
            Assert.StartsWith("   2  OCCUPANCY            Category   1    7   7     2", fd.ListBox1.Items(1))
            ' A second double-click brings the same window back.
            Raise(f.ListBox1, "OnMouseDoubleClick", New MouseEventArgs(MouseButtons.Left, 2, 10, 10, 0))
            ' The second double click brings the first window back instead of adding another.
            Assert.Single(f.OwnedForms)

            fd.ListBox1.SelectedIndex = 2 ' YEAR_BUILT: only categories can be chosen
            ' Choosing a row that is not a category is undone, and the selection goes back to -1.
            Assert.Equal(-1, fd.ListBox1.SelectedIndex)
            fd.ListBox1.SelectedIndex = 1
            Raise(fd.ListBox1, "OnDoubleClick", EventArgs.Empty)
            ' The level list is not owned by f, so it is found among all open forms.
            Dim cats As CatsList = Application.OpenForms.OfType(Of CatsList).Single
            ' The grid's empty new-row line is skipped, and each row becomes its trimmed cells
            ' joined by "|".
            Dim rows = cats.DataGridView1.Rows.Cast(Of DataGridViewRow).Where(Function(r) Not r.IsNewRow).
                Select(Function(r) String.Join("|", r.Cells.Cast(Of DataGridViewCell).Select(Function(c) RTrim(CStr(c.Value))))).ToList
            Assert.Equal({"0|NONE|0", "1|SINGLE FAM|1", "2|TWO FAMILY|2", "3|OFFICE|3", "4|RETAIL|4", "5|WAREHOUSE|5"}, rows)
            fd.Close()
        End Using
    End Sub

    ''' <summary>Opens the factor editor on card (0-based) through the Modify link and the day's support password.</summary>
    Private Shared Function Editor(ByVal f As Form1, ByVal card As Integer) As Form2
        f.ListBox1.SelectedIndex = card
        ' The answerer types today's support password into the prompt and presses OK; the link
        ' click returns only after the modal prompt has closed.
        Using New Answerer("=" & Security.SupportPswd())
            Raise(f.ModifyLink, "OnLinkClicked", New LinkLabelLinkClickedEventArgs(Nothing))
        End Using
        Return Owned(Of Form2)(f)
    End Function

    <Fact>
    Public Sub FactorEditorRenamesAFactorAndSaveRewritesTheDictionaryInTheSharedLayout()
        Dim uv As Routines = TestData.Workstation(TestData.Sample())
        Dim nc As String = DataFile(uv, "U020NC")
        Dim nf As String = DataFile(uv, "U020NF")
        Using f As Form1 = Open(uv)
            Dim ed As Form2 = Editor(f, 0)
            Assert.Equal("BASE Factor Editor", ed.Label1.Text)
            ed.ListBox1.SelectedIndex = 3 ' OWNER_NAME_2
            ed.Button_Modify.PerformClick()
            ed.txt_name.Text = "SECOND_OWNER"
            ' The name is committed only when the field is left, so Leave is raised before Done.
            Raise(ed.txt_name, "OnLeave", EventArgs.Empty)
            ed.Button_Done.PerformClick()
            Using a As New Answerer("OK")
                ed.Button_Save.PerformClick()
                ' Each text is stored as "title: message", so the message is the part after the
                ' colon.
                Assert.Equal("Factors Saved", a.Texts.Single.Split(":"c)(1).Trim)
            End Using
            Assert.Contains("SECOND_OWNER", f.nf_name(0, 3))
        End Using
        ' NF record 5 (card 1 item 4) holds the new name; every other byte stays.
        Dim nf2 As String = DataFile(uv, "U020NF")
        ' NF records are 33 bytes. Record 5 starts at byte 4 × 33 + 1 = 133, and its name field
        ' starts 13 bytes in, at 146, so bytes 1 to 145 must be unchanged.
        Assert.Equal(Mid(nf, 1, 4 * 33 + 13), Mid(nf2, 1, 4 * 33 + 13))
        ' The name field is 20 bytes: the 12-character new name followed by 8 zero bytes.
        Assert.Equal("SECOND_OWNER" & StrDup(8, Chr(0)), Mid(nf2, 4 * 33 + 14, 20))
        ' Everything from record 6, byte 166, onward is unchanged.
        Assert.Equal(Mid(nf, 5 * 33 + 1), Mid(nf2, 5 * 33 + 1))
        ' NC keeps the 48-byte header and card rows from byte 49; only card 1's update date changes.
        Dim nc2 As String = DataFile(uv, "U020NC")
        ' The update date is three bytes: month, day, and the year less 1900 (2025 gives 125).
        Dim today As String = Chr(Now.Month) & Chr(Now.Day) & Chr(Now.Year - 1900)
        ' Bytes 55 to 57 are card 1's update date, 7 bytes into its row, which starts at byte 49;
        ' every other byte must match the file read before the edit.
        Assert.Equal(Left(nc, 54) & today & Mid(nc, 58), nc2)
        Dim keyItm As String = "", keyLen As String = "", keyAtr As String = "", totTyp As Integer, crd(50) As String, err As Integer
        ' The saved dictionary is read back through the shared GetCrd routine, which must still
        ' find all 9 cards, BASE first and VALU last.
        uv.GetCrd(uv.z_ver & uv.z_user & "  Univers ", keyItm, keyLen, keyAtr, totTyp, crd, err)
        Assert.Equal(9, totTyp)
        Assert.Equal("BASE", Right(crd(1), 4))
        Assert.Equal("VALU", Right(crd(9), 4))
    End Sub

    <Fact>
    Public Sub FactorEditorStaysClosedWithoutTheDaysPassword()
        Using f As Form1 = Open(TestData.Workstation(TestData.Sample()))
            f.ListBox1.SelectedIndex = 0
            Using New Answerer("=WRONG!")
                Raise(f.ModifyLink, "OnLinkClicked", New LinkLabelLinkClickedEventArgs(Nothing))
            End Using
            ' A wrong password leaves the editor closed, so no window is owned.
            Assert.Empty(f.OwnedForms)
        End Using
    End Sub

    <Fact>
    Public Sub FactorEditorInsertResetsTheCardFileAndShiftsThePositions()
        Dim uv As Routines = TestData.Workstation(TestData.Sample())
        Using f As Form1 = Open(uv)
            Dim ed As Form2 = Editor(f, 7) ' NOTE: 5 items
            ed.ListBox1.SelectedIndex = 3
            ' The three boxes the insert and the save raise are answered in order: Yes, Yes, then
            ' OK.
            Using New Answerer("Yes", "Yes", "OK")
                ed.Button_Insert.PerformClick()
                ed.Button_Save.PerformClick()
            End Using
            ' After the insert, card 8's record length is 132 plus the size of the inserted item.
            Assert.Equal(132 + f.nf_size(7, 3), f.nc_rcd_length(7))
        End Using
        ' Card 8's layout changed, so its data file is emptied; card 7's data file is left as it
        ' was.
        Assert.Equal(0, New IO.FileInfo(uv.z_data_path & "U020NB08.MKD").Length)
        Assert.True(New IO.FileInfo(uv.z_data_path & "U020NB07.MKD").Length > 0)
        Using f As Form1 = Open(uv)
            Assert.StartsWith("  8    NOTE      6", f.ListBox1.Items(7))
            ' The inserted item at 3 copies the name of the item it was placed before, now at 4,
            ' and the positions from 4 onward move up by the inserted item's size.
            Assert.Equal(f.nf_name(7, 3), f.nf_name(7, 4))
            Assert.Equal(f.nf_position(7, 3) + f.nf_size(7, 3), f.nf_position(7, 4))
        End Using
    End Sub

    <Fact>
    Public Sub FactorEditorInsertsAndDeletesAgainAfterTheDataLossWarning()
        Using f As Form1 = Open(TestData.Workstation(TestData.Sample()))
            Dim ed As Form2 = Editor(f, 7) ' NOTE: 5 items
            ed.ListBox1.SelectedIndex = 3
            Using New Answerer("Yes")
                ed.Button_Insert.PerformClick()
            End Using
            ' The second insert and the delete run with no answerer, so the data-loss warning is
            ' not asked again once it has been accepted in this editor.
            ed.Button_Insert.PerformClick()
            Assert.Equal(7, ed.ListBox1.Items.Count)
            ed.Button_Delete.PerformClick()
            Assert.Equal(6, ed.ListBox1.Items.Count)
        End Using
    End Sub

    <Fact>
    Public Sub FormatEditorSavesAStyleToTheDictionaryAndTheCatFolder()
        Dim uv As Routines = TestData.Workstation(TestData.Sample())
        Using f As Form1 = Open(uv)
            f.FormatsMenuItem.PerformClick()
            Dim fm As Form3 = Owned(Of Form3)(f)
            fm.ListBox1.SelectedIndex = 7
            fm.Button_Modify.PerformClick()
            fm.txt_style.Text = "#,##0.0"
            Raise(fm.txt_style, "OnLeave", EventArgs.Empty)
            fm.Button_Done.PerformClick()
            Using New Answerer("OK")
                fm.Button_Save.PerformClick()
            End Using
        End Using
        Dim nr As String = DataFile(uv, "U020NR")
        ' NR holds nine 32-byte records. The first begins with the bytes 8 and 0, matching the 8
        ' styles in format.dat, and style index 7 is the ninth record, which starts at byte 32 × 8
        ' + 1.
        Assert.Equal(32 * 9, nr.Length)
        Assert.Equal(Chr(8) & Chr(0), Left(nr, 2))
        Assert.Equal("#,##0.0" & StrDup(25, Chr(0)), Mid(nr, 32 * 8 + 1))
        Dim lines = IO.File.ReadAllLines(uv.z_data_path & "CAT/format.dat")
        Assert.Equal(8, lines.Length)
        ' format.dat holds the same style padded with spaces to 32 characters, one line per style.
        Assert.Equal(LSet("#,##0.0", 32), lines(7))
    End Sub

    ''' <summary>Opens the categorical editor with category (0-based) open for level editing.</summary>
    Private Shared Function Categoricals(ByVal f As Form1, ByVal category As Integer) As Form4
        f.CategoricalsMenuItem.PerformClick()
        Dim c As Form4 = Owned(Of Form4)(f)
        c.ListBox1.SelectedIndex = category
        c.Button_Modify.PerformClick()
        Return c
    End Function

    Private Shared Sub SetLevel(ByVal c As Form4, ByVal level As Integer, ByVal name As String, ByVal value As Short)
        c.ListBox2.SelectedIndex = level
        ' The level is selected by a raised click, and then each field is committed by its Leave
        ' event, as a user tabbing through would.
        Raise(c.ListBox2, "OnClick", EventArgs.Empty)
        c.txt_level_name.Text = name
        Raise(c.txt_level_name, "OnLeave", EventArgs.Empty)
        c.txt_level_value.Text = CStr(value)
        Raise(c.txt_level_value, "OnLeave", EventArgs.Empty)
    End Sub

    <Fact>
    Public Sub CategoricalEditorAddsACategoryAndSaveWritesTheLevelFiles()
        Dim uv As Routines = TestData.Workstation(TestData.Sample())
        Using f As Form1 = Open(uv)
            f.CategoricalsMenuItem.PerformClick()
            Dim c As Form4 = Owned(Of Form4)(f)
            Assert.Equal(8, c.ListBox1.Items.Count)
            c.Button_Add.PerformClick()
            SetLevel(c, 0, "NONE", 0)
            c.Button_Insert_Level.PerformClick()
            SetLevel(c, 1, "FLAT", 1)
            c.Button_Done_Level.PerformClick()
            c.Button_Done_Level.PerformClick()
            Using New Answerer("OK")
                c.Button_Save.PerformClick()
            End Using
            ' The new category is listed ninth, with its level names joined by "|".
            Assert.Equal("   9    NONE|FLAT|  ", c.ListBox1.Items(8))
            c.Close()
        End Using
        ' NL: one pointer per category and the end; NV: the new levels, then "Undefined".
        Dim nl As String = DataFile(uv, "U020NL")
        Assert.Equal(2 + 10 * 2, nl.Length)
        Dim nv As String = DataFile(uv, "U020NV")
        ' NL has 2 leading bytes and then 2-byte little-endian pointers, so the ninth category's
        ' pointer sits at 0-based bytes 18 and 19 (2 + 8 × 2 = 18).
        Dim first As Integer = AscW(nl(18)) + 256 * AscW(nl(19))
        ' NV records are 14 bytes: a 2-byte value and a 12-character name. The pointer is a
        ' 1-based record number, hence the offset (first - 1) × 14 + 1.
        Assert.Equal(Chr(0) & Chr(0) & "NONE        " & Chr(1) & Chr(0) & "FLAT        " & Chr(0) & Chr(0) & "Undefined   ", Mid(nv, (first - 1) * 14 + 1))
        ' The category count goes into U011 at byte 65.
        Assert.Equal(9, IO.File.ReadAllBytes(uv.SysParName)(64))
        ' The level names also go to cat009.dat, numbered after the ninth category.
        Assert.Equal({"NONE", "FLAT"}, IO.File.ReadAllLines(uv.z_data_path & "CAT/cat009.dat").Select(Function(s) RTrim(s)))
    End Sub

    <Fact>
    Public Sub CategoricalEditorRepeatsAndDeletesLevelsAndSaveCountsThemIntoTheFactors()
        Dim uv As Routines = TestData.Workstation(TestData.Sample())
        Using f As Form1 = Open(uv)
            Dim c As Form4 = Categoricals(f, 1) ' LAND_USE: NONE RESIDENTIAL COMMERCIAL VACANT
            c.ListBox2.SelectedIndex = 3
            c.Button_Insert_Level.PerformClick()
            c.Button_Repeat_Level.PerformClick()
            ' Insert and Repeat add two rows after VACANT, giving 6. The last row, 5, becomes FARM
            ' with value 4; deleting row 4 below then moves FARM to 4.
            SetLevel(c, 5, "FARM", 4)
            Assert.Equal(6, c.ListBox2.Items.Count)
            c.Button_Done_Level.PerformClick()
            ' Delete Level is offered once the first level editing is done.
            Assert.True(c.Button_Delete_Level.Visible)
            c.ListBox2.SelectedIndex = 4
            Using New Answerer("Yes")
                c.Button_Delete_Level.PerformClick()
            End Using
            c.Button_Done_Level.PerformClick()
            Using New Answerer("OK")
                c.Button_Save.PerformClick()
            End Using
            c.Close()
        End Using
        Using f As Form1 = Open(uv)
            ' Slots past the last level are Nothing, so TakeWhile stops at the first empty slot.
            Assert.Equal({"NONE", "RESIDENTIAL", "COMMERCIAL", "VACANT", "FARM"}, Enumerable.Range(0, 6).Select(Function(l) f.nl_name(1, l)).TakeWhile(Function(n) n IsNot Nothing).Select(Function(n) RTrim(n)))
            Assert.Equal(4, f.nl_value(1, 4))
            ' Card 1's LAND_USE (segment 2) now counts 5 levels in NF.
            Assert.Equal(2, f.nf_level_seg(0, 12))
            Assert.Equal(5, f.nf_cat_levels(0, 12))
        End Using
    End Sub

    <Fact>
    Public Sub PrintsTheSummaryToTheDefaultPrinter()
        Dim text As String
        Using f As Form1 = Open(TestData.Workstation(TestData.Sample()))
            text = TestData.PdfText(TestData.Printout(Sub()
                                                          Using New Answerer("OK")
                                                              f.PrintSummaryToolStripMenuItem.PerformClick()
                                                          End Using
                                                      End Sub))
        End Using
        ' Whitespace is matched loosely because the columns are spaced apart in the printed
        ' layout.
        Assert.Matches("1\s+BASE\s+175\s+534\s+0\s+7/1/2024\s+7/1/2024", text)
        Assert.Matches("9\s+VALU\s+111\s+597", text)
    End Sub

    <Fact>
    Public Sub PrintsAndPreviewsTheDetailCategoricalAndFormatReports()
        Using f As Form1 = Open(TestData.Workstation(TestData.Sample()))
            Dim counter As New PageCounter
            ' Pages go through this print controller, which counts them instead of printing them.
            f.PrintDocument1.PrintController = counter
            ' Each report raises one box, answered with OK.
            Using New Answerer("OK", "OK")
                f.PrintCategoricalsToolStripMenuItem.PerformClick()
                f.PrintFormatsToolStripMenuItem.PerformClick()
            End Using
            ' The categorical report and the format report print one page each.
            Assert.Equal(2, counter.Pages)
            counter.Pages = 0
            Using New Answerer("OK")
                f.PrintDetailToolStripMenuItem.PerformClick()
            End Using
            ' Each card starts a page; card 1 (117 items) and card 3 (200) run over.
            Assert.InRange(counter.Pages, 11, 20)
            ' Each preview is closed only after its pages are laid out, and its title is recorded,
            ' so four titles mean all four previews opened.
            Using a As New Answerer("Close", "Close", "Close", "Close")
                f.PreviewDetailToolStripMenuItem.PerformClick()
                f.PreviewSummaryToolStripMenuItem.PerformClick()
                f.PreviewCategoricalsToolStripMenuItem.PerformClick()
                f.PreviewFormatsToolStripMenuItem.PerformClick()
                Assert.Equal(4, a.Texts.Count)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub DetailPrintsOnlyThePagesInTheChosenRange()
        Using f As Form1 = Open(TestData.Workstation(TestData.Sample()))
            Dim all As New PageCounter
            f.PrintDocument1.PrintController = all
            Using New Answerer("OK")
                f.PrintDetailToolStripMenuItem.PerformClick()
            End Using
            Dim part As New PageCounter
            f.PrintDocument1.PrintController = part
            f.PrintDialog1.PrinterSettings.PrintRange = Drawing.Printing.PrintRange.SomePages
            f.PrintDialog1.PrinterSettings.FromPage = 2
            f.PrintDialog1.PrinterSettings.ToPage = 3
            ' The range is set again when printing begins, so pages 2 to 3 are in force whatever
            ' the print dialog step has left.
            AddHandler f.PrintDocument1.BeginPrint, Sub()
                                                        f.PrintDialog1.PrinterSettings.FromPage = 2
                                                        f.PrintDialog1.PrinterSettings.ToPage = 3
                                                    End Sub
            Using New Answerer("OK")
                f.PrintDetailToolStripMenuItem.PerformClick()
            End Using
            ' Only pages 2 and 3 are printed, while the full report printed more than 3 pages.
            Assert.Equal(2, part.Pages)
            Assert.True(all.Pages > 3)
        End Using
    End Sub
End Class
