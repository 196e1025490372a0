' Shows a list of programs named in two data files, giving each one's expected release version
' next to the version stamped on the executable on disk and flagging mismatches, and prints that
' list. On load, Load_Table builds the sorted rows in univers_data and Populate_List_Box numbers
' them into ListBox1, recording the row count that printing uses as its end marker, so the two
' must run in that order. The print and preview menu items set a flag and call
' Process_Print_Button. Each PrintPage event then runs Print_Detail, which draws the header
' through Print_Top_Header_Detail, then data rows and a footer, and asks what_page_to_print before
' every draw so pages outside the chosen range are laid out but left blank. The fields ud, line
' and the page counters carry position from one PrintPage event to the next, and BeginPrint resets
' them.
Imports System.IO
Imports System.Text
Imports System.Drawing.Printing

Public Class Form3

  Dim form1 As Form1
  Dim sr, sr2 As StreamReader      ' sr is for reading from correct two versions in same sub

  ''' <summary>
  ''' One-based row cursor: the row printed is univers_data(ud - 1), and both the list numbering and
  ''' the printed line numbers start at 1.
  ''' </summary>
  Dim ud As Int32                 ' index pointer for univers_data arraylist

  Dim univers_data_pathfile As String
  ''' <summary>
  ''' Holds the list box item count after Populate_List_Box, and Print_Detail stops once ud passes
  ''' it, so it stays 0 and nothing prints if the list was never populated.
  ''' </summary>
  Dim univers_data_max_tables As Int16
  Dim univers_data As ArrayList

  Dim MaxCode As Integer = 24   ' used again 20111003 reset used to be 8
  Dim ComCode(MaxCode) As String  ' the array is set to old index 1-8 index 0 is dummy code

  Private printFont As System.Drawing.Font
  Dim print_ud_file_id_2, print_ud_pathfile_2, print_srt_file_id_2, print_srt_pathfile_2 As String
  Dim doing_multi_pages_2 As Boolean
  Dim print_page_count_2 As Integer = 1  ' starting page number 
  Dim brk_line_count As Integer ' how many items do we want to print each screen.

  Dim return_value As String
  Dim pressed_enter_in_nr_box As Boolean
  Dim pressed_enter_in_description_box As Boolean
  Dim doing_preview As Boolean

  Dim print_page_count As Integer

  Dim line As String
  Dim set_landscape As Boolean

  ''' <summary>
  ''' Counts every page laid out, including pages skipped by the range check; it is compared against
  ''' the dialog's FromPage and ToPage.
  ''' </summary>
  Dim what_page_am_i_on = 1
  Dim do_i_print_this_page As Boolean = True

  Dim univers_user_name As String

  Dim which_to_print As String  ' scr  d = detail scr  s = short version, not used yet 20120820

  Public Sub New(ByVal f As Form1)
    ' This call is required by the Windows Form Designer.
    InitializeComponent()
    form1 = f
    ' Add any initialization after the InitializeComponent() call.

  End Sub

  Private Sub Form3_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    Load_Table()
    Populate_List_Box()

    If ListBox1.Items.Count > 0 Then
      ListBox1.SetSelected(0, True)
    End If

  End Sub


#Region "Populate control"

  Public Sub Populate_List_Box()

    Dim selected As String

    ListBox1.Items.Clear()

    ListBox1.BeginUpdate()
    ' Restart numbering so a repopulated list starts again at 1, e.g. row 7 shows as " " & "   7"
    ' & "  " & row text.
    ud = 1
    For Each selected In univers_data.ToArray()
      ListBox1.Items.Add(" " & RSet(Format(ud, "###0"), 4) & "  " & selected)
      ud = ud + 1
    Next

    ListBox1.EndUpdate()

    ' Print_Detail reads this count to know when the rows run out.
    univers_data_max_tables = ListBox1.Items.Count

  End Sub

#End Region

