Imports Ixrolia.Univers.Net111

''' <summary>
''' Net111 Quick Data: the spec list and its filter, add/copy/rename/delete, the layout editor,
''' Maintain saving an edited field to the parcel's card, and the printouts, on the sample data.
''' </summary>
Public Class Net111Tests

    Private Shared Function OpenList(ByVal uv As Routines) As Form1
        ' Each list gets its own MainMenu over a blank Form, so the toolbar's filter choice has a
        ' menu to set.
        Dim list As New Form1(uv, New Ixrolia.Univers.MainMenu(New Windows.Forms.Form, uv, Nothing))
        list.Show()
        Return list
    End Function

    Private Shared Function SpecFile(ByVal uv As Routines, ByVal num As String) As String
        ' Code page 1252 maps each byte to one character, so Mid positions equal byte offsets and
        ' values like Chr(254) compare directly.
        Return IO.File.ReadAllText(uv.z_data_path & "U111N" & num, Text.Encoding.GetEncoding(1252))
    End Function

    ''' <summary>Adds spec num through Form1's own Add, closing the editor it opens.</summary>
    Private Shared Sub AddSpec(ByVal list As Form1, ByVal num As String, ByVal descr As String)
        ' The index is locked around Process_Add_Table, which is what the Add menu does. ultext
        ' and ul carry the number as text and as integer.
        list.tblIdx.lockIndex()
        list.ultext = num
        list.ul = CInt(num)
        list.Process_Add_Table(descr)
        list.tblIdx.unlockIndex()
        ' Closing the editor that Add opened raises a question, which is answered Yes here.
        Using New Answerer("Yes")
            list.editorForm.Close()
        End Using
    End Sub

    <Fact>
    Public Sub ListShowsTheSpecsAndTheToolbarChoosesTheFilter()
        Dim uv As Routines = TestData.Workstation(TestData.Sample())
        ' Entries go in as 004 then 002. The list still shows 002 first and selects it, so rows
        ' are ordered by number.
        Dim idx As New TableIndex(uv.z_data_path & "U111NX" & uv.z_ver & uv.z_user, 46, 1)
        idx.lockIndex()
        idx.addEntry("004", "Owners")
        idx.addEntry("002", "Land")
        idx.unlockIndex()
        Using list As Form1 = OpenList(uv)
            Assert.Equal(2, list.ListBox1.Items.Count)
            Assert.Matches("^ 002 +Land", list.ListBox1.Items(0).ToString)
            Assert.Matches("^ 004 +Owners", list.ListBox1.Items(1).ToString)
            Assert.Equal(0, list.ListBox1.SelectedIndex)
            Assert.StartsWith("001", list.SelfilComboBox.ComboBox.Items(0).ToString)
            ' Choosing the first filter in the toolbar sets the menu's SelfilSection to 0.
            list.SelfilComboBox.ComboBox.SelectedIndex = 0
            Assert.Equal(0, list.UniversMenu.SelfilSection)
        End Using
    End Sub

    <Fact>
    Public Sub AddCopyRenameAndDeleteChangeTheIndexAndTheSpecFiles()
        Dim uv As Routines = TestData.Workstation(TestData.Sample())
        Using list As Form1 = OpenList(uv)
            AddSpec(list, "007", "Owners")
            Dim spec As String = SpecFile(uv, "007")
            ' A new spec is 1504 bytes. Its number is at 49 to 51 and a fixed banner is at 9 to
            ' 32.
            Assert.Equal(1504, spec.Length)
            Assert.Equal("007", Mid(spec, 49, 3))
            Assert.Equal("  UNIVERS -- (c) 1986 --", Mid(spec, 9, 24))

            ' Row 0 is 007, copied as 012. The copy is byte-for-byte, so it keeps "007" at 49 as
            ' well.
            list.ListBox1.SelectedIndex = 0
            list.tblIdx.lockIndex()
            list.ultext = "012"
            list.ul = 12
            list.Process_Copy_Table("Copy of it")
            list.tblIdx.unlockIndex()
            list.editorForm.Close()
            Assert.Equal(2, list.ListBox1.Items.Count)
            Assert.Equal(spec, SpecFile(uv, "012"))

            ' After the copy, row 1 is 012. Row 0 is 007, and deleting it removes its U111N007
            ' file.
            list.ListBox1.SelectedIndex = 1
            Using New Answerer("=Renamed")
                list.RenameMenuItem.PerformClick()
            End Using
            Assert.Matches("^ 012 +Renamed", list.ListBox1.Items(1).ToString)

            list.ListBox1.SelectedIndex = 0
            Using New Answerer("Yes")
                list.DeleteMenuItem.PerformClick()
            End Using
            Assert.Equal(1, list.ListBox1.Items.Count)
            Assert.False(IO.File.Exists(uv.z_data_path & "U111N007"))
        End Using
    End Sub

    <Fact>
    Public Sub EditorPlacesFieldsWithARangeSavesTheLayoutAndOpensItAgain()
        Dim uv As Routines = TestData.Workstation(TestData.Sample())
        Using list As Form1 = OpenList(uv)
            AddSpec(list, "005", "Values")
            list.ListBox1.SelectedIndex = 0
            list.ModifyMenuItem.PerformClick()
            Dim editor As Form2 = list.editorForm
            editor.cbo_srch_item_nr1.SelectedIndex = 1
            editor.Button_Drop.PerformClick()
            editor.num_qd_current_field.Value = 2
            editor.cbo_srch_card_type1.SelectedIndex = 0
            editor.cbo_srch_item_nr1.SelectedIndex = 2
            editor.Button_Drop.PerformClick()
            ' The focus moves through the range and heading boxes, and finally back to low, so
            ' each box's Leave stores its text before Save.
            editor.txt_range_low.Focus()
            editor.txt_range_low.Text = "10"
            editor.txt_range_high.Focus()
            editor.txt_range_high.Text = "20"
            editor.txt_heading1.Focus()
            editor.txt_heading1.Text = "Owner list"
            editor.txt_range_low.Focus()
            Using New Answerer("OK")
                editor.Button_Save.PerformClick()
            End Using
            editor.Close()
            ' The editor opens on the saved layout at field 1 (ran: ended on SelectedIndex of the empty card combo).
            list.ModifyMenuItem.PerformClick()
            Assert.Equal(1, list.editorForm.num_qd_current_field.Value)
            Assert.Equal(1, list.editorForm.cbo_srch_item_nr1.SelectedIndex)
            list.editorForm.Close()
        End Using
        Dim spec As String = SpecFile(uv, "005")
        Assert.Equal(1504, spec.Length)
        ' Heading 1 takes 48 bytes from 97, with 1252 bytes cleaned by WipeOut.
        Assert.Equal("Owner list", Routines.WipeOut(Mid(spec, 97, 48)).TrimEnd)
        ' Card numbers are one byte per field from 193 and item numbers one byte per field from
        ' 241. Both fields are on card 1.
        Assert.Equal(Chr(1) & Chr(1), Mid(spec, 193, 2))
        Assert.Equal(Chr(2) & Chr(3), Mid(spec, 241, 2))
        ' Field 2's range sits 12 bytes into the low block at 289 and the high block at 745, each
        ' ended by Chr(254).
        Assert.Equal("10" & Chr(254), Mid(spec, 289 + 12, 3))
        Assert.Equal("20" & Chr(254), Mid(spec, 745 + 12, 3))
        ' Drop puts field 2 in the left column at 112, 41.
        Assert.Equal(Routines.Convert_True_Integer_to_String(112) & Routines.Convert_True_Integer_to_String(41), Mid(spec, 1201 + 8, 8))
    End Sub

    <Fact>
    Public Sub MaintainKeepsAnEditedFieldOneToTwentyAndSavesIt()
        Dim uv As Routines = TestData.Workstation(TestData.Sample())
        ' Spec 001: field 1 is card 1 item 3 (OWNER_NAME, a key, so its box is disabled), no range, at 100,100 (notes: the U111Nnnn layout).
        Dim spec As String = Routines.Pad_With_Nulls(uv.z_ver & uv.z_user, 48) & "001" & StrDup(141, Chr(0)) & _
            Chr(1) & StrDup(47, Chr(0)) & Chr(3) & StrDup(47, Chr(0)) & _
            Chr(254) & StrDup(455, Chr(0)) & Chr(254) & StrDup(455, Chr(0)) & _
            Routines.Convert_True_Integer_to_String(100) & Routines.Convert_True_Integer_to_String(100) & StrDup(296, Chr(0))
        IO.File.WriteAllText(uv.z_data_path & "U111N001", spec, Text.Encoding.GetEncoding(1252))
        ' No menu is needed here. data_path, ul and the 001 selection are set by hand, so Next
        ' walks filter 001 from the first parcel.
        Using list As New Form1(uv, Nothing)
            list.data_path = uv.z_data_path
            list.ul = 1
            list.sel.SetSelection("001")
            Using maintain As New Form3(list)
                ' Save is made visible here because the test needs to press it.
                maintain.Button_Save.Visible = True
                maintain.Show()
                ' A click moves the focus to Next first (ran: the key box had it, and its Leave read the empty buffer).
                Using a As New Answerer("OK")
                    maintain.Button_Next.Select()
                    maintain.Button_Next.PerformClick()
                    Assert.Empty(a.Texts)
                End Using
                Assert.Equal("1", maintain.txt_ppn.Text)
                ' The box is a non-public instance property of Form3, so it is fetched by
                ' reflection.
                Dim field1 As Windows.Forms.Control = CType(GetType(Form3).GetProperty("Panel1_Textbox1", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(maintain, Nothing), Windows.Forms.Control)
                Assert.Equal("SMITH JOHN & MARY", Routines.WipeOut(field1.Text).Trim)
                field1.Text = "NEW OWNER"
                ' The Leave handler is invoked directly, as leaving the box would, so the edit
                ' reaches the buffer before Save.
                GetType(Form3).GetMethod("Panel1_Textbox1_to_20_Leave", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance) _
                    .Invoke(maintain, {field1, EventArgs.Empty})
                Using New Answerer("OK")
                    maintain.Button_Save.PerformClick()
                End Using
            End Using
        End Using
        Dim abort, eof, maxRecs, notFound As Object
        ' The card type 1 record of PPN 1 is read back. Its 30 bytes from 34 hold the owner name.
        uv.card_type(0) = 1
        uv.Btrieve_Direct_Read(5, abort, eof, 1, Routines.GetPPNStr(1), maxRecs, notFound, 1)
        Assert.Equal("NEW OWNER", Routines.WipeOut(Mid(uv.DBuf(1), 34, 30)).Trim)
    End Sub

    <Fact>
    Public Sub MaintainRangeCheckComparesANumericFieldByValue()
        Dim uv As Routines = TestData.Workstation(TestData.Sample())
        ' Spec 001: field 1 is card 1 item 13 (LAND_USE, type 5) with range 10 to 20.
        Dim spec As String = Routines.Pad_With_Nulls(uv.z_ver & uv.z_user, 48) & "001" & StrDup(141, Chr(0)) & _
            Chr(1) & StrDup(47, Chr(0)) & Chr(13) & StrDup(47, Chr(0)) & _
            "10" & Chr(254) & StrDup(453, Chr(0)) & "20" & Chr(254) & StrDup(453, Chr(0)) & _
            Routines.Convert_True_Integer_to_String(100) & Routines.Convert_True_Integer_to_String(100) & StrDup(296, Chr(0))
        IO.File.WriteAllText(uv.z_data_path & "U111N001", spec, Text.Encoding.GetEncoding(1252))
        Using list As New Form1(uv, Nothing)
            list.data_path = uv.z_data_path
            list.ul = 1
            list.sel.SetSelection("001")
            Using maintain As New Form3(list)
                maintain.Button_Save.Visible = True
                maintain.Show()
                ' Next loads PPN 1, so each Leave below checks the box against the spec's 10 to 20
                ' range.
                maintain.Button_Next.PerformClick()
                Dim field1 As Windows.Forms.Control = CType(GetType(Form3).GetProperty("Panel1_Textbox1", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(maintain, Nothing), Windows.Forms.Control)
                Dim leave As Reflection.MethodInfo = GetType(Form3).GetMethod("Panel1_Textbox1_to_20_Leave", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                ' As text, "100" sorts between "10" and "20" and would pass. Its refusal shows
                ' that the check compares the values 100 and 10 to 20 as numbers, while 15 passes
                ' with no box.
                field1.Text = "100"
                Using a As New Answerer("OK")
                    leave.Invoke(maintain, {field1, EventArgs.Empty})
                    Assert.Contains("outside of Range Check", a.Texts.Single)
                End Using
                field1.Text = "15"
                Using a As New Answerer("OK")
                    leave.Invoke(maintain, {field1, EventArgs.Empty})
                    Assert.Empty(a.Texts)
                End Using
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub EditorKeepsItsOwnEntryWhenTheListDisplaysAnother()
        Dim uv As Routines = TestData.Workstation(TestData.Sample())
        Using list As Form1 = OpenList(uv)
            AddSpec(list, "001", "First")
            AddSpec(list, "002", "Second")
            list.ListBox1.SelectedIndex = 0
            list.ModifyMenuItem.PerformClick()
            ' Modify locks entry 001, and lockCheck reports 1.
            Assert.Equal(1, CInt(list.tblIdx.lockCheck("001")))
            ' The list then displays 002. The editor's Save must still write spec 001, which keeps
            ' "001" at 49, and Close must release 001's lock.
            list.SelfilComboBox.ComboBox.SelectedIndex = 0
            list.ListBox1.SelectedIndex = 1
            list.Button_Display.PerformClick()
            Using New Answerer("OK")
                list.editorForm.Button_Save.PerformClick()
            End Using
            list.editorForm.Close()
            Assert.Equal(0, CInt(list.tblIdx.lockCheck("001")))
        End Using
        Assert.Equal("001", Mid(SpecFile(uv, "001"), 49, 3))
    End Sub

    <Fact>
    Public Sub MaintainStaysOffForAUserWithoutWriteRights()
        Dim uv As Routines = TestData.Workstation(TestData.Sample())
        ' With security on and user_rw at 100, Maintain stays disabled even after a row is
        ' selected, while Display is enabled.
        uv.security_is_on = True
        uv.user_rw = 100
        Dim idx As New TableIndex(uv.z_data_path & "U111NX" & uv.z_ver & uv.z_user, 46, 1)
        idx.lockIndex()
        idx.addEntry("001", "First")
        idx.addEntry("002", "Second")
        idx.unlockIndex()
        Using list As Form1 = OpenList(uv)
            Assert.False(list.Button_Maintain.Enabled)
            list.ListBox1.SelectedIndex = 1
            Assert.True(list.Button_Display.Enabled)
            Assert.False(list.Button_Maintain.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub PrintsTheSummaryOfAllSpecsAndTheDetailOfOne()
        Dim uv As Routines = TestData.Workstation(TestData.Sample())
        Using list As Form1 = OpenList(uv)
            AddSpec(list, "001", "First spec")
            AddSpec(list, "002", "Second spec")
            list.ListBox1.SelectedIndex = -1
            Dim summary As String = TestData.PdfText(TestData.Printout(Sub()
                                                                             Using New Answerer("Yes", "OK")
                                                                                 list.PrintToolStripMenuItem.PerformClick()
                                                                             End Using
                                                                         End Sub))
            ' The summary starts at the first spec and ends at the last.
            Assert.Matches(" 001\s+First spec", summary)
            Assert.Matches(" 002\s+Second spec", summary)

            ' ul picks which spec Form2 loads. Load_Table and Unload_Table save the new heading
            ' without opening the editor.
            list.ul = 2
            Dim layout As New Form2(list)
            layout.Load_Table()
            layout.ud_heading1 = "Second heading"
            layout.Unload_Table()
            ' With row 1 selected, Print gives the detail of spec 002 instead of the summary.
            list.ListBox1.SelectedIndex = 1
            Dim detail As String = TestData.PdfText(TestData.Printout(Sub()
                                                                            Using New Answerer("Yes", "OK")
                                                                                list.PrintToolStripMenuItem.PerformClick()
                                                                            End Using
                                                                        End Sub))
            Assert.Contains("Heading1=Second heading", detail)
            Assert.Matches("038\s+None\s+None", detail)
        End Using
    End Sub
End Class
