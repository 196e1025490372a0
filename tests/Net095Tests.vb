Imports System.Windows.Forms
Imports Ixrolia.Univers.Net095

''' <summary>
''' Net095 Selfil maintenance: the filter list (add, copy, rename, delete), the Selection Filter
''' Editor and the printouts, on the sample data; what is saved is read back through Selfil.
''' </summary>
Public Class Net095Tests

    ''' <summary>
    ''' With no menu given, a MainMenu over a blank Form is built. Tests that count SelfilUpdated
    ''' pass their own menu so they can attach a handler first.
    ''' </summary>
    Private Shared Function OpenList(ByVal uv As Routines, Optional ByVal menu As Ixrolia.Univers.MainMenu = Nothing) As Form1
        Dim list As New Form1(uv, If(menu, New Ixrolia.Univers.MainMenu(New Form, uv, Nothing)))
        list.Show()
        Return list
    End Function

    ''' <summary>
    ''' Rows are trimmed of trailing spaces and joined with "|", so a one-row list compares as a
    ''' plain string and an empty list gives "".
    ''' </summary>
    Private Shared Function Items(ByVal list As Form1) As String
        Return String.Join("|", list.ListBox1.Items.Cast(Of String).Select(Function(s) RTrim(s)))
    End Function

    ''' <summary>The filter as a module's run reads it: key, finds, range and the PPNs it selects.</summary>
    Private Shared Function Run(ByVal uv As Routines, ByVal num As String) As String
        ' Read is called until it returns True. Field (1, 20) of each record is taken as the PPN,
        ' and repeats are skipped, so the list keeps the order the read returns, not PPN order.
        Dim sel As New Selfil(uv)
        sel.SetSelection(num)
        Dim done, max As Integer
        Dim ppns As New List(Of Integer)
        Do Until sel.Read(done, max)
            If Not ppns.Contains(sel.getLongField(1, 20)) Then ppns.Add(sel.getLongField(1, 20))
        Loop
        Dim p As Selfil.SelfilParms = sel.selfil_mods
        ' Nulls are dropped and Chr(255) shows as "~", so an empty start and a 30-byte all-255 end
        ' print as "-" followed by 30 tildes.
        Return "key " & p.KeyNumb & " finds " & p.NumbFinds & " " & p.LowKeyVal.Replace(vbNullChar, "").Replace(Chr(255), "~") & "-" &
            p.HighKeyVal.Replace(vbNullChar, "").Replace(Chr(255), "~") & ": " & String.Join(",", ppns)
    End Function

    ''' <summary>Types into a box the way a user does: focus, text, then on to the next box (Leave saves it).</summary>
    Private Shared Sub Type(ByVal box As Control, ByVal text As String, ByVal nextBox As Control)
        ' DoEvents after each Focus lets the queued focus messages run. Moving on to nextBox is
        ' what raises the Leave that stores the text.
        box.Focus()
        Application.DoEvents()
        box.Text = text
        nextBox.Focus()
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' The last matching owned form is taken, so after repeated Modify clicks the newest editor is
    ''' returned. Last throws if no Form2c is owned.
    ''' </summary>
    Private Shared Function Editor(ByVal list As Form1) As Form2c
        Return CType(list.OwnedForms.Last(Function(f) TypeOf f Is Form2c), Form2c)
    End Function

    ''' <summary>
    ''' Answers the modal boxes the job raises, in order: "name=value|...|Button" fills the named
    ''' control ("=value" the text box) and presses the button; keeps each box's title and text.
    ''' </summary>
    Private Class Answerer
        Implements IDisposable
        ''' <summary>
        ''' The Forms timer ticks on the UI thread's message loop, which keeps running while a modal
        ''' box is shown. That lets the answers arrive while the PerformClick that raised the box is
        ''' still blocked.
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
                ' Only modal forms are answered, and nothing happens once the queue is empty.
                ' Answers left over, such as the "OK" when only one box appears, are dropped at
                ' Dispose.
                If Not f.Modal OrElse answers.Count = 0 Then Continue For
                ' msgbox_text is a private field read by reflection. Forms without it are recorded
                ' by title only, giving for example "Table Item Locked: Table entry 001 is locked
                ' by another user…".
                Dim msg = f.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                Texts.Add(f.Text & ": " & If(msg Is Nothing, "", CStr(msg.GetValue(f))))
                ' The last part is the button text and the parts before it are name=value
                ' settings. For this reason a value can contain neither "|" nor "=", because only
                ' kv(1) is used.
                Dim parts() As String = answers.Dequeue().Split("|"c)
                For Each setting As String In parts.Take(parts.Length - 1)
                    Dim kv() As String = setting.Split("="c)
                    For Each c As Control In All(f)
                        ' An empty name matches every TextBoxBase, so "=Every parcel" fills each
                        ' text box in the dialog.
                        If If(kv(0) = "", TypeOf c Is TextBoxBase, c.Name = kv(0)) Then c.Text = kv(1)
                    Next
                Next
                For Each c As Control In All(f)
                    ' The "&" of a mnemonic is removed, so a button shown as "&Yes" matches "Yes".
                    ' Only the first match is clicked.
                    If TypeOf c Is Button AndAlso c.Text.Replace("&", "") = parts.Last Then CType(c, Button).PerformClick() : Exit For
                Next
                ' One box is answered per tick, so a chain of boxes is answered in queue order,
                ' one every 50 ms.
                Exit For
            Next
        End Sub
        ''' <summary>
        ''' The search is depth-first and recursive, so controls nested in panels or group boxes are
        ''' found too.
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

    ''' <summary>
    ''' The Answerer must exist before the click, because the add dialog is modal and PerformClick
    ''' doesn't return until it closes.
    ''' </summary>
    Private Shared Sub Add(ByVal list As Form1, ByVal num As String, ByVal descr As String)
        Using New Answerer("add_table_number=" & num & "|add_table_description=" & descr & "|OK")
            list.AddMenuItem.PerformClick()
        End Using
    End Sub

    <Fact>
    Public Sub ListShowsNumberDescriptionAndDate()
        Dim uv As Routines = TestData.Workstation(TestData.Sample())
        Using list As Form1 = OpenList(uv)
            Assert.Equal(" 001      ALL PARCELS                              07/01/2024", Items(list))
        End Using
    End Sub

    <Fact>
    Public Sub AddWritesTheDefaultsTellsMainMenuAndCopyTakesTheSettingsWithItsOwnDate()
        Dim uv As Routines = TestData.Workstation(TestData.Sample())
        Dim menu As New Ixrolia.Univers.MainMenu(New Form, uv, Nothing)
        Dim updates As Integer
        ' Add raises SelfilUpdated once before the editor closes. The editor's OK and the copy
        ' later bring the count to 3.
        AddHandler menu.SelfilUpdated, Sub() updates += 1
        Using list As Form1 = OpenList(uv, menu)
            Add(list, "005", "Parcels 0101")
            Assert.Equal(1, updates)
            Dim ed As Form2c = Editor(list)
            Assert.Equal("2 - Parcel ID", ed.cbo_selfil_access_key.Text)
            ed.Button_OK.PerformClick()
            Assert.True(ed.IsDisposed)
            ' A new filter has key 2, no find limit, an empty start and an all-255 end. So it
            ' selects every parcel, in the order the read returns them under key 2.
            Assert.Equal("key 2 finds 0 -" & StrDup(30, "~") & ": 1,2,7,3,6,4,5,8", Run(uv, "005"))

            ' 001 is selected first so that Copy takes its settings. The equal runs below show
            ' this, while the date shown is today's.
            list.ListBox1.SelectedIndex = 0
            Using New Answerer("add_table_number=007|add_table_description=Copy of 001|OK")
                list.CopyMenuItem.PerformClick()
            End Using
            ' The invariant culture keeps the slashes in the date whatever the machine's date
            ' separator is.
            Dim today As String = Now.ToString("MM/dd/yyyy", Globalization.CultureInfo.InvariantCulture)
            Assert.EndsWith("Copy of 001                              " & today, Items(list))
            Assert.Equal(Run(uv, "001"), Run(uv, "007"))
            Assert.Equal(3, updates)
        End Using
    End Sub

    <Fact>
    Public Sub RenameChangesTheDescriptionAndDeleteIsRefusedWhileAnotherStationHoldsTheEntry()
        Dim uv As Routines = TestData.Workstation(TestData.Sample())
        Using list As Form1 = OpenList(uv)
            list.ListBox1.SelectedIndex = 0
            Using New Answerer("=Every parcel|OK")
                list.RenameMenuItem.PerformClick()
            End Using
            ' Rename changes only the description, and the entry keeps its 07/01/2024 date.
            Assert.Equal(" 001      Every parcel                             07/01/2024", Items(list))

            ' This index is opened with 9 where the list's reads below use 1, so its lock on 001
            ' is held by another station.
            Dim station9 As New TableIndex(uv.z_data_path & "U095NX70.USR", 309, 9)
            station9.lockEntry("001")
            list.ListBox1.SelectedIndex = 0
            Using a As New Answerer("Yes", "OK")
                list.DeleteMenuItem.PerformClick()
                Assert.Equal("Table Item Locked: Table entry 001 is locked by another user, please try again later.", a.Texts.Last)
            End Using
            Assert.Single(New TableIndex(uv.z_data_path & "U095NX70.USR", 309, 1).indexList)

            station9.unlockEntry("001")
            list.ListBox1.SelectedIndex = 0
            ' Once station 9 unlocks, only the confirmation appears and both the row and the index
            ' entry go.
            Using New Answerer("Yes")
                list.DeleteMenuItem.PerformClick()
            End Using
            Assert.Equal(0, list.ListBox1.Items.Count)
            Assert.Empty(New TableIndex(uv.z_data_path & "U095NX70.USR", 309, 1).indexList)
        End Using
    End Sub

    <Fact>
    Public Sub EditorSavesRangeFindLimitAndSearchLineThatSelfilReadsBack()
        Dim uv As Routines = TestData.Workstation(TestData.Sample())
        Using list As Form1 = OpenList(uv)
            list.ListBox1.SelectedIndex = 0
            list.ButtonModify.PerformClick()
            Dim ed As Form2c = Editor(list)
            ' Index 1 is key 2, as Run reads back. Each Type below leaves to the next box so its
            ' Leave stores the value.
            ed.cbo_selfil_access_key.SelectedIndex = 1
            Type(ed.txt_selfil_low_value, "0101", ed.txt_selfil_high_value)
            Type(ed.txt_selfil_high_value, "0101-999", ed.txt_selfil_nr_of_finds)
            Type(ed.txt_selfil_nr_of_finds, "25", ed.txt_selfil_low_value)
            ed.cbo_srch_card_type1.SelectedIndex = 1
            ed.cbo_srch_item_nr1.SelectedIndex = 2
            ed.cbo_srch_condition1.SelectedIndex = 1
            ' The search line's card, item and condition come from combo indexes. Together with
            ' the range they narrow the run to PPNs 1 and 7.
            Type(ed.txt_srch_string1, "JONES ROBERT", ed.txt_selfil_low_value)
            ed.cbo_srch_line1.SelectedIndex = 0
            ed.Button_OK.PerformClick()
            Assert.True(ed.IsDisposed)
            Assert.Equal("key 2 finds 25 0101-0101-999: 1,7", Run(uv, "001"))

            ' A shorter end of range replaces the old one whole.
            list.ListBox1.SelectedIndex = 0
            list.ButtonModify.PerformClick()
            ed = Editor(list)
            Assert.Equal("25", ed.txt_selfil_nr_of_finds.Text)
            ' The old end "0101-999" must not survive past the four new characters, so Run shows
            ' "0102" and no leftover "-999".
            Type(ed.txt_selfil_high_value, "0102", ed.txt_selfil_low_value)
            ed.Button_OK.PerformClick()
            Assert.Equal("key 2 finds 25 0101-0102: 1,7", Run(uv, "001"))

            ' A start value of the full 30 characters, left a second time, stays whole.
            list.ListBox1.SelectedIndex = 0
            list.ButtonModify.PerformClick()
            ed = Editor(list)
            ' Thirty characters fill the field exactly. Leaving twice checks that a second Leave
            ' doesn't trim or shift the stored start.
            Type(ed.txt_selfil_low_value, StrDup(30, "0"), ed.txt_selfil_high_value)
            Type(ed.txt_selfil_low_value, StrDup(30, "0"), ed.txt_selfil_high_value)
            ed.Button_OK.PerformClick()
            Assert.StartsWith("key 2 finds 25 " & StrDup(30, "0") & "-0102:", Run(uv, "001"))
        End Using
    End Sub

    <Fact>
    Public Sub CancelAsksAndLeavesTheFilterAndAnIncompleteSearchLineKeepsTheEditorOpen()
        Dim uv As Routines = TestData.Workstation(TestData.Sample())
        Dim before() As Byte = IO.File.ReadAllBytes(uv.z_data_path & "U095NX70.USR")
        Using list As Form1 = OpenList(uv)
            list.ListBox1.SelectedIndex = 0
            list.ButtonModify.PerformClick()
            Dim ed As Form2c = Editor(list)
            ' Only the card type is set, so the search line lacks item and condition. OK then
            ' shows "Must select a search criteria" and the editor stays open.
            ed.cbo_srch_card_type1.SelectedIndex = 1
            Using a As New Answerer("OK")
                ed.Button_OK.PerformClick()
                Assert.Contains("Must select a search criteria", a.Texts.Single)
            End Using
            Assert.False(ed.IsDisposed)
            ' "No" to the first Cancel question keeps the editor and "Yes" to the second closes
            ' it, giving two boxes.
            Using a As New Answerer("No", "Yes")
                ed.Button_Cancel.PerformClick()
                Assert.False(ed.IsDisposed)
                ed.Button_Cancel.PerformClick()
                Assert.Equal(2, a.Texts.Count)
            End Using
            Assert.True(ed.IsDisposed)
            ' Seen from station 9, 001 is no longer locked, so closing the editor released its
            ' lock.
            Assert.Equal(0, New TableIndex(uv.z_data_path & "U095NX70.USR", 309, 9).lockCheck("001"))
        End Using
        Assert.Equal(before, IO.File.ReadAllBytes(uv.z_data_path & "U095NX70.USR"))
    End Sub

    <Fact>
    Public Sub PrintsTheFilterListAndOneFilter()
        Dim uv As Routines = TestData.Workstation(TestData.Sample())
        Using list As Form1 = OpenList(uv)
            Dim listing As New PageCounter
            list.PrintDocument1.PrintController = listing
            ' With no row selected, Print uses PrintDocument1 for the whole list. With a row
            ' selected it uses PrintDocument2 for that one filter, which is why each step counts a
            ' different document.
            list.ListBox1.SelectedIndex = -1
            Using a As New Answerer("Yes", "OK")
                list.PrintToolStripMenuItem.PerformClick()
                ' Only the first answer's box appears. The spare "OK" is dropped when the Answerer
                ' is disposed.
                Assert.Single(a.Texts)
            End Using
            Assert.Equal(1, listing.Pages)

            Dim one As New PageCounter
            list.PrintDocument2.PrintController = one
            list.ListBox1.SelectedIndex = 0
            Using a As New Answerer("Yes", "OK")
                list.PrintToolStripMenuItem.PerformClick()
                Assert.Single(a.Texts)
            End Using
            Assert.Equal(1, one.Pages)
        End Using
    End Sub
End Class
