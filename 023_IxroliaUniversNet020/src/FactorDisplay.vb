''' <summary>
''' Lists the fields stored in Form1's nf_* tables for the entry at nc_index, and shows the
''' categories of a category-typed field on request. Load copies nc_index from Form1 and fills
''' ListBox1 with one row per field. The mouse-move and selection handlers allow only type 5 rows to
''' stay selected. A double-click on such a row reads its categories from the two random-access
''' files named by form1.rtn into a single CatsList window, which is hidden when this form is
''' minimized.
''' </summary>
Public Class FactorDisplay
    Private form1 As Form1
    Private cats As CatsList
    Private nc_index As Integer
    Public Sub New(ByVal f As Form1)

        InitializeComponent()

        form1 = f
        ' One CatsList is created per FactorDisplay and reused on every double-click, and its grid
        ' is cleared before each fill.
        cats = New CatsList()

    End Sub

    Private Sub FactorDisplay_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        nc_index = form1.nc_index
        Populate_List_Box()
    End Sub

    Private Sub FactorDisplay_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        cats.Close()
    End Sub

    Private Sub FactorDisplay_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        If WindowState = FormWindowState.Minimized Then cats.Hide()
    End Sub

    Sub Populate_List_Box()

        Dim i As Integer
        Dim t1 As String
        Dim t2 As String
        Dim t3 As String

        ListBox1.Items.Clear()

        ListBox1.BeginUpdate()

        ' Scans at most 256 slots and stops at the first empty nf_name, so fields must fill slots
        ' contiguously from 0; list row i then matches slot i, which the mouse and double-click
        ' handlers rely on.
        For i = 0 To 255
            If form1.nf_name(nc_index, i) = vbNullString Then Exit For
            Select Case form1.nf_type(nc_index, i)
                Case 0
                    t3 = "System  "
                Case 1
                    t3 = "Text    "
                Case 2
                    t3 = "Integer "
                Case 3
                    t3 = "Single  "
                Case 4
                    t3 = "Double  "
                Case 5
                    t3 = "Category"
                Case 7
                    t3 = "Byte    "
                Case 9
                    t3 = "LongInt "
                Case Else
                    t3 = "Unknown "
            End Select

            If form1.nf_type(nc_index, i) = 1 Then
                If form1.nf_format(nc_index, i) = 0 Then
                    t1 = "   Left Justified"
                Else
                    t1 = "   Right Justified"
                End If
            Else
                If form1.nf_format(nc_index, i) = 0 Then
                    t1 = " "
                Else
                    ' A non-text field with a nonzero nf_format shows that code right-aligned in
                    ' two characters, then the nr_format entry it indexes; for example, format 3
                    ' gives " 3-" followed by nr_format(3).
                    t1 = RSet(Format(form1.nf_format(nc_index, i), "##"), 2) & "-" & form1.nr_format(form1.nf_format(nc_index, i))
                End If
            End If

            If form1.nf_type(nc_index, i) = 5 Then
                ' Only category fields show nf_level_seg; the others get two blanks so the columns
                ' stay aligned.
                t2 = RSet(Format(form1.nf_level_seg(nc_index, i), "##"), 2)
            Else
                t2 = "  "
            End If
            ' The row is built from fixed-width columns: the 1-based slot number, the name padded
            ' or cut to 20 characters, the type label, size, position, level segment, factor and
            ' format text.
            ListBox1.Items.Add(" " & RSet(CStr(i + 1), 3) & Space(2) & LSet(form1.nf_name(nc_index, i), 20) & Space(1) & _
                t3 & Space(2) & RSet(CStr(form1.nf_size(nc_index, i)), 2) & Space(1) & RSet(CStr(form1.nf_position(nc_index, i)), 4) & _
                Space(2) & t2 & Space(3) & RSet(CStr(form1.nf_factor(nc_index, i)), 3) & Space(2) & LSet(t1, 23))
        Next i

        ListBox1.EndUpdate()

    End Sub

    Private Sub ListBox1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.DoubleClick
        Dim i As Integer
        Dim ct As String
        Dim ns As Integer
        Dim pos As Short
        If ListBox1.SelectedIndex > -1 Then
            cats.DataGridView1.Rows.Clear()
            Try
            FileOpen(1, form1.rtn.nl_pathfile, OpenMode.Random, OpenAccess.Read, OpenShare.Shared, 2)
            FileOpen(2, form1.rtn.nv_pathfile, OpenMode.Random, OpenAccess.Read, OpenShare.Shared, 14)
            ' nf_level_seg selects a 2-byte record in file 1 (records are 1-based, hence ns + 1)
            ' that holds the starting record in file 2, and nf_cat_levels gives how many 14-byte
            ' records to read from there.
            ns = form1.nf_level_seg(nc_index, ListBox1.SelectedIndex)
            i = form1.nf_cat_levels(nc_index, ListBox1.SelectedIndex)
            ' A field with zero levels still opens and closes both files but leaves the grid
            ' empty.
            If i > 0 Then
                FileGet(1, pos, ns + 1)
                Dim n = 0
                ct = Space(14)
                For j = pos To pos + i - 1
                    FileGet(2, ct, j, True)
                    ' Each 14-character record splits into a two-character code, converted by
                    ' Routines.Convert_String_to_Integer, and a label running from character 3;
                    ' the first column is a 0-based counter.
                    cats.DataGridView1.Rows.Add(New String() {n.ToString(), Mid(ct, 3), Routines.Convert_String_to_Integer(Mid(ct, 1, 2)).ToString})
                    n = n + 1
                Next
            End If
            Finally
            ' Runs even if a read throws, so file numbers 1 and 2 are released for the next
            ' double-click.
            FileClose(1)
            FileClose(2)
            End Try
            cats.Show()
            cats.Activate()
        End If
    End Sub

    Private Sub ListBox1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListBox1.MouseMove
        Dim ln As System.Drawing.Point = ListBox1.PointToClient(MousePosition)
        Dim ix As Integer = ListBox1.IndexFromPoint(ln)
        If ix > -1 Then
            ' The selection is cleared and then reset only on a type 5 row, so the highlight
            ' follows the mouse across category fields alone.
            ListBox1.SelectedIndex = -1
            If form1.nf_type(nc_index, ix) = 5 Then ListBox1.SelectedIndex = ix
        End If
    End Sub

    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged
        If ListBox1.SelectedIndex > -1 Then
            ' Undoes any selection of a non-category row, whether made by keyboard or click; the
            ' event that this reset raises sees -1 and does nothing.
            If form1.nf_type(nc_index, ListBox1.SelectedIndex) <> 5 Then
                ListBox1.SelectedIndex = -1
            End If
        End If
    End Sub
End Class
