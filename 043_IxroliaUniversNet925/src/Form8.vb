Imports System.IO
''' <summary>
''' CheckDB (Form7): reads every base card, compares the highest PPN used with the last PPN value
''' kept in the system file, logs to DBCHECK.TXT and allows RepairDB (form1.DbCheckFlag).
''' </summary>
Public Class Form8
    Private form1 As Form1
    Private sw As StreamWriter
    Private indent As Integer = 6

    Public Sub New(ByVal f As Form1)
        InitializeComponent()
        form1 = f
    End Sub

    Private Sub Button_Start_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Start.Click
        Check_Database()
    End Sub

    Public Sub Check_Database()
        Dim count, high_ppn, last_ppn As Long
        Try
            Button_Start.Enabled = False
            ListBox1.Items.Clear()
            sw = New StreamWriter(form1.data_path & "DBCHECK.TXT", True)
            sw.WriteLine("")
            sw.WriteLine("***Start Check Database")
            sw.WriteLine(Space(indent) & "Start Time = " & CStr(Now()))

            For Each ppn As Long In Read_Base_PPNs(form1)
                count = count + 1
                If ppn > high_ppn Then high_ppn = ppn
            Next
            last_ppn = form1.rtn.Get_Last_PPN()

            Log_Line("Base records      = " & count)
            Log_Line("Highest PPN used  = " & high_ppn)
            Log_Line("Last PPN value    = " & last_ppn)
            If last_ppn < high_ppn Then
                Log_Line("Last PPN value is below the highest PPN used: run RepairDB")
            End If
            Log_Line("Check complete")

            sw.WriteLine(Space(indent) & "Stop Time  = " & CStr(Now()))
            sw.WriteLine("***Stop Check Database")
            sw.Close()
            form1.DbCheckFlag = True
        Catch ex As Exception
            MsgBox("Check_Database rtn failed: " & ex.ToString)
        End Try
    End Sub

    Private Sub Log_Line(ByVal text As String)
        ListBox1.Items.Add(text)
        sw.WriteLine(Space(indent) & text)
    End Sub

    ''' <summary>
    ''' The PPN of every base card (card 1) in key order: Get Greater from the low key, then Get Next
    ''' to the end of the file. The PPN is the 3-byte key at the start of the record, high byte first.
    ''' </summary>
    Friend Shared Function Read_Base_PPNs(ByVal f As Form1) As List(Of Long)
        Dim ppns As New List(Of Long)
        Dim op_code As Short = 8
        Dim Abort, EOFile As Integer
        Dim key_nr As Short = 1
        Dim low_value As String = StrDup(20, Chr(0))
        Dim b_max_base_rcds As Integer
        Dim record_not_found As Boolean
        Dim card As Integer = 1
        Dim buf As String
        Do
            f.rtn.Btrieve_Direct_Read(op_code, Abort, EOFile, key_nr, low_value, b_max_base_rcds, record_not_found, card)
            If Abort <> 0 Or EOFile <> 0 Or record_not_found Or f.rtn.BStat <> 0 Then Exit Do
            buf = f.rtn.DBuf(1)
            ppns.Add(Routines.Convert_String_to_True_Integer(Mid(buf, 3, 1) & Mid(buf, 2, 1) & Mid(buf, 1, 1) & Chr(0)))
            op_code = 6
        Loop
        Return ppns
    End Function

End Class
