Imports System.Windows.Forms
Imports Ixrolia.Univers.Net202

''' <summary>
''' Net202 Maintain Value Table on the sample's table 001 (rows LANDUSE 1, 2, 3; column RATE 1; element PER ACRE,
''' Single: 100000, 250000, 5000).
''' </summary>
Public Class Net202Tests

    ''' <summary>
    ''' Answers the modal boxes a job raises, one answer a box: "name=text" fills that control ("*=text" the first
    ''' text box or editable combo box, as a file dialog's name), any other word presses the button so named.
    ''' </summary>
    Private Class Answerer
        Implements IDisposable
        ''' <summary>
        ''' A Forms timer ticks on the UI thread. While PerformClick is blocked in a modal box, that
        ''' box's own message loop still raises Tick and lets the answer go in.
        ''' </summary>
        Private WithEvents timer As New Timer With {.Interval = 50}
        ''' <summary>
        ''' Answers are used in order, one per modal box found. An answer whose parts match no
        ''' control is used up all the same.
        ''' </summary>
        Private ReadOnly answers As Queue(Of String)
        ''' <summary>
        ''' Each answered box adds its title and its msgbox_text field in order, so a test can check
        ''' a message by index.
        ''' </summary>
        Public ReadOnly Texts As New List(Of String)
        Sub New(ByVal ParamArray answer() As String)
            answers = New Queue(Of String)(answer)
            timer.Start()
        End Sub
        Private Sub Tick(ByVal sender As Object, ByVal e As EventArgs) Handles timer.Tick
            For Each f As Form In Application.OpenForms
                ' Only modal forms are answered, and nothing is done once the queue is empty.
                If Not f.Modal OrElse answers.Count = 0 Then Continue For
                ' Reflection reads a non-public msgbox_text field when the form's type declares
                ' one. Other forms log an empty message.
                Dim msg = f.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                Texts.Add(f.Text & ": " & If(msg Is Nothing, "", CStr(msg.GetValue(f))))
                ' A "|" separates several actions on one box, applied left to right, such as
                ' filling a file name and then pressing Save.
                For Each a As String In answers.Dequeue().Split("|"c)
                    Dim name As String = a.Split("="c)(0)
                    For Each c As Control In All(f)
                        ' For a "name=text" part, the first control in depth-first order whose
                        ' Name matches gets the text. "*" takes the first TextBox or the first
                        ' plain ComboBox set to DropDown; the exact type check leaves out derived
                        ' combo boxes.
                        If a.Contains("=") AndAlso (c.Name = name OrElse (name = "*" AndAlso (TypeOf c Is TextBox OrElse (c.GetType Is GetType(ComboBox) AndAlso CType(c, ComboBox).DropDownStyle = ComboBoxStyle.DropDown)))) Then
                            c.Text = a.Substring(name.Length + 1)
                            Exit For
                        ElseIf TypeOf c Is Button AndAlso c.Text.Replace("&", "") = a Then
                            CType(c, Button).PerformClick()
                            Exit For
                        End If
                    Next
                Next
                ' Only one modal box is handled per tick, so stacked boxes each take their own
                ' answer on later ticks.
                Exit For
            Next
        End Sub
        ''' <summary>
        ''' Returns every descendant control depth-first, each parent before its children, so
        ''' controls inside panels are searched too.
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
            ' Once the timer is disposed, boxes raised afterwards stay open with no one to answer
            ' them.
            timer.Dispose()
        End Sub
    End Class

    Private Shared Function OpenList(ByVal ws As String) As Form1
        ' The list form opens on a workstation built from the given sample folder, with no desk
        ' form passed.
        Dim list As New Form1(TestData.Workstation(ws), Nothing)
        list.Show()
        Return list
    End Function

    Private Shared Function Data(ByVal ws As String) As String
        ' Table files sit in the data folder beside the workstation folder, reached through "..".
        ' The result ends in a separator so file names can be appended directly.
        Return IO.Path.Combine(ws, "..", "data") & IO.Path.DirectorySeparatorChar
    End Function

    ''' <summary>Types into a box the way a user does: focus, text, then on to the next box (Leave keeps it).</summary>
    Private Shared Sub Type(ByVal box As Control, ByVal text As String, ByVal nextBox As Control)
        ' Focusing first and pumping events runs the box's focus handlers as for a user. Moving
        ' focus to nextBox then raises Leave, which keeps the typed value.
        box.Focus()
        Application.DoEvents()
        box.Text = text
        nextBox.Focus()
        Application.DoEvents()
    End Sub

    Private Shared Function Cells(ByVal ws As String, ByVal table As String) As Single()
        Dim b() As Byte = IO.File.ReadAllBytes(Data(ws) & "U202N" & table)
        ' The cell file is read as consecutive 4-byte Singles. Any trailing remainder under 4
        ' bytes is dropped by the integer division.
        Return Enumerable.Range(0, b.Length \ 4).Select(Function(i) BitConverter.ToSingle(b, i * 4)).ToArray()
    End Function

    <Fact>
    Public Sub ListAddCopyRenameAndDeleteTables()
        Dim ws As String = TestData.Sample()
        Using list As Form1 = OpenList(ws)
            Assert.Equal(1, list.ListBox1.Items.Count)
            Assert.Contains("Land rate per acre by land use", list.ListBox1.Items(0).ToString)
            ' Adding table 5 fills the dialog's number and description and presses OK. The asserts
            ' expect this to create both the cell file and its .USR header file.
            Using New Answerer("add_table_number=5|add_table_description=Depreciation|OK")
                list.AddMenuItem.PerformClick()
            End Using
            Assert.True(IO.File.Exists(Data(ws) & "U202N005") AndAlso IO.File.Exists(Data(ws) & "U202N005.USR"))
            list.OwnedForms.OfType(Of Form3).Single().Close()     ' Add opened the new table's index editor
            list.ListBox1.SelectedIndex = 0
            Using New Answerer("add_table_number=7|add_table_description=Copy of 001|OK")
                list.CopyMenuItem.PerformClick()
            End Using
            ' The copy must match table 001 byte for byte in both of its files.
            Assert.Equal(IO.File.ReadAllBytes(Data(ws) & "U202N001"), IO.File.ReadAllBytes(Data(ws) & "U202N007"))
            Assert.Equal(IO.File.ReadAllBytes(Data(ws) & "U202N001.USR"), IO.File.ReadAllBytes(Data(ws) & "U202N007.USR"))
            list.OwnedForms.OfType(Of Form2).Single().Close()     ' Copy opened the copy's element editor
            ' The list shows tables 001, 005 and 007 here. The reopened list shows 007 carrying
            ' the new description, so index 2 was table 007 and index 1, deleted next, was 005.
            list.ListBox1.SelectedIndex = 2
            Using New Answerer("*=Commercial rates|OK")
                list.RenameMenuItem.PerformClick()
            End Using
            list.ListBox1.SelectedIndex = 1
            Using New Answerer("Yes")
                list.DeleteMenuItem.PerformClick()
            End Using
            Assert.False(IO.File.Exists(Data(ws) & "U202N005") OrElse IO.File.Exists(Data(ws) & "U202N005.USR"))
        End Using
        ' Reopening reads the list back from disk, proving the rename and the delete were saved.
        Using list As Form1 = OpenList(ws)
            Assert.Equal({" 001", " 007"}, list.ListBox1.Items.Cast(Of String).Select(Function(s) s.Substring(0, 4)))
            Assert.Contains("Commercial rates", list.ListBox1.Items(1).ToString)
        End Using
    End Sub

    <Fact>
    Public Sub DeletingATableWhoseFileIsInUseReleasesTheIndexLock()
        Dim ws As String = TestData.Sample()
        Using list As Form1 = OpenList(ws)
            list.ListBox1.SelectedIndex = 0
            ' Immutable, as root here deletes a read-only file.
            Diagnostics.Process.Start("chattr", "+i " & Data(ws) & "U202N001").WaitForExit()
            Try
                ' "Yes" confirms the delete and "OK" closes the failure box, so Texts(1) holds
                ' that second box's message.
                Using a As New Answerer("Yes", "OK")
                    list.DeleteMenuItem.PerformClick()
                    Assert.Contains("DeleteRequest rtn failed", a.Texts(1))
                End Using
            Finally
                ' Clearing the flag in Finally leaves the file changeable again even when the
                ' assertion fails.
                Diagnostics.Process.Start("chattr", "-i " & Data(ws) & "U202N001").WaitForExit()
            End Try
            ' Another station can take the index lock again.
            Dim other As New TableIndex(Data(ws) & "U202NX" & list.rtn.z_ver & list.rtn.z_user, 78, CByte(list.rtn.z_lsn) + 1)
            Assert.True(other.lockIndex())
            other.unlockIndex()
        End Using
    End Sub

    <Fact>
    Public Sub IndexEditorAddsRowsAndTheElementEditorsWindowMovesDownToEditOne()
        Dim ws As String = TestData.Sample()
        Using list As Form1 = OpenList(ws)
            list.Button_Index.PerformClick()
            Dim index As Form3 = list.OwnedForms.OfType(Of Form3).Single()
            For Each value As String In {"4", "5", "6"}
                ' Selecting the last row before Insert puts each new row after it, so rows 4, 5
                ' and 6 are appended in order.
                index.ListBox1.SelectedIndex = index.ListBox1.Items.Count - 1
                index.Button_Insert1.PerformClick()
                Type(index.txt_row_value, value, index.ListBox2)
                index.Button_Done1.PerformClick()
            Next
            Using New Answerer("OK")
                index.Button_Save.PerformClick()
            End Using
            Dim head() As Byte = IO.File.ReadAllBytes(Data(ws) & "U202N001.USR")
            ' The header's first byte holds the row count. Row header values are Int16s starting
            ' at offset 168, spaced 24 bytes apart.
            Assert.Equal(6, head(0))
            Assert.Equal({1S, 2S, 3S, 4S, 5S, 6S}, Enumerable.Range(0, 6).Select(Function(i) BitConverter.ToInt16(head, 168 + i * 24)))
            index.Close()

            list.Button_Table.PerformClick()
            Dim editor As Form2 = list.OwnedForms.OfType(Of Form2).Single()
            ' After one step down, the fifth radio button in column 1 addresses table row 6, as
            ' the 7000 in the sixth cell shows.
            editor.Button_Down.PerformClick()
            editor.rb_r5c1.PerformClick()
            editor.ListBox1.SelectedIndex = 0
            editor.Button_Modify.PerformClick()
            Type(editor.txt_element_value, "7000", editor.txt_element_name)
            editor.Button_Done.PerformClick()
            Using New Answerer("OK")
                editor.Button_Save.PerformClick()
            End Using
            editor.Close()
        End Using
        ' Rows 4 and 5 hold 5000, the same as row 3 above them, and row 6 holds the edited 7000.
        Assert.Equal({100000.0F, 250000.0F, 5000.0F, 5000.0F, 5000.0F, 7000.0F}, Cells(ws, "001"))
    End Sub

    <Fact>
    Public Sub IndexEditorInsertsAmongRowsHeadedZero()
        Dim ws As String = TestData.Sample()
        ' One Answerer covers the whole test, and its three OKs answer the boxes these steps raise
        ' in turn.
        Using list As Form1 = OpenList(ws), a As New Answerer("OK", "OK", "OK")
            list.Button_Index.PerformClick()
            Dim index As Form3 = list.OwnedForms.OfType(Of Form3).Single()
            For row As Integer = 0 To 2
                index.ListBox1.SelectedIndex = row
                index.Button_Modify1.PerformClick()
                Type(index.txt_row_value, "0", index.ListBox2)
                index.Button_Done1.PerformClick()
            Next
            ' With every header at 0, inserting at the first row with value 4 still leaves the new
            ' row last, giving 0, 0, 0, 4.
            index.ListBox1.SelectedIndex = 0
            index.Button_Insert1.PerformClick()
            Type(index.txt_row_value, "4", index.ListBox2)
            index.Button_Done1.PerformClick()
            index.Button_Save.PerformClick()
            index.Close()
        End Using
        Dim head() As Byte = IO.File.ReadAllBytes(Data(ws) & "U202N001.USR")
        ' The range runs over head(0), the row count, so the check also requires exactly four
        ' rows.
        Assert.Equal({0S, 0S, 0S, 4S}, Enumerable.Range(0, head(0)).Select(Function(i) BitConverter.ToInt16(head, 168 + i * 24)))
    End Sub

    <Fact>
    Public Sub ExportToTextThenImportBringsTheTableBack()
        Dim ws As String = TestData.Sample()
        Dim file As String = IO.Path.Combine(ws, "table001.txt")
        Using list As Form1 = OpenList(ws)
            list.ListBox1.SelectedIndex = 0
            ' The save dialog gets the file path in its name box and then Save. "OK" closes the
            ' box that follows.
            Using New Answerer("*=" & file & "|Save", "OK")
                list.ExportToCSVMenuItem.PerformClick()
            End Using
        End Using
        ' The export writes a "1,1" first line, then one "row,value" line per row, each ending in
        ' CRLF.
        Assert.Equal("1,1" & vbCrLf & "1,100000" & vbCrLf & "2,250000" & vbCrLf & "3,5000" & vbCrLf, IO.File.ReadAllText(file))
        ' Changing row 2's value in the text file lets the import be checked against the cell
        ' file.
        IO.File.WriteAllText(file, IO.File.ReadAllText(file).Replace("250000", "275000"))
        Using list As Form1 = OpenList(ws)
            list.ListBox1.SelectedIndex = 0
            Using New Answerer("*=" & file & "|Open", "OK")
                list.ImportFromCSVMenuItem.PerformClick()
            End Using
        End Using
        Assert.Equal({100000.0F, 275000.0F, 5000.0F}, Cells(ws, "001"))
    End Sub

    <Fact>
    Public Sub ExportThroughExcelThenImportBringsTheTableBack()
        Dim ws As String = TestData.Sample()
        Dim file As String = IO.Path.Combine(ws, "table001.xls")
        Using list As Form1 = OpenList(ws)
            list.ListBox1.SelectedIndex = 0
            list.ExportToExcelMenuItem.PerformClick()
            ' Export shows a form whose title starts with "Excel". Its first menu's first item
            ' saves through a file dialog, which the Answerer fills in.
            Dim excel As Form = Application.OpenForms.Cast(Of Form).Single(Function(f) f.Text.StartsWith("Excel"))
            Dim saveAs = CType(excel.MainMenuStrip.Items(0), ToolStripMenuItem).DropDownItems(0)
            Using New Answerer("*=" & file & "|Save")
                saveAs.PerformClick()
            End Using
            excel.Close()
        End Using
        ' That save writes tab-separated lines in the same layout as the CSV export.
        Assert.Equal({"1" & vbTab & "1", "1" & vbTab & "100000", "2" & vbTab & "250000", "3" & vbTab & "5000"}, IO.File.ReadAllLines(file))
        ' Changing row 3's 5000 to 6000 lets the import be checked in the third cell.
        IO.File.WriteAllText(file, IO.File.ReadAllText(file).Replace(vbTab & "5000", vbTab & "6000"))
        Using list As Form1 = OpenList(ws)
            list.ListBox1.SelectedIndex = 0
            Using New Answerer("*=" & file & "|Open", "OK")
                list.ImportFromExcelMenuItem.PerformClick()
            End Using
        End Using
        Assert.Equal({100000.0F, 250000.0F, 6000.0F}, Cells(ws, "001"))
    End Sub

    ''' <summary>The text of this job's printout through TestData.Printout: of the PDFs that landed meanwhile, the one
    ''' holding mark (another test's late print job may land in the same window).</summary>
    Private Shared Function Printout(ByVal print As Action, ByVal mark As String) As String
        ' Printouts land as PDFs in the PDF folder under HOME. Listing that folder beforehand lets
        ' only files that are new after the job be examined.
        Dim pdfDir As String = IO.Path.Combine(Environment.GetEnvironmentVariable("HOME"), "PDF")
        Dim before As String() = If(IO.Directory.Exists(pdfDir), IO.Directory.GetFiles(pdfDir), New String() {})
        ' Nothing is returned when TestData.Printout yields Nothing, and the folder is then not
        ' read again.
        If TestData.Printout(print) Is Nothing Then Return Nothing
        ' Of the new PDFs, the first whose text contains mark is returned, or Nothing if none
        ' does.
        Return IO.Directory.GetFiles(pdfDir).Except(before).Select(AddressOf TestData.PdfText).FirstOrDefault(Function(t) t.Contains(mark))
    End Function

    <Fact>
    Public Sub PrintsTheSelectedTablesGrid()
        Dim ws As String = TestData.Sample()
        Dim text As String = Printout(
            Sub()
                ' "Yes" and "OK" answer the boxes the print job raises, in that order.
                Using list As Form1 = OpenList(ws), a As New Answerer("Yes", "OK")
                    ' With a table selected, Print produces that table's grid, one line per row.
                    list.ListBox1.SelectedIndex = 0
                    list.PrintToolStripMenuItem.PerformClick()
                End Using
            End Sub, "Table: 001")
        Assert.NotNull(text)
        Assert.Contains("Table: 001 Land rate per acre by land use", text)
        Assert.Contains("Row 01 PER ACRE |01: 100000", text)
        Assert.Contains("Row 02 PER ACRE |01: 250000", text)
    End Sub

    <Fact>
    Public Sub PrintsTheListOfAllTables()
        Dim ws As String = TestData.Sample()
        Dim text As String = Printout(
            Sub()
                Using list As Form1 = OpenList(ws), a As New Answerer("Yes", "OK")
                    ' With nothing selected, Print lists all tables instead, under description and
                    ' creation date columns.
                    list.ListBox1.ClearSelected()
                    list.PrintToolStripMenuItem.PerformClick()
                End Using
            End Sub, "Table Description                               Creation Date")
        Assert.NotNull(text)
        Assert.Contains(" 001         Land rate per acre by land use", text)
    End Sub
End Class
