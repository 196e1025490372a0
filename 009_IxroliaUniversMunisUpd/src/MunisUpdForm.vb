' Lets an operator pick the Munis parcel and legal import files, checks that each looks like a
' fixed-length record file, and starts or cancels a background MunisUpdate run. CheckReadiness
' runs at construction and whenever either path changes. It calls getRecCnt for each file, writes
' the results to the status box, and enables Start only when both files pass. Start hands control
' to the MunisUpdate object, which was constructed with this form. The form exposes the chosen
' paths, the record counts, and status, progress and reset members that marshal onto the UI
' thread, so another thread can call them. The started flag is set by Start and cleared by
' resetWindowUI, and it decides whether Stop and closing the form ask for confirmation.
Option Explicit On

Imports UniversRtns
Imports UniversMenu
Imports System.IO


Partial Public Class MunisUpdForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Supplies the data and exe folder paths and the INI lookup used by this form.
    ''' </summary>
    Friend Rtns As Routines
    Friend WithEvents UniversMenu As MainMenu
    Private updateThread As MunisUpdate
    ''' <summary>
    ''' The default names are appended directly to Rtns.z_data_path with no separator added.
    ''' </summary>
    Private Const DefaultParcelFile As String = "parcel.txt"
    Private Const DefaultLegalFile As String = "legal.txt"

    ''' <summary>
    ''' True makes getRecCnt expect 501-byte records ending in LF. False makes it expect 502-byte
    ''' records ending in CRLF.
    ''' </summary>
    Private munisunix As Boolean

    ''' <summary>
    ''' True from Start until resetWindowUI clears it; while True, Stop and closing ask the operator
    ''' to confirm.
    ''' </summary>
    Private started As Boolean
    Private parcelrecs As Integer
    Private legalrecs As Integer
    Private progress As Integer
    Private progressMax As Integer

    Public Sub New(ByVal uv As Routines, ByVal menu As MainMenu)
        MyBase.New()
        '  This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        ' Make the application variables available
        Rtns = uv
        Me.UniversMenu = menu
        ' Log files are written to a Logs folder under the data path.
        My.Application.Log.DefaultFileLogWriter.CustomLocation = Rtns.z_data_path & "\Logs"
        My.Application.Log.DefaultFileLogWriter.BaseFileName = "MunisUpd"
        ' Check the System.ini file for the Munis server
        ' specification - used to determine newline
        ' characters in the data files
        Dim iniFilename As String = Rtns.z_exe_path & "SYSTEM.INI"
        Dim munis_server As String = (CStr(Rtns.GetIniFileParm(iniFilename, "MUNIS", "SERVER_NAME")))
        ' A non-empty SERVER_NAME selects the LF record layout. Otherwise munisunix keeps its
        ' default of False, which means the CRLF layout.
        If munis_server <> Nothing Then
            If Len(munis_server) Then
                munisunix = True
            Else
                munisunix = False
            End If
        End If
        ' Set everything
        updateThread = New MunisUpdate(Me)
        ' Assigning each path raises TextChanged, which reruns CheckReadiness. The call below then
        ' recomputes readiness with both paths in place.
        TextBoxParcels.Text = Rtns.z_data_path & DefaultParcelFile
        TextBoxLegal.Text = Rtns.z_data_path & DefaultLegalFile
        ButtonStart.Enabled = CheckReadiness()
        started = False
    End Sub

    Private Sub MunisUpdForm_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' do some form initialization
        If ButtonStart.Enabled = True Then
            ButtonStart.Focus()
        Else
            ButtonExit.Focus()
        End If
    End Sub


    ''' <summary>
    ''' Clears the status text and validates both files. A failure does not stop the checks, so
    ''' every problem is listed at once. parcelrecs and legalrecs are updated only when a file
    ''' passes, so a failing file leaves its earlier count in place.
    ''' </summary>
    Private Function CheckReadiness() As Boolean
        ' returns TRUE if ready to begin
        Dim testreadiness As Boolean
        Dim cnt As Integer
        testreadiness = True
        ' Initialize the main window
        clearStats()
        ' Look for the named data files and verify the record length
        If File.Exists(TextBoxParcels.Text) Then
            ' getRecCnt returns 0 for a file that is too short, has a missing terminator, or
            ' cannot be read.
            cnt = CInt(getRecCnt(TextBoxParcels.Text))
            If cnt > 0 Then
                writeStatusLine(String.Format("Munis PARCEL data import file: {0,10:n0} records", cnt))
                parcelrecs = cnt
            Else
                testreadiness = False
                writeStatusLine("PARCEL import file does not seem to be a valid Munis data file")
            End If
        Else
            testreadiness = False
            writeStatusLine("Munis PARCEL data import file:  NOT FOUND")
        End If
        If File.Exists(TextBoxLegal.Text) Then
            cnt = CInt(getRecCnt(TextBoxLegal.Text))
            If cnt > 0 Then
                writeStatusLine(String.Format("Munis LEGAL data import file:  {0,10:n0} records", cnt))
                legalrecs = cnt
            Else
                testreadiness = False
                writeStatusLine("LEGAL import file does not seem to be a valid Munis data file")
            End If
        Else
            testreadiness = False
            writeStatusLine("Munis LEGAL data import file:   NOT FOUND")
        End If
        writeStatusLine("")
        If testreadiness = True Then
            writeStatusLine("Press START to begin the import to Univers")
        Else
            writeStatusLine("Unable to begin import to Univers")
        End If
        Return testreadiness
    End Function

    ''' <summary>
    ''' Derives the record count from the file length, assuming fixed-length records, then
    ''' spot-checks the terminator byte at the end of records 1 and 2. Example for the LF layout: a
    ''' 1503-byte file gives 1503 \ 501 = 3 records, and bytes 501 and 1002 must both be LF (10). A
    ''' trailing partial record is dropped by the integer division.
    ''' </summary>
    Private Function getRecCnt(ByVal MunisFile As String)
        ' determine if the data file appears valid
        ' and return a record count
        Dim cnt As Integer
        Dim chk1 As Integer
        Dim chk2 As Integer
        Dim cval As String
        ' A one-character string, so the fixed-length FileGet reads exactly one byte.
        cval = (" ")
        chk1 = 0
        chk2 = 0
        Try
            ' With a record length of 1, FileGet record numbers are 1-based byte positions.
            FileOpen(5, MunisFile, OpenMode.Random, OpenAccess.Read, OpenShare.Shared, 1)
            If munisunix Then
                ' munis_server is defined, so test for UNIX data file version - LF at end of record
                cnt = CInt(LOF(5) \ 501L)
                ' test for file length greater than one record
                If LOF(5) >= 501L Then
                    FileGet(5, cval, 501, True)
                    chk1 = Asc(cval)
                End If
                ' test for file length greater than two records
                If LOF(5) >= 1002L Then
                    FileGet(5, cval, 1002, True)
                    chk2 = Asc(cval)
                End If
            Else
                ' In the CRLF layout the LF is the last byte of each 502-byte record, so positions
                ' 502 and 1004 are checked. Example: a 2008-byte file gives 4 records.
                cnt = CInt(LOF(5) \ 502L)
                ' Open as binary and try to find a CRLF
                If LOF(5) >= 502L Then
                    FileGet(5, cval, 502, True)
                    chk1 = Asc(cval)
                End If
                If LOF(5) >= 1004L Then
                    FileGet(5, cval, 1004, True)
                    chk2 = Asc(cval)
                End If
            End If
        Catch ex As Exception
            ' Any I/O error is treated as an invalid file.
            cnt = 0
        Finally
            ' Runs even after a failure, so file number 5 is free for the next check.
            FileClose(5)
        End Try
        ' test that there are at least 2 records in the file and that all line feeds are found correctly at end of record
        If cnt < 2 Or chk1 <> 10 Or chk2 <> 10 Then
            cnt = 0
        End If
        getRecCnt = cnt
    End Function


    Private Sub TextBoxParcels_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBoxParcels.TextChanged
        ButtonStart.Enabled = CheckReadiness()
    End Sub

    Private Sub TextBoxLegal_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBoxLegal.TextChanged
        ButtonStart.Enabled = CheckReadiness()
    End Sub

    Private Sub ButtonParcel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonParcel.Click
        ' Example: for "C:\data\parcel.txt", start is 8, so the folder becomes "C:\data\" and the
        ' file name "parcel.txt".
        Dim start As Integer = InStrRev(TextBoxParcels.Text, "\")
        If start > 0 Then
            OpenFileDialog1.InitialDirectory = Mid(TextBoxParcels.Text, 1, start)
            OpenFileDialog1.FileName = Mid(TextBoxParcels.Text, start + 1)
        Else
            OpenFileDialog1.InitialDirectory = Rtns.z_data_path
            OpenFileDialog1.FileName = DefaultParcelFile
        End If
        OpenFileDialog1.Title = "Specify the Munis PARCEL data import file"
        ' Cancelling leaves the text as it was. Choosing the same file raises no TextChanged, so
        ' no recheck runs.
        If OpenFileDialog1.ShowDialog = DialogResult.OK Then
            TextBoxParcels.Text = OpenFileDialog1.FileName
        End If
    End Sub

    Private Sub ButtonLegal_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonLegal.Click
        Dim start As Integer = InStrRev(TextBoxLegal.Text, "\")
        If start > 0 Then
            OpenFileDialog1.InitialDirectory = Mid(TextBoxLegal.Text, 1, start)
            OpenFileDialog1.FileName = Mid(TextBoxLegal.Text, start + 1)
        Else
            OpenFileDialog1.InitialDirectory = Rtns.z_data_path
            OpenFileDialog1.FileName = DefaultLegalFile
        End If
        OpenFileDialog1.Title = "Specify the Munis LEGAL data import file"
        If OpenFileDialog1.ShowDialog = DialogResult.OK Then
            TextBoxLegal.Text = OpenFileDialog1.FileName
        End If
    End Sub

    ''' <summary>
    ''' Returns the path currently in the box, read at the moment of the call.
    ''' </summary>
    ReadOnly Property MunisParcelFile As String
        Get
            Return TextBoxParcels.Text
        End Get
    End Property

    ReadOnly Property MunisLegalFile As String
        Get
            Return TextBoxLegal.Text
        End Get
    End Property

    Delegate Sub SetTextCallback(ByVal text As String)
    Private tbDelegate As Object = New SetTextCallback(AddressOf setStatus)
    ''' <summary>
    ''' When called from another thread, Invoke re-enters this method on the UI thread and blocks
    ''' until the text is applied.
    ''' </summary>
    Private Sub setStatus(ByVal text As String)
        ' InvokeRequired required compares the thread ID of the
        ' calling thread to the thread ID of the creating thread.
        ' If these threads are different, it returns true.
        If Me.TextBoxStatus.InvokeRequired Then
            Dim d As New SetTextCallback(AddressOf setStatus)
            Me.TextBoxStatus.Invoke(d, New Object() {text})
        Else
            Me.TextBoxStatus.Text = text
        End If
    End Sub

    Public Sub clearStats()
        setStatus("")
    End Sub

    Public Sub writeStatusLine(ByVal text As String)
        ' Appends by rewriting the whole text; clearStats is the only way to empty it.
        setStatus(Me.TextBoxStatus.Text & text & Environment.NewLine)
    End Sub

    Public ReadOnly Property ParcelRecords As Integer
        Get
            Return parcelrecs
        End Get
    End Property

    Public ReadOnly Property LegalRecords As Integer
        Get
            Return legalrecs
        End Get
    End Property

    ''' <summary>
    ''' Setting the value also pushes it to the progress bar on the UI thread.
    ''' </summary>
    Public Property Pos As Integer
        Get
            Return progress
        End Get
        Set(ByVal value As Integer)
            progress = value
            changePos()
        End Set
    End Property

    ''' <summary>
    ''' Re-enters itself through MethodInvoker on the UI thread and reads the progress field at that
    ''' moment. A value outside the bar's Minimum..Maximum makes ProgressBar throw
    ''' ArgumentOutOfRangeException, which the empty Catch discards, so the bar keeps its old value.
    ''' </summary>
    Private Sub changePos()
        Try
            If Me.ProgressBar1.InvokeRequired Then
                Me.ProgressBar1.Invoke(New MethodInvoker(AddressOf Me.changePos))
            Else
                Me.ProgressBar1.Value = progress
            End If
        Catch ex As Exception
        End Try
    End Sub

    Public Property Max As Integer
        Get
            Return progressMax
        End Get
        Set(ByVal value As Integer)
            progressMax = value
            changeMax()
        End Set
    End Property

    ''' <summary>
    ''' Works the same way as changePos, but sets the bar's Maximum from progressMax.
    ''' </summary>
    Private Sub changeMax()
        Try
            If Me.ProgressBar1.InvokeRequired Then
                Me.ProgressBar1.Invoke(New MethodInvoker(AddressOf Me.changeMax))
            Else
                Me.ProgressBar1.Maximum = progressMax
            End If
        Catch ex As Exception
        End Try
    End Sub

    Delegate Sub ResetCallback(ByVal complete As Boolean)
    Private resetDelegate As Object = New ResetCallback(AddressOf resetWindowUI)
    ''' <summary>
    ''' Returns the form to idle by disabling Stop and clearing started. The path boxes, browse
    ''' buttons and Start that ButtonStart_Click disabled are not re-enabled here.
    ''' </summary>
    Public Sub resetWindowUI(ByVal complete As Boolean)
        If Me.ButtonExit.InvokeRequired Then
            Dim d As New ResetCallback(AddressOf resetWindowUI)
            Me.Invoke(d, New Object() {complete})
        Else
            ButtonStop.Enabled = False
            ButtonExit.Focus()
            started = False
        End If
    End Sub

#Region "Button Click Events"
    ' button click events for UI buttons
    Private Sub ButtonStart_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonStart.Click
        ' Clearing the status first means the run's output begins in an empty box.
        clearStats()
        started = True
        ' begin the update
        updateThread.Start()
        ' UI changes
        ButtonParcel.Enabled = False
        ButtonLegal.Enabled = False
        TextBoxParcels.Enabled = False
        TextBoxLegal.Enabled = False
        ButtonStart.Enabled = False
        ButtonStop.Enabled = True
    End Sub

    Private Sub ButtonStop_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonStop.Click
        If started Then
            If MessageBox.Show("The conversion is not complete, are you sure you want to abort now?", _
                               "Confirm Abort Request", MessageBoxButtons.YesNo) = DialogResult.Yes Then
                clearStats()
                writeStatusLine("Stopping all activity now...")
                ' started stays True until resetWindowUI runs, so Exit still asks for confirmation
                ' in the meantime.
                updateThread.Cancel()
                ButtonStop.Enabled = False
                ButtonExit.Focus()
            End If
        End If
    End Sub

    Private Sub ButtonExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonExit.Click
        Me.Close()
    End Sub

    ' provides a chance to prevent closing
    Private Sub MunisUpdForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' When no run is active, the form closes without a prompt.
        If started Then
            If MessageBox.Show("The conversion is not complete, are you sure you want to exit now?", _
                               "Confirm Exit Request", MessageBoxButtons.YesNo) = DialogResult.Yes Then
                ' Requests cancellation of the run and lets the form close.
                updateThread.Cancel()
            Else
                ' Keeps the form open, and the run carries on.
                e.Cancel = True
            End If
        End If
    End Sub

#End Region ' button click events

End Class
