' Imports captured JPG images from a chosen capture directory into the PICTURE folder under the
' main form's data path, renaming each one by parcel number and series card. On load,
' Get_Ini_Values reads field item numbers from SYSTEM.INI and the capture directory from a
' separate ini file. Button_Start_Click checks the directory and opens the DBCHECK.TXT log.
' Get_Top_Half then reads the first and last records to set the parcel range, and Get_Bottom_Half
' reads each parcel's record and copies or moves its numbered images. Methods pass inputs and
' results through form-level fields (which_card, which_factor, op_code, u011_low_value,
' temp_export_field), so each one must be set before the read or extract that uses it.
Option Explicit On
Imports System.IO
Public Class Form13

    Dim main_form As Form1

    Public Abort As Integer
    Public ErStat As Integer
    Public ErMsg As String
    Public EOFile As Integer
    Public Eoc As Integer
    Public temp_selfil_line As String
    Public temp_chain_selfil_line As String
    Public b_max_base_rcds As Integer
    Public b_processed_count As Integer
    Public record_not_found As Boolean
    Public user_abort As Boolean
    Public u011_key_nr As Short
    ''' <summary>
    ''' Key buffer passed to the record read: the parcel key for an exact read, or a 20-character
    ''' fill for the first and last reads.
    ''' </summary>
    Public u011_low_value As String
    Public u011_high_value As String
    Public u011_find_nr As Short
    Public u011_sample_rate As Short
    Public u011_current_selfil As Short
    Public u011_chain_selfil As Short
    Public u011_sales_ratio_report As Short
    ''' <summary>
    ''' Operation code for the next record read, set by ReadBRecord, Get_First and Get_Last before
    ''' they call Process_Get.
    ''' </summary>
    Public op_code As Short
    Public b_series_card_present As Boolean
    Public b_which_card As Integer
    Public listbox_index As Integer
    ''' <summary>
    ''' which_card and which_factor select the card buffer and the field that Export_Data extracts;
    ''' both are 1-based and used as index minus 1 into the main form's field tables.
    ''' </summary>
    Public which_card As Short
    Public which_factor As Integer
    Public num_series_card As Integer
    Dim PPNItem As Integer
    Dim MaxSubCardItem As Integer
    Dim PhotoIndexItem As Integer
    Dim LastPPNUsed As Long
    ''' <summary>
    ''' Shared output of Export_Data. It is Nothing after a call that found no buffer or a blank
    ''' field type.
    ''' </summary>
    Dim temp_export_field As String
    Dim PicturesImported As Long
    Dim Parcel As Long
    Dim StartPPN As Long
    Dim EndPPN As Long
    Dim DbCorrupt As Integer
    Dim MaxSubCardErr As Integer
    Dim LCIErr As Integer
    Dim AbortFlag As Integer
    Dim LastSeriesCard As Integer
    Dim MaxSubCard As Integer
    Dim CardxPPN
    Dim CardxPPN_Double As Double
    Dim ProcessCard As Integer
    Dim SeriesCardNr As Integer
    Dim LCI As String
    Dim ExitParcelFlag As Integer
    Dim PPN As String
    Dim Card1PPN As String
    Dim Card1PPN_Double As Double
    Dim ParcelKeyValue As String
    Dim ParcelKeyNum
    Dim SetNbr
    Dim FactorPosition As Integer
    Dim how_many_cycled As Integer
    Dim GraphicFilePath As String
    Dim GraphicFile As String
    Dim ExtrapolatorFilePath As String
    Dim ExtrapolatorFile As String
    ''' <summary>
    ''' True only after a directory-existence check passes; cleared whenever the path text box
    ''' changes, so a stale path is never used.
    ''' </summary>
    Dim ValidExtrapolatorPath As Boolean
    ''' <summary>
    ''' Fixed location of the ini file whose SaveDir entry supplies the default capture directory.
    ''' </summary>
    Dim ExtrapolatorINIPathFile As String = "C:\QUANELIN\Landisc\Image Control\Landisc Extrapolator.ini"
    Dim PhotoIndex As String
    Dim PPNPart As String
    Dim SeriesCardPart As String
    Dim CardNum As Integer
    Dim SeriesCardNum As Integer
    ''' <summary>
    ''' Log writer opened in Button_Start_Click and written by Get_Bottom_Half, so it must be open
    ''' before the bottom half runs.
    ''' </summary>
    Dim sw As StreamWriter
    ''' <summary>
    ''' Held as text; each log line converts it with CInt to prefix six spaces.
    ''' </summary>
    Private indent As String = CStr(6)
    Dim fatal_error As Integer
    Dim print_msg As String

    ''' <summary>
    ''' Keeps the main form, through which every data path, field table and record read is reached.
    ''' </summary>
    Public Sub New(ByVal f As Form1)
        MyBase.New()
        InitializeComponent()
        main_form = f
    End Sub
    Private Sub Form13_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'Determine if the appropriate ini files exist
        Get_Ini_Values()
        ' Assigning the text raises TextChanged when the value changes, which clears
        ' ValidExtrapolatorPath, so Start then revalidates whatever the box holds.
        Txt_Extrapolator_Path.Text = ExtrapolatorFilePath
        ' Unchecked by default, so images are copied and the captured originals stay in place.
        Chk_Delete_Files.Checked = False


    End Sub
    ''' <summary>
    ''' Validates the capture directory, opens the log, fills the range labels, then runs the
    ''' import, writing start and stop times around it.
    ''' </summary>
    Private Sub Button_Start_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Start.Click

        Try
            'Check for extrapolator path
            If Not ValidExtrapolatorPath Then
                ' Normalizes the typed path with a trailing backslash, e.g. "D:\Cap" becomes
                ' "D:\Cap\", so file names can be appended directly.
                ExtrapolatorFilePath = Trim(Txt_Extrapolator_Path.Text)
                If Len(ExtrapolatorFilePath) <> 0 Then
                    If Microsoft.VisualBasic.Right(ExtrapolatorFilePath, 1) <> "\" Then
                        ExtrapolatorFilePath = ExtrapolatorFilePath & "\"
                    End If
                    If Directory.Exists(ExtrapolatorFilePath) Then
                        ValidExtrapolatorPath = True
                    End If
                End If
            End If

            'If the extrapolator graphic file path is not valid tell the user and exit button start click
            If Not ValidExtrapolatorPath Then
                MsgBox("Extrapolator Output Directory is not valid")
                Exit Sub
            End If

            'Check for graphic files in the directory at all and exit if there are none
            Dim FilePaths() As String
            ' Only checks that some JPG exists; the loop below looks up each file by name (.JPG, as here;
            ' the search is case-sensitive on Mono).
            FilePaths = Directory.GetFiles(ExtrapolatorFilePath, "*.JPG") 'Returns the files in the extrapolator directory with the specified pattern
            ' With no JPG files present the routine ends here, before the log is opened or the
            ' button disabled.
            If FilePaths.Length = 0 Then
                MsgBox("No image files exist in the specified directory")
                Exit Sub
            End If

            ' Disabled for the run because Application.DoEvents in the import loop would otherwise
            ' let a second click start a new run.
            Button_Start.Enabled = False
            Lbl_Start.Text = CStr(Now())

            ' An existing log is appended to; otherwise a new one is created.
            If My.Computer.FileSystem.FileExists(main_form.data_path & "DBCHECK.TXT") Then
                sw = New StreamWriter(main_form.data_path & "DBCHECK.TXT", True)
            Else
                sw = New StreamWriter(main_form.data_path & "DBCHECK.TXT")
            End If

            sw.WriteLine("")
            sw.WriteLine("***Start Import Landisc Image Files")
            Lbl_Finish.Text = " "
            sw.WriteLine(Space(CInt(indent)) & "Start Time = " & Lbl_Start.Text)

            'Compile the rest of the display with warning messages
            Get_Top_Half()
            ' Must follow Get_Top_Half, which sets StartPPN and EndPPN for the loop.
            Get_Bottom_Half()

            Lbl_Finish.Text = CStr(Now())

            sw.WriteLine(Space(CInt(indent)) & "Stop Time  = " & Lbl_Finish.Text)
            sw.WriteLine("***Stop Import Landisc Image Files")
            sw.WriteLine("")
            sw.Close()

        Catch ex As Exception
            MsgBox("Button_Start_Click rtn failed: " & ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' Loads the item numbers of the PPN, MAX_SUB_CARD and Photo Index fields and the default
    ''' capture directory; a missing required item disables Start and skips the directory lookup.
    ''' </summary>
    Public Sub Get_Ini_Values()

        'Get the SYSTEM.INI data
        Try
            Dim parameter_path As String

            'Isolate the system.ini file path
            parameter_path = main_form.rtn.z_exe_path

            'If a backwhack is not at the end of the path, tack it on
            If parameter_path.EndsWith("\") Then
            Else
                parameter_path = parameter_path & "\"
            End If

            Dim file_name As String = "SYSTEM.INI"
            Dim parameter_path_file_name As String = parameter_path & file_name
            ' A zero result (no entry) falls back to item 1.
            PPNItem = CInt(main_form.rtn.GetIniFileParm(parameter_path_file_name, "CARD_1", "PPN"))
            If PPNItem = 0 Then
                PPNItem = 1
            End If

            ' MAX_SUB_CARD and PHOTO_INDEX have no fallback: without them no image names can be
            ' built, so Start is disabled.
            MaxSubCardItem = CInt(main_form.rtn.GetIniFileParm(parameter_path_file_name, "CARD_1", "MAX_SUB_CARD"))
            If MaxSubCardItem = 0 Then
                MsgBox("MAX SUB CARD item number not found in system initialization file")
                Button_Start.Enabled = False
                Exit Sub
            End If

            PhotoIndexItem = CInt(main_form.rtn.GetIniFileParm(parameter_path_file_name, "PROFILE", "PHOTO_INDEX"))
            If PhotoIndexItem = 0 Then
                MsgBox("PHOTO INDEX item number not found in system initialization file")
                Button_Start.Enabled = False
                Exit Sub
            End If

            ' Reset first so the flag is True only when this call confirms the directory.
            ValidExtrapolatorPath = False
            'Get the extrapolator image capture path from it's ini file
            If File.Exists(ExtrapolatorINIPathFile) Then
                'Look first in the INI file
                ExtrapolatorFilePath = CStr(main_form.rtn.GetIniFileParm(ExtrapolatorINIPathFile, "Extrapolator", "SaveDir"))
                'Trim the string and determine if it's present
                If ExtrapolatorFilePath <> Nothing Then
                    ' Trims the value and adds a trailing backslash, the same normalization
                    ' Button_Start_Click applies to typed paths.
                    ExtrapolatorFilePath = Trim(ExtrapolatorFilePath)
                    'If there is no ending backslash them add it
                    If Microsoft.VisualBasic.Right(ExtrapolatorFilePath, 1) <> "\" Then
                        ExtrapolatorFilePath = ExtrapolatorFilePath & "\"
                    End If
                    If Directory.Exists(ExtrapolatorFilePath) Then
                        ValidExtrapolatorPath = True
                    Else
                        ' A configured directory that doesn't exist is cleared, leaving the text
                        ' box empty for the user to fill.
                        ExtrapolatorFilePath = Nothing
                    End If
                    Exit Sub
                End If
            Else
                'No INI file exists
                ExtrapolatorFilePath = Nothing
            End If

        Catch ex As Exception
            MsgBox("Get_Ini_Values rtn failed: " & ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' Reads the first and last records by key 1 and takes field 1 of card 1 from each as the start
    ''' and end parcel numbers.
    ''' </summary>
    Public Sub Get_Top_Half()

        Try
            ' Read into LastPPNUsed, which nothing later in this form reads.
            LastPPNUsed = CLng(main_form.rtn.Get_Last_PPN())
            u011_key_nr = 1
            temp_selfil_line = StrDup(305, Chr(0))
            which_card = 1
            which_factor = 1
            Get_First()
            Lbl_First_PPN_Used.Text = temp_export_field
            ' CLng parses the decimal string Export_Data built from the record's PPN bytes.
            StartPPN = CLng(temp_export_field)
            which_card = 1
            which_factor = 1
            ' Same extraction as Get_First, but from the record at the other end of the key order.
            Get_Last()
            Lbl_Last_PPN_Used.Text = temp_export_field
            EndPPN = CLng(temp_export_field)
            Lbl_Processing_PPN.Text = "0"
            Lbl_Pictures_Imported.Text = "0"

        Catch ex As Exception
            MsgBox("Get_Top_Half rtn failed: " & ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' Walks every parcel number from StartPPN to EndPPN, reads its record, takes the MAX_SUB_CARD
    ''' count and Photo Index, and imports each numbered image found. Errors jump to labelled
    ''' handlers that log a message and finish.
    ''' </summary>
    Public Sub Get_Bottom_Half()

        Try
            PicturesImported = 0
            how_many_cycled = 0
            DbCorrupt = 0
            MaxSubCardErr = 0
            LCIErr = 0
            SetNbr = 1

            'Establish the path to move the images to
            GraphicFilePath = main_form.data_path & "PICTURE\"

