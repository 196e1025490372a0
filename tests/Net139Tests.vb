Imports System.Windows.Forms
Imports Ixrolia.Univers.Net139

''' <summary>
''' Net139 Two Factor Comparison: the definition list (add, copy, rename, delete, print), the
''' editor Form2 and the run Form4 over the selected parcels, on the sample data.
''' </summary>
Public Class Net139Tests

    ''' <summary>
    ''' Shows the list without a modal loop, so the test keeps control and finds the editors and run
    ''' forms it opens through the list's OwnedForms.
    ''' </summary>
    Private Shared Function OpenList(ByVal uv As Routines) As Form1
        Dim list As New Form1(uv, New Ixrolia.Univers.MainMenu(New Form, uv, Nothing))
        list.Show()
        Return list
    End Function

    ''' <summary>
    ''' Reads the file as code page 1252, one character per byte, so string lengths and Mid
    ''' positions match the file's byte counts and offsets (238 below).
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
        ''' A WinForms timer ticks on the UI thread's message loop, so it keeps firing while a modal
        ''' box runs its own loop and blocks the test's call.
        ''' </summary>
        Private WithEvents timer As New Timer With {.Interval = 50}
        ''' <summary>
        ''' Each answer gets the box found and returns whether it handled it; only a True answer is
        ''' removed.
        ''' </summary>
        Private ReadOnly answers As Queue(Of Func(Of Form, Boolean))
        ''' <summary>
        ''' One entry per answered box, "title: text", in the order the boxes came.
        ''' </summary>
        Public ReadOnly Texts As New List(Of String)
        Sub New(ByVal ParamArray answer() As Func(Of Form, Boolean))
            answers = New Queue(Of Func(Of Form, Boolean))(answer)
            timer.Start()
        End Sub
        Private Sub Tick(ByVal sender As Object, ByVal e As EventArgs) Handles timer.Tick
            ' With no answers left, ticks do nothing until Dispose.
            If answers.Count = 0 Then Exit Sub
            ' The last modal form in OpenForms is taken as the topmost, since it opened most
            ' recently.
            Dim f As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(x) x.Modal)
            If f Is Nothing Then Exit Sub
            ' Polling stops while an answer runs, so no other tick can act on the same box
            ' meanwhile.
            timer.Stop()
            ' An answer that does not fit this box, such as NewDialog on a message box, returns
            ' False and stays at the head of the queue for the next box.
            If answers.Peek()(f) Then
                answers.Dequeue()
                ' msgbox_text is read by reflection as a private instance field; a box without
                ' that field records its title and an empty text.
                Dim msg = f.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                Texts.Add(f.Text & ": " & If(msg Is Nothing, "", CStr(msg.GetValue(f))))
            End If
            timer.Start()
        End Sub
        ''' <summary>
        ''' Stops the polling; answers still queued are dropped without notice.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            timer.Dispose()
        End Sub
    End Class

    ''' <summary>
    ''' Gives an answer that presses the button with that caption anywhere in the box.
    ''' </summary>
    Private Shared Function Press(ByVal button As String) As Func(Of Form, Boolean)
        Return Function(f) Click(f, button)
    End Function

    ''' <summary>
    ''' Searches depth first through nested containers, with "&amp;" removed so a caption of
    ''' "&amp;Yes" matches "Yes". Returns False when no button matches, which leaves the answer
    ''' queued.
    ''' </summary>
    Private Shared Function Click(ByVal c As Control, ByVal button As String) As Boolean
        For Each child As Control In c.Controls
            If TypeOf child Is Button AndAlso child.Text.Replace("&", "") = button Then
                ' The click is queued with BeginInvoke so the tick returns before the box's
                ' handler runs and perhaps closes it or opens the next box.
                c.FindForm.BeginInvoke(New MethodInvoker(AddressOf CType(child, Button).PerformClick))
                Return True
            End If
            If Click(child, button) Then Return True
        Next
        Return False
    End Function

    ''' <summary>Fills the New Two Factor Comparison dialog with num and descr and presses OK.</summary>
    Private Shared Function NewDialog(ByVal num As String, ByVal descr As String) As Func(Of Form, Boolean)
        Return Function(f)
                   Dim d As NewTwoFactorDialog = TryCast(f, NewTwoFactorDialog)
                   ' Any other box leaves this answer queued until the dialog itself appears.
                   If d Is Nothing Then Return False
                   d.add_table_number.Text = num
                   d.add_table_description.Text = descr
                   d.BeginInvoke(New MethodInvoker(AddressOf d.OK_Button.PerformClick))
                   Return True
               End Function
    End Function

    Private Shared Function Editor(ByVal list As Form1) As Form2
        ' Last picks the newest editor when several have been opened, and throws if the list owns
        ' none.
        Return CType(list.OwnedForms.Last(Function(f) TypeOf f Is Form2), Form2)
    End Function

    ''' <summary>Edit > Add or Copy through its dialog; the editor it opens is returned.</summary>
    Private Shared Function AddDefinition(ByVal list As Form1, ByVal item As ToolStripMenuItem, ByVal num As String, ByVal descr As String) As Form2
        ' The answerer must be running before the click, because the modal dialog the click opens
        ' would otherwise block the test.
        Using New Answerer(NewDialog(num, descr))
            item.PerformClick()
        End Using
        Return Editor(list)
    End Function

    ''' <summary>Types into a box the way a user does: focus, value, then on to the next box (Leave keeps it).</summary>
    Private Shared Sub Type(ByVal box As Control, ByVal value As Decimal, ByVal nextBox As Control)
        box.Focus()
        Application.DoEvents()
        ' The cast limits this helper to NumericUpDown boxes.
        CType(box, NumericUpDown).Value = value
        ' Moving the focus away is what raises the box's Leave, and DoEvents lets the focus
        ' messages run before the next step.
        nextBox.Focus()
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' A printout, read back from the PDF printer (CUPS writes each printout to ~/PDF, under one
    ''' name for all): the first since started that holds its title and its last line.
    ''' </summary>
    Private Shared Function Printed(ByVal started As Date, ByVal title As String, ByVal last As String) As String
        ' The folder is built from HOME, and the search gives up after 240 rounds of 250 ms, about
        ' a minute. It then returns "", so the assertions fail instead of the test hanging.
        Dim pdfDir As String = IO.Path.Combine(Environment.GetEnvironmentVariable("HOME"), "PDF")
        For i As Integer = 1 To 240
            Threading.Thread.Sleep(250)
            ' The folder may not exist until the first printout is written.
            If Not IO.Directory.Exists(pdfDir) Then Continue For
            For Each pdf As String In IO.Directory.GetFiles(pdfDir, "*.pdf")
                ' Files written before the start are skipped; callers pass a time one second early
                ' so a printout stamped in the same second is still found.
                If IO.File.GetLastWriteTime(pdf) < started Then Continue For
                ' The PDF is copied first, since the printer may still be writing it; an
                ' IOException on a file in use just tries again in a later round.
                Dim copy As String = IO.Path.Combine(TestData.NewFolder(), "report.pdf")
                Try
                    IO.File.Copy(pdf, copy, True)
                Catch ex As IO.IOException
                    Continue For
                End Try
                ' The "ff" ligature is replaced so words such as "Difference" in the report match
                ' the expected text.
                Dim text As String = TestData.PdfText(copy).Replace(ChrW(&HFB00), "ff")
                ' Requiring both the title and the last line skips another printout under the
                ' shared name, and skips this one while it is only partly written.
                If text.Contains(title) AndAlso text.Contains(last) Then Return text
            Next
        Next
        Return ""
    End Function

    ''' <summary>Fills the first text box of the box (the InputBox's) and presses OK.</summary>
    Private Shared Function Fill(ByVal text As String) As Func(Of Form, Boolean)
        Return Function(f)
                   ' Only direct children are searched; a box without a TextBox returns False and
                   ' waits for the input box.
                   Dim box As TextBox = f.Controls.OfType(Of TextBox).FirstOrDefault()
                   If box Is Nothing Then Return False
                   box.Text = text
                   Return Click(f, "OK")
               End Function
    End Function

    ''' <summary>
    ''' Adds definition num and writes it through the editor's own Load/Unload: factor 1 (card1,
    ''' item1), factor 2 TOTAL_VALUE, the difference into card 1 MARKET_VALUE when store is set,
    ''' absolute breaks 15,000/30,000/100,000, percent breaks 5/9.99/20.
    ''' </summary>
    Private Shared Sub Define(ByVal list As Form1, ByVal num As String, ByVal card1 As Byte, ByVal item1 As Byte, ByVal store As Boolean)
        Dim ed As Form2 = AddDefinition(list, list.AddMenuItem, num, "Run " & num)
        ' The definition and its ud_ fields are loaded before anything is set, and the fields are
        ' pushed back before Unload_Table, in the order the summary gives.
        ed.Load_Table()
        ed.Update_UD_Items_From_Table()
        ed.ud_factor1_name = "F1" : ed.ud_factor1_card_type = card1 : ed.ud_factor1_item_nr = item1
        ed.ud_factor2_name = "TOTAL" : ed.ud_factor2_card_type = 1 : ed.ud_factor2_item_nr = 18
        ' In a single-line If, every statement after Then depends on store, so all three
        ' difference settings are skipped when it is False.
        If store Then ed.ud_diff_name = "STORED" : ed.ud_diff_card_type = 1 : ed.ud_diff_item_nr = 31
        ed.ud_ab1 = 15000 : ed.ud_ab2 = 30000 : ed.ud_ab3 = 100000
        ed.ud_pb1 = 5 : ed.ud_pb2 = 9.99 : ed.ud_pb3 = 20
        ed.Update_UD_Items_To_Table()
        ed.Unload_Table()
        ' Closing asks to quit without saving (shown in the first test), so Quit answers Yes and
        ' Close can return.
        Quit(ed)
    End Sub

    ''' <summary>Closes the editor, quitting without saving when it asks.</summary>
    Private Shared Sub Quit(ByVal ed As Form2)
        Using New Answerer(Press("Yes"))
            ed.Close()
        End Using
    End Sub

    ''' <summary>Opens the run of the first definition on Selfil 001 (all parcels) from the list's Run.</summary>
    Private Shared Function OpenRun(ByVal list As Form1) As Form4
        ' Selfil index 0 is selection 001, All Parcels, as the run's group box text confirms
        ' below.
        list.SelfilComboBox.ComboBox.SelectedIndex = 0
        list.ListBox1.SelectedIndex = 0
        list.Button_Run.PerformClick()
        ' Run opens Form4 as an owned, non-modal form, because PerformClick returns before it is
        ' looked up.
        Return CType(list.OwnedForms.First(Function(f) TypeOf f Is Form4), Form4)
    End Function

    <Fact>
    Public Sub ListAddsCopiesRenamesAndDeletesDefinitions()
        Dim uv As Routines = TestData.Workstation(TestData.Sample())
        Using list As Form1 = OpenList(uv)
            ' Number "7" comes back padded as "007" in the title, the index file and the
            ' definition file name.
            Dim ed As Form2 = AddDefinition(list, list.AddMenuItem, "7", "Value change")
            Assert.Equal("Two Factor Comparison Editor - 007 Value change", RTrim(ed.Text))
            Assert.Contains("007Value change", DataFile(uv, "U139NX70.USR"))
            Dim definition As String = DataFile(uv, "U139N007")
            Assert.Equal(238, definition.Length)
            Assert.Equal("PARCEL ID", ed.txt_item_name1.Text)
            Using a As New Answerer(Press("Yes"))
                ed.Close()
                ' Single also proves the close raised exactly one box.
                Assert.Contains("Quit without Saving?", a.Texts.Single)
            End Using

            ' Copy works from the selected definition, so one must be selected first.
            list.ListBox1.SelectedIndex = 0
            Quit(AddDefinition(list, list.CopyMenuItem, "12", "Copied"))
            Assert.Equal(2, list.ListBox1.Items.Count)
            ' The copy's file equals the source byte for byte.
            Assert.Equal(definition, DataFile(uv, "U139N012"))

            list.ListBox1.SelectedIndex = 1
            Using New Answerer(Fill("Renamed"))
                list.RenameMenuItem.PerformClick()
            End Using
            Assert.Contains("Renamed", list.ListBox1.Items(1).ToString)

            list.ListBox1.SelectedIndex = 0
            Using New Answerer(Press("Yes"))
                list.DeleteMenuItem.PerformClick()
            End Using
            ' Deleting removes both the list entry and the definition file; the remaining entry is
            ' listed as " 012".
            Assert.Single(list.ListBox1.Items)
            Assert.False(IO.File.Exists(uv.z_data_path & "U139N007"))
            Assert.StartsWith(" 012", list.ListBox1.Items(0).ToString)
        End Using
    End Sub

    <Fact>
    Public Sub ListPrintsTheDefinitionsAndTakesTheSelfil()
        Dim uv As Routines = TestData.Workstation(TestData.Sample())
        Using list As Form1 = OpenList(uv)
            Quit(AddDefinition(list, list.AddMenuItem, "1", "First"))
            Quit(AddDefinition(list, list.AddMenuItem, "2", "Second"))
            list.SelfilComboBox.ComboBox.SelectedIndex = 0
            ' Picking the combo entry sets the Selfil table to 1 and the desktop's Selfil section
            ' to 0.
            Assert.Equal(1, list.sel.selfil_mods.SelfilTable)
            Assert.Equal(0, list.UniversMenu.SelfilSection)
            Dim started As Date = Date.Now.AddSeconds(-1)
            list.PrintMenuItem.PerformClick()
            ' "Second" is the last entry, so waiting for it ensures the whole list has been
            ' printed.
            Dim text As String = Printed(started, "Two Factor Comparison FILE", "Second")
            Assert.Matches("001 +First", text)
            Assert.Matches("002 +Second", text)
        End Using
    End Sub

    <Fact>
    Public Sub EditorSavesFactorsStorageBreaksAndPrintPercent()
        Dim uv As Routines = TestData.Workstation(TestData.Sample())
        Using list As Form1 = OpenList(uv)
            Quit(AddDefinition(list, list.AddMenuItem, "5", "Values"))
            list.ListBox1.SelectedIndex = 0
            list.ModifyMenuItem.PerformClick()
            Dim ed As Form2 = Editor(list)
            ed.cbo_srch_card_type2.SelectedIndex = 0
            ' Item combos are zero-based here: index 17 is stored as item 18 and index 18 as item
            ' 19. Index 1 of the fourth card combo is stored as card 1, and item index 30 as item
            ' 31 (asserted below).
            ed.cbo_srch_item_nr2.SelectedIndex = 17
            ed.cbo_srch_card_type3.SelectedIndex = 0
            ed.cbo_srch_item_nr3.SelectedIndex = 18
            ed.cbo_srch_card_type4.SelectedIndex = 1
            ed.cbo_srch_item_nr4.SelectedIndex = 30
            Type(ed.num_ab1, 15000D, ed.num_ab2)
            Type(ed.num_pb3, 20D, ed.num_print_pct)
            Type(ed.num_print_pct, 2.5D, ed.Button_Save)
            Using a As New Answerer(Press("OK"))
                ed.Button_Save.PerformClick()
                Assert.Contains("Two Factor Comparison Data Saved", a.Texts.Single)
            End Using
            ed.Close()
        End Using
        ' The tail from byte 120 is 119 bytes of the 238. Each factor takes 22 bytes (a 20-byte
        ' name, then a card byte and an item byte), so the factors start at 1, 23 and 45 and the
        ' stored difference at 67. Singles follow: ab1 at 89, pb3 at 109 and the print percent at
        ' 116.
        Dim rec As String = Mid(DataFile(uv, "U139N005"), 120)
        Assert.Equal(119, rec.Length)
        Assert.Equal("PARCEL ID" & StrDup(11, Chr(0)) & Chr(1) & Chr(2), Mid(rec, 1, 22))
        Assert.Equal("Total_Value", Routines.WipeOut(Mid(rec, 23, 20)).Trim)
        Assert.Equal(Chr(1) & Chr(18), Mid(rec, 43, 2))
        Assert.Equal("Prior_Value", Routines.WipeOut(Mid(rec, 45, 20)).Trim)
        Assert.Equal(Chr(1) & Chr(19), Mid(rec, 65, 2))
        Assert.Equal("Market_Value", Routines.WipeOut(Mid(rec, 67, 20)).Trim)
        Assert.Equal(Chr(1) & Chr(31), Mid(rec, 87, 2))
        Assert.Equal(15000.0F, Routines.Convert_String_to_Single(Mid(rec, 89, 4)))
        Assert.Equal(20.0F, Routines.Convert_String_to_Single(Mid(rec, 109, 4)))
        Assert.Equal(2.5F, Routines.Convert_String_to_Single(Mid(rec, 116, 4)))
    End Sub

    <Fact>
    Public Sub RunPrintsOneLinePerParcelTheSummaryAndStoresTheDifference()
        Dim uv As Routines = TestData.Workstation(TestData.Sample())
        Dim started As Date
        Using list As Form1 = OpenList(uv)
            Define(list, "4", 1, 19, True) ' PRIOR_VALUE - TOTAL_VALUE
            Dim run As Form4 = OpenRun(list)
            Assert.Equal("Selfil Selection = 001 All Parcels", RTrim(run.gb_selfil_selection.Text.Replace(vbNullChar, "")))
            ' With the preview off, Start prints straight to the printer, which Printed then reads
            ' back.
            run.CheckBoxPreview.Checked = False
            started = Date.Now.AddSeconds(-1)
            Using New Answerer(Press("OK"))
                run.Button_Start.PerformClick()
            End Using
        End Using
        Dim report As String = Printed(started, "Two Factor Comparison REPORT", "Degrees of Freedom")
        ' one line per record the Selfil reads (PPN 2 and 5 have two series); prior is 90 % of total
        Assert.Matches("0101-001 +189,000\.00 +210,000\.00 +-21,000\.00 +#\s", report)
        Assert.Matches("0201-010 +927,000\.00 +1,030,000\.00 +-103,000\.00 +###", report)
        ' Ten cases: eight parcels, two of them read twice.
        Assert.Matches("Total Number of Cases +10\b", report)
        Assert.Matches("Mean of Comparison Factor #2 +663,200\.00", report)
        Assert.Matches("Mean of Absolute Percentage Difference +11\.11", report)
        Assert.Matches("Number of Absolute Percentage Highlights +- +2 +10\b", report)
        Assert.Matches("Absolute t - Value for Absolute Difference +3\.07", report)
        ' the difference is written back into card 1 MARKET_VALUE
        Dim sel As New Selfil(uv)
        ' Section 0 reads the same records as Selfil 001, in the same order, so the stored values
        ' line up with the report's lines.
        sel.SetSelection(0)
        Dim done, max As Integer
        Dim stored As New List(Of Integer)
        Do Until sel.Read(done, max)
            stored.Add(sel.getLongField(1, 31))
        Loop
        sel.Close()
        ' Each value is that record's printed difference, and both records of a two-series parcel
        ' hold the same value, such as -28,600.
        Assert.Equal({-21000, -28600, -28600, -17900, -103000, -186000, -186000, -18800, -15800, -57500}, stored)
    End Sub

    <Fact>
    Public Sub RunMarksNoBreaksOnARecordWithAnInvalidFactor()
        Dim uv As Routines = TestData.Workstation(TestData.Sample())
        Dim started As Date
        Using list As Form1 = OpenList(uv)
            Define(list, "3", 7, 12, False) ' SALE_AMOUNT - TOTAL_VALUE; parcel 0101-003 has no sale
            Dim run As Form4 = OpenRun(list)
            run.CheckBoxPreview.Checked = False
            started = Date.Now.AddSeconds(-1)
            Using New Answerer(Press("OK"))
                run.Button_Start.PerformClick()
            End Using
        End Using
        Dim report As String = Printed(started, "Two Factor Comparison REPORT", "Degrees of Freedom")
        ' 212,000 - 188,000 = 24,000, which lies between the first two absolute breaks, so one
        ' "#".
        Assert.Matches("0102-006 +212,000\.00 +188,000\.00 +24,000\.00 +#\s", report)
        ' Single fails unless exactly one line is for 0101-003.
        Dim line As String = report.Split(ChrW(10)).Single(Function(l) l.StartsWith("0101-003"))
        ' no difference and no break marks: the previous record's "#" is not carried over
        Assert.Matches("^0101-003 +0\.00 +158,000\.00\s*$", line)
        ' 0101-003 has no sale, so 9 of the 10 cases are valid.
        Assert.Matches("Number of Valid Cases for Calculating Absolute +Difference +9\b", report)
    End Sub

    <Fact>
    Public Sub PrintingFromThePreviewPrintsTheLinesAndTheSummary()
        Dim uv As Routines = TestData.Workstation(TestData.Sample())
        Using list As Form1 = OpenList(uv)
            Define(list, "2", 1, 19, False)
            Dim run As Form4 = OpenRun(list)
            Assert.True(run.CheckBoxPreview.Checked)
            Dim printed As New PageCounter
            Dim passes As Integer = 0
            ' passes counts EndPrint events; the preview's own rendering is the first.
            AddHandler run.PrintDocument1.EndPrint, Sub() passes += 1
            Using New Answerer(Function(f)
                                   Dim d As PrintPreviewDialog = TryCast(f, PrintPreviewDialog)
                                   ' The preview box is answered only after it has rendered once;
                                   ' until then the answer stays queued.
                                   If d Is Nothing OrElse passes = 0 Then Return False
                                   ' the dialog's Print button prints the document again
                                   d.BeginInvoke(New MethodInvoker(Sub()
                                                                       ' Because the counter is attached only now, the page
                                                                       ' count below covers this second print alone.
                                                                       d.Document.PrintController = printed
                                                                       d.Document.Print()
                                                                       d.Close()
                                                                   End Sub))
                                   Return True
                               End Function)
                run.Button_Start.PerformClick()
            End Using
            ' Two pages come from the print started from the preview.
            Assert.Equal(2, printed.Pages)
        End Using
    End Sub
End Class
