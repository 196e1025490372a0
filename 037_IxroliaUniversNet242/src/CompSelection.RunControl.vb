' Runs a comparable-sales selection over subject records and sends the results to a printer or
' preview, to a text file on a background thread, or to a 24-line on-screen display with run,
' pause and step controls. Load calls initializeAndSetup, which reads parameters, builds data file
' paths and sets up printing. Shown then calls Pause_Run_Trigger, which calls MarketValuation.
' MarketValuation reads a subject through dbReadSubject, opens file numbers 14 and 15, and either
' hands control to the PrintDocument events or loops Comp_Selection itself. The shared flags
' EOFile, paused, processed_quit and stepping decide when loops stop and which buttons are
' enabled.
Imports System.Threading
Imports System.Drawing.Printing
Imports System.IO
Imports System.Windows.Forms

Partial Public Class CompSelection
    Inherits System.Windows.Forms.Form

    Sub New(ByVal uv As Routines, ByVal f As Form1)

        Me.InitializeComponent()
        Call Dimension_Arrays()
        Form1 = f
        ' doing_preview is copied once here, so later changes to Form1's flag do not reach this
        ' form.
        doing_preview = Form1.doing_preview
        previewDlg = New UniversPreview
        print_font = uv.Get_Print_Font
    End Sub

    Private Sub CompsEmulation_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Call initializeAndSetup()
    End Sub

    ''' <summary>
    ''' Shown fires after Load, which left paused True, so the run starts in the running branch as
    ''' soon as the form appears.
    ''' </summary>
    Private Sub CompsEmulation_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Call Pause_Run_Trigger()
        stepping = False
    End Sub

    Private Sub CompsEmulation_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Form1.Visible = True
        Form1.Activate()
    End Sub

    Private Sub Button_Quit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button_Quit.Click
        Me.Close()
    End Sub

    Friend Sub initializeAndSetup()
        ' PaperSize dimensions are in hundredths of an inch, so these are 8.5 x 11 and 8.5 x 14
        ' inch sheets.
        Dim PaperSizeCP As New Drawing.Printing.PaperSize("x", 850, 1100)
        Dim PaperSizeCP36 As New Drawing.Printing.PaperSize("y", 850, 1400)

        ' The display is blanked before the fatal-error check, so an early exit still leaves a
        ' cleared screen.
        Call Clear_Disp_Lines()
        If fatal_error_msg Then
            Me.Button_Pause.Enabled = False
            Exit Sub
        End If
        PauseRpt = -1
        paused = True
        stepping = False
        processed_quit = False
        lbl_status.Text = "Status = PAUSED"
        Button_Pause.Text = "Run"
        Button_Pause.Focus()

        EOFile = False
        update_database = False
        RWFLAG = Asc(Mid(Form1.sel.selfil_rec, 303, 1))
        ' For example, Form1.ul = 7 gives "U241N007.DAT" and "U241N007.NDR". data_path is
        ' concatenated directly, so it must already end with a separator.
        univers_generate_file_id = "U241N" & Format(Form1.ul, "000") & ".DAT"
        univers_generate_pathfile = Form1.data_path & univers_generate_file_id
        univers_nbhd_file_id = "U241N" & Format(Form1.ul, "000") & ".NDR"
        univers_nbhd_pathfile = Form1.data_path & univers_nbhd_file_id
        ' Load_Parms must fill PARM before the reads below. Printer output is chosen only when
        ' PARM(18) starts with "P"; any other value, including empty, selects screen mode.
        Call Load_Parms()

        MaxDist = Val(PARM(17))
        SplitChar = Val(PARM(25))
        If (Strings.Left(PARM(18), 1) = "P") Then
            Printer = True
        Else
            Printer = False
            ' startingNonPrint makes the first Pause_Run_Trigger call leave the button labelled
            ' Run and turn on stepping.
            startingNonPrint = True 'change the Run button to Step
        End If

        Call loadtype()
        Call Get_Ini_Info()

        Call opensales()
        If fatal_error_msg Then
            Me.Button_Pause.Enabled = False
            Exit Sub
        End If

        ' HEAD1 takes characters 5 to 44 of table ul's index record, converted to proper case and
        ' right-trimmed.
        HEAD1 = RTrim(StrConv(Routines.WipeOut(Mid$(Form1.tblIdx.indexRec(Form1.ul), 5, 40)), VbStrConv.ProperCase))
        Tbl = Format(Form1.ul, "000")
        OnlineCompFlag = 0
        Call Initial_Screen()

        If Printer <> False Then
            print_page_count = 1
            what_page_am_i_on = 1
            PrintDialog1.AllowSomePages = True
            PrintDialog1.ShowHelp = True
            PrintDialog1.Document = PrintDocument1
            PrintDocument1.DocumentName = "Univers"
            ' Output device 4 selects landscape on the longer sheet; every other device gets
            ' portrait letter.
            If Form1.runParms.ud_parm_output_device = 4 Then
                PrintDocument1.DefaultPageSettings.Landscape = True
                PrintDocument1.DefaultPageSettings.PaperSize = PaperSizeCP36
            Else
                PrintDocument1.DefaultPageSettings.Landscape = False
                PrintDocument1.DefaultPageSettings.PaperSize = PaperSizeCP
            End If
            Dim l_canDup As Boolean = _
                PrintDocument1.DefaultPageSettings.PrinterSettings.CanDuplex
            ' Duplex is set only when the printer reports support for it, and then it is forced to
            ' one-sided.
            If l_canDup Then
                PrintDocument1.DefaultPageSettings.PrinterSettings.Duplex = Printing.Duplex.Simplex
            End If
            printFont = New Font(print_font, 7)
            font_height = printFont.GetHeight()
            font_width = printFont.Size
            ' The measured font height is replaced by a fixed line spacing for each device, so
            ' line spacing does not follow the font.
            If Form1.runParms.ud_parm_output_device = 4 Then
                font_height = 9.722222
            Else
                font_height = 12.5
            End If

        End If
    End Sub

    Private Sub Clear_Disp_Lines()
        ' Only entries 1 to 24 of disp_line are used; entry 0 is never touched.
        disp_index = 1
        Do
            disp_line(disp_index) = Space(80)
            disp_index = disp_index + 1
        Loop While disp_index <= 24
        Call Display_Lines()
    End Sub

    Private Sub Display_Lines()
        ' LSet pads or cuts each line to exactly 80 characters, so every text box holds a
        ' full-width line.
        txt_line_01.Text = LSet(disp_line(1), 80)
        txt_line_02.Text = LSet(disp_line(2), 80)
        txt_line_03.Text = LSet(disp_line(3), 80)
        txt_line_04.Text = LSet(disp_line(4), 80)
        txt_line_05.Text = LSet(disp_line(5), 80)
        txt_line_06.Text = LSet(disp_line(6), 80)
        txt_line_07.Text = LSet(disp_line(7), 80)
        txt_line_08.Text = LSet(disp_line(8), 80)
        txt_line_09.Text = LSet(disp_line(9), 80)
        txt_line_10.Text = LSet(disp_line(10), 80)
        txt_line_11.Text = LSet(disp_line(11), 80)
        txt_line_12.Text = LSet(disp_line(12), 80)
        txt_line_13.Text = LSet(disp_line(13), 80)
        txt_line_14.Text = LSet(disp_line(14), 80)
        txt_line_15.Text = LSet(disp_line(15), 80)
        txt_line_16.Text = LSet(disp_line(16), 80)
        txt_line_17.Text = LSet(disp_line(17), 80)
        txt_line_18.Text = LSet(disp_line(18), 80)
        txt_line_19.Text = LSet(disp_line(19), 80)
        txt_line_20.Text = LSet(disp_line(20), 80)
        txt_line_21.Text = LSet(disp_line(21), 80)
        txt_line_22.Text = LSet(disp_line(22), 80)
        txt_line_23.Text = LSet(disp_line(23), 80)
        txt_line_24.Text = LSet(disp_line(24), 80)

    End Sub

    Private Sub Button_Pause_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Pause.Click
        Call Pause_Run_Trigger()
    End Sub

    Private Sub Button_Step_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Step.Click
        ' A step makes one MarketValuation call with paused cleared. All buttons are disabled
        ' meanwhile, so the DoEvents call in dbReadSubject cannot start a second pass.
        If Not stepping Then
            stepping = True
            lbl_status.Text = "Status = Stepping"
            Button_Step.Enabled = False
            Button_Pause.Enabled = False
            Button_Quit.Enabled = False
            paused = False
            Call MarketValuation()
            paused = True
            lbl_status.Text = "Status = Step PAUSE"
            Button_Quit.Enabled = True
            If processed_quit Then
                lbl_status.Text = "Status = Finished"
            Else
                Button_Step.Enabled = True
                Button_Pause.Enabled = True
            End If
            stepping = False
        Else
            stepping = False
        End If


    End Sub

    Private Sub Pause_Run_Trigger()

        ' The run branch calls MarketValuation on the UI thread and does not return until its loop
        ' stops. A click handled by DoEvents during that loop takes the Else branch, which only
        ' sets paused so the loop exits at its next check.
        If paused = True Then
            PauseRpt = False
            paused = False
            lbl_status.Text = "Status = RUNNING"
            Button_Pause.Text = "Pause"
            Button_Quit.Enabled = False
            Button_Step.Enabled = False
            If startingNonPrint Then
                startingNonPrint = False
                Button_Pause.Text = "Run"
                Button_Step.Enabled = True
                stepping = True
            End If
            Call Cmd_Display()
            Call MarketValuation()
            Button_Quit.Enabled = True
            lbl_status.Text = "Status = Normal PAUSE"
        Else
            paused = True
            PauseRpt = -1
            Button_Pause.Text = "Run"
            Button_Quit.Enabled = False
            Button_Step.Enabled = True
            lbl_status.Text = "Status = Pausing..."
        End If
        ' processed_quit is set by dbReadSubject at end of input; after that, Run and Step stay
        ' disabled.
        If processed_quit Then
            lbl_status.Text = "Status = Finished"
            Button_Pause.Text = "Run"
            Button_Pause.Enabled = False
            Button_Step.Enabled = False
            paused = True
        End If

    End Sub

    Friend Sub MarketValuation()

        Try
            Call dbReadSubject()
            If EOFile Then
                Exit Sub
            End If
            display_string = "Parcel = "
            row_value = 5
            col_value = 5
            Call Cmd_Display()
            gen_card = 1
            gen_item = 2
            display_string = _
                Mid$(Form1.sel.DBuf(gen_card), Form1.sel.nf_pos(gen_card - 1, gen_item - 1), Form1.sel.nf_size(gen_card - 1, gen_item - 1))
            row_value = 5
            col_value = 14
            Call Cmd_Display()

            Call openSalesAndNGindex()