80:
            ' The range is inclusive of both ends, and parcel numbers with no record are skipped
            ' inside the loop.
            For Parcel = StartPPN To EndPPN

                '10 will tell you which PPN is being processed
                ' 1 if you want to see them all pass by
                PPN = CStr(GetPPNStr(Parcel))

                how_many_cycled = how_many_cycled + 1

                ' The counter resets to 1, not 0, so after the first refresh at the 11th parcel,
                ' updates come every 10 parcels.
                If how_many_cycled > 10 Then
                    Update_Display()
                    how_many_cycled = 1
                End If

90:
                ' A single-pass loop, so Exit For on a missing record jumps straight to the next
                ' parcel.
                For CardNum = 1 To 1
                    ParcelKeyValue = PPN
100:
                    ReadBRecord()
                    ' The status is left on the main form's record routine by the read in
                    ' ReadBRecord.
                    Select Case main_form.rtn.BStat
                        Case 4
                            'This tests for circumstances where the record not found - only valid for linking pictures
                            Exit For
                        Case Is <> 0
                            fatal_error = 102
                            GoTo fatal_bottom_error
                    End Select

110:
                    'Get the Max Sub Card
                    which_factor = MaxSubCardItem
                    ' Set after ReadBRecord because Process_Get resets which_factor to 1 after
                    ' each successful read.
                    Export_Data()

                    'Get the position of the MAX_SUB_CARD
                    FactorPosition = main_form.nf_pos(which_card - 1, which_factor - 1)

                    'Get the MAX_SUB_CARD
                    MaxSubCard = CInt(temp_export_field)
                    ' Counts outside 1 to 255 stop the run with error 104 rather than trying to
                    ' build names.
                    If MaxSubCard < 1 Or MaxSubCard > 255 Then
                        fatal_error = 104
                        GoTo fatal_bottom_error
                    End If

                    'Get the Photo Index
                    which_factor = PhotoIndexItem
                    Export_Data()
                    ' Type 1 is the alpha-text case in Export_Data; any other type for the Photo
                    ' Index stops the run with error 105.
                    If main_form.nf_type(which_card - 1, which_factor - 1) <> 1 Then
                        fatal_error = 105
                        GoTo fatal_bottom_error
                    End If
                    FactorPosition = main_form.nf_pos(which_card - 1, which_factor - 1)
                    PhotoIndex = temp_export_field

