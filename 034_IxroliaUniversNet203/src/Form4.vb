''' <summary>
''' Find and Replace over the lines of the procedure open in the editor Form2.
''' </summary>
Public Class Form4

    Private form2 As Form2
    Private last_line As Integer 'the line of the last hit, 0 before the first

    Public Sub New(ByVal f As Form2)
        InitializeComponent()
        form2 = f
    End Sub

    ''' <summary>
    ''' Returns the first line from first_line on that holds the text, wrapping to line 1, or 0.
    ''' </summary>
    Private Function Find_Line(ByVal what As String, ByVal first_line As Integer) As Integer
        Dim max_line As Integer = form2.univers_data_max_tables - 1
        For i As Integer = 1 To max_line
            Dim ud As Integer = (first_line + i - 2) Mod max_line + 1
            ' The comparison ignores case, and empty lines are skipped.
            If form2.univers_data(ud) <> Nothing AndAlso InStr(form2.univers_data(ud), what, CompareMethod.Text) > 0 Then Return ud
        Next
        Return 0
    End Function

    Private Sub Select_Line(ByVal ud As Integer)
        form2.ListBox1.ClearSelected()
        ' List rows begin with a space and the line number right-aligned in four characters.
        ' FindString matches this prefix, and a miss gives -1, which leaves nothing selected.
        form2.ListBox1.SelectedIndex = form2.ListBox1.FindString(" " & RSet(Format(ud, "###0"), 4))
    End Sub

    Private Sub Remember_Find()
        ' The newest search text goes to the top of the history. Exact duplicates are not added
        ' again.
        If Not cmb_find_what.Items.Contains(cmb_find_what.Text) Then cmb_find_what.Items.Insert(0, cmb_find_what.Text)
    End Sub

    Private Sub Button_Find_Next_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Find_Next.Click
        If cmb_find_what.Text.Length = 0 Then Exit Sub
        Remember_Find()
        Dim ud As Integer = Find_Line(cmb_find_what.Text, last_line + 1)
        If ud = 0 Then
            MsgBox("""" & cmb_find_what.Text & """ was not found.", MsgBoxStyle.Information, "Find")
        Else
            last_line = ud
            Select_Line(ud)
        End If
    End Sub

    Private Sub Button_Replace_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Replace.Click, Button_Replace_All.Click
        If cmb_find_what.Text.Length = 0 Then Exit Sub
        Remember_Find()
        Dim count As Integer = 0
        ' Replace starts at the line Find Next selected.
        Dim ud As Integer = Find_Line(cmb_find_what.Text, Math.Max(last_line, 1))
        If sender Is Button_Replace_All Then ud = 1
        ' Replace All walks forward to the last line without wrapping. A result of 0 (no match)
        ' skips the loop entirely.
        Do While ud > 0 And ud < form2.univers_data_max_tables
            If form2.univers_data(ud) <> Nothing AndAlso InStr(form2.univers_data(ud), cmb_find_what.Text, CompareMethod.Text) > 0 Then
                form2.univers_data(ud) = Replace(form2.univers_data(ud), cmb_find_what.Text, txt_replace_with.Text, , , CompareMethod.Text)
                count += 1
                last_line = ud
            End If
            If sender Is Button_Replace Then Exit Do
            ud += 1
        Loop
        If count > 0 Then
            ' The edit is flagged on Form2, its list is redrawn, and the last replaced line is
            ' selected again.
            form2.something_changed = True
            form2.Repopulate_ListBox()
            Select_Line(last_line)
        End If
        ' A single successful Replace shows no message. Replace All always reports its count.
        If sender Is Button_Replace_All Or count = 0 Then MsgBox(count & " line(s) replaced.", MsgBoxStyle.Information, "Replace")
    End Sub

    Private Sub Button_Close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Close.Click
        Me.Close()
    End Sub
End Class