500:        If WritMode <> 0 Then
                Call OpenCard9()
            End If

            ' In printer mode the form hides, and the preview or print dialog drives
            ' Comp_Selection through PrintPage events. Afterwards all files and the form are
            ' closed, and the screen loop is skipped.
            If Printer = False Then GoTo jump0103

            Me.Hide()
            If doing_preview Then
                previewDlg.Document = PrintDocument1
                previewDlg.Size = New System.Drawing.Size(800, 600)
                previewDlg.Text = "Univers Comparable Sales Selection"
                previewDlg.allowTextSave = True
                previewDlg.ShowDialog(Me)
            Else
                Dim result As DialogResult = PrintDialog1.ShowDialog()
                If result = Windows.Forms.DialogResult.OK Then
                    PrintDocument1.Print()
                End If
            End If

            ' FileClose with no arguments closes every open file number, which is why the GoTo
            ' skips the single closes below.
            FileClose()
            Me.Close()

            GoTo jump0104
jump0102:
            Call Comp_Selection(Nothing, Nothing)
jump0103:
            ' In the screen loop, one Comp_Selection call runs per iteration. The loop reads
            ' nothing itself, so it stops only when EOFile or paused changes during that call.
            If (Not EOFile And Not paused) Then GoTo jump0102
jump0104:
            ' Files 14 and 15 are closed at the end of each screen-mode pass, so the next
            ' MarketValuation call reopens them.
            FileClose(14)
            FileClose(15)

        Catch ex As Exception
            ' Any exception is shown and then swallowed, and the close calls above are skipped.
            MsgBox("MarketValuation() failed: " & ex.ToString)
        End Try

    End Sub

    Private Sub openSalesAndNGindex()

        ' File 14 is opened only when CLUST_FLG is nonzero, and its path switches to the .NDX
        ' name, replacing the .NDR path set during setup.
        If CLUST_FLG <> 0 Then
            univers_nbhd_file_id = "U241N" & Format(Form1.ul, "000") & ".NDX"
            univers_nbhd_pathfile = Form1.data_path & univers_nbhd_file_id

            FileOpen(14, univers_nbhd_pathfile, OpenMode.Binary, OpenAccess.Read, OpenShare.Shared, -1)
        End If
        univers_generate_file_id = "U241N" & Format(Form1.ul, "000") & ".DAT"
        univers_generate_pathfile = Form1.data_path & univers_generate_file_id
        FileOpen(15, univers_generate_pathfile, OpenMode.Binary, OpenAccess.Read, OpenShare.Shared, -1)

    End Sub

    Private Sub PrintDocument1_BeginPrint(ByVal sender As Object, ByVal e As _
            System.Drawing.Printing.PrintEventArgs) Handles PrintDocument1.BeginPrint

        ' EndPrint sets EOFile, so a second print from the preview reads a fresh subject here
        ' first, giving the new job a record.
        If EOFile Then
            processed_quit = False
            Call dbReadSubject()
        End If
        print_page_count = 1
        what_page_am_i_on = 1

    End Sub

    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As _
            System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Call Comp_Selection(sender, e)

    End Sub

    Private Sub PrintDocument1_EndPrint(ByVal sender As Object, ByVal e As _
            Drawing.Printing.PrintEventArgs) Handles PrintDocument1.EndPrint

        ' EndPrint marks the input as finished and closes the selection source whether or not
        ' every record was printed.
        EOFile = True
        Form1.sel.Close()
    End Sub

    ''' <summary>
    ''' Text output runs on a background thread so the preview dialog stays responsive; this handler
    ''' returns at once.
    ''' </summary>
    Private Sub PrintToTextFile(filename As String) Handles previewDlg.saveAsTextFile

        _txtFile = filename
        txtFileThread = New Thread(AddressOf txtFileGenerate)
        txtFileThread.SetApartmentState(ApartmentState.MTA)
        txtFileThread.IsBackground = True
        txtFileThread.Start()

    End Sub

    Private Sub PrintToTextFileCancel() Handles previewDlg.abortSaveAs
        'if the user cancels the saveAsTextFile
        processed_quit = True
        txtFileThread.Abort()
    End Sub

    Private Sub txtFileGenerate()

        Try
            _txtStream = New StreamWriter(_txtFile)
            printToText = True
            processed_quit = False
            print_page_count = 1
            what_page_am_i_on = 1
            Call openSalesAndNGindex()
            dbReadSubject()
            ' The loop repeats Comp_Selection until input ends or a cancel sets processed_quit.
            While Not (EOFile Or processed_quit)
                Call Comp_Selection(Nothing, Nothing)
            End While

        Catch tae As ThreadAbortException
            Exit Sub
        Catch ex As Exception
            ' Invoke marshals the message box onto the preview dialog's UI thread.
            previewDlg.Invoke(New Action(Sub() MsgBox("txtFileGenerate rtn failed: " & ex.ToString)))
        Finally
            ' the report's next printing goes to the printer again
            printToText = False
            ' This cleanup runs on success, failure and cancel alike, so files, the selection
            ' source and the stream are closed, and the dialog is always told that saving has
            ' ended.
            FileClose()
            Form1.sel.Close()
            If _txtStream IsNot Nothing Then
                _txtStream.Close()
            End If
            previewDlg.quitSaveAs()
        End Try
    End Sub

    Private Sub setNbhdGroupPtrs(group As Integer)
        ' Seek is 1-based and group is 0-based. For example, a record length of 100 and group 3
        ' seek to byte 301.
        Seek(14, file14_rcd_len * group + 1)
        ' FileGet on a string reads as many bytes as the string currently holds, so FFP(4) is
        ' sized to nbhd_grp_lgth first.
        FFP(4) = Space(nbhd_grp_lgth)
        FileGet(14, FFP(4))
        FileGet(14, CL_NDX)
        FileGet(14, CL_NO)
    End Sub

    Private Sub dbReadSubject()

        ' Read returns True at end of input. Progress is then shown at b_max_base_rcds, so the
        ' display ends at the maximum.
        EOFile = Form1.sel.Read(b_processed_count, b_max_base_rcds)
        If EOFile Then
            processed_quit = True
            showProgress(b_max_base_rcds)
        Else
            showProgress(b_processed_count)
        End If

        ' DoEvents lets pending clicks run between records, which is how paused changes while
        ' MarketValuation is looping.
        Application.DoEvents()

    End Sub

End Class
