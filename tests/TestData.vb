Imports System.Windows.Forms

''' <summary>
''' Scratch folders for the tests, and fresh copies of the sample data set.
''' </summary>
Public Module TestData
    Public Function NewFolder() As String
        ' 12 hex digits keep DATA_PATH within the 50 characters Net015 allows.
        Dim dir As String = IO.Path.Combine(IO.Path.GetTempPath(), "univers-tests", Guid.NewGuid().ToString("N").Substring(0, 12))
        IO.Directory.CreateDirectory(dir)
        Return dir
    End Function

    ''' <summary>
    ''' Sample([exePath]): copies sample/data, exe, ws into a new folder, fills ws's UNIVERS.INI, U000V000/U000N001 with EXE_PATH (exe\, or exePath which then gets SYSTEM.INI) and DATA_PATH (data\) as "/abs/dir\", and returns the ws folder.
    ''' </summary>
    Public Function Sample(Optional ByVal exePath As String = Nothing) As String
        Dim src As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "sample")
        Dim root As String = NewFolder()
        For Each part As String In {"data", "exe", "ws"}
            FileIO.FileSystem.CopyDirectory(IO.Path.Combine(src, part), IO.Path.Combine(root, part))
        Next
        If exePath Is Nothing Then
            exePath = IO.Path.Combine(root, "exe")
        Else
            For Each f As String In IO.Directory.GetFiles(IO.Path.Combine(src, "exe"))
                IO.File.Copy(f, IO.Path.Combine(exePath, IO.Path.GetFileName(f)), True)
            Next
        End If
        Dim ws As String = IO.Path.Combine(root, "ws")
        For Each f As String In IO.Directory.GetFiles(ws)
            IO.File.WriteAllText(f, IO.File.ReadAllText(f).Replace("@EXE@", exePath & "\").Replace("@DATA@", IO.Path.Combine(root, "data") & "\"))
        Next
        Return ws
    End Function

    ''' <summary>
    ''' The workstation as a module sees it: the current folder is ws, and Routines reads the desktop's hand-off files there.
    ''' </summary>
    Public Function Workstation(ByVal ws As String) As Routines
        ChDir(ws)
        Dim uv As New Routines
        uv.Get_Common_Block_File()
        Return uv
    End Function
    Public Function Queued() As Boolean
        Dim lpstat As Process = Process.Start(New ProcessStartInfo("lpstat", "-o") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Dim jobs As String = lpstat.StandardOutput.ReadToEnd()
        lpstat.WaitForExit()
        Return jobs.Trim().Length > 0
    End Function

    ''' <summary>
    ''' Runs a print job to the default printer (CUPS' PDF printer, which writes each printout to ~/PDF under one
    ''' name) and returns its PDF file: earlier jobs leave the queue first, then this one.
    ''' </summary>
    Public Function Printout(ByVal print As Action) As String
        For i As Integer = 1 To 60
            If Not Queued() Then Exit For
            Threading.Thread.Sleep(500)
        Next
        Threading.Thread.Sleep(2000)
        Dim started As Date = Date.Now
        print()
        Dim pdfDir As String = IO.Path.Combine(Environment.GetEnvironmentVariable("HOME"), "PDF")
        Dim pdf As String = Nothing
        For i As Integer = 1 To 60
            Threading.Thread.Sleep(500)
            If IO.Directory.Exists(pdfDir) AndAlso Not Queued() Then
                pdf = IO.Directory.GetFiles(pdfDir, "*.pdf").Where(Function(p) IO.File.GetLastWriteTime(p) > started).OrderByDescending(Function(p) IO.File.GetLastWriteTime(p)).FirstOrDefault()
            End If
            If pdf IsNot Nothing Then Exit For
        Next
        Threading.Thread.Sleep(1000)
        Return pdf
    End Function

    ''' <summary>The text of a PDF, a form feed between pages.</summary>
    Public Function PdfText(ByVal pdf As String) As String
        Dim p2t As New Process With {.StartInfo = New ProcessStartInfo("pdftotext", "-layout """ & pdf & """ -") With {.UseShellExecute = False, .RedirectStandardOutput = True}}
        p2t.Start()
        Dim text As String = p2t.StandardOutput.ReadToEnd()
        p2t.WaitForExit()
        Return text
    End Function

    ''' <summary>A click on a grid's cell, through the grid's own mouse-down handling, and what it posts.</summary>
    Public Sub ClickCell(ByVal grid As DataGridView, ByVal row As Integer, ByVal col As Integer)
        Dim r As Drawing.Rectangle = grid.GetCellDisplayRectangle(col, row, False)
        GetType(Control).GetMethod("OnMouseDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance) _
            .Invoke(grid, {New MouseEventArgs(MouseButtons.Left, 1, r.X + r.Width \ 2, r.Y + r.Height \ 2, 0)})
        Application.DoEvents()
    End Sub
End Module

''' <summary>
''' Presses, in each modal box the job raises, the button (or fills the text box) named next,
''' and keeps the boxes' texts.
''' </summary>
Public Class Answerer
    Implements IDisposable
    Private WithEvents timer As New Timer With {.Interval = 50}
    Private ReadOnly answers As Queue(Of String)
    Public ReadOnly Texts As New List(Of String)
    Sub New(ByVal ParamArray answer() As String)
        answers = New Queue(Of String)(answer)
        timer.Start()
    End Sub
    Private Sub Tick(ByVal sender As Object, ByVal e As EventArgs) Handles timer.Tick
        For Each f As Form In Application.OpenForms
            If Not f.Modal OrElse answers.Count = 0 Then Continue For
            Dim msg = f.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            Texts.Add(f.Text & ": " & If(msg Is Nothing, "", CStr(msg.GetValue(f))))
            Dim answer As String = answers.Dequeue()
            For Each c As Control In All(f)
                If answer.StartsWith("=") AndAlso TypeOf c Is TextBox Then c.Text = answer.Substring(1) : answer = "OK"
            Next
            For Each c As Control In All(f)
                If TypeOf c Is Button AndAlso c.Text.Replace("&", "") = answer Then CType(c, Button).PerformClick() : Exit For
            Next
            Exit For
        Next
    End Sub
    Private Function All(ByVal c As Control) As List(Of Control)
        Dim l As New List(Of Control)
        For Each child As Control In c.Controls
            l.Add(child)
            l.AddRange(All(child))
        Next
        Return l
    End Function
    Public Sub Dispose() Implements IDisposable.Dispose
        timer.Dispose()
    End Sub
End Class

''' <summary>
''' Counts the pages a print job draws, on a bitmap it keeps (Mono crashes when the page's bitmap is collected while drawn on).
''' </summary>
Public Class PageCounter
    Inherits Drawing.Printing.PrintController
    Public Pages As Integer
    Private ReadOnly page As New Drawing.Bitmap(850, 1100)
    Public Overrides Function OnStartPage(ByVal document As Drawing.Printing.PrintDocument, ByVal e As Drawing.Printing.PrintPageEventArgs) As Drawing.Graphics
        Pages += 1
        Return Drawing.Graphics.FromImage(page)
    End Function
End Class