200:
                    ' Str adds a leading space, and Right keeps the last six digits zero-padded:
                    ' Parcel 4521 gives " 1004521", then "004521".
                    PPNPart = Microsoft.VisualBasic.Right(Str(1000000 + Parcel), 6)
                    For SeriesCardNum = 1 To MaxSubCard
                        ' Same trick for two digits: card 3 gives " 103", then "03", so the target
                        ' name becomes "00452103.JPG".
                        SeriesCardPart = Microsoft.VisualBasic.Right(Str(100 + SeriesCardNum), 2)
                        ' Source names use the unpadded card number, e.g. Photo Index "ABC" and
                        ' card 3 give "ABC-3.JPG".
                        ExtrapolatorFile = PhotoIndex & "-" & Trim(Str(SeriesCardNum)) & ".JPG"
                        GraphicFile = PPNPart & SeriesCardPart & ".JPG"
                        ' Card numbers with no captured image are skipped without a log entry.
                        If File.Exists(ExtrapolatorFilePath & ExtrapolatorFile) Then
                            If Chk_Delete_Files.Checked Then
                                ' File.Move fails if the target exists, so any existing picture is
                                ' deleted first.
                                If File.Exists(GraphicFilePath & GraphicFile) Then File.Delete(GraphicFilePath & GraphicFile)
                                File.Move(ExtrapolatorFilePath & ExtrapolatorFile, GraphicFilePath & GraphicFile)
                            Else
                                ' Copy passes True to overwrite an existing picture of the same
                                ' name.
                                File.Copy(ExtrapolatorFilePath & ExtrapolatorFile, GraphicFilePath & GraphicFile, True)
                            End If
                            PicturesImported = PicturesImported + 1
                        End If

                    Next


                Next CardNum

                ' Lets the form repaint and process input between parcels during the long loop.
                Application.DoEvents()
            Next

            ' After a For loop the counter is one past EndPPN, so it is set back to show the last
            ' parcel on the display.
            Parcel = EndPPN

