Imports Ixrolia.Univers.Net401
Imports System.Windows.Forms

''' <summary>
''' Net401 Cross Tabs: a definition run over the selected parcels and printed.
''' </summary>
Public Class Net401Tests

    ''' <summary>Definition 1: NEIGHBORHOOD (breaks 0-6) by LAND_USE (breaks 0-5), counts, TOTAL_VALUE as the third factor.</summary>
    Private Shared Function Definition() As String
        ' Each entry is 433 characters. It holds a 2-byte first factor (card 1 item 12) and its 7
        ' breaks as 30-character null-padded texts. Then come the second factor (card 1 item 13)
        ' at 213 with 6 breaks, a 30-character description, 7 characters starting with 1, and the
        ' 2-byte third factor (card 1 item 18): 2+210+2+180+30+7+2 = 433.
        Dim d As String = Chr(1) & Chr(12)
        For b As Integer = 0 To 6
            d &= Routines.Pad_With_Nulls(CStr(b), 30)
        Next
        d &= Chr(1) & Chr(13)
        For b As Integer = 0 To 5
            d &= Routines.Pad_With_Nulls(CStr(b), 30)
        Next
        Return d & Routines.Pad_With_Nulls("BY NEIGHBORHOOD", 30) & "1      " & Chr(1) & Chr(18)
    End Function

    <Fact>
    Public Sub RunCountsTheParcelsByBothFactorsAndPrintsTheTable()
        Dim uv As Routines = TestData.Workstation(TestData.Sample())
        ' An empty entry is also 433 characters, with 424 nulls in place of factors, breaks and
        ' description. The file holds the definition followed by 14 empty entries, 15 in all.
        Dim blank As String = StrDup(424, Chr(0)) & "1      " & Chr(0) & Chr(0)
        IO.File.WriteAllText(uv.z_data_path & "U401NX" & uv.z_ver & uv.z_user, Definition() & String.Concat(Enumerable.Repeat(blank, 14)), System.Text.Encoding.GetEncoding(1252))
        ' Form1 lists the definitions, and its MainMenu gets a throwaway parent form.
        Dim list As New Form1(uv, New Ixrolia.Univers.MainMenu(New Windows.Forms.Form, uv, Nothing))
        list.Show()
        list.sel.SetSelection("001")
        ' Printout runs the action and returns the PDF it printed. With preview off the run prints
        ' directly, and Answerer answers up to three message boxes.
        Dim pdf As String = TestData.Printout(Sub()
                                                  Using run As New Form4(list, list.sel.selfil_mods), answers As New Answerer("OK", "OK", "OK")
                                                      run.Show()
                                                      run.CheckBoxPreview.Checked = False
                                                      run.Button_Start.PerformClick()
                                                  End Using
                                              End Sub)
        list.Close()
        Dim text As String = TestData.PdfText(pdf)
        Assert.Contains("Report Contains 10 Records", text)
        ' Neighbourhoods 1 and 3 by land use 1 (residential) and 2 (commercial): 4+1, 2 and 3 parcel records.
        Assert.Matches("1 +-2 +1 \| +\| +4 +\| +1 +\|", text)
        Assert.Matches("Column Total +1 \| +\| +6 +\| +4 +\|", text)
        ' The third factor's range runs from the smallest TOTAL_VALUE read (parcel 7) to the largest (parcel 5).
        Assert.Matches("Total_Value +158000\.00 +1860000\.00", text)
    End Sub

    <Fact>
    Public Sub PrintsEveryPageOfTheChosenRange()
        Dim uv As Routines = TestData.Workstation(TestData.Sample())
        ' Two copies of the definition and 13 empty entries, 15 in all.
        IO.File.WriteAllText(uv.z_data_path & "U401NX" & uv.z_ver & uv.z_user, Definition() & Definition() & String.Concat(Enumerable.Repeat(StrDup(424, Chr(0)) & "1      " & Chr(0) & Chr(0), 13)), System.Text.Encoding.GetEncoding(1252))
        Dim list As New Form1(uv, New Ixrolia.Univers.MainMenu(New Windows.Forms.Form, uv, Nothing))
        list.Show()
        list.sel.SetSelection("001")
        ' PageCounter becomes the print controller, so the pages are counted rather than sent to a
        ' printer.
        Dim printed As New PageCounter
        Using run As New Form4(list, list.sel.selfil_mods)
            run.Show()
            run.CheckBoxPreview.Checked = False
            run.PrintDocument1.PrintController = printed
            ' the print dialog asks for pages 1-2: both entries, one page each
            Dim t As New Timer With {.Interval = 200}
            AddHandler t.Tick, Sub()
                                   Dim dlg As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(w) w.Text = "Print")
                                   If dlg Is Nothing Then Exit Sub
                                   t.Stop()
                                   Dim range As GroupBox = dlg.Controls.OfType(Of GroupBox).First(Function(g) g.Text = "Print range")
                                   range.Controls.OfType(Of RadioButton).First(Function(r) r.Text = "Pa&ges").Checked = True
                                   range.Controls.OfType(Of TextBox).First().Text = "1"
                                   range.Controls.OfType(Of TextBox).Last().Text = "2"
                                   dlg.Controls.OfType(Of Button).First(Function(b) b.Text = "OK").PerformClick()
                               End Sub
            t.Start()
            run.Button_Start.PerformClick()
            t.Dispose()
        End Using
        list.Close()
        Assert.Equal(2, printed.Pages)
    End Sub

    ''' <summary>Types into a box the way a user does: focus, text, then on to the next box (Leave keeps it).</summary>
    Private Shared Sub Type(ByVal box As Control, ByVal value As String, ByVal nextBox As Control)
        ' DoEvents after each focus change lets the Enter and Leave handlers run, so the box's
        ' Leave handling sees the new text before the next box takes focus.
        box.Focus() : Application.DoEvents()
        box.Text = value
        nextBox.Focus() : Application.DoEvents()
    End Sub

    Private Shared Sub Choose(ByVal combo As ComboBox, ByVal item As Integer)
        ' This picks the entry that starts with the number followed by a space, so 13 picks "13
        ' ..." but not "130 ...". If none matches, FindIndex gives -1 and the combo is left with
        ' no selection.
        combo.SelectedIndex = combo.Items.Cast(Of Object).ToList.FindIndex(Function(x) x.ToString.StartsWith(item & " "))
    End Sub

    <Fact>
    Public Sub DescriptionTypedEditedInForm2AndSavedAsTheRecord()
        Dim uv As Routines = TestData.Workstation(TestData.Sample())
        Dim list As New Form1(uv, New Ixrolia.Univers.MainMenu(New Windows.Forms.Form, uv, Nothing))
        list.Show()
        ' Typing a description into the second row makes record 2 the entry to edit.
        list.DataGridView1.CurrentCell = list.DataGridView1.Rows(1).Cells(1)
        list.DataGridView1.CurrentCell.Value = "LAND USE BY NBHD"
        Dim edited As Boolean
        Dim timer As New Timer With {.Interval = 100}
        ' The tick finds Form2 among the open forms and fills it once, with edited guarding
        ' against a second pass. It then presses OK.
        AddHandler timer.Tick, Sub()
                                   Dim ed As Form2 = Application.OpenForms.OfType(Of Form2).FirstOrDefault
                                   If ed Is Nothing OrElse Not ed.Visible OrElse edited Then Exit Sub
                                   edited = True : timer.Stop()
                                   ' The factors are 13 first, 12 second and 18 third. The breaks
                                   ' are typed out of order (5, 2, 9 and 3, 1) so the test can see
                                   ' them saved sorted.
                                   Choose(ed.cbo_srch_item_nr1, 13)
                                   Choose(ed.cbo_srch_item_nr2, 12)
                                   Choose(ed.cbo_srch_item_nr3, 18)
                                   Type(ed.txt_vertical_break1, "5", ed.txt_vertical_break2)
                                   Type(ed.txt_vertical_break2, "2", ed.txt_vertical_break3)
                                   Type(ed.txt_vertical_break3, "9", ed.txt_horizontal_break1)
                                   Type(ed.txt_horizontal_break1, "3", ed.txt_horizontal_break2)
                                   Type(ed.txt_horizontal_break2, "1", ed.cb_frequency1)
                                   ' The frequency choice moves from the first box to the second,
                                   ' which is saved as " 2" in place of the "1" in the 7-character
                                   ' field.
                                   ed.cb_frequency1.Checked = False : ed.cb_frequency2.Focus() : Application.DoEvents()
                                   ed.cb_frequency2.Checked = True : ed.ButtonOK.Focus() : Application.DoEvents()
                                   ed.ButtonOK.PerformClick()
                               End Sub
        timer.Start()
        list.ModifyMenuItem.PerformClick()
        timer.Dispose()
        list.SaveToolStripMenuItem.PerformClick()
        list.Close()
        Dim data As String = IO.File.ReadAllText(uv.z_data_path & "U401NX" & uv.z_ver & uv.z_user, System.Text.Encoding.GetEncoding(1252))
        ' The saved file holds 15 entries of 433 characters, so record 2 starts at 434 and record
        ' 3 at 867.
        Assert.Equal(15 * 433, data.Length)
        Dim rec As String = Mid(data, 434, 433)
        Assert.Equal(Chr(1) & Chr(13), Mid(rec, 1, 2))
        ' The first factor is 13, with its breaks sorted to 2, 5, 9 and the four unused breaks
        ' blank after WipeOut and Trim.
        Assert.Equal({"2", "5", "9", "", "", "", ""}, Enumerable.Range(0, 7).Select(Function(b) Routines.WipeOut(Mid(rec, b * 30 + 3, 30)).Trim).ToArray)
        Assert.Equal(Chr(1) & Chr(12), Mid(rec, 213, 2))
        Assert.Equal({"1", "3", "", "", "", ""}, Enumerable.Range(0, 6).Select(Function(b) Routines.WipeOut(Mid(rec, b * 30 + 215, 30)).Trim).ToArray)
        Assert.Equal("LAND USE BY NBHD", Routines.WipeOut(Mid(rec, 395, 30)).Trim)
        ' Bytes 425-433 hold the frequency text and the third factor, card 1 item 18.
        Assert.Equal(" 2     " & Chr(1) & Chr(18), Mid(rec, 425, 9))
        ' Record 3 is left as an empty entry.
        Assert.Equal(StrDup(424, Chr(0)) & "1      " & Chr(0) & Chr(0), Mid(data, 867, 433))
    End Sub
    <Fact>
    Public Sub BreakZeroIsSortedWithTheOtherBreaks()
        Dim uv As Routines = TestData.Workstation(TestData.Sample())
        Dim list As New Form1(uv, New Ixrolia.Univers.MainMenu(New Windows.Forms.Form, uv, Nothing))
        list.Show()
        list.DataGridView1.CurrentCell = list.DataGridView1.Rows(1).Cells(1)
        list.DataGridView1.CurrentCell.Value = "LAND USE BY NBHD"
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick, Sub()
                                   Dim ed As Form2 = Application.OpenForms.OfType(Of Form2).FirstOrDefault
                                   If ed Is Nothing OrElse Not ed.Visible Then Exit Sub
                                   timer.Stop()
                                   Choose(ed.cbo_srch_item_nr1, 13)
                                   Choose(ed.cbo_srch_item_nr2, 12)
                                   Choose(ed.cbo_srch_item_nr3, 18)
                                   ' The break 10 is typed before 0, and the saved breaks put 0
                                   ' first, then 10.
                                   Type(ed.txt_vertical_break1, "10", ed.txt_vertical_break2)
                                   Type(ed.txt_vertical_break2, "0", ed.ButtonOK)
                                   ed.ButtonOK.PerformClick()
                               End Sub
        timer.Start()
        list.ModifyMenuItem.PerformClick()
        timer.Dispose()
        list.SaveToolStripMenuItem.PerformClick()
        list.Close()
        Dim rec As String = Mid(IO.File.ReadAllText(uv.z_data_path & "U401NX" & uv.z_ver & uv.z_user, System.Text.Encoding.GetEncoding(1252)), 434, 433)
        Assert.Equal({"0", "10", "", "", "", "", ""}, Enumerable.Range(0, 7).Select(Function(b) Routines.WipeOut(Mid(rec, b * 30 + 3, 30)).Trim).ToArray)
    End Sub

    <Fact>
    Public Sub RunCountsAnEntryWhoseBreaksTheEditorKeptAtTheFront()
        Dim uv As Routines = TestData.Workstation(TestData.Sample())
        ' This is an entry as the editor saves it: land use (item 13) first with its breaks 2, 5,
        ' 9 at the front, then neighbourhood (item 12) with breaks 1, 3.
        Dim d As String = Chr(1) & Chr(13)
        For Each b As String In {"2", "5", "9", "", "", "", ""} : d &= Routines.Pad_With_Nulls(b, 30) : Next
        d &= Chr(1) & Chr(12)
        For Each b As String In {"1", "3", "", "", "", ""} : d &= Routines.Pad_With_Nulls(b, 30) : Next
        d &= Routines.Pad_With_Nulls("LAND USE BY NBHD", 30) & "1      " & Chr(1) & Chr(18)
        IO.File.WriteAllText(uv.z_data_path & "U401NX" & uv.z_ver & uv.z_user, d & String.Concat(Enumerable.Repeat(StrDup(424, Chr(0)) & "1      " & Chr(0) & Chr(0), 14)), System.Text.Encoding.GetEncoding(1252))
        Dim list As New Form1(uv, New Ixrolia.Univers.MainMenu(New Windows.Forms.Form, uv, Nothing))
        list.Show()
        list.sel.SetSelection("001")
        Dim pdf As String = TestData.Printout(Sub()
                                                  Using run As New Form4(list, list.sel.selfil_mods), answers As New Answerer("OK", "OK", "OK")
                                                      run.Show()
                                                      run.CheckBoxPreview.Checked = False
                                                      run.Button_Start.PerformClick()
                                                  End Using
                                              End Sub)
        list.Close()
        Dim text As String = TestData.PdfText(pdf)
        ' Land use 2-5 by neighbourhood 1-3: the one commercial parcel of neighbourhood 1; 5-9 holds none.
        Assert.Contains("Report Contains 1 Records", text)
        Assert.Matches("2 +-5 +1 \| +1 +\|", text)
        Assert.Matches("Column Total +1 \| +1 +\| +1", text)
    End Sub
    ''' <summary>Keeps the last page drawn, to see whether anything was printed on it.</summary>
    Private Class Page
        Inherits Drawing.Printing.PrintController
        ''' <summary>
        ''' Every page is drawn onto this one 850 by 1100 bitmap without clearing it. A new Bitmap
        ''' starts fully transparent, so any pixel with alpha above 0 was drawn.
        ''' </summary>
        Public ReadOnly Bitmap As New Drawing.Bitmap(850, 1100)
        Public Overrides Function OnStartPage(ByVal document As Drawing.Printing.PrintDocument, ByVal e As Drawing.Printing.PrintPageEventArgs) As Drawing.Graphics
            Return Drawing.Graphics.FromImage(Bitmap)
        End Function
    End Class

    <Fact>
    Public Sub PrintingFromThePreviewPrintsTheTable()
        Dim uv As Routines = TestData.Workstation(TestData.Sample())
        IO.File.WriteAllText(uv.z_data_path & "U401NX" & uv.z_ver & uv.z_user, Definition() & String.Concat(Enumerable.Repeat(StrDup(424, Chr(0)) & "1      " & Chr(0) & Chr(0), 14)), System.Text.Encoding.GetEncoding(1252))
        Dim list As New Form1(uv, New Ixrolia.Univers.MainMenu(New Windows.Forms.Form, uv, Nothing))
        list.Show()
        list.sel.SetSelection("001")
        ' passes counts EndPrint events: one for the preview's rendering and one for the print
        ' started from the dialog.
        Dim printed As New Page, passes As Integer = 0
        Using run As New Form4(list, list.sel.selfil_mods), answers As New Answerer("OK", "OK", "OK")
            run.Show()
            ' Preview is on by default.
            Assert.True(run.CheckBoxPreview.Checked)
            AddHandler run.PrintDocument1.EndPrint, Sub() passes += 1
            Dim t As New Timer With {.Interval = 200}
            AddHandler t.Tick, Sub()
                                   Dim p As PrintPreviewDialog = Application.OpenForms.OfType(Of PrintPreviewDialog).FirstOrDefault
                                   ' The tick waits for the preview dialog and for its first pass
                                   ' to finish.
                                   If p Is Nothing OrElse passes = 0 Then Exit Sub
                                   t.Stop()
                                   ' the dialog's Print button prints the document again
                                   p.BeginInvoke(New MethodInvoker(Sub()
                                                                       p.Document.PrintController = printed
                                                                       p.Document.Print()
                                                                       p.Close()
                                                                   End Sub))
                               End Sub
            t.Start()
            run.Button_Start.PerformClick()
            t.Dispose()
        End Using
        list.Close()
        Assert.Equal(2, passes)
        Dim ink As Boolean = False
        ' Every second row is scanned across all columns for a drawn pixel, and one such pixel is
        ' enough.
        For y As Integer = 0 To 1099 Step 2
            For x As Integer = 0 To 849
                If printed.Bitmap.GetPixel(x, y).A > 0 Then ink = True : Exit For
            Next
            If ink Then Exit For
        Next
        Assert.True(ink)
    End Sub
End Class
