' Shows a sketch that follows a per-station "vectors" file on disk. On load it finds the file
' through Routines, starts a FileSystemWatcher on it and queues a first read if the file already
' exists. Each read parses key=value lines and bracketed section headers into the form's fields,
' then moves and resizes the window. It then hands LCI, the vector string and the additions array
' to SketchImage, whose sketch.jpg the picture box loads. Setting SynchronizingObject runs the
' watcher's events on the form's thread.
Imports System.IO

Public Class SketchViewer
   Private uv As Routines
   Private sketch As SketchImage

   Private WithEvents watcher As FileSystemWatcher
   Private vectorsFilePath As String
   Private Heading As String
   Private LCI As String
   ''' <summary>
   ''' These are the default window bounds, used until the file supplies TOP, LEFT, HEIGHT or WIDTH.
   ''' They persist across reads, so a later file without a key keeps the earlier value.
   ''' </summary>
   Private winTop As Integer = 222
   Private winLeft As Integer = 0
   Private winHeight As Integer = 350
   Private winWidth As Integer = 632

   Private vectors As String
   ''' <summary>
   ''' Indices run 0 to 15, so a section with more than 16 entries throws IndexOutOfRangeException,
   ''' which readVectorsFile catches.
   ''' </summary>
   Private additions(15) As String
   Private windowText(15) As String

   Public Sub New()

      ' This call is required by the Windows Form Designer.
      InitializeComponent()

      ' Add any initialization after the InitializeComponent() call.
      uv = New Routines

   End Sub

   <Global.System.Security.Permissions.PermissionSetAttribute(Global.System.Security.Permissions.SecurityAction.Demand, Name:="FullTrust")> _
   Private Sub SketchViewer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
      uv.Get_Common_Block_File()
      vectorsFilePath = uv.z_start_in_path & "\vectors" & uv.NetStation
      watcher = New FileSystemWatcher
      watcher.SynchronizingObject = Me
      watcher.Path = uv.z_start_in_path
      watcher.Filter = "vectors" & uv.NetStation
      watcher.NotifyFilter = (NotifyFilters.Size Or NotifyFilters.LastWrite Or NotifyFilters.CreationTime)
      watcher.EnableRaisingEvents = True

      If File.Exists(vectorsFilePath) Then
         ' This posts the first read to the message loop instead of running it inside Load.
         Me.BeginInvoke(New System.Windows.Forms.MethodInvoker(AddressOf Me.readVectorsFile))
      End If
   End Sub

   Private Sub SketchViewer_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
      If watcher IsNot Nothing Then
         watcher.EnableRaisingEvents = False
         watcher.Dispose()
      End If
   End Sub

   ''' <summary>
   ''' Created and Changed both trigger a full reread, and a single save can raise several events.
   ''' </summary>
   Private Sub watcher_Changed(ByVal sender As Object, ByVal e As System.IO.FileSystemEventArgs) Handles watcher.Created, watcher.Changed
      readVectorsFile()
   End Sub

   Private Sub readVectorsFile()
      Dim lineCount As Integer = 0
      Dim currentLabel As String = ""

      Try
         Using sr As StreamReader = New StreamReader(vectorsFilePath)
            Dim line As String = sr.ReadLine()
            Dim currentItem() As String = {}
            Do While (Not line Is Nothing)
               ' Only a line with exactly one "=" yields two parts, so "TOP=100" gives
               ' {"TOP","100"}. "[TEXT]" gives one part and "A=B=C" gives three, and both are
               ' treated as section headers that reset lineCount.
               currentItem = line.Split("="c)
               If currentItem.Length = 2 Then
                  Select Case currentItem(0)
                     Case "HEADING"
                        Heading = currentItem(1)
                     Case "LCI"
                        LCI = currentItem(1)
                     Case "TOP"
                        winTop = CInt(currentItem(1))
                     Case "LEFT"
                        winLeft = CInt(currentItem(1))
                     Case "HEIGHT"
                        winHeight = CInt(currentItem(1))
                     Case "WIDTH"
                        winWidth = CInt(currentItem(1))
                     Case "V"
                        ' V lines are appended and joined into one string. Only a [VECTORS] header
                        ' clears it, so a file without that header keeps growing the string on
                        ' every reread.
                        vectors &= RTrim$(currentItem(1))
                     Case Else
                        Select Case currentLabel
                           Case "[ADDITIONS]"
                              ' In [ADDITIONS], any other key stores its value padded or cut to 8
                              ' characters, while [TEXT] keeps the whole line.
                              additions(lineCount) = LSet(currentItem(1), 8)
                              lineCount += 1
                           Case "[TEXT]"
                              windowText(lineCount) = line
                              lineCount += 1
                        End Select
                  End Select
               Else
                  currentLabel = line
                  lineCount = 0
                  Select Case currentLabel
                     Case "[VECTORS]"
                        vectors = ""
                     Case "[ADDITIONS]"
                        Array.Clear(additions, 0, additions.Length)
                     Case "[TEXT]"
                        Array.Clear(windowText, 0, windowText.Length)
                  End Select
               End If
               line = sr.ReadLine
            Loop
            sr.Close()
         End Using
      Catch ex As Exception
         MsgBox("Error reading vectors file: " & vbCrLf & ex.Message, MsgBoxStyle.Exclamation, "SketchViewer Failure")
         My.Application.Log.WriteException(ex, TraceEventType.Error, "SketchViewer readVectorsFile()")
      End Try
      ' This runs even after a read error, applying whatever bounds were parsed before the
      ' failure.
      setWindowSizeAndPosition()
      If Not String.IsNullOrEmpty(vectors) Then
         loadSketchImage()
      Else
         PictureBox1.Image = My.Resources.NoSketch
      End If
   End Sub

   Private Sub setWindowSizeAndPosition()
      Me.Top = winTop
      Me.Left = winLeft
      Me.Height = winHeight
      Me.Width = winWidth
   End Sub

   Private Sub loadSketchImage()
      Try
         ' Any failure while building, writing or loading the sketch falls back to the NoSketch
         ' resource.
         sketch = New SketchImage(uv, LCI, vectors, additions)

         sketch.writeSketchJPG(uv.z_start_in_path, "sketch")
         PictureBox1.Load(Path.Combine(uv.z_start_in_path, "sketch.jpg"))
      Catch ex As Exception
         MsgBox("Unable to a produce a sketch due to the following exception:" & vbCrLf & ex.Message, MsgBoxStyle.Exclamation, "SketchViewer Failure")
         My.Application.Log.WriteException(ex, TraceEventType.Error, "SketchViewer loadSketchImage()")
         PictureBox1.Image = My.Resources.NoSketch
      End Try
   End Sub

End Class