#Region "Loading Table from disk and sorting into arraylist"

  Public Sub Load_Table()
    Dim i As Integer = 1

    Try
      ' empty arraylist first then load

      Dim z_exe_path As String = form1.rtn.z_exe_path

      univers_data = New ArrayList

      ' Both data files hold pairs of lines, a program file name followed by its release version,
      ' and rows from the two files are merged into one list.
      univers_data_pathfile = form1.data_path & "U925NREV.DAT"

      If File.Exists(univers_data_pathfile) Then
        sr = New StreamReader(univers_data_pathfile)
        Do While Not sr.EndOfStream

          Dim program = sr.ReadLine   ' contains file
          Dim release = sr.ReadLine   ' contains release version
          ' The version is read from the executable in the program's own folder, not from the data
          ' folder.
          Dim file_version = GetFileVersion(z_exe_path & program)  ' exe

          ' LSet pads or cuts the name to 16 characters so the Courier columns line up; because
          ' the name leads the string, the Sort below orders rows by program name.
          Dim s As New StringBuilder(LSet(program, 16))  ' program first

          s.Append("  " & LSet(release, 16) & "  " & file_version)
          If s.Length < 52 Then
            s.Append(Space(52 - s.Length))
          End If

          If file_version <> release Then s.Append("Yes")

          univers_data.Add(s.ToString)

        Loop
        sr.Close()
      End If

      univers_data_pathfile = form1.data_path & "VERSINFO.TXT"
      If File.Exists(univers_data_pathfile) Then
        sr = New StreamReader(univers_data_pathfile)
        Do While Not sr.EndOfStream

          Dim program = sr.ReadLine   ' contains file
          Dim release = sr.ReadLine   ' contains release version
          Dim file_version = GetFileVersion(z_exe_path & program)  ' exe

          Dim s As New StringBuilder(LSet(program, 16))  ' program first

          s.Append("  " & LSet(release, 16) & "  " & file_version)
          If s.Length < 52 Then
            s.Append(Space(52 - s.Length))
          End If

          If file_version <> release Then s.Append("Yes")

          univers_data.Add(s.ToString)

        Loop
        sr.Close()
      End If

      ' Sorting as plain strings compares the padded program name first, then the release column.
      univers_data.Sort()


    Catch ex As Exception
      ' On any error the list keeps whatever rows were added before the failure and the form still
      ' opens.
      MsgBox("Load_Table rtn failed: " & ex.ToString)
      Exit Sub
    End Try

  End Sub

#End Region

#Region "Rountine to get version of each exe"

Private Function GetFileVersion(ByVal progpath As String) As String


    ' A missing executable yields "not found", which never equals a release string, so that row is
    ' flagged "Yes".
    If File.Exists(progpath) = True Then

        Dim info As FileVersionInfo = FileVersionInfo.GetVersionInfo(progpath)

        GetFileVersion = info.FileVersion

    Else
        GetFileVersion = "not found"

    End If

  End Function

#End Region

#Region "Print Routine code"

  Private Sub PrintToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintToolStripMenuItem.Click
    doing_preview = False
    Process_Print_Button()

  End Sub

  Private Sub PrintPreviewToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintPreviewToolStripMenuItem.Click
    doing_preview = True
    Process_Print_Button()

  End Sub

  Public Sub Process_Print_Button()

    Try

      ' Start the report at the first data row and page 1; BeginPrint repeats these resets when
      ' the document actually starts printing.
      ud = 1

      which_to_print = "d"


      print_page_count = 1  ' starting page number


      what_page_am_i_on = 1
      do_i_print_this_page = True

      Select Case which_to_print     ' depends on which control user clicked from.
        Case "d" ' detail screen
          ' Letting the user choose pages fills PrinterSettings.FromPage and ToPage, which
          ' what_page_to_print and Print_Detail use to skip pages.
          PrintDialog1.AllowSomePages = True
        Case "s" ' short after new short lay out chosen for univers printing.
          PrintDialog1.AllowSomePages = False
      End Select

      PrintDialog1.ShowHelp = True

      PrintDialog1.Document = PrintDocument1
      PrintDocument1.DocumentName = "Univers"

      If set_landscape = True Then
        PrintDocument1.DefaultPageSettings.Landscape = True ' used for multiple pages
      Else
        PrintDocument1.DefaultPageSettings.Landscape = False
      End If


      ' A monospaced font is needed because every column is aligned with Space, LSet and RSet
      ' padding.
      printFont = New System.Drawing.Font("Courier New", 7)

      If doing_preview = True Then

        PrintPreviewDialog1.Document = PrintDocument1

        ' Opens the preview at the top-left corner of the screen.
        PrintPreviewDialog1.SetDesktopLocation(0, 0)
        PrintPreviewDialog1.ShowDialog()

      Else
        Dim result As DialogResult = PrintDialog1.ShowDialog

        If result = DialogResult.OK Then
          PrintDocument1.Print()
        End If

      End If

      ' Clearing the range after each run means the next preview or print, which reads these same
      ' settings, covers all pages unless the user picks a range again.
      PrintDialog1.PrinterSettings.FromPage = 0
      PrintDialog1.PrinterSettings.ToPage = 0
      PrintDialog1.PrinterSettings.PrintRange = Printing.PrintRange.AllPages

    Catch ex As Exception
      MsgBox("Process_Print_Button rtn failed: " & ex.ToString)
      Exit Sub
    End Try

  End Sub

  Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage

    '  scr = detail scr    S = short version, not used yet 20120820

    Try


      Select Case which_to_print        ' print either detail = "d" or short = "s" report
        Case "d" ' detail screen
          Me.Print_Detail(sender, e)

        Case "s" ' short after new short lay out chosen for univers printing.

      End Select

    Catch ex As Exception
      MsgBox("PrintDocument1_PrintPage rtn failed: " & ex.ToString)
      Exit Sub
    End Try

  End Sub

  ''' <summary>
  ''' Runs at the start of each print job, so the same document can be run again, e.g. printed after
  ''' a preview, and start from row 1 instead of where the last run stopped.
  ''' </summary>
  Private Sub PrintDocument1_BeginPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles PrintDocument1.BeginPrint
    ud = 1
    print_page_count = 1
    what_page_am_i_on = 1
    do_i_print_this_page = True
  End Sub