finish_bottom:
            ' Every path through the routine, normal or error, ends with this refresh and the
            ' imported-count summary in the log.
            Update_Display()

            sw.WriteLine(Space(CInt(indent)) & "   Imported" & Str(PicturesImported) & " pictures")

            Exit Sub

' Codes 102 and 104 leave the Select and get the parcel appended with no length limit; every other
' code goes to the truncating writer below.
fatal_bottom_error:
            Select Case fatal_error
                Case 102
                    print_msg = "Btrieve error" & Str(main_form.rtn.BStat) & " in operation" & Str(op_code) & " for card" & Str(CardNum)
                Case 103
                    print_msg = "Unexpected data type" & Str(main_form.nf_type(which_card - 1, which_factor - 1)) _
                            & " for MAX SUB CARD"
                    GoTo print_bottom_error
                Case 104
                    print_msg = "Invalid value (" & LTrim(Str(MaxSubCard)) & ") for MAX SUB CARD"
                Case 105
                    print_msg = "Unexpected data type" & Str(main_form.nf_type(which_card - 1, which_factor - 1)) _
                            & " for Photo Index"
                    GoTo print_bottom_error
                Case 106
                    print_msg = "MAX_SUB_CARD item number not found in system initialization file"
                    GoTo print_bottom_error
                Case 107
                    print_msg = "ACCOUNT_NUMBER item number not found in system initialization file"
                    GoTo print_bottom_error
                Case 108
                    print_msg = "Key" & Str(ParcelKeyNum) & " is not unique"
                    GoTo print_bottom_error
                Case 109
                    print_msg = "Key" & Str(ParcelKeyNum) & " is not valid"
                    GoTo print_bottom_error
                Case 111
                    print_msg = "MAP_ROUTE item number not found in system initialization file"
                    GoTo print_bottom_error
                Case 112
                    print_msg = "MAP_LOT item number not found in system initialization file"
                    GoTo print_bottom_error
                Case 113
                    print_msg = "SORT_PROPERTY_LOCATION item number not found in system initialization file"
                    GoTo print_bottom_error
                Case 114
                    print_msg = "PROPERTY_LOCATION item number not found in system initialization file"
                    GoTo print_bottom_error
                Case Else
                    print_msg = Mid(Str(Err), 2) & " in section" & Str(Erl) & " of Import Landisc Image Files routine"
                    GoTo print_bottom_error
            End Select
            ' Adds the failing parcel, e.g. " (PPN = 4521)", and reaches the summary through
            ' finish_bottom.
            print_msg = print_msg & " (PPN =" & Str(Parcel) & ")"
            sw.WriteLine(Space(CInt(indent)) + print_msg)
            GoTo finish_bottom
