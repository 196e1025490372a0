' Prints a three-row page header and handles the main form's print, preview, list and window
' events. Each Print and Preview menu handler sets the report letter in which_to_print and the
' doing_preview flag, zeroes that report's counters where it has any, and then calls
' Process_Print_Button. Child windows are found by their Tag: formNotOpen and getForm search
' OwnedForms, so a window is created once and later requests activate it instead. Minimizing hides
' all owned forms and restoring shows them again, driven both by the menu's MinimizeStateChange
' event and by this form's SizeChanged.
Imports System.Drawing.Printing

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

Public Sub Print_Top_Header(ByRef e, ByRef yPos, ByRef count, ByRef leftMargin, ByRef topMargin, ByRef blackPen)

    Try
        line = Space(30) & "X Y Z   U N I V E R S   S Y S T E M (c) 1986-2012" & Space(8) & "Ver " & rtn.z_rpt_version

        ' Each row's y is topMargin plus count row heights, and count grows after every row, so
        ' the caller's ByRef count ends three rows further on; e.g. topMargin 100, count 0 and a
        ' 15-unit font place rows at 100, 115 and 130, and count returns as 3.
        yPos = topMargin + count * printFont.GetHeight(e.Graphics)
        what_page_to_print()
        ' Drawing depends on do_i_print_this_page, which what_page_to_print refreshes before each
        ' row, but count advances either way, so a row on a skipped page still takes up its space.
        If do_i_print_this_page Then e.Graphics.DrawString(line, printFont, Brushes.Black, leftMargin, yPos, New StringFormat())
        count += 1
        ' The second row puts the date, the user name and the time in one line, spaced apart by
        ' fixed runs of blanks.
        line = DateString & Space(41) & univers_user_name & Space(42) & TimeString

        yPos = topMargin + count * printFont.GetHeight(e.Graphics)
        what_page_to_print()
        If do_i_print_this_page Then e.Graphics.DrawString(line, printFont, Brushes.Black, leftMargin, yPos, New StringFormat())
        count += 1
        yPos = topMargin + count * printFont.GetHeight(e.Graphics)
        what_page_to_print()
        ' The third row is a rule 775 units long, drawn from the left margin.
        If do_i_print_this_page Then e.Graphics.DrawLine(blackPen, leftMargin, yPos, leftMargin + 775, yPos)
        count += 1   ' leaving an empty line after the heading
    Catch ex As Exception
        ' On an error the message is shown and count keeps whatever rows had already been added.
        MsgBox("Print_Top_Header rtn failed: " & ex.ToString)
    End Try


End Sub

Private Sub PrintDetailToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintDetailToolStripMenuItem.Click
    doing_preview = False
    ' Letter d picks the detail report; print_nf_card and print_nf_item are zeroed before each
    ' detail run, whether printed or previewed.
    which_to_print = "d"
    print_nf_card = 0
    print_nf_item = 0
    Process_Print_Button()
End Sub

Private Sub PrintSummaryToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintSummaryToolStripMenuItem.Click
    doing_preview = False
    ' The summary and formats reports reset no counters; only the letter and the preview flag are
    ' set.
    which_to_print = "s"
    Process_Print_Button()
End Sub

Private Sub PrintCategoricalsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintCategoricalsToolStripMenuItem.Click
    doing_preview = False
    which_to_print = "c"
    ' The categoricals report zeroes its segment and level counters before each run.
    print_nl_segment = 0
    print_nl_level = 0
    Process_Print_Button()
End Sub

Private Sub PrintFormatsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintFormatsToolStripMenuItem.Click
    doing_preview = False
    which_to_print = "f"
    Process_Print_Button()
End Sub


Private Sub PreviewDetailToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles PreviewDetailToolStripMenuItem.Click
    ' The Preview handlers repeat the Print handlers, except that doing_preview is set to True.
    doing_preview = True
    which_to_print = "d"
    print_nf_card = 0
    print_nf_item = 0
    Process_Print_Button()
End Sub

Private Sub PreviewSummaryToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles PreviewSummaryToolStripMenuItem.Click
    doing_preview = True
    which_to_print = "s"
    Process_Print_Button()
End Sub

Private Sub PreviewCategoricalsToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles PreviewCategoricalsToolStripMenuItem.Click
    doing_preview = True
    which_to_print = "c"
    print_nl_segment = 0
    print_nl_level = 0
    Process_Print_Button()
End Sub

Private Sub PreviewFormatsToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles PreviewFormatsToolStripMenuItem.Click
    doing_preview = True
    which_to_print = "f"
    Process_Print_Button()
End Sub


'****************************************************************************************************
'*** These subroutines are used to process the menu and toolbar code used to close child windows  ***
'*** when the Hour Glass Icon add-in is minimized and all child windows when maximized.           ***
'****************************************************************************************************