#Region "print detail version of univers report"

  ''' <summary>
  ''' Each pass of the outer Do lays out one page. With no page range it exits after one page and
  ''' lets HasMorePages ask for the next event. With a range it keeps looping inside one event
  ''' through pages before FromPage without drawing them. For example, with pages 3 to 4 chosen,
  ''' pages 1 and 2 are skipped, page 3 is drawn and the sub returns, and the next event draws page
  ''' 4, where ToPage 4 &lt; print_page_count 5 ends the job.
  ''' </summary>
  Public Sub Print_Detail(ByRef sender As Object, ByRef e As Object)
    Try

      Dim lines_per_page As Single = 0
      Dim yPos As Single = 0
      Dim count As Integer = 0
      Dim leftMargin As Single = 10
      Dim topMargin As Single = 50
      Dim fill As String

      Dim blackPen As New Pen(Color.Black, 1)
      Dim index As Integer

      Do

        e.HasMorePages = False

        ' Rows that fit inside the margin height at this font; the data loop stops 3 rows short of
        ' it.
        lines_per_page = e.MarginBounds.Height / Me.printFont.GetHeight(e.Graphics)

        ' The header takes rows 0 to 2, so count comes back as 3 and the column headings land on
        ' row 3 with their rule on row 4.
        Print_Top_Header_Detail(e, yPos, count, leftMargin, topMargin, blackPen)


        ' on page 1:
        line = Space(1) & "Line" & Space(2) & "Program" & Space(8) & "Release Version" & Space(5) & "Your Version" & Space(3) & "Different"

        yPos = topMargin + (count * Me.printFont.GetHeight(e.Graphics))

        what_page_to_print()
        If do_i_print_this_page = True Then
          e.Graphics.DrawString(line, printFont, Brushes.Black, leftMargin, yPos, New StringFormat())
        End If

        count += 1

        yPos = topMargin + (count * Me.printFont.GetHeight(e.Graphics))

        what_page_to_print()
        If do_i_print_this_page = True Then
          e.Graphics.DrawLine(blackPen, leftMargin, yPos, leftMargin + 775, yPos)
        End If

        count += 1

        ' line doubles as the end flag: it holds the last drawn row while data remains and is set
        ' to Nothing once ud passes the row count, including for an empty list.
        If ud > Me.univers_data_max_tables Then line = Nothing
        Do While count < lines_per_page - 3 AndAlso ud <= Me.univers_data_max_tables

          ' A row that is Nothing takes no print line, but ud still advances past it.
          If univers_data(ud - 1) <> Nothing Then
            fill = Space(14)   ' what is max
            For index = 1 To MaxCode
              If Mid(univers_data(ud - 1), 1, 1) = Mid(ComCode(index), 1, 1) Then
                fill = Mid(ComCode(index), 33, 14)
                If InStr(fill, ")") = 0 Then
                  Exit For
                End If
                fill = Mid(fill, 1, InStr(fill, ")") - 1)
              End If
            Next

            line = " " & RSet(Format(ud, "###0"), 4) & Space(2) & univers_data(ud - 1)


            yPos = topMargin + (count * Me.printFont.GetHeight(e.Graphics))

            what_page_to_print()
            If do_i_print_this_page = True Then
              e.Graphics.DrawString(line, printFont, Brushes.Black, leftMargin, yPos, New StringFormat())
            End If

            count += 1

          End If
          ' Leaving the loop because the page filled keeps ud on the next unprinted row for the
          ' following page.
          ud = ud + 1

          If ud > Me.univers_data_max_tables Then
            line = Nothing
            Exit Do
          End If

        Loop

        If line <> Nothing Then
          e.HasMorePages = True
        Else
          e.HasMorePages = False
        End If

        ' print Bottom line here value has not chaged so we should still have correct number
        count = Math.Max(80, count)
        ' count was raised to at least 80 just above, so the footer rule sits at row 80 or lower,
        ' whatever the number of data rows on the page.
        yPos = topMargin + (count * Me.printFont.GetHeight(e.Graphics))

        what_page_to_print()
        If do_i_print_this_page = True Then
          e.Graphics.DrawLine(blackPen, leftMargin, yPos, leftMargin + 775, yPos)
        End If

        count += 1

        line = Space(2) & Mid("Fatal Error File", 40) & Space(75) & "Page " & LSet(Format(print_page_count, "##0"), 3)

        yPos = topMargin + (count * Me.printFont.GetHeight(e.Graphics))
        what_page_to_print()
        If do_i_print_this_page = True Then
          e.Graphics.DrawString(line, printFont, Brushes.Black, leftMargin, yPos, New StringFormat())
        End If
        ' Both counters advance once for each page laid out, whether or not it was drawn.
        what_page_am_i_on += 1
        print_page_count += 1

        If PrintDialog1.PrinterSettings.FromPage <> 0 Then
          If PrintDialog1.PrinterSettings.ToPage < print_page_count Then
            e.HasMorePages = False
            Exit Do
          End If

          If e.HasMorePages = False Then
            Exit Do
          End If

          ' Once the first page inside the range has been drawn, return so that page is sent,
          ' leaving HasMorePages to request the rest.
          If what_page_am_i_on > PrintDialog1.PrinterSettings.FromPage Then
            Exit Sub
          End If
        Else
          Exit Do
        End If

        ' Reset the layout values for the next page drawn in this same event.
        lines_per_page = 0
        yPos = 0
        count = 0
        leftMargin = 10
        topMargin = 50

      Loop

    Catch ex As Exception
      MsgBox("Print_Detail rtn failed: " & ex.ToString)
      Exit Sub
    End Try

  End Sub

#End Region

#Region "Figure out what pages to print"

  Public Sub what_page_to_print()

    Try

      ' Defaults to drawing, and FromPage 0 means no range was chosen, so every page prints.
      do_i_print_this_page = True

      If PrintDialog1.PrinterSettings.FromPage = 0 Then
        Exit Sub
      Else
        ' Draws only when FromPage <= what_page_am_i_on <= ToPage, e.g. FromPage 3 and ToPage 4
        ' draw pages 3 and 4 only.
        If PrintDialog1.PrinterSettings.FromPage <= what_page_am_i_on Then
          If PrintDialog1.PrinterSettings.ToPage >= what_page_am_i_on Then
          Else
            do_i_print_this_page = False
          End If
        Else
          do_i_print_this_page = False
        End If
      End If

    Catch ex As Exception
      MsgBox("what_page_to_print rtn failed: {0} " & ex.ToString & " ABORTING")
      Exit Sub
    End Try

  End Sub

#End Region

#Region "Detail printing text here"

  ''' <summary>
  ''' Parameters are ByRef, so the row count advanced here flows back to Print_Detail; e is late
  ''' bound as Object, so its Graphics is resolved at run time.
  ''' </summary>
  Public Sub Print_Top_Header_Detail(ByRef e As Object, ByRef yPos As Object, ByRef count As Object, ByRef leftMargin As Object, ByRef topMargin As Object, ByRef blackPen As Object)
    Dim lenx As Integer
    Dim datex As String

    Try


      ' on page 1:
      line = Space(30) & "A B C   U N I V E R S   S Y S T E M (c) 1986-2015" & Space(8) & "Ver " & form1.rtn.z_rpt_version
      yPos = topMargin + (count * Me.printFont.GetHeight(e.Graphics))

      what_page_to_print()
      If do_i_print_this_page = True Then
        e.Graphics.DrawString(line, printFont, Brushes.Black, leftMargin, yPos, New StringFormat())
      End If
      count += 1


      datex = RTrim(form1.rtn.z_user_name) & "  Module Version Listing"

      ' Centres the title within 109 characters, with the date on the left and the time on the
      ' right, e.g. a 29-character title gives (109 - 29) / 2 = 40 spaces on each side.
      lenx = ((109 - Len(datex)) / 2)

      line = DateString & Space(lenx) & datex & Space(lenx) & TimeString & ""

      yPos = topMargin + (count * Me.printFont.GetHeight(e.Graphics))
      what_page_to_print()
      If do_i_print_this_page = True Then
        e.Graphics.DrawString(line, printFont, Brushes.Black, leftMargin, yPos, New StringFormat())
      End If
      count += 1

      yPos = topMargin + (count * Me.printFont.GetHeight(e.Graphics))
      what_page_to_print()
      If do_i_print_this_page = True Then
        e.Graphics.DrawLine(blackPen, leftMargin, yPos, leftMargin + 775, yPos)
      End If

      count += 1

    Catch ex As Exception
      MsgBox("Print_Top_Header_Detail rtn failed: " & ex.ToString)
      Exit Sub
    End Try

  End Sub

#End Region

#End Region

End Class
