Imports System.IO

Partial Public Class Form11

    ''' <summary>
    ''' The Form1 passed in is kept in form1, which every routine here uses to reach the record
    ''' routines, the data and exe paths and the field tables. Form11_Load reads it, so the form has
    ''' to be built through this constructor.
    ''' </summary>
    Public Sub New(ByVal f As Form1)
        InitializeComponent()
        form1 = f
    End Sub

    ''' <summary>
    ''' Set-up the five steps share: counters, the repair log (appended to DBCHECK.TXT, as Form13 does)
    ''' and the SYSTEM.INI item numbers they read. A missing item number is a fatal error that keeps
    ''' Do All from starting.
    ''' </summary>
    Private Sub Form11_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim a As Integer
        Try
            ' UpdatedSubCardCount must reach index 6 because Update_Sub_Card_Counts clears slots 1
            ' to 6. The per-card arrays below it allow card numbers up to 10.
            ReDim UpdatedSubCardCount(6), Missing(10), Deleted(10)
            ReDim RecordCount(10), PPN2Count(10), SeriesCardCount(10), SeqNoCount(10), LBuf(10)
            ReDim PPN2Item(10), PPN2Pos(10), SeriesCardItem(10), SeriesCardPos(10), ODBC_PrintLine(10)
            ' These are indexed by CardNum in the record routines, so card numbers up to 50 fit.
            ReDim BFileEnd(50), PPN_Delete(50), SeriesCard(50), PPN_Key(50)
            indent = 6
            ' Update_Sub_Card_Counts refreshes the display once every max_cycle records.
            max_cycle = 100
            ' The True argument appends, so earlier runs stay in the log. The writer stays open
            ' until FormClosing closes it.
            sw = New StreamWriter(form1.data_path & "DBCHECK.TXT", True)

            ' Each item number becomes a which_factor value that Export_Data uses to pick the
            ' field's type, position and size.
            MaxSubCardItem = Get_Item_Nr("CARD_1", "MAX_SUB_CARD", "MAX SUB CARD")
            LCIItem = Get_Item_Nr("CARD_1", "LCI", "LCI")
            MaxLandCardItem = Get_Item_Nr("CARD_1", "MAX_LAND_CARD", "MAX LAND")
            MaxResBldgCardItem = Get_Item_Nr("CARD_1", "MAX_RES_CARD", "MAX RES BLDG")
            MaxResObyCardItem = Get_Item_Nr("CARD_1", "MAX_OBY_CARD", "MAX RES OBY")
            MaxComBldgCardItem = Get_Item_Nr("CARD_1", "MAX_CBLD_CARD", "MAX COM BLDG")
            MaxComObyCardItem = Get_Item_Nr("CARD_1", "MAX_COBY_CARD", "MAX COM OBY")
            ' PPN2Item and SeriesCardItem are sized to index 10, so more card types raise here and
            ' end in the Catch. Card 1 gets no series item because its key holds no series byte.
            For a = 1 To form1.nc_total_card_types_created
                PPN2Item(a) = Get_Item_Nr("CARD_" & a, "PPN_2", "PPN_2 (CARD" & Str(a) & ")")
                If a > 1 Then SeriesCardItem(a) = Get_Item_Nr("CARD_" & a, "SERIES_CARD", "SERIES_CARD (CARD" & Str(a) & ")")
            Next a
            ' The empty item name makes a missing SEQUENCE_NUMBER non-fatal, since Get_Item_Nr
            ' then skips the log line and start_abort.
            SeqNoItem = Get_Item_Nr("CARD_2", "SEQUENCE_NUMBER", "")
        Catch ex As Exception
            MsgBox("Form11_Load rtn failed: " & ex.ToString)
        End Try
    End Sub

    Private Function Get_Item_Nr(ByVal section As String, ByVal parm As String, ByVal item_name As String) As Integer
        ' Val reads only leading digits, so an entry with no number gives 0, which counts as not
        ' found.
        Get_Item_Nr = CInt(Val(form1.rtn.GetIniFileParm(form1.exe_path & "SYSTEM.INI", section, parm)))
        If Get_Item_Nr = 0 And item_name <> "" Then
            print_msg = item_name & " item number not found in system initialization file"
            sw.WriteLine(Space(indent) & print_msg)
            Process_Fatal_Msg()
            ' Button_Start_Click tests this flag and refuses to run any step while it is set.
            start_abort = True
        End If
    End Function

    Private Sub Form11_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Closing the writer flushes whatever has been appended to DBCHECK.TXT.
        If sw IsNot Nothing Then sw.Close()
        sw = Nothing
    End Sub

    ''' <summary>
    ''' Do All: the five steps in order, each as its own Do button runs it, stopping at a fatal error.
    ''' </summary>
    Private Sub Button_Start_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Start.Click
        Dim started As String
        Try
            If start_abort Then
                MsgBox("Repair processing cannot start.  Please correct Fatal Error and try again.", MsgBoxStyle.Critical, "FATAL ERROR")
                Exit Sub
            End If
            Button_Start.Enabled = False
            Button_Do1.Enabled = False
            Button_Do2.Enabled = False
            Button_Do3.Enabled = False
            Button_Do4.Enabled = False
            Button_Do5.Enabled = False
            started = CStr(Now())
            sw.WriteLine("")
            sw.WriteLine("***Start Repair Database")
            sw.WriteLine(Space(indent) & "Start Time = " & started)

            ' Each step that reports a fatal error sets fatal_error_msg, which skips every later
            ' step. Update_Display and the stop lines below still run, so the log is closed off.
            fatal_error_msg = False
            Update_Last_PPN()
            If Not fatal_error_msg Then Update_Sub_Card_Counts()
            If Not fatal_error_msg Then Create_Missing_Cards()
            If Not fatal_error_msg Then Delete_Ghost_Records()
            If Not fatal_error_msg Then ODBC_Keys()

            Update_Display()
            Lbl_Processing.Text = "Repair Database"
            Lbl_Start.Text = started
            Lbl_Finish.Text = CStr(Now())
            sw.WriteLine(Space(indent) & "Stop Time  = " & Lbl_Finish.Text)
            sw.WriteLine("***Stop Repair Database")
            sw.Flush()
        Catch ex As Exception
            MsgBox("Button_Start_Click rtn failed: " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Step 1: the first and last base card PPN against the last PPN value (U011NS bytes 45-47) and
    ''' the maximum (41-43); a last PPN value below the highest PPN used is raised to it.
    ''' </summary>
    Public Sub Update_Last_PPN()
        Try
            ' SectionBusy stops a second step from starting while one runs. It is cleared on the
            ' normal path and in the Catch.
            If SectionBusy Then Exit Sub
            SectionBusy = True

            Button_Do1.Enabled = False
            fatal_error_msg = False
            Lbl_Processing.Text = "Update Last PPN"
            sw.WriteLine("   ===Update Last PPN")
            Lbl_Start.Text = Now
            sw.WriteLine(Space(indent) & "Start Time = " & Lbl_Start.Text)
            Lbl_Finish.Text = " "

            ' Card 1, key 1 and factor 1 make Get_First and Get_Last read in PPN order.
            ' Export_Data then decodes the PPN from the reversed 3-byte card 1 key.
            u011_key_nr = 1
            which_card = 1
            which_factor = 1
            Get_First()
            Lbl_First_PPN_Used.Text = temp_export_field
            ' An empty temp_export_field makes CLng raise, which ends the step in the Catch.
            StartPPN = CLng(temp_export_field)
            Lbl_Max_Base_Rcds.Text = CStr(b_max_base_rcds)
            Get_Last()
            Lbl_Last_PPN_Used.Text = temp_export_field
            EndPPN = CLng(temp_export_field)

            LastPPNUsed = form1.rtn.Get_Last_PPN()
            MaxPPN = form1.rtn.Get_Max_PPN()
            Lbl_Next_PPN.Text = CStr(LastPPNUsed)
            Lbl_Max_PPN.Text = CStr(MaxPPN)
            sw.WriteLine(Space(indent) & "First PPN used = " & StartPPN & "   Actual last PPN used = " & EndPPN)
            sw.WriteLine(Space(indent) & "Last PPN value = " & LastPPNUsed & "   Max PPN value = " & MaxPPN)

            ' The value is only ever raised: with a last PPN value of 950 and a highest used PPN
            ' of 1000, it is written as 1000. With a value of 1000 or more, nothing is written.
            If LastPPNUsed < EndPPN Then
                form1.rtn.Update_Last_PPN(EndPPN)
                Lbl_LastPPN_Msg.Text = "Last PPN value updated from " & LastPPNUsed & " to " & EndPPN
                LastPPNUsed = EndPPN
                Lbl_Next_PPN.Text = CStr(LastPPNUsed)
            Else
                Lbl_LastPPN_Msg.Text = "Last PPN value is correct"
            End If
            sw.WriteLine(Space(indent) & Lbl_LastPPN_Msg.Text)

            Lbl_Finish.Text = Now
            sw.WriteLine(Space(indent) & "Stop Time  = " & Lbl_Finish.Text)
            sw.WriteLine("   ===End Update Last PPN")
            SectionBusy = False
        Catch ex As Exception
            MsgBox("Update_Last_PPN rtn failed: " & ex.ToString)
            SectionBusy = False
        End Try
    End Sub

End Class