Private Sub MenuMinimizeStateChanged(ByVal mdiParentState As System.Windows.Forms.FormWindowState) Handles UniversMenu.MinimizeStateChange
    If mdiParentState = FormWindowState.Minimized Then
        HideOwnedForms()
    Else
        ShowOwnedForms()
    End If
End Sub

Private Sub Form1_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
    If Me.WindowState = FormWindowState.Minimized Then
        ' WindowMinimized records that this form was minimized, so owned forms are shown again
        ' only when the form is restored from that state and not on every resize.
        WindowMinimized = True
        HideOwnedForms()
    ElseIf WindowMinimized = True Then
        ShowOwnedForms()
        WindowMinimized = False
    End If
End Sub

Private Sub HideOwnedForms()
    Dim i As Integer
    For i = 0 To Me.OwnedForms.Length - 1
        Me.OwnedForms(i).Hide()
    Next
End Sub

Private Sub ShowOwnedForms()
    Dim i As Integer
    For i = 0 To Me.OwnedForms.Length - 1
        Me.OwnedForms(i).Show()
    Next
End Sub
Private Function formNotOpen(ByVal formTag As String) As Boolean
    Dim f As Integer
    For f = 0 To Me.OwnedForms.Length - 1
        ' Tag is compared with a String, so an owned form is counted as open only when its Tag
        ' matches this name.
        If Me.OwnedForms(f).Tag = formTag Then
            Return False
        End If
    Next f
    Return True
End Function

Private Function getForm(ByVal formTag As String) As Form
    ' Returns the first owned form whose Tag matches, or Nothing when none matches.
    For Each sForm As Form In OwnedForms
        If sForm.Tag = formTag Then
            Return sForm
        End If
    Next
    Return Nothing
End Function


Private Sub ModifyLink_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles ModifyLink.LinkClicked
    If ListBox1.SelectedIndex > -1 Then
        ' The editor opens only when a table is selected and UniversMenu.DailyPassword returns
        ' True.
        If UniversMenu.DailyPassword Then
            Call showEditor()
        End If
    Else
        MsgBox("No Table has been selected", MsgBoxStyle.Exclamation, "No Selection")
    End If
End Sub

Private Sub ListBox1_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListBox1.MouseDoubleClick
    If ListBox1.SelectedIndex > -1 Then
        Call displayForm()
    End If

End Sub

Private Sub displayForm()
    Dim tagname As String
    Dim factorForm As FactorDisplay
    ' The table index comes from characters 2 to 4 of the selected item's text, changed from
    ' one-based to zero-based; e.g. "012" gives nc_index 11.
    nc_index = CInt(Mid(ListBox1.SelectedItem.ToString, 2, 3)) - 1
    ' Because the tag includes the card name, each table gets its own display window, and
    ' double-clicking the same table again activates the window it already has.
    tagname = "FactorDisplay" & nc_card_name(nc_index)
    If formNotOpen(tagname) Then
        factorForm = New FactorDisplay(Me)
        Me.AddOwnedForm(factorForm)
        factorForm.Text = factorForm.Text & " - " & nc_card_name(nc_index)
        factorForm.Tag = tagname
        factorForm.Show()
    Else
        getForm(tagname).Activate()
    End If
End Sub

Private Sub showEditor()
    ' The check uses the single tag "Form2" and not the selected table, so when an editor is
    ' found, the existing one is activated and nc_index stays unchanged.
    If formNotOpen("Form2") Then
        nc_index = CInt(Mid(ListBox1.SelectedItem.ToString, 2, 3)) - 1
        editorForm = New Form2(Me)
        Me.AddOwnedForm(editorForm)
        editorForm.Label1.Text = nc_card_name(nc_index) & " Factor Editor"
        editorForm.Show()
    Else
        editorForm.Activate()
    End If
End Sub


Private Sub CategoricalsMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CategoricalsMenuItem.Click
    If formNotOpen("Form4") Then
        ' The catsForm field keeps the reference so that a later click can activate the open
        ' window.
        catsForm = New Form4(Me)
        Me.AddOwnedForm(catsForm)
        catsForm.Show()
    Else
        catsForm.Activate()
    End If
End Sub

Private Sub FormatsMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FormatsMenuItem.Click
    If formNotOpen("Form3") Then
        formatsForm = New Form3(Me)
        Me.AddOwnedForm(formatsForm)
        formatsForm.Show()
    Else
        formatsForm.Activate()
    End If
End Sub

Private Sub ExitToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ExitToolStripMenuItem.Click
    ' Exit closes the MDI parent, not only this form.
    Me.MdiParent.Close()
End Sub

End Class
