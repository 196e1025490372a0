Imports System.IO

''' <summary>
''' Runs an import table: reads a fixed-column input file, finds each record's parcel by its
''' PARCEL ID (line 1 of the table, card 1 item 2, key 2) and writes the other fields, converted
''' by their factor type, into the parcel's cards. A value outside its limits takes the default.
''' </summary>
Public Class Form3

    Private main_form As Form1
    Private rtn As Routines
    Private table As Form2 'holds and decodes the import table's lines
    ''' <summary>
    ''' Set by Quit and checked once per input line in Import_File, which runs on the UI thread and
    ''' lets the click through only by calling Application.DoEvents.
    ''' </summary>
    Private quit_requested As Boolean

    Public Sub New(ByVal f As Form1)
        InitializeComponent()
        main_form = f
        rtn = f.rtn
        table = New Form2(f)
    End Sub

    Private Sub Form3_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The title and the default input name both carry main_form.ul as three digits, so 7 gives
        ' the name "U811N007.TXT" inside MyPath.
        Me.Text = Me.Text & " - " & Format(main_form.ul, "000")
        txt_input_file.Text = main_form.MyPath & "\U811N" & Format(main_form.ul, "000") & ".TXT"
        table.Load_Table()
        main_form.Validate_Using_Cards()
    End Sub

    Private Sub Button_Browse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Browse.Click
        OpenFileDialog1.FileName = txt_input_file.Text
        ' A cancelled dialog leaves the path unchanged.
        If OpenFileDialog1.ShowDialog(Me) = DialogResult.OK Then txt_input_file.Text = OpenFileDialog1.FileName
    End Sub

    Private Sub Button_Quit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Quit.Click
        quit_requested = True
        ' While an import runs, Start is disabled, so Quit only sets the flag and the import stops
        ' before its next line; otherwise the form closes at once.
        If Not Button_Start.Enabled Then Exit Sub
        Me.Close()
    End Sub

    Private Sub Button_Start_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Start.Click
        If Not File.Exists(txt_input_file.Text) Then
            MsgBox("Cannot find the input file " & txt_input_file.Text, MsgBoxStyle.Exclamation, "Input File Not Found")
            Exit Sub
        End If
        ' Keeping Start disabled stops a second import from starting through DoEvents, and it
        ' tells Quit that an import is running.
        Button_Start.Enabled = False
        quit_requested = False
        Import_File(txt_input_file.Text)
        Button_Start.Enabled = True
    End Sub

    ''' <summary>
    ''' Imports every line of the input file; returns the number of parcels updated.
    ''' </summary>
    Friend Function Import_File(ByVal input_pathfile As String) As Integer
        Dim abort As Object = 0, eofile As Object = 0, max_rcds As Object = 0
        Dim not_found As Object = False, series_present As Object = False
        Dim updated, missing, read_count As Integer
        Try
            ' The whole file is read at once with code page 1252, and its line count sets the
            ' progress range.
            Dim lines() As String = File.ReadAllLines(input_pathfile, System.Text.Encoding.GetEncoding(1252))
            ' The base card and every card the import writes are opened.
            Array.Clear(rtn.card_type, 0, rtn.card_type.Length)
            ' card_type is zeroed first so that IndexOf sees no stale types, and slot 0 always
            ' holds card 1.
            rtn.card_type(0) = 1
            Dim c As Integer = 1
            For ud As Integer = 2 To LastLine()
                Decode_Line(ud)
                If table.ud_card_type > 1 And Array.IndexOf(rtn.card_type, table.ud_card_type) < 0 And c <= 8 Then
                    rtn.card_type(c) = table.ud_card_type
                    c += 1
                End If
            Next
            ' Using Math.Max keeps the maximum at 1 or more, even for an empty file.
            ProgressBar1.Maximum = Math.Max(lines.Length, 1)
            Decode_Line(1)
            For Each input_line As String In lines
                If quit_requested Then Exit For
                read_count += 1
                ' With a width of 5, "A12  " becomes "A12" followed by two null characters.
                Dim key As String = Routines.Pad_With_Nulls(RTrim(Mid(input_line, table.ud_data_starting_pos, table.ud_data_field_size)), table.ud_data_field_size)
                rtn.Btrieve_Normal_Read(5, abort, eofile, 2, key, max_rcds, not_found, 1, series_present)
                ' Nothing is written for a missing parcel; it only shows in the status count.
                If not_found Or rtn.DBuf(1) Is Nothing Then
                    missing += 1
                Else
                    For ud As Integer = 2 To LastLine()
                        Decode_Line(ud)
                        Put_Field(Mid(input_line, table.ud_data_starting_pos, table.ud_data_field_size))
                    Next
                    ' All fields go into DBuf first, and then each parcel is written once.
                    rtn.Btrieve_Update(abort, eofile, 2, key, main_form.selfil_line(main_form.u011_current_selfil), 1, series_present)
                    updated += 1
                End If
                Decode_Line(1)
                ProgressBar1.Value = read_count
                lbl_status.Text = "Read " & read_count & "   Updated " & updated & "   Not found " & missing
                Application.DoEvents()
            Next
        Catch ex As Exception
            MsgBox("Import_File rtn failed: " & ex.ToString)
        Finally
            ' The close runs after a normal end, a quit or an exception.
            rtn.Btrieve_Close(abort, eofile)
        End Try
        Return updated
    End Function

    Private Function LastLine() As Integer
        Dim ud As Integer = 1
        Do While table.univers_data(ud + 1) <> Nothing
            ud += 1
        Loop
        Return ud
    End Function

    Private Sub Decode_Line(ByVal ud As Integer)
        ' Every ud_ item read in this class comes from the line most recently decoded here.
        table.ud = ud
        table.Update_ud_Items_From_Table()
    End Sub

    ''' <summary>
    ''' Writes one input field into its card at the factor's position. The format byte holds the
    ''' implied decimals, plus 128 when the field is packed (two digits a byte, sign in the last
    ''' half byte).
    ''' </summary>
    Private Sub Put_Field(ByVal field As String)
        Dim card As Integer = table.ud_card_type
        Dim item As Integer = table.ud_item_nr
        If rtn.DBuf(card) Is Nothing Then Exit Sub 'the parcel has no such card
        ' The nf_ arrays are zero-based, while card and item numbers start at 1.
        Dim nf_type As Byte = main_form.nf_type(card - 1, item - 1)
        Dim nf_size As Integer = main_form.nf_size(card - 1, item - 1)
        ' Format 130 is 128 + 2, which means packed with two decimals.
        Dim decimals As Integer = table.ud_data_format And 127
        Dim value As Double
        Dim bytes As String
        If nf_type = 1 Then
            bytes = Routines.Pad_With_Nulls(RTrim(field), nf_size)
            ' Text values are compared with the limits as strings, after padding, and then cut to
            ' nf_size.
            If bytes < table.ud_low_limit Or bytes > table.ud_high_limit Then bytes = table.ud_default_limit
            bytes = Strings.Left(bytes, nf_size)
        Else
            If table.ud_data_format >= 128 Then
                Dim digits As String = ""
                For Each ch As Char In field
                    ' Padding keeps bytes below 16 at two digits, so bytes 12 34 5D give "12345D".
                    digits &= Hex(Asc(ch)).PadLeft(2, "0"c)
                Next
                ' That "12345D" yields 12345, and its last digit D makes it -12345.
                value = Val(Strings.Left(digits, digits.Length - 1))
                If Strings.Right(digits, 1) = "D" Then value = -value
            Else
                value = Val(field)
            End If
            ' Scaling happens only when the text has no point, so 12345 with two decimals gives
            ' 123.45, while "123.45" stays as it is.
            If InStr(field, ".") = 0 Then value = value / 10 ^ decimals
            If value < table.ud_low_limit Or value > table.ud_high_limit Then value = table.ud_default_limit
            Select Case nf_type
                Case 2
                    ' A value outside Short range raises OverflowException, which ends the whole
                    ' import in Import_File's handler.
                    bytes = Routines.Convert_Integer_to_String(CShort(value))
                Case 3
                    bytes = Routines.Convert_Single_to_String(CSng(value))
                Case 4
                    bytes = Routines.Convert_Double_to_String(value)
                Case 5, 7
                    bytes = Chr(CInt(value))
                Case 9
                    bytes = Routines.Convert_True_Integer_to_String(CInt(value))
                Case Else
                    ' Any other type leaves the card unchanged.
                    Exit Sub
            End Select
        End If
        ' Mid uses nf_pos as a 1-based offset and overwrites only as many characters as the
        ' converted value has.
        Mid(rtn.DBuf(card), main_form.nf_pos(card - 1, item - 1), bytes.Length) = bytes
    End Sub
End Class
