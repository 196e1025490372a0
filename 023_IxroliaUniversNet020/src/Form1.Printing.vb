' Lists, saves and prints a nine-entry card table held in the form's parallel nc_ arrays.
' Populate_List_Box formats each entry as a fixed-width row in ListBox1. Unload_Table writes the
' arrays back to nc_pathfile after skipping a 48-byte header. Process_Print_Button resets the
' shared page counters, sets orientation and font, then shows a preview or a print dialog. Each
' page that dialog raises is routed by which_to_print to one of four print routines.
Imports System.Drawing.Printing


Partial Public Class Form1
    Inherits System.Windows.Forms.Form


    Public Sub Populate_List_Box()
        Dim x As Integer
        Try
            ListBox1.Items.Clear()
            ListBox1.BeginUpdate()
            For x = 0 To 8 ' 1 thru 9 
                ' RSet right-aligns each field in a fixed width so the columns line up. Each date
                ' shows the codes of its first three characters joined by slashes, with 1900 added
                ' to the third; codes 5, 12 and 87 show as 5/12/1987.
                ListBox1.Items.Add("  " + CStr(x + 1) + Space(4) + _
                nc_card_name(x) + Space(4) + _
                RSet(CStr(nc_nr_of_factors(x)), 3) + Space(4) + _
                RSet(Format(nc_rcd_length(x), "###0"), 4) + Space(4) + _
                RSet(Format(nc_nr_of_unused_bytes(x), "###0"), 4) + Space(4) + _
                RSet(CStr(Asc(Mid(nc_last_mod_date(x), 1, 1))) + "/" + CStr(Asc(Mid(nc_last_mod_date(x), 2, 1))) + "/" + CStr(Asc(Mid(nc_last_mod_date(x), 3, 1)) + 1900), 10) + Space(4) + _
                RSet(CStr(Asc(Mid(nc_creation_date(x), 1, 1))) + "/" + CStr(Asc(Mid(nc_creation_date(x), 2, 1))) + "/" + CStr(Asc(Mid(nc_creation_date(x), 3, 1)) + 1900), 10))
            Next
        Catch exc As Exception
            MsgBox("Populate_List_Box rtn failed: " & exc.ToString)
        Finally
            ' This runs even when a row fails, so the list box always resumes redrawing after
            ' BeginUpdate.
            ListBox1.EndUpdate()
        End Try
    End Sub
    Public Sub Process_Print_Button()
        Dim result As System.Windows.Forms.DialogResult
        Try
            print_page_count = 1
            what_page_am_i_on = 1
            do_i_print_this_page = True
            ' Detail and categorical reports let the user pick a page range; summary and formats
            ' print whole. Any other value leaves AllowSomePages as it was.
            Select Case which_to_print
                Case "d"
                    PrintDialog1.AllowSomePages = True
                Case "c"
                    PrintDialog1.AllowSomePages = True
                Case "s"
                    PrintDialog1.AllowSomePages = False
                Case "f"
                    PrintDialog1.AllowSomePages = False
            End Select
            PrintDialog1.ShowHelp = True
            PrintDialog1.Document = PrintDocument1
            PrintDocument1.DocumentName = "Univers"
            If set_landscape = True Then
                PrintDocument1.DefaultPageSettings.Landscape = True
            Else
                PrintDocument1.DefaultPageSettings.Landscape = False
            End If
            ' The previous run's font is released before the next one is created.
            If printFont IsNot Nothing Then printFont.Dispose()
            printFont = New System.Drawing.Font("Courier New", 7)
            ' nc_index restarts at 1 on each run, alongside the page counters set above.
            nc_index = 1
            If doing_preview = True Then
                PrintPreviewDialog1.Document = PrintDocument1
                PrintPreviewDialog1.SetDesktopLocation(0, 0)
                PrintPreviewDialog1.ShowDialog()
            Else
                result = PrintDialog1.ShowDialog()
                If (result = System.Windows.Forms.DialogResult.OK) Then
                    PrintDocument1.Print()
                End If
            End If
            ' The range is reset after either path so that pages picked for one run do not carry
            ' into the next.
            PrintDialog1.PrinterSettings.FromPage = 0
            PrintDialog1.PrinterSettings.ToPage = 0
            PrintDialog1.PrinterSettings.PrintRange = Drawing.Printing.PrintRange.AllPages
        Catch exc As Exception
            MsgBox("Process_Print_Button rtn failed: " & exc.ToString)
        End Try
    End Sub
    Public Sub Unload_Table()
        Dim i As Integer = 1
        Try
            FileOpen(1, nc_pathfile, OpenMode.Binary, OpenAccess.Default, OpenShare.Default)
            bypass_buffer = Space(48)
            ' Reading 48 bytes moves the file position past the header, so the writes below start
            ' at the first entry.
            FileGet(1, bypass_buffer)
            For i = 0 To 8
                ' The order of these writes defines the byte layout of each entry in the file.
                FilePut(1, nc_rcd_length(i))
                FilePut(1, nc_max_card_factors(i))
                FilePut(1, nc_creation_date(i))
                FilePut(1, nc_last_mod_date(i))
                FilePut(1, nc_nr_of_factors(i))
                FilePut(1, nc_nr_of_unused_bytes(i))
                FilePut(1, nc_card_name(i))
            Next
            FileClose(1)
        Catch exc As Exception
            MsgBox("Unload_Table rtn failed: " & exc.ToString)
        End Try
    End Sub

    Private Sub PrintDocument1_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage

        Try
            ' This handler runs once per page. A which_to_print value other than these four draws
            ' nothing.
            Select Case which_to_print
                Case "d"
                    Print_Detail(sender, e)
                Case "s"
                    Print_Summary(sender, e)
                Case "c"
                    Print_Categoricals(sender, e)
                Case "f"
                    Print_Formats(sender, e)
            End Select
        Catch exc As Exception
            MsgBox("PrintDocument1_PrintPage rtn failed: " & exc.ToString)
        End Try

    End Sub

End Class
