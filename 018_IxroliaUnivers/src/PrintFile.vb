Imports System.Drawing.Printing
Imports System.Drawing
Imports System.Windows.Forms
Imports System.IO
Imports Microsoft.VisualBasic
Imports System


''' <summary>
''' Finds a spool file and takes its font and default image from printer.ini. It then previews or
''' prints the file and deletes it. Form feeds split pages and line feeds split lines. {{...}}
''' groups carry IMAGE, FONTNAME, FONTSIZE and LANDSCAPE commands.
''' </summary>
Public Class PrintFile

    'this application prints out UNIVERS DB files
    'ok a lil review about how this lil ol app operates
    '       1) VB.net App is loaded as PRINTER definition.
    '              This app sits in C:\splash\print.exe
    '       2) CTN printer.def file first parses the print request
    '              for parms passed thru from XML commands.
    '       3) CTN printer.def file then gets the Univers PRINT.DEFS
    '           ITEM on the first line which print.exe ignores
    '       4) CTN printer.def file then gets the PATH\GET.FILEID program
    '           on the second line which print.exe ignores  .bat file
    '           which is executed in this vbnet lil app.  This .bat file
    '           is a UniVerse pgm run result of BASIC GET.FILIEID pgm.
    '           The univers GET.FILEID psuedo printer captures .bat
    '           and creates an output file in SYS.PRINT that contains
    '           univers printer data to be printed.
    '       5) CTN printer.def file then gets the PRINTER FILEID FROM run
    '           result of PRINT.FILE PROCESSOR GET.PRINT.FILE.NAME.PROC 
    '       6) Which then launches this little lil vbnet app 
    '       7) us vb.net users think this ok understanding....
    '           until i start adding form overlay perhaps
    'About the print pathing
    '           autologon is in R:\U2\UV\ and requires a autologon.ctl file
    '                   for starters i need to run from
    '                   U62 with a /u62 sub directory .
    '                   With this vbnet program is physically located
    '                   there under PATH C:\WINNT\syswow64\autologo
    '           vbnet app always gets called from PATH:  C:\Windows\syswow64
    '                                            which is read only
    '           the XDUMP directory is in R:\U2\UV\u62 and it is Read Write
    'the last path written to is always the active path to keep writting to 


    Private WithEvents PrintDialog1 As PrintDialog
    Private WithEvents PrintDocument1 As PrintDocument
    Private WithEvents previewDlg As UniversPreview

    ''' <summary>
    ''' Set only by Chk_For_Landscape; the embedded LANDSCAPE command never changes it.
    ''' </summary>
    Private set_landscape As Boolean

    Dim textdata As String
    ''' <summary>
    ''' One reader is shared: splash.ini, printer.ini, printer.def and the print run each open and
    ''' close it in turn.
    ''' </summary>
    Dim sr As StreamReader
    Dim cmdline(1) As Object

    'global value to get name of image directory
    Dim default_image_cmd_line As String = Nothing
    Dim default_image_cmd As Object
    Dim default_image_file_id As Object
    Dim default_image_x As Object
    Dim default_image_y As Object
    Dim default_image_w As Object
    Dim default_image_h As Object

    Dim parse_image_cmd As Object
    Dim parse_image_file_id As Object
    Dim parse_image_x As Object
    Dim parse_image_y As Object
    Dim parse_image_w As Object
    Dim parse_image_h As Object
    Dim print_image_cmd As Object
    Dim print_image_file_id As Object
    Dim print_image_x As Object
    Dim print_image_y As Object
    Dim print_image_w As Object
    Dim print_image_h As Object

    Dim parse_fontname_cmd As Object
    Dim parse_fontname_name As String = Nothing

    Dim parse_fontsize_cmd As Object
    Dim parse_fontsize_point As Object

    ''' <summary>
    ''' 1-based page counter, reset in BeginPrint and raised at each form feed.
    ''' </summary>
    Dim what_page_am_i_on As Object = 1
    Dim do_i_print_this_page As Boolean = True

    Dim MyPath As String
    Dim PrintFileId As String
    Dim print_pathfile As String

    Dim default_fontname_name As Object = "Courier New"
    Dim default_fontsize_point As Object = 7

    ''' <summary>
    ''' arg1 chooses preview or print. arg2 is either /VALGEN= followed by a spool file path, or
    ''' anything else, in which case the file is found through printer.def in the current directory.
    ''' </summary>
    Public Sub New(ByVal arg1 As String, ByVal arg2 As String)
        cmdline(0) = arg1
        cmdline(1) = arg2
        PrintDialog1 = New PrintDialog
        PrintDocument1 = New PrintDocument
        previewDlg = New UniversPreview
        ' Linking the dialog to the document makes PrintDialog1.PrinterSettings the document's
        ' settings, so what_page_to_print reads the range the document prints with.
        PrintDialog1.Document = PrintDocument1
        PrintDialog1.UseEXDialog = True
        PrintDialog1.AllowSomePages = True
        PrintDialog1.ShowHelp = True
        PrintDocument1.DocumentName = "Univers Print Processing"
        previewDlg.Size = New Size(800, 600)
        previewDlg.Document = PrintDocument1
        previewDlg.Text = "Univers Print Preview"

        'ok at this point printfile is in C:\vbnetprint\printfile
        'need to read that file and get the FILE.ID that
        'makes up the file name PRINT.FILE.000, PRINT.FILE.001
        'PRINT.FILE.002, etc.
        MyPath = CurDir()
        ' For /VALGEN=C:\r.txt the spool file is C:\r.txt itself, used in place and not renamed.
        If Mid(cmdline(1), 1, 8) = "/VALGEN=" Then
            Get_Valgen_Print_File()
        Else
            PrintFileId = GetPrintFileId(MyPath)
            ' Nothing comes back when printer.def or the named file is missing or unreadable; an
            ' empty string also compares equal here. Returning leaves print_pathfile unset and
            ' skips the font defaults below.
            If PrintFileId = Nothing Then
                Exit Sub
            End If
            'check directory for file.id.wxx file  xx=0 to 99 here
            PrintFileId = ChkPrintFileId(MyPath, PrintFileId)
            print_pathfile = MyPath + "\" + PrintFileId
        End If

        'set "LEAD IN DEFAULT FONT NAME AND SIZE"
        parse_fontname_name = default_fontname_name
        ' Defaults are set before printer.ini is read, so any value it lacks stays Courier New at
        ' 7 points.
        parse_fontsize_point = default_fontsize_point
        GetDefaultFont_and_Image(MyPath)
    End Sub
    Private Sub Get_Valgen_Print_File()
        'yes a value is passed from enterprise with the full path and
        'report name.  specific to printing utl003-2-A  pathfilename
        'will look like C:\utl003x1-A_report date run_print flags.txt
        ' teir 1 indexing
        'Valuation 1 index,   lvl_idx, idx_nme, idx_val         Fname = "U003_Lvl_Ind"
        'Valuation 1 Abstract Cln_id,
        '          lvl_idx1, idx_nme1, idx_val_1, lvl_idx2, idx_nme_o, idx_val_2
        'Valuation 1 Image   pgn_id,
        print_pathfile = Mid(cmdline(1), 9)
    End Sub
    ''' <summary>
    ''' The first line of splash.ini must start EPATH=, in any case, and name the folder of
    ''' printer.ini. Only the first [Windows] section is read, up to its first empty line. A missing
    ''' file or bad value ends the sub silently, keeping whatever was set so far.
    ''' </summary>
    Private Sub GetDefaultFont_and_Image(ByVal path)
        Dim MyPrinterPath As String = Nothing
        Dim PrinterDir As String = Nothing
        Dim PrinterDefDir As String = Nothing
        Dim x As Integer = 0
        Dim PrinterDefInfo As String = path & "\splash.ini"
        Try
            If File.Exists(PrinterDefInfo) Then
                'good to go
            Else
                Exit Sub
            End If
            sr = New StreamReader(PrinterDefInfo)
            MyPrinterPath = sr.ReadLine
            sr.Close()
            If Mid(MyPrinterPath, 1, 6).ToUpper <> "EPATH=" Then
                Exit Sub
            End If
            PrinterDir = Mid(MyPrinterPath, 7)
            ' EPATH=C:\p and EPATH=C:\p\ both give C:\p\printer.ini.
            If PrinterDir.EndsWith("\") Then
                PrinterDefDir = PrinterDir + "printer.ini"
            Else
                PrinterDefDir = PrinterDir + "\" + "printer.ini"
            End If
            If File.Exists(PrinterDefDir) Then
                'good to go
            Else
                Exit Sub
            End If
            sr = New StreamReader(PrinterDefDir)
            Do While sr.Peek >= 0
                MyPrinterPath = sr.ReadLine
                If MyPrinterPath.StartsWith("[Windows]") Then
                    Do While sr.Peek >= 0
                        MyPrinterPath = sr.ReadLine
                        If MyPrinterPath.StartsWith("FONTNAME") Then
                            ' The name is the text after the first comma with its last two
                            ' characters dropped, then trimmed.
                            x = InStr(MyPrinterPath, ",", CompareMethod.Binary)
                            parse_fontname_name = Mid(MyPrinterPath, x + 1)
                            parse_fontname_name = Mid(parse_fontname_name, 1, parse_fontname_name.Length - 2)
                            parse_fontname_name = Trim(parse_fontname_name)
                        End If
                        If MyPrinterPath.StartsWith("FONTSIZE") Then
                            ' Same cut as the font name, so a line ending ,9}} gives 9.
                            x = InStr(MyPrinterPath, ",", CompareMethod.Binary)
                            parse_fontsize_point = Mid(MyPrinterPath, x + 1)
                            parse_fontsize_point = Mid(parse_fontsize_point, 1, parse_fontsize_point.Length - 2)
                            parse_fontsize_point = Trim(parse_fontsize_point)
                            ' CInt rounds a fractional size; a size that is not a number throws
                            ' and stops the section read.
                            parse_fontsize_point = CInt(parse_fontsize_point)
                        End If
                        If MyPrinterPath.StartsWith("IMAGE") Then
                            x = InStr(MyPrinterPath, "{", CompareMethod.Binary)
                            ' Starting at x + 2 skips the first { and the character after it.
                            default_image_cmd_line = Mid(MyPrinterPath, x + 2)
                            'pattern given is always IMAGE={{../../uvfcmscr/splash_images/no_blk2.gif , 655,260,     95,32 }}
                            'so simply strip off last two bracket characters to match
                            'patterm for parse routine.
                            default_image_cmd_line = Mid(default_image_cmd_line, 1, default_image_cmd_line.Length - 2)
                            If Left(default_image_cmd_line, 5) <> "IMAGE" Then
                                default_image_cmd_line = "IMAGE," & default_image_cmd_line
                            End If
                            parse_Image_Line(default_image_cmd_line)
                            default_image_file_id = parse_image_file_id
                            default_image_x = parse_image_x
                            default_image_y = parse_image_y
                            default_image_w = parse_image_w
                            default_image_h = parse_image_h
                        End If
                        ' Only a truly empty line ends the section; a line of spaces does not.
                        If MyPrinterPath = "" Then
                            Exit Do
                        End If
                    Loop
                    Exit Do
                End If
            Loop
            sr.Close()
        Catch ex As Exception
            If sr IsNot Nothing Then sr.Close()
        End Try
    End Sub
    ''' <summary>
    ''' The third line of printer.def names the spool file; the first two lines are skipped. The
    ''' name is checked against the current directory, which is also MyPath.
    ''' </summary>
    Private Function GetPrintFileId(ByVal path)
        Dim PrintFileLine As String = Nothing
        Dim PrinterDefFile As String = path & "\printer.def"
        Try
            If File.Exists(PrinterDefFile) Then
                'good to go
            Else
                MsgBox("Printer Definition file " + vbCr + Chr(34) + PrinterDefFile + Chr(34) + vbCr + " doesnt exist.  ABORTING")
                'return nothing to caller rtn
                PrinterDefFile = Nothing
                PrintFileLine = Nothing
                Return PrintFileLine
            End If
            sr = New StreamReader(PrinterDefFile)
            'read line 1, ignore, line item in printer.ini defined
            sr.ReadLine()
            'read line two, ignore, program to execute
            sr.ReadLine()
            'read line three, this is the FILE.ID which existence is verified
            PrintFileLine = sr.ReadLine()
            sr.Close()
            'check for existence of that file before proceeding and
            'producing a perfectly incorrect print.  so good to go?
            If File.Exists(PrintFileLine) Then
                'good to go
            Else
                MsgBox("Printer file " & vbCr & Chr(34) & path & "\" & PrintFileLine & Chr(34) & Chr(13) & " doesnt exist.  ABORTING")
                'return nothing to caller rtn
                PrintFileLine = Nothing
            End If
        Catch ex As Exception
            'return nothing to caller rtn
            MsgBox("GetPrintFileId process failed: {0} " + ex.ToString + " ABORTING")
        End Try
        Return PrintFileLine
    End Function
    ''' <summary>
    ''' Renames FileId to the first free FileId.wNN in MyPath and returns the new name, or Nothing
    ''' on failure. With PRINT.FILE.001.w00 and .w01 present, PRINT.FILE.001 becomes
    ''' PRINT.FILE.001.w02. No upper limit is set; at 100 the suffix is .w100.
    ''' </summary>
    Private Function ChkPrintFileId(ByVal MyPath, ByVal FileId)
        'intent is to rename FileId to FileId.w??
        'the .w is a data defined marker to this app to get the ".??" value
        'to use as page index data for (delete other markers, index values,etc)
        'while processing identified page through various overlay verifications.
        'so the goal is to examine the directory target for ??, increment by
        '1 and then rename the FileId to the incremented filename.ext
        'if the filename is not long enough, increase its length
        Dim x As Integer = 0
        Dim file_lt_100 As Boolean = False
        Try
            Dim MyFileName As String = MyPath & "\" & FileId
            Do Until file_lt_100
                If File.Exists(MyFileName + ".w" + Format(x, "00")) Then
                    x = x + 1
                Else
                    file_lt_100 = True
                End If
            Loop
            Dim NewFile As String = FileId & ".w" & Format(x, "00")
            ' RenameFile takes a bare new name, so the file stays in its folder; the old name is
            ' resolved against the current directory.
            My.Computer.FileSystem.RenameFile(FileId, NewFile)
            ChkPrintFileId = NewFile
        Catch ex As Exception
            MsgBox("ChkPrintFieldId rtn failed: {0} " + ex.ToString + " ABORTING")
            ChkPrintFileId = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Expects IMAGE,file,x,y,w,h: each of the first five fields must end in a comma, and h runs to
    ''' the end. All fields but the command are trimmed and kept as strings, so "IMAGE, a.gif
    ''' ,655,260,95,32" gives file a.gif, x 655, y 260, w 95 and h 32.
    ''' </summary>
    Private Sub parse_Image_Line(ByVal command_line)
        ' Clearing first matters because every field is built by appending.
        parse_image_cmd = Nothing
        parse_image_file_id = Nothing
        parse_image_x = Nothing
        parse_image_y = Nothing
        parse_image_w = Nothing
        parse_image_h = Nothing
        Dim x As Integer = 1
        Try
            Do Until x > Len(command_line) OrElse Mid(command_line, x, 1) = ","
                'one time only to get cmd = "IMAGE"
                parse_image_cmd &= Mid(command_line, x, 1)
                x = x + 1
            Loop
            'set up for filename to x to value of next comma
            x = x + 1
            Do Until x > Len(command_line) OrElse Mid(command_line, x, 1) = ","
                parse_image_file_id &= Mid(command_line, x, 1)
                x = x + 1
            Loop
            'Note: parse_image file name maybe has leading or trailing spaces
            'remove them right away.
            parse_image_file_id = Trim(parse_image_file_id)
            'x is current posotion = "," value
            x = x + 1
            Do Until x > Len(command_line) OrElse Mid(command_line, x, 1) = ","
                parse_image_x &= Mid(command_line, x, 1)
                x = x + 1
            Loop
            parse_image_x = Trim(parse_image_x)
            x = x + 1
            Do Until x > Len(command_line) OrElse Mid(command_line, x, 1) = ","
                parse_image_y &= Mid(command_line, x, 1)
                x = x + 1
            Loop
            parse_image_y = Trim(parse_image_y)
            x = x + 1
            Do Until x > Len(command_line) OrElse Mid(command_line, x, 1) = ","
                parse_image_w &= Mid(command_line, x, 1)
                x = x + 1
            Loop
            parse_image_w = Trim(parse_image_w)
            x = x + 1
            Do Until x > Len(command_line)
                parse_image_h &= Mid(command_line, x, 1)
                x = x + 1
            Loop
            parse_image_h = Trim(parse_image_h)

        Catch ex As Exception
            MsgBox("parse_Image_Line rtn failed: {0} " + ex.ToString + " ABORTING")
        End Try
    End Sub
    ''' <summary>
    ''' The name is everything after the first comma, trimmed, so "FONTNAME, Arial" gives "Arial".
    ''' </summary>
    Private Sub parse_Fontname_Line(ByVal command_line)
        parse_fontname_cmd = Nothing
        parse_fontname_name = Nothing
        Dim x As Integer = 1
        Try
            Do Until x > Len(command_line) OrElse Mid(command_line, x, 1) = ","
                'one time only to get cmd = "FONTNAME ="
                parse_fontname_cmd &= Mid(command_line, x, 1)
                x = x + 1
            Loop
            'x is current posotion = "," value
            x = x + 1
            Do Until x > Len(command_line)
                parse_fontname_name += Mid(command_line, x, 1)
                x = x + 1
            Loop
            parse_fontname_name = Trim(parse_fontname_name)
        Catch ex As Exception
            MsgBox("parse_Fontname_Line rtn failed: {0} " + ex.ToString + " ABORTING")
        End Try
    End Sub
    ''' <summary>
    ''' CInt rounds, so 7.5 becomes 8. Text that is not a number leaves the raw text in
    ''' parse_fontsize_point and shows a message.
    ''' </summary>
    Private Sub parse_Fontsize_Line(ByVal command_line)
        parse_fontsize_cmd = Nothing
        parse_fontsize_point = Nothing
        Dim x As Integer = 1
        Try
            Do Until x > Len(command_line) OrElse Mid(command_line, x, 1) = ","
                'one time only to get cmd = "FONTSIZE="
                parse_fontsize_cmd &= Mid(command_line, x, 1)
                x = x + 1
            Loop
            'x is current posotion = "," value
            x = x + 1
            Do Until x > Len(command_line)
                parse_fontsize_point &= Mid(command_line, x, 1)
                x = x + 1
            Loop
            parse_fontsize_point = CInt(parse_fontsize_point)
        Catch ex As Exception
            MsgBox("parse_Fontsize_Line rtn failed: {0} " + ex.ToString + " ABORTING")
        End Try
    End Sub
    Public Sub Process_Print()
        'First get the user values from the invoke line in C:\SPLASH-PTR
        If Mid(cmdline(1), 1, 8) = "/VALGEN=" Then
            ' Valuation reports skip the landscape check, so they always start in portrait.
            previewDlg.Text = "Univers Valuation Report"
        Else
            Chk_For_Landscape()
        End If
        If set_landscape = True Then
            PrintDocument1.DefaultPageSettings.Landscape = True
        Else
            PrintDocument1.DefaultPageSettings.Landscape = False
        End If
        ' /YES as the first argument shows the preview; anything else prints straight away without
        ' showing PrintDialog1. Either way the spool file is then deleted, whether or not a page
        ' came out, since PrintPage reports its own errors.
        If cmdline(0) = "/YES" Then
            previewDlg.ShowDialog()
        Else
            PrintDocument1.Print()
        End If
        'anyway that app completed 
        File.Delete(print_pathfile)

    End Sub

    Private Sub PrintDocument1_BeginPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles PrintDocument1.BeginPrint
        'code to execute before printing begins
        sr = New StreamReader(print_pathfile)
        what_page_am_i_on = 1
    End Sub

    Private Sub PrintDocument1_EndPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles PrintDocument1.EndPrint
        'code to execute when printing ends
        sr.Close()
    End Sub

    Private Sub document_PrintPage(ByVal sender As Object, ByVal e As PrintPageEventArgs) Handles PrintDocument1.PrintPage
        'ok lets be real brief and describe the actual process of print formatting.
        '               Univers uses the Carriage Return key to simulate a
        '                   new "printed" line.  Here we need to make the Line
        '                   return not necessarily drop the text cursor bar to
        '                   the left most print margin.
        '               Univers uses the new page character "{12}" to mark
        '                   a new page.
        '               BUT Univers always starts printing TILL it generates
        '                   a new page or runs out of normal text data so
        '                   keep printing routine running as long as cursor
        '                   is less than what peek reads for the streamreader file
        '

        Dim c As String

        'set pen to plain black
        Dim MyPen As New Pen(Color.Black, 1)
        Dim MyXPos As Single = e.MarginBounds.Left
        Dim data_started_position_y As Single = e.MarginBounds.Top
        Dim MyYPos As Single = 0
        Dim x As String
        Dim cmd_image_nme As String = Nothing
        Dim defaultLineLenth As Single = 0
        Dim lines_printed As Integer = 0
        Dim cgroup As String

        'ALWAYS print out default image definition if present and exist
        Dim MyDefaultFont As System.Drawing.Font = Nothing
        'while end of file is not reached
        Try
            MyDefaultFont = New System.Drawing.Font(parse_fontname_name, CType(parse_fontsize_point, Single), FontStyle.Regular)
            defaultLineLenth = e.MarginBounds.Height / MyDefaultFont.GetHeight(e.Graphics)
            If default_image_file_id <> Nothing Then
                print_image_file_id = default_image_file_id
                If File.Exists(print_image_file_id) Then
                    'file is ok to print
                    print_image_x = default_image_x
                    If set_landscape = True Then
                        ' In landscape a default image below 850 is moved up 275, so y 900 becomes
                        ' 625; a y of 850 or less is kept.
                        If default_image_y > 850 Then
                            print_image_y = default_image_y - 275
                        Else
                            print_image_y = default_image_y
                        End If
                    Else
                        print_image_y = default_image_y
                    End If
                    print_image_w = default_image_w
                    print_image_h = default_image_h
                    what_page_to_print()
                    If do_i_print_this_page Then
                        Using objImage As Image = Image.FromFile(default_image_file_id)
                        ' The parsed strings are converted to Single here. In the printer
                        ' Graphics' default unit, hundredths of an inch, 655,260 puts the image
                        ' 6.55 in across and 2.6 in down.
                        Dim objBounds As New RectangleF(print_image_x, print_image_y, print_image_w, print_image_h)
                        e.Graphics.DrawImage(objImage, objBounds)
                        End Using
                    End If
                Else
                    MsgBox("Default image not found " & vbCr & Chr(34) & default_image_file_id & Chr(34) & vbCr & " processing continues.")
                    ' Clearing the id means the missing-image message appears once, not on every
                    ' page.
                    default_image_file_id = Nothing
                End If
            End If
            c = Chr(12)
            cgroup = Nothing
            Do While sr.Peek >= 0
                x = Chr(sr.Read())
                'now continue to look for imbedded first ptr cmd which is a
                '{{...}}.  There may be other data cmds IE {1}
                If x = "{" Then
                    ' A single { is kept as text, and the character read after it is handled below
                    ' like any other, so {A prints as {A.
                    x = Chr(sr.Read())
                    If x = "{" Then
                        'get the entire control data  until "}"
                        Do While x <> "}"
                            x = Chr(sr.Read())
                            'this prevents the last closing }}
                            'from being ADDED to the right as a
                            'possible next char group
                            'probably need better .LEFT() ANSI support tho
                            If x <> "}" Then
                                cgroup += x
                            End If
                        Loop
                        'after processing a control grouping
                        'we kinda need to see if the reader is
                        'sitting on a "{".  if it is it is a
                        'base line extension and may need
                        'reader to bump to next char
                        x = Chr(sr.Read())
                        ' Commands are matched on their first letters only, so the command word
                        ' must open the group with no leading space.
                        If Left(cgroup, 5) = "IMAGE" Then
                            parse_Image_Line(cgroup)

                            print_image_file_id = parse_image_file_id
                            print_image_x = parse_image_x
                            print_image_y = parse_image_y
                            print_image_w = parse_image_w
                            print_image_h = parse_image_h
                            what_page_to_print()
                            If do_i_print_this_page Then
                                Using objImage As Image = Image.FromFile(print_image_file_id)
                                Dim objBounds As New RectangleF(print_image_x, print_image_y, print_image_w, print_image_h)
                                e.Graphics.DrawImage(objImage, objBounds)
                                End Using
                            End If
                        End If
                        ' A new name takes effect only from the next page, because MyDefaultFont
                        ' is built once at the start of each PrintPage call.
                        If Left(cgroup, 8) = "FONTNAME" Then
                            parse_Fontname_Line(cgroup)

                        End If
                        ' Like FONTNAME, a new size applies from the next page on.
                        If Left(cgroup, 8) = "FONTSIZE" Then
                            parse_Fontsize_Line(cgroup)
                        End If
                        ' This changes only the settings of later pages. set_landscape stays as
                        ' Chk_For_Landscape left it, so line spacing and the default image offset
                        ' do not change.
                        If Left(cgroup, 9) = "LANDSCAPE" Then
                            PrintDocument1.DefaultPageSettings.Landscape = True
                        End If
                    Else
                        'probably have a base line extension
                        'write it to textdata so it may be printed.
                        'but I may have other cmds to parse for as well
                        'so {} gets parsed for and if not value must be
                        'base line extension?
                        'MIsys conversions of previous univers print data DOES NOT carry
                        'forward the '|' char so cant ass-u-me that
                        'but the Is u see a { or } we May ass-u-me char
                        'is a base line extension and say YES let print text
                        textdata += "{"

                    End If
                End If

                ' On a skipped page the line is not cleared and its line feed is appended to
                ' textdata; the next form feed empties it.
                If x = Chr(10) Then
                    'end of line
                    what_page_to_print()
                    If do_i_print_this_page Then
                        If set_landscape = True Then
                            ' Landscape lines sit one font height apart and portrait lines four
                            ' units more. With a 12-unit font, portrait lines fall at 50, 66, 82
                            ' and landscape lines at 50, 62, 74. Text always starts at x 10,
                            ' whatever the margins.
                            MyYPos = 50 + (lines_printed * (MyDefaultFont.GetHeight(e.Graphics)))
                        Else
                            MyYPos = 50 + (lines_printed * (MyDefaultFont.GetHeight(e.Graphics) + 4))
                        End If
                        lines_printed = lines_printed + 1
                        e.Graphics.DrawString(textdata, MyDefaultFont, Brushes.Black, 10, MyYPos)
                        textdata = Nothing
                        x = Nothing
                    End If
                End If
                ' The finished page is tested, then the counter moves on and, if that page was in
                ' range, the next page is tested too. So e.HasMorePages is true only when the
                ' coming page is in range. When the finished page was out of range the sub does
                ' not return, and reading goes on in this same PrintPage call. Pages before
                ' FromPage are therefore consumed without ending a sheet.
                If x = c Then
                    'ok this section of code which determines when a new page
                    'of data to print will be done after every detection of
                    'a form feed {12}.
                    'if do_i_print_this_page then good
                    'else skip to next page by looping from this page on forward
                    what_page_to_print()
                    textdata = Nothing
                    what_page_am_i_on += 1
                    lines_printed = 0
                    If sr.Peek >= 0 Then
                        'we have another page to process
                        If do_i_print_this_page = False Then
                        Else
                            what_page_to_print()
                        End If
                        If do_i_print_this_page Then
                            e.HasMorePages = True
                        Else
                            e.HasMorePages = False
                        End If
                    Else
                        e.HasMorePages = False
                    End If
                    If do_i_print_this_page Then
                        'ok so get out of do then read bug as a new line process
                        '*** now we processed the page that is selected for print** 000
                        If e.HasMorePages = False Then
                            textdata = Nothing
                            sr.Close()
                        End If
                        Exit Sub
                    End If
                    'close out this page and restart do while process
                    'skip the rest of the printing stuff by restart of readline
                    cgroup = "go to top of loop"
                End If

                'need to get control up for reading at top of od while loop
                If cgroup = Nothing Then
                    textdata += x
                Else
                    cgroup = Nothing
                End If
            Loop

            'verify characters on pending line to be printed
            'setting the preceeding "/N" approxiates a default that a
            'CTN can make default data to be added to line
            what_page_to_print()
            If do_i_print_this_page Then
                If set_landscape = True Then
                    MyYPos = 50 + (lines_printed * (MyDefaultFont.GetHeight(e.Graphics)))
                Else
                    MyYPos = 50 + (lines_printed * (MyDefaultFont.GetHeight(e.Graphics) + 4))
                End If
                lines_printed = lines_printed + 1
                e.Graphics.DrawString(textdata, MyDefaultFont, Brushes.Black, 10, MyYPos)
            End If
            e.HasMorePages = False
            textdata = Nothing
        Catch ex As Exception
            MsgBox("PrintPage rtn failed: {0} " + ex.ToString + " ABORTING")
        End Try
    End Sub
    ''' <summary>
    ''' Page n prints when FromPage is 0, or when FromPage &lt;= n &lt;= ToPage. With FromPage 2 and
    ''' ToPage 3, pages 2 and 3 print; the others are read but not drawn.
    ''' </summary>
    Private Sub what_page_to_print()

        'default is yes
        'this prints what we want and what is expected to be printed
        'ranges of pages to print are or PrintDialog1.PrinterSetting.FromPage

        'IS print range used or not, if not by checkbox print all
        do_i_print_this_page = True
        ' Comparing to Nothing tests for 0, the value FromPage has when no range was set.
        If PrintDialog1.PrinterSettings.FromPage <> Nothing Then
            'yes so do i evaluate property. is this page lass than import?
            If PrintDialog1.PrinterSettings.FromPage <= what_page_am_i_on Then
                If PrintDialog1.PrinterSettings.ToPage >= what_page_am_i_on Then
                    'just printed this page
                Else
                    do_i_print_this_page = False
                End If
            Else
                do_i_print_this_page = False
            End If
        End If
    End Sub
    ''' <summary>
    ''' Sets set_landscape when a {, then another {, then LAND in any case, turns up near the start
    ''' of the renamed spool file. The length preset in C sets how many characters FileGet reads:
    ''' one in the scan, four for the LAND test.
    ''' </summary>
    Private Sub Chk_For_Landscape()
        Dim C As String = " "
        Dim cnt As Integer = 0
        Try
            'first assume no orientation landscape cmd read so set @var to plain
            set_landscape = False
            'check print file for landscape orientation print_pathfile
            FileOpen(1, MyPath + "\" + PrintFileId, OpenMode.Binary)
            'OK here is the thing, U3 file data has an extra control character
            'at the beginning, so assume two { for first control char no matter what
            'then if Mid(c,1,3) = "{{" then look into bracket line.
            'then once found return result to call rtn and FileClose(1).
            Do While cnt <= 100
                Do Until EOF(1) Or C = "{"
                    C = " "
                    FileGet(1, C, -1, False)
                    cnt = cnt + 1
                    'end of file or {
                Loop
                FileGet(1, C, -1, False)
                If C = "{" Then
                    'ok this is a {, bet your thinking is it really a {{
                    C = Space(4)
                    FileGet(1, C, -1, False)
                    If C.ToUpper = "LAND" Then
                        set_landscape = True
                        Exit Do
                    End If
                    cnt = cnt + 5
                Else
                    cnt = cnt + 1
                End If
            Loop
            FileClose(1)
        Catch ex As Exception
            MsgBox("Chk_For_Landscape rtn failed: {0} " + ex.ToString + " ABORTING")

        End Try
    End Sub
End Class
