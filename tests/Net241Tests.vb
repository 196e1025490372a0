Imports System.Windows.Forms
Imports Ixrolia.Univers.Net241

''' <summary>
''' Net241 Comparable Sales on the sample: table maintenance (add, edit, run parameters, copy,
''' rename, delete), generating the sales set, Run handing the table to Net242, and the printouts.
''' </summary>
Public Class Net241Tests

    ''' <summary>
    ''' Answers the modal boxes a job raises, one answer a box: "name=text" fills that control
    ''' ("*=text" the first text box), "#name=n" selects item n of that combo box, any other word
    ''' presses the button so named. Keeps each box's title and message.
    ''' </summary>
    Private Class Answerer
        Implements IDisposable
        ''' <summary>
        ''' Declaring the timer WithEvents allows its Handles clause. Its ticks keep running inside
        ''' a modal box's message loop, so boxes get answered while the test's PerformClick is
        ''' blocked.
        ''' </summary>
        Private WithEvents timer As New Timer With {.Interval = 50}
        ''' <summary>
        ''' Each queued entry is the answer for one box, in the order the boxes appear.
        ''' </summary>
        Private ReadOnly answers As Queue(Of String)
        ''' <summary>
        ''' Each answered box adds "title: message" here, even when no control matched the answer.
        ''' </summary>
        Public ReadOnly Texts As New List(Of String)
        Sub New(ByVal ParamArray answer() As String)
            answers = New Queue(Of String)(answer)
            timer.Start()
        End Sub
        ''' <summary>
        ''' A tick answers at most one modal form, because the loop exits after the first one it
        ''' handles.
        ''' </summary>
        Private Sub Tick(ByVal sender As Object, ByVal e As EventArgs) Handles timer.Tick
            For Each f As Form In Application.OpenForms
                ' Non-modal forms are ignored. Once the queue is empty, every later box is left
                ' unanswered.
                If Not f.Modal OrElse answers.Count = 0 Then Continue For
                ' The private msgbox_text field is read by reflection. Forms without that field
                ' are recorded with an empty message.
                Dim msg = f.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                Texts.Add(f.Text & ": " & If(msg Is Nothing, "", CStr(msg.GetValue(f))))
                ' One entry can hold several steps split on "|", all applied to the same box in
                ' order. For example, "add_table_number=2|add_table_description=Copy|OK" fills two
                ' text boxes, then presses OK.
                For Each a As String In answers.Dequeue().Split("|"c)
                    Dim name As String = a.Split("="c)(0)
                    For Each c As Control In All(f)
                        ' A leading "#" is stripped before matching control names. "*" matches the
                        ' first TextBox in the depth-first order that All returns.
                        If a.Contains("=") AndAlso (c.Name = name.TrimStart("#"c) OrElse (name = "*" AndAlso TypeOf c Is TextBox)) Then
                            ' "#name=n" sets SelectedIndex to n; for example,
                            ' "#cbo_sales_price_item_nr=4" selects index 4. Any other "name=text"
                            ' sets the control's Text.
                            If name.StartsWith("#") Then CType(c, ComboBox).SelectedIndex = CInt(a.Split("="c)(1)) Else c.Text = a.Split("="c)(1)
                            Exit For
                        ElseIf TypeOf c Is Button AndAlso c.Text.Replace("&", "") = a Then
                            CType(c, Button).PerformClick()
                            Exit For
                        End If
                    Next
                Next
                Exit For
            Next
        End Sub
        ''' <summary>
        ''' The list is built depth-first: each child comes directly before its own descendants.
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
        ''' Disposing only stops the timer; answers still queued are dropped.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            timer.Dispose()
        End Sub
    End Class

    Private Shared Function OpenList(ByVal uv As Routines) As Form1
        ' The list gets a MainMenu built over a new Form and is shown non-modally, so its menu
        ' items can be clicked directly.
        Dim list As New Form1(uv, New Ixrolia.Univers.MainMenu(New Form, uv, Nothing))
        list.Show()
        Return list
    End Function

    Private Shared Function Owned(ByVal list As Form1, ByVal tag As String) As Form
        ' Owned forms are matched by their Tag string; the result is Nothing when no owned form
        ' has that Tag.
        Return list.OwnedForms.FirstOrDefault(Function(f) CStr(f.Tag) = tag)
    End Function

    Private Shared Function Bytes(ByVal file As String) As Byte()
        Return IO.File.ReadAllBytes(file)
    End Function

    ''' <summary>
    ''' Table 002 made through the list's own Add and editor: line 1 YEAR_BUILT (card 3 item 3),
    ''' line 2 a remark; run parameters parcel id 1/2, sale price 7/5, MRA 1/32, neighbourhood 1/12.
    ''' </summary>
    Private Shared Sub AddTable(ByVal list As Form1)
        Using New Answerer("add_table_number=2|add_table_description=Land comparables|OK")
            list.AddMenuItem.PerformClick()
        End Using
        ' Add leaves the new table's editor open, owned by the list and tagged "Form2".
        Dim editor As Form2 = CType(Owned(list, "Form2"), Form2)
        editor.ListBox1.SelectedIndex = 0
        ' The combo indexes are zero-based: card index 2 and item index 2 give card 3, item 3.
        editor.cbo_card_type.SelectedIndex = 2
        editor.cbo_item_nr.SelectedIndex = 2
        editor.txt_selwgt.Text = "1.5"
        editor.chk_screen.Checked = True
        editor.Button_Update.PerformClick()
        editor.ListBox1.SelectedIndex = 1
        editor.cbo_card_type.SelectedIndex = 9
        editor.txt_remark.Text = "Sales 2020-2024"
        editor.Button_Update.PerformClick()
        Using New Answerer("OK")
            editor.Button_Save.PerformClick()
        End Using
        editor.Close()
        list.ListBox1.SelectedIndex = 1
        ' Each zero-based combo index is one below the stored value. For example, card index 6 and
        ' item index 4 give sale price 7/5, and index 31 gives MRA item 32.
        Using New Answerer("#cbo_parcel_id_card_type=0|#cbo_parcel_id_item_nr=1|#cbo_sales_price_card_type=6|#cbo_sales_price_item_nr=4|" &
                           "#cbo_mra_value_card_type=0|#cbo_mra_value_item_nr=31|#cbo_nbhd_group_card_type=0|#cbo_nbhd_group_item_nr=11|OK")
            list.ParametersMenuItem.PerformClick()
        End Using
    End Sub

    Private Shared Sub Generate(ByVal list As Form1)
        list.SelfilComboBox.SelectedIndex = 0
        list.ListBox1.SelectedIndex = 0
        list.ul = 1
        ' Generate_Sales_Set is called directly on a shown Form5, and "OK" answers the box it
        ' raises.
        Using gen As New Form5(list), a As New Answerer("OK")
            gen.Show()
            gen.Generate_Sales_Set()
        End Using
    End Sub

    <Fact>
    Public Sub AddWritesTheEntryTheLinesAndTheRunParameters()
        Dim uv As Routines = TestData.Workstation(TestData.Sample())
        Using list As Form1 = OpenList(uv)
            AddTable(list)
            Assert.Contains("Land comparables", list.ListBox1.Items(1).ToString)
        End Using
        Dim usr As Byte() = Bytes(uv.z_data_path & "U241N002.USR")
        ' The USR file holds 18 records of 48 bytes, 864 bytes in all.
        Assert.Equal(18 * 48, usr.Length)
        ' record 4: cards 1 7 1 1 at 1-4, items 2 5 32 12 at 7-10, 4 comparables, distance 999, lambda "  2"
        Assert.Equal({1, 7, 1, 1, 0, 0, 2, 5, 32, 12, 0, 0, 0, 4, 231, 3}, usr.Skip(144).Take(16).Select(Function(b) CInt(b)))
        ' The lambda is three ASCII characters, right-aligned, starting 23 bytes into record 4.
        Assert.Equal("  2", Text.Encoding.ASCII.GetString(usr, 144 + 23, 3))
        ' records 5 and 6: the lines' cards and items; the remark line names record 18
        Assert.Equal({3, 254}, usr.Skip(192).Take(2).Select(Function(b) CInt(b)))
        Assert.Equal({3, 18}, usr.Skip(240).Take(2).Select(Function(b) CInt(b)))
        ' Offset 288 is the start of record 7, where the line's weight 1.5 is stored as a Single.
        Assert.Equal(1.5F, BitConverter.ToSingle(usr, 288))
        ' Record 18 starts at 17 × 48 = 816 and holds the remark text.
        Assert.Equal("Sales 2020-2024", Text.Encoding.ASCII.GetString(usr, 17 * 48, 15))
    End Sub

    <Fact>
    Public Sub ParametersStoreAWholeLambdaRightAligned()
        Dim uv As Routines = TestData.Workstation(TestData.Sample())
        Using list As Form1 = OpenList(uv)
            list.ListBox1.SelectedIndex = 0
            list.ul = 1
            Using parms As New ParametersDialog(list)
                parms.Show()
                ' Focus moves into and out of each NumericUpDown with DoEvents in between, so the
                ' control goes through its focus handling before OK reads its value.
                parms.num_minkowski.Focus()
                Application.DoEvents()
                parms.num_minkowski.Value = 3
                parms.num_max_distance.Focus()
                Application.DoEvents()
                parms.OK_Button.PerformClick()
            End Using
        End Using
        ' A lambda of 3 is written as "  3", right-aligned in three characters.
        Assert.Equal("  3", Text.Encoding.ASCII.GetString(Bytes(uv.z_data_path & "U241N001.USR"), 144 + 23, 3))
    End Sub

    <Fact>
    Public Sub CopyRenameAndDeleteInAFreshList()
        Dim uv As Routines = TestData.Workstation(TestData.Sample())
        Using list As Form1 = OpenList(uv)
            ' The first list generates the sales set and is then disposed, so the second list
            ' starts with table 001's DAT and NDX files on disk.
            Generate(list)
        End Using
        Using list As Form1 = OpenList(uv)
            ' No editor has been opened in this list yet.
            list.ListBox1.SelectedIndex = 0
            ' Two answers are queued, but only one box is recorded, so the copy raised only the
            ' new-table dialog.
            Using a As New Answerer("add_table_number=2|add_table_description=Copy|OK", "OK")
                list.CopyMenuItem.PerformClick()
                Assert.Single(a.Texts)
            End Using
            Owned(list, "Form2").Close()
            For Each ext As String In {".USR", ".DAT", ".NDX"}
                ' Copy duplicates all three files of table 001 byte for byte.
                Assert.Equal(Bytes(uv.z_data_path & "U241N001" & ext), Bytes(uv.z_data_path & "U241N002" & ext))
            Next
            list.ListBox1.SelectedIndex = 1
            Using New Answerer("*=Commercial comparables|OK")
                list.RenameMenuItem.PerformClick()
            End Using
            Assert.Contains("Commercial comparables", list.ListBox1.Items(1).ToString)
            list.ListBox1.SelectedIndex = 1
            Using New Answerer("Yes")
                list.DeleteMenuItem.PerformClick()
            End Using
            Assert.Equal(1, list.ListBox1.Items.Count)
        End Using
        ' TrimEnd removes the trailing backslash for GetFiles. No file of table 002 may remain
        ' after Delete.
        Assert.Empty(IO.Directory.GetFiles(uv.z_data_path.TrimEnd("\"c), "U241N002*"))
        ' The index file, read with 46-byte entries, keeps a single entry.
        Assert.Single(New TableIndex(uv.z_data_path & "U241NX70.USR", 46, 1).indexList)
    End Sub

    <Fact>
    Public Sub AddAndCopyLeaveTheOpenEditorOnItsTable()
        Dim uv As Routines = TestData.Workstation(TestData.Sample())
        Using list As Form1 = OpenList(uv)
            Generate(list)
            list.ModifyMenuItem.PerformClick()
            Dim editor As Form2 = CType(Owned(list, "Form2"), Form2)
            For Each command As ToolStripMenuItem In {list.AddMenuItem, list.CopyMenuItem}
                list.ListBox1.SelectedIndex = 0
                ' The new number is one more than the current entry count, so Add and then Copy
                ' each get an unused number.
                Using New Answerer("add_table_number=" & list.ListBox1.Items.Count + 1 & "|add_table_description=Other|OK", "OK")
                    command.PerformClick()
                End Using
                ' Neither Add nor Copy moves the open editor away from table 001.
                Assert.StartsWith("Table : 001", editor.Label2.Text)
            Next
            editor.Close()
        End Using
    End Sub

    <Fact>
    Public Sub PrintingAnotherTableLeavesTheOpenEditorOnItsTable()
        Dim uv As Routines = TestData.Workstation(TestData.Sample())
        Dim second As Byte()
        Using list As Form1 = OpenList(uv)
            AddTable(list)
            ' Table 002's bytes are kept so the end of the test can show that printing it did not
            ' rewrite it.
            second = Bytes(uv.z_data_path & "U241N002.USR")
            list.ListBox1.SelectedIndex = 0
            list.ModifyMenuItem.PerformClick()
            Dim editor As Form2 = CType(Owned(list, "Form2"), Form2)
            editor.ListBox1.SelectedIndex = 5
            editor.cbo_card_type.SelectedIndex = 9
            editor.txt_remark.Text = "NOT SAVED YET"
            editor.Button_Update.PerformClick()
            list.ListBox1.SelectedIndex = 1
            ' Printing goes to a PageCounter controller instead of a printer.
            list.PrintDocument1.PrintController = New PageCounter
            Using New Answerer("Yes", "OK", "OK")
                list.PrintToolStripMenuItem.PerformClick()
            End Using
            ' the editor's Parameters saves its lines first, then shows its own table's parameters
            Using New Answerer("OK")
                editor.Button_Parameters.PerformClick()
            End Using
            ' After the print of table 002, the editor's data file is still table 001's.
            Assert.EndsWith("U241N001.USR", editor.univers_data_pathfile)
            editor.Close()
        End Using
        ' The unsaved remark reached U241N001.USR through the Parameters button's save, while
        ' U241N002.USR stayed unchanged.
        Assert.Contains("NOT SAVED YET", Text.Encoding.ASCII.GetString(Bytes(uv.z_data_path & "U241N001.USR")))
        Assert.Equal(second, Bytes(uv.z_data_path & "U241N002.USR"))
    End Sub

    <Fact>
    Public Sub GenerateWritesASaleForEachSoldParcelGroupedByNeighbourhood()
        Dim uv As Routines = TestData.Workstation(TestData.Sample())
        Using list As Form1 = OpenList(uv)
            Generate(list)
        End Using
        ' YEAR_BUILT (2) + GROUND_FLOOR_AREA (4) + TOTAL_ACRES (4) + parcel id (30) + sale price (4)
        ' + MRA value (4) = 48 bytes a record; parcel 7 has no sale, parcels 2 and 5 two series each.
        Dim dat As Byte() = Bytes(uv.z_data_path & "U241N001.DAT")
        ' The first 48-byte record is a header holding the count 9 and the record length 48. Ten
        ' records in all means the header plus nine sales.
        Assert.Equal(9, BitConverter.ToInt32(dat, 0))
        Assert.Equal(48, BitConverter.ToInt16(dat, 4))
        Assert.Equal(10 * 48, dat.Length)
        ' The first sale starts at 48. YEAR_BUILT is at 48, TOTAL_ACRES at 48 + 2 + 4 = 54, the
        ' parcel id at 54 + 4 = 58, and the sale price at 58 + 30 = 88.
        Assert.Equal(1958, BitConverter.ToInt16(dat, 48))
        Assert.Equal(0.25F, BitConverter.ToSingle(dat, 54))
        Assert.Equal("0101-001", Text.Encoding.ASCII.GetString(dat, 58, 8))
        Assert.Equal(245000, BitConverter.ToInt32(dat, 88))
        ' three neighbourhoods: group records 2-4 point to their sales' pointer records
        Dim ndx As Byte() = Bytes(uv.z_data_path & "U241N001.NDX")
        Assert.Equal(3, BitConverter.ToInt16(ndx, 0))
        Assert.Equal(1, BitConverter.ToInt16(ndx, 2))
        ' These offsets follow 9-byte records: ndx(9) is record 2's first byte, and 10 and 14 are
        ' its two Int32 fields.
        Assert.Equal({1, 5, 4}, {ndx(9), BitConverter.ToInt32(ndx, 10), BitConverter.ToInt32(ndx, 14)})
        Assert.Equal(2, BitConverter.ToInt32(ndx, 4 * 9 + 1))
    End Sub

    <Fact>
    Public Sub GenerateRefusesATableUsingACardTheSelfilDoesNotRead()
        Dim uv As Routines = TestData.Workstation(TestData.Sample())
        Using list As Form1 = OpenList(uv)
            list.ListBox1.SelectedIndex = 0
            list.ModifyMenuItem.PerformClick()
            Dim editor As Form2 = CType(Owned(list, "Form2"), Form2)
            editor.ListBox1.SelectedIndex = 4
            ' Zero-based card index 8 is card 9, which the chosen selection file does not read.
            ' Generate therefore shows a box naming "Card 9" and writes no DAT file.
            editor.cbo_card_type.SelectedIndex = 8
            editor.cbo_item_nr.SelectedIndex = 1
            editor.Button_Update.PerformClick()
            Using New Answerer("OK")
                editor.Button_Save.PerformClick()
            End Using
            editor.Close()
            list.SelfilComboBox.SelectedIndex = 0
            Using gen As New Form5(list), a As New Answerer("OK")
                gen.Show()
                gen.Generate_Sales_Set()
                Assert.Contains("Card 9", a.Texts.Single())
            End Using
        End Using
        Assert.False(IO.File.Exists(uv.z_data_path & "U241N001.DAT"))
    End Sub

    <Fact>
    Public Sub RunOpensTheRuntimeForTheTableAndFlagsTheStation()
        Dim uv As Routines = TestData.Workstation(TestData.Sample())
        Using list As Form1 = OpenList(uv)
            Generate(list)
            list.ListBox1.SelectedIndex = 0
            Using New Answerer("OK", "OK", "OK")
                list.Button_Run.PerformClick()
            End Using
            ' The runtime form Run opens is tagged "Net242" followed by the table number.
            Dim run As Form = Owned(list, "Net242001")
            Assert.NotNull(run)
            Assert.EndsWith("- 001 Residential comparables", RTrim(run.Text))
            run.Close()
        End Using
        ' Three bytes are read from the file named by SysParName, starting at 200 × z_lsn + 200;
        ' after Run they hold 1, 1, 0.
        Dim block As Byte() = Bytes(uv.SysParName).Skip(200 * CInt(uv.z_lsn) + 200).Take(3).ToArray()
        Assert.Equal({1, 1, 0}, block.Select(Function(b) CInt(b)))
    End Sub

    <Fact>
    Public Sub DoubleClickWithNoTableSelectedRunsNothing()
        Dim uv As Routines = TestData.Workstation(TestData.Sample())
        Using list As Form1 = OpenList(uv)
            list.SelfilComboBox.SelectedIndex = 0
            list.ListBox1.SelectedIndex = -1
            ' OnMouseDoubleClick is protected, so it is invoked by reflection to simulate a
            ' double-click. With no table selected, no owned form may open.
            GetType(ListBox).GetMethod("OnMouseDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(list.ListBox1, {New MouseEventArgs(MouseButtons.Left, 2, 5, 5, 0)})
            Assert.Empty(list.OwnedForms)
        End Using
    End Sub

    <Fact>
    Public Sub PrintsTheSummaryOfAllTablesAndTheDetailOfOne()
        Dim uv As Routines = TestData.Workstation(TestData.Sample())
        Using list As Form1 = OpenList(uv)
            Dim summary As New PageCounter
            list.PrintDocument1.PrintController = summary
            ' With no table selected, Print produces the summary of all tables; with index 0
            ' selected, it produces the detail of that table.
            list.ListBox1.SelectedIndex = -1
            Using a As New Answerer("Yes", "OK", "OK")
                list.PrintToolStripMenuItem.PerformClick()
                ' Any recorded box whose text contains "failed" fails the test.
                Assert.DoesNotContain(a.Texts, Function(t) t.Contains("failed"))
            End Using
            Assert.Equal(1, summary.Pages)

            Dim detail As New PageCounter
            list.PrintDocument1.PrintController = detail
            list.ListBox1.SelectedIndex = 0
            Using a As New Answerer("Yes", "OK", "OK")
                list.PrintToolStripMenuItem.PerformClick()
                Assert.DoesNotContain(a.Texts, Function(t) t.Contains("failed"))
            End Using
            Assert.Equal(1, detail.Pages)
        End Using
    End Sub

    <Fact>
    Public Sub PrintFromThePreviewPrintsTheSummaryAgain()
        Dim uv As Routines = TestData.Workstation(TestData.Sample())
        Using list As Form1 = OpenList(uv)
            ' passes counts EndPrint events, sent allows only one reprint, printed counts the
            ' reprint's pages, and boxes keeps any message box texts.
            Dim printed As New PageCounter, passes As Integer = 0, sent As Boolean, boxes As New List(Of String)
            AddHandler list.PrintDocument1.EndPrint, Sub() passes += 1
            list.ListBox1.SelectedIndex = -1
            Dim t As New Timer With {.Interval = 200}
            AddHandler t.Tick, Sub()
                                   ' The timer does nothing until the preview's own print pass has
                                   ' ended.
                                   If passes = 0 Then Exit Sub
                                   ' a box the print from the preview raises: keep its text and close it
                                   For Each f As Form In Application.OpenForms
                                       Dim msg = f.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                                       ' A form that has a msgbox_text field has its message kept
                                       ' and is closed, and the tick ends there.
                                       If msg IsNot Nothing Then boxes.Add(CStr(msg.GetValue(f))) : f.Close() : Exit Sub
                                   Next
                                   Dim p As PrintPreviewDialog = Application.OpenForms.OfType(Of PrintPreviewDialog).FirstOrDefault
                                   If p Is Nothing OrElse sent Then Exit Sub
                                   sent = True
                                   ' the dialog's Print button prints the document again
                                   p.BeginInvoke(New MethodInvoker(Sub()
                                                                       p.Document.PrintController = printed
                                                                       p.Document.Print()
                                                                       p.Close()
                                                                   End Sub))
                               End Sub
            t.Start()
            Using New Answerer("Yes")
                list.PrintPreviewToolStripMenuItem.PerformClick()
            End Using
            t.Dispose()
            ' Two passes means the preview pass plus the reprint. The reprint produced the
            ' one-page summary again and raised no box.
            Assert.Equal(2, passes)
            Assert.Empty(boxes)
            Assert.Equal(1, printed.Pages)
        End Using
    End Sub
End Class