' Every other error path ends here: the message is written cut to 64 characters, then the run finishes
' with the display update and the summary.
print_bottom_error:
            print_msg = Microsoft.VisualBasic.Left(print_msg, 64)
            sw.WriteLine(Space(CInt(indent)) & print_msg)
            GoTo finish_bottom

        Catch ex As Exception
            MsgBox("Get_Bottom_Half rtn failed: " & ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' Takes the first three characters of the converted integer in reverse order, matching the
    ''' layout Export_Data decodes for card 1. Returns 0 on failure.
    ''' </summary>
    Public Function GetPPNStr(ByVal which_PPN)
        Try
            Dim temp_string As String = Routines.Convert_True_Integer_to_String(CInt(which_PPN))
            Dim temp_return As String = Mid$(temp_string, 3, 1)
            temp_return += Mid$(temp_string, 2, 1)
            temp_return += Mid$(temp_string, 1, 1)
            Return temp_return
        Catch ex As Exception
            MsgBox("GetPPNStr Function failed: " & ex.ToString)
            Return 0
        End Try
    End Function
    Public Function GetPPNbr(ByVal which_PPN)
        Try
            Return 0
        Catch ex As Exception
            MsgBox("GetPPNStr Function failed: " & ex.ToString)
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Exact-match read of the record whose key is ParcelKeyValue; the caller checks the status on
    ''' the main form's record routine afterwards.
    ''' </summary>
    Public Sub ReadBRecord()

        Try
            num_series_card = SeriesCardNr
            b_which_card = which_card
            u011_low_value = ParcelKeyValue
            ' Keeps the inline code list, shared with Get_First and Get_Last, that all three reads
            ' pass to Process_Get.
            op_code = 5        '8=get_first, 13=get_last, 5=get_equal
            Process_Get()

        Catch ex As Exception
            MsgBox("ReadBRecord rtn failed: " & ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' Positions on the first record in key 1 order and leaves its field 1 in temp_export_field by
    ''' way of Process_Get.
    ''' </summary>
    Private Sub Get_First()

        Try
            num_series_card = 1
            b_which_card = 1
            which_card = 1
            u011_low_value = StrDup(20, Chr(0))
            op_code = 8        '8=get_first, 13=get_last
            Process_Get()

        Catch ex As Exception
            MsgBox("Get_First rtn failed: " & ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' Mirror of Get_First with a 255-filled key and operation 13, giving the last record.
    ''' </summary>
    Private Sub Get_Last()

        Try
            num_series_card = 1
            b_which_card = 1
            which_card = 1
            u011_low_value = StrDup(20, Chr(255))
            op_code = 13        '8=get_first, 13=get_last
            Process_Get()

        Catch ex As Exception
            MsgBox("Get_Last rtn failed: " & ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' Runs the read for the current op_code, key and card, then extracts field 1 into
    ''' temp_export_field unless the read reports abort, end of file or no record.
    ''' </summary>
    Public Sub Process_Get()

        Try
            ' Flags are cleared before each read so values left from an earlier call can't stop
            ' this one.
            user_abort = False
            Abort = 0
            EOFile = 0
            record_not_found = False
            main_form.rtn.Btrieve_Direct_Read(op_code, Abort, EOFile, u011_key_nr, u011_low_value, b_max_base_rcds, record_not_found, b_which_card)
            If (b_max_base_rcds > 0) Then
            End If

            If user_abort Then
                MsgBox("User Abort")
                Exit Sub
            ElseIf Abort <> 0 Then
                MsgBox("Btrieve Abort")
                Exit Sub
            ElseIf EOFile <> 0 Then
                Exit Sub
            ElseIf record_not_found Then
                Exit Sub
            End If
            ' Resetting which_factor here means callers must pick their field after the read, as
            ' Get_Bottom_Half does.
            which_factor = 1
            Export_Data()

        Catch ex As Exception
            MsgBox("Process_Get rtn failed: " & ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Cuts one field out of the current card's record buffer using the main form's position and
    ''' size tables (1-based for Mid), and converts it by the field's type code into text in
    ''' temp_export_field.
    ''' </summary>
    Public Sub Export_Data()

        'Retrieve a data value from the Btrieve file and convert it to ASCII
        Try
            'Clear field name in preparation for loading fresh value
            temp_export_field = Nothing
            Dim lcl_which_factor As Integer = which_factor
            ' An empty card buffer leaves temp_export_field as Nothing.
            If main_form.rtn.DBuf(which_card) = Nothing Then Return

            'Pick up the associated data type and size
            Select Case main_form.nf_type(which_card - 1, lcl_which_factor - 1)
                ' Type 0 fields become hex text, except on card 1, where the value is decoded as a
                ' PPN below.
                Case 0
                    'String data
                    'Replace the invalid nulls if they exist
                    Dim temp_str As String = Mid(main_form.rtn.DBuf(which_card), _
                            CInt(main_form.nf_pos(which_card - 1, lcl_which_factor - 1)), _
                            CInt(main_form.nf_size(which_card - 1, lcl_which_factor - 1)))
                    temp_export_field = Routines.Convert_String_to_Hex(temp_str)
                    If which_card <> 1 Then Return
                    'Extract the PPN if the data type is PPN
                    'Reverse the Hex value
                    Dim temp_ppn As String = Mid$(temp_str, 3, 1)
                    temp_ppn += Mid$(temp_str, 2, 1)
                    temp_ppn += Mid$(temp_str, 1, 1)
                    ' Reverses the first three characters and pads a fourth with Chr(0) to give
                    ' the four characters the integer conversion reads.
                    temp_ppn += Chr(0)
                    Dim temp_int As Integer = Routines.Convert_String_to_True_Integer(temp_ppn)
                    temp_export_field = temp_int.ToString
                Case 1
                    'Alpha Text
                    'Replace the invalid nulls if they exist
                    Dim temp_str As String = Mid(main_form.rtn.DBuf(which_card), _
                            CInt(main_form.nf_pos(which_card - 1, lcl_which_factor - 1)), _
                            CInt(main_form.nf_size(which_card - 1, lcl_which_factor - 1)))
                    temp_str = Routines.WipeOut(temp_str)
                    ' The added space is removed by the RTrim that follows, along with any
                    ' trailing padding in the field.
                    temp_export_field = Mid(temp_str, 1, CInt(main_form.nf_size(which_card - 1, lcl_which_factor - 1))) & " "
                    temp_export_field = RTrim(temp_export_field)
                Case 2
                    'Short number
                    Dim temp_str As String = Mid(main_form.rtn.DBuf(which_card), _
                            CInt(main_form.nf_pos(which_card - 1, lcl_which_factor - 1)), _
                            CInt(main_form.nf_size(which_card - 1, lcl_which_factor - 1)))
                    Dim temp_integer As Short = Routines.Convert_String_to_Integer(temp_str)
                    ' The field's format index selects a pattern from nr_format, and Prep_Format
                    ' then forces a leading zero and fixed decimals.
                    Dim temp_format As String = CStr(Prep_Format(main_form.nr_format(CInt(main_form.nf_format(which_card - 1, lcl_which_factor - 1)))))
                    temp_export_field = RTrim(Format(temp_integer, temp_format))
                Case 3
                    'Single
                    Dim temp_str As String = Mid(main_form.rtn.DBuf(which_card), _
                            CInt(main_form.nf_pos(which_card - 1, lcl_which_factor - 1)), _
                            CInt(main_form.nf_size(which_card - 1, lcl_which_factor - 1)))
                    Dim temp_single As Single = Routines.Convert_String_to_Single(temp_str)
                    Dim temp_format As String = CStr(Prep_Format(main_form.nr_format(CInt(main_form.nf_format(which_card - 1, lcl_which_factor - 1)))))
                    temp_export_field = RTrim(Format(temp_single, temp_format))
                Case 4
                    'Double
                    Dim temp_str As String = Mid(main_form.rtn.DBuf(which_card), _
                            CInt(main_form.nf_pos(which_card - 1, lcl_which_factor - 1)), _
                            CInt(main_form.nf_size(which_card - 1, lcl_which_factor - 1)))
                    Dim temp_double As Double = Routines.Convert_String_to_Double(temp_str)
                    Dim temp_format As String = CStr(Prep_Format(main_form.nr_format(CInt(main_form.nf_format(which_card - 1, lcl_which_factor - 1)))))
                    temp_export_field = RTrim(Format(temp_double, temp_format))
                Case 5
                    'Signed Char
                    Dim temp_char As Byte = CByte(Asc(Mid(main_form.rtn.DBuf(which_card), _
                            CInt(main_form.nf_pos(which_card - 1, lcl_which_factor - 1)), _
                            CInt(main_form.nf_size(which_card - 1, lcl_which_factor - 1)))))
                    Dim temp_format As String = CStr(Prep_Format(main_form.nr_format(CInt(main_form.nf_format(which_card - 1, lcl_which_factor - 1)))))
                    temp_export_field = RTrim(Format(temp_char, temp_format))
                Case 7
                    'Unsigned Char
                    Dim temp_char As Byte = CByte(Asc(Mid(main_form.rtn.DBuf(which_card), _
                            CInt(main_form.nf_pos(which_card - 1, lcl_which_factor - 1)), _
                            CInt(main_form.nf_size(which_card - 1, lcl_which_factor - 1)))))
                    Dim temp_format As String = CStr(Prep_Format(main_form.nr_format(CInt(main_form.nf_format(which_card - 1, lcl_which_factor - 1)))))
                    temp_export_field = RTrim(Format(temp_char, temp_format))
                ' Types 6 and 8 produce no text, so temp_export_field stays Nothing.
                Case 6
                    'Leave it blank for this instance
                Case 8
                Case 9
                    'User Defined
                    Dim temp_str As String = Mid(main_form.rtn.DBuf(which_card), _
                            CInt(main_form.nf_pos(which_card - 1, lcl_which_factor - 1)), _
                            CInt(main_form.nf_size(which_card - 1, lcl_which_factor - 1)))
                    Dim temp_int As Integer = Routines.Convert_String_to_True_Integer(temp_str)
                    Dim temp_format As String = CStr(Prep_Format(main_form.nr_format(CInt(main_form.nf_format(which_card - 1, lcl_which_factor - 1)))))
                    temp_export_field = RTrim(Format(temp_int, temp_format))
            End Select

        Catch ex As Exception
            MsgBox("Export_Data rtn failed: " & ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Left-pads a value with spaces to the given width, e.g. "42" at width 5 becomes "   42". A
    ''' value longer than the width makes Space fail, and "err" is returned.
    ''' </summary>
    Public Function Prep_Size(ByVal temp_field, ByVal temp_size)

        Dim temp_length As Integer
        Dim amount_needed As Integer
        Dim temp_return As String
        Try
            temp_length = Len(temp_field)
            ' An exact fit is returned unchanged.
            If temp_length = temp_size Then Return temp_field
            amount_needed = CInt(temp_size - temp_length)
            temp_return = CStr(Space(amount_needed) & temp_field)
            Return temp_return

        Catch ex As Exception
            MsgBox("Prep_Size rtn failed: " & ex.ToString)
            Return "err"
        End Try

    End Function

    ''' <summary>
    ''' Rewrites a numeric format so the digit before the decimal and all digits after it are zeros.
    ''' For example, "##,##.##" becomes "##,#0.00", and "###" becomes "##0".
    ''' </summary>
    Public Function Prep_Format(ByVal print_temp_format)
        Try
            Dim Last_Position As Integer
            print_temp_format = RTrim(CStr(print_temp_format))

            ' Works backward from the end: every character after the decimal becomes "0", then the
            ' character before the point is made "0" as well.
            If InStr(CStr(print_temp_format), ".") > 0 Then     'search for a decimal
                Last_Position = Len(print_temp_format)
                '============================================================================================================
                Do
                    If Mid(CStr(print_temp_format), Last_Position, 1) = "." Then   'If it was a number return back to pos 1 to see if a zero exists
                        If Last_Position > 1 Then
                            Mid(print_temp_format, Last_Position - 1, 2) = "0."   'If you found a decimal then replace the next character back by 2 with zero and a decimal
                            Exit Do
                        End If
                    Else
                        Mid(print_temp_format, Last_Position, 1) = "0"       'If a getto your first number working your way back make or numbers zeros
                    End If               'Remember 0=NULL whe  is printed thus making it look blank
                    Last_Position = Last_Position - 1
                Loop
            Else
                ' Without a decimal, only the last position is forced to "0", so a zero value
                ' still prints a digit.
                Mid(print_temp_format, Len(print_temp_format), 1) = "0"
            End If
            Return print_temp_format

        Catch ex As Exception
            MsgBox("Prep_Format rtn failed: " & ex.ToString)
            Return "err"
        End Try

    End Function
    ''' <summary>
    ''' Shows the current parcel and the running image count.
    ''' </summary>
    Public Sub Update_Display()

        Try
            Lbl_Processing_PPN.Text = CStr(Parcel)
            Lbl_Pictures_Imported.Text = CStr(PicturesImported)
            ' Forces a repaint now, since the import loop otherwise gets to the message pump only
            ' through DoEvents.
            Me.Refresh()

        Catch ex As Exception
            MsgBox("Update_Display rtn failed: " & ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' Any edit to the path invalidates the earlier check, so Start must recheck the typed
    ''' directory.
    ''' </summary>
    Private Sub Txt_Extrapolator_Path_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Txt_Extrapolator_Path.TextChanged

        Try
            ValidExtrapolatorPath = False
        Catch ex As Exception
            MsgBox("Txt_Extrapolator_Path_Text_Changed rtn failed: " & ex.ToString)
        End Try

    End Sub
End Class
