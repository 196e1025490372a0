''' <summary>
''' Moves data extract files between a remote server and the local data directory by writing FTP
''' command scripts and batch files, then running the batch with Shell and waiting for it to finish.
''' Validate_Startup must run first: it reads the MUNIS section of SYSTEM.INI into the server, user,
''' directory, verbosity and password fields that both transfer handlers read, and it sets
''' go_to_exit when a setting is missing. Where the SERVER_NAME setting is not WINDOWS, the batch
''' calls the console ftp client with a generated script; otherwise it copies files straight from
''' the transfer directory. A successful download sets ran_from_munis, which the update button
''' checks before handing off to the main menu. Main, Download, Upload and List form a separate path
''' that uses FtpWebRequest directly and reports to the console.
''' </summary>
Public Class Form12
    Private form1 As Form1
    ''' <summary>
    ''' Set by Validate_Startup or Button_Update_Click when a prerequisite is missing, and the
    ''' transfer handlers close the form when it is set; only the constructor sets it back to False,
    ''' so it stays True for the rest of the form's life.
    ''' </summary>
    Private go_to_exit As Boolean
    Private MunisServer As String
    ''' <summary>
    ''' True for every SERVER_NAME other than WINDOWS (compared case-insensitively), and it selects
    ''' the FTP script path over plain COPY commands in both transfer handlers.
    ''' </summary>
    Private MunisUnix As Boolean
    Private MunisUser As String
    Private MunisDir As String
    ''' <summary>
    ''' Holds either an empty string or "-v " and is pasted directly before "-s:" on the FTP command
    ''' line, so it must keep its trailing space.
    ''' </summary>
    Private MunisVerbose As String
    Private MunisPassword As String
    ''' <summary>
    ''' These script and batch names carry no directory, so they are created in and run from the
    ''' current working directory.
    ''' </summary>
    Private FrmMunis_ftp As String = "FrmMunis.ftp"
    Private FrmMunis_bat As String = "FrmMunis.bat"
    Private sw As System.IO.StreamWriter
    Private ToMunis_ftp As String = "ToMunis.ftp"
    Private ToMunis_bat As String = "ToMunis.bat"
    ''' <summary>
    ''' Becomes True only after the download batch has run, and Button_Update_Click asks for
    ''' confirmation while it is still False.
    ''' </summary>
    Private ran_from_munis As Boolean
    Private UpdMunis_bat As String = "UpdMunis.bat"
    ''' <summary>
    ''' Stays True in the code shown, so the download handler takes the generated-batch path rather
    ''' than calling Download.
    ''' </summary>
    Private dos_ftp As Boolean = True

    Public Sub New(ByVal f As Form1)

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        form1 = f
        ' Both flags start False so that a new form neither closes immediately nor treats the
        ' extract files as freshly downloaded.
        go_to_exit = False
        ran_from_munis = False

    End Sub

    Private Sub Button_System_Logs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_System_Logs.Click
        Dim dataDir As String
        Dim filePath As String
        Dim ofd As New OpenFileDialog
        Try
            ofd.InitialDirectory = form1.data_path & "logs"
            If ofd.ShowDialog() = Windows.Forms.DialogResult.OK Then
                filePath = ofd.FileName
                dataDir = System.IO.Path.GetDirectoryName(filePath)
            End If
        Catch ex As Exception
            MsgBox("Button_System_Logs rtn failed. Exception : " & ex.Message)
        End Try
        ' The settings must be loaded before any script is written; if a check failed, the form
        ' closes instead of building a batch from empty fields.
        Try
            Validate_Startup()
            If go_to_exit Then
                Me.Close()
                Exit Sub
            End If
            ' With dos_ftp False, the files are fetched through FtpWebRequest and the handler
            ' returns before any batch file is written.
            If dos_ftp = False Then
                Download("ftp://ftp.appraisal.example/")
                MsgBox("Wait")
                Exit Sub
            End If
            If MunisUnix = True Then
                ' The script is rebuilt on each run: after "open", the user and password lines
                ' answer the client's login prompts, "bin" switches to binary mode so the files
                ' arrive byte for byte, and the three gets run in order before quit.
                If System.IO.File.Exists(FrmMunis_ftp) Then _
                    System.IO.File.Delete(FrmMunis_ftp)
                sw = New System.IO.StreamWriter(FrmMunis_ftp)
                sw.WriteLine("open " & MunisServer)
                sw.WriteLine(MunisUser)
                sw.WriteLine(MunisPassword)
                sw.WriteLine("cd " & MunisDir)
                sw.WriteLine("bin")
                sw.WriteLine("get parcel.txt")
                sw.WriteLine("get legal.txt")
                sw.WriteLine("get names.txt")
                sw.WriteLine("quit")
                sw.Close()
            End If
            If System.IO.File.Exists(FrmMunis_bat) Then _
                    System.IO.File.Delete(FrmMunis_bat)
            sw = New System.IO.StreamWriter(FrmMunis_bat)
            ' In the FTP branch the old local copies are deleted before the download, so a failed
            ' get cannot leave last run's files to be copied forward; the PAUSE lines keep the
            ' console window open between steps.
            If MunisUnix = True Then
                sw.WriteLine("CLS")
                sw.WriteLine("REM Delete old Munis extract files")
                sw.WriteLine("DEL parcel.txt")
                sw.WriteLine("DEL legal.txt")
                sw.WriteLine("DEL names.txt")
                sw.WriteLine("PAUSE")
                sw.WriteLine("REM Get files from Munis server")
                ' With MunisVerbose "-v " this line becomes "FTP -v -s:FrmMunis.ftp", and with an
                ' empty value it becomes "FTP -s:FrmMunis.ftp".
                sw.WriteLine("FTP " & MunisVerbose & "-s:" & FrmMunis_ftp)
                sw.WriteLine("PAUSE")
                sw.WriteLine("REM Copy Munis extract files to Univers DAT directory")
                sw.WriteLine("COPY parcel.txt " & form1.data_path & "parcel.txt")
                sw.WriteLine("COPY legal.txt " & form1.data_path & "legal.txt")
                sw.WriteLine("COPY names.txt " & form1.data_path & "names.txt")
                sw.WriteLine("PAUSE")
            Else
                sw.WriteLine("CLS")
                sw.WriteLine("REM Copy Munis extract files to Univers DAT directory")
                ' MunisDir already ends in a backslash here, because Validate_Startup adds one for
                ' the Windows case, so "D:\XFER" yields "COPY D:\XFER\parcel.txt" followed by the
                ' data path target.
                sw.WriteLine("COPY " & MunisDir & "parcel.txt " & _
                             form1.data_path & "parcel.txt")
                sw.WriteLine("COPY " & MunisDir & "legal.txt " & _
                             form1.data_path & "legal.txt")
                sw.WriteLine("COPY " & MunisDir & "names.txt " & _
                             form1.data_path & "names.txt")
                sw.WriteLine("PAUSE")

            End If
            sw.Close()
            ' Style 1 shows the console window with focus, and passing True makes Shell wait until
            ' the batch exits, so the flag and the completion message only follow the finished
            ' batch.
            Shell(FrmMunis_bat, 1, True)
            ran_from_munis = True
            ' The script is overwritten with a single empty line after the run, so the password
            ' written into it does not remain in the file.
            If MunisUnix = True Then
                If System.IO.File.Exists(FrmMunis_ftp) Then _
                    System.IO.File.Delete(FrmMunis_ftp)
                sw = New System.IO.StreamWriter(FrmMunis_ftp)
                sw.WriteLine("")
                sw.Close()
            End If
            MsgBox("Transfer of files from Munis server complete")
        Catch ex As Exception
            MsgBox("Button_System_Logs_Click rtn failed: " & ex.ToString)
        End Try

    End Sub

    Private Sub Button_Update_Click _
    (ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Update.Click
        Dim ans As MsgBoxResult
        ' Dir returns an empty string when the file is absent, so a length of zero means the
        ' update module is not in exe_path.
        If Len(Dir(form1.exe_path & "MunisUpd.dll")) = 0 Then
            MsgBox("Munis Data Exchange modules are not installed on this system.", _
                   MsgBoxStyle.Exclamation, "Munis Update Not Installed")
            go_to_exit = True
            Exit Sub
        End If
        ' Without a download in this form session, the local extract files may be from an earlier
        ' run, so the user must confirm with Yes before the update loads.
        If ran_from_munis = False Then
            ans = MsgBox("Continue [Y/N]?", MsgBoxStyle.YesNo, _
                         "The Munis extract files may not be current.")
            If ans <> MsgBoxResult.Yes Then
                Exit Sub
            End If
        End If
        ' The update itself is delegated to the main menu, and this form closes once that call
        ' returns.
        form1.UniversMenu.loadMunisUpdate()
        Me.Close()
    End Sub

    Private Sub Button_Local_Logs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Local_Logs.Click

        Try
            Validate_Startup()
            If go_to_exit Then
                Me.Close()
                Exit Sub
            End If
            ' Dir is called with a bare file name, so both export files are looked for in the
            ' current directory, and no script is written unless both exist.
            If Len(Dir("CMPARCEL.DAT")) = 0 Then
                MsgBox("The CMPARCEL.DAT commercial export file was not found")
                Exit Sub
            End If
            If Len(Dir("RSPARCEL.DAT")) = 0 Then
                MsgBox("The RSPARCEL.DAT residential export file was not found")
                Exit Sub
            End If
            If MunisUnix = True Then
                If System.IO.File.Exists(ToMunis_ftp) Then _
                    System.IO.File.Delete(ToMunis_ftp)
                ' Mirrors the download script but uses put for the two export files, so they land
                ' in the server's transfer directory.
                sw = New System.IO.StreamWriter(ToMunis_ftp)
                sw.WriteLine("open " & MunisServer)
                sw.WriteLine(MunisUser)
                sw.WriteLine(MunisPassword)
                sw.WriteLine("cd " & MunisDir)
                sw.WriteLine("bin")
                sw.WriteLine("put CMPARCEL.DAT")
                sw.WriteLine("put RSPARCEL.DAT")
                sw.WriteLine("quit")
                sw.Close()
            End If
            If System.IO.File.Exists(ToMunis_bat) Then _
                System.IO.File.Delete(ToMunis_bat)
            sw = New System.IO.StreamWriter(ToMunis_bat)
            sw.WriteLine("CLS")
            sw.WriteLine("REM Put files on Munis server")
            If MunisUnix = True Then
                sw.WriteLine("FTP " & MunisVerbose & "-s:" & ToMunis_ftp)
            Else
                sw.WriteLine("COPY CMPARCEL.DAT " & MunisDir & "CMPARCEL.DAT")
                sw.WriteLine("COPY RSPARCEL.DAT " & MunisDir & "RSPARCEL.DAT")
            End If
            sw.WriteLine("PAUSE")
            sw.Close()
            ' Waits for the batch to exit, and this literal name matches ToMunis_bat.
            Shell("ToMunis.bat", 1, True)
            ' ToMunis.ftp is blanked after every run, including the COPY path, so it exists with
            ' one empty line even when no script was written.
            If System.IO.File.Exists(ToMunis_ftp) Then _
                    System.IO.File.Delete(ToMunis_ftp)
            sw = New System.IO.StreamWriter(ToMunis_ftp)
            sw.WriteLine("")
            sw.Close()
            MsgBox("Transfer of files to Munis server complete")
        Catch ex As Exception
            MsgBox("Button_Local_Logs_Click rtn failed: " & ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Checks run in order: install module, server name, user, transfer directory, then verbosity
    ''' and password; each failure shows a message, sets go_to_exit and returns, leaving the later
    ''' fields as they were.
    ''' </summary>
    Public Sub Validate_Startup()
        Dim im_parm As String
        Dim this_ini As String
        Dim fm As LoginForm1

        ' Munis Business Line; validate system is installed.

        If Len(Dir(form1.exe_path & "MunisUpd.dll")) = 0 Then
            MsgBox("Munis Data Exchange modules are not installed on this system")
            go_to_exit = True
            Exit Sub
        End If

        ' get Munis server name. (Windows or Unix)

        im_parm = "SYSTEM.INI"
        this_ini = form1.exe_path & im_parm
        MunisServer = form1.rtn.GetIniFileParm(this_ini, "MUNIS", "SERVER_NAME")
        ' VB string comparison treats Nothing and "" as equal, so this catches a missing key as
        ' well as an empty value.
        If MunisServer = Nothing Then
            MsgBox("Munis server name not found in SYSTEM.INI file")
            go_to_exit = True
            Exit Sub
        End If
        ' For example, a SERVER_NAME of "windows" selects the COPY path, while any host name turns
        ' on the FTP path.
        If UCase(MunisServer) = "WINDOWS" Then
            MunisUnix = False
        Else
            MunisUnix = True
        End If

        ' get Munis user name.

        MunisUser = form1.rtn.GetIniFileParm(this_ini, "MUNIS", "USER")
        If MunisUser = Nothing Then
            MsgBox("Munis user name not found in SYSTEM.INI file")
            go_to_exit = True
            Exit Sub
        End If

        ' get Munis transfer directory name.

        MunisDir = form1.rtn.GetIniFileParm(this_ini, "MUNIS", "TRANSFER_DIRECTORY")
        If MunisDir = Nothing Then
            MsgBox("Munis transfer directory name not found in SYSTEM.INI file")
            go_to_exit = True
            Exit Sub
        End If

        ' Only the Windows path gets a trailing backslash, because it is joined to file names in
        ' COPY commands, while the FTP path only passes the directory to cd.
        If MunisUnix = False And Strings.Right(MunisDir, 1) <> "\" Then
            MunisDir = MunisDir + "\"
        End If

        MunisVerbose = form1.rtn.GetIniFileParm(this_ini, "MUNIS", "VERBOSE")
        ' VERBOSE=YES yields no "-v" flag, so the ftp client shows the server's replies; any other
        ' value, including a missing key, adds "-v" to hide them.
        If UCase(MunisVerbose) = "YES" Then
            MunisVerbose = ""
        Else
            MunisVerbose = "-v "
        End If

        ' see if FTP password was stored up locally (PC at a time.)

        MunisPassword = form1.rtn.GetIniFileParm(this_ini, "MUNIS", "PASSWORD")
        ' The password dialog appears only for FTP transfers with no stored password; cancelling
        ' it sets go_to_exit so the caller closes the form.
        If MunisUnix And Len(MunisPassword) = 0 Then
            fm = New LoginForm1()
            If fm.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                MunisPassword = fm.PasswordTextBox.Text
            Else
                go_to_exit = True
            End If
        End If

    End Sub


    ''' <summary>
    ''' Dispatches by argument count: no arguments or "/?" prints usage, one argument is a download
    ''' URL, two arguments are either "/list" and a URL or a local file and an upload URL, and
    ''' anything more is rejected.
    ''' </summary>
    Public Sub Main(ByVal args() As String)
        If (args.Length = 0 OrElse args(0).Equals("/?")) Then
            DisplayUsage()
            Return
        End If

        If (args.Length = 1) Then
            Download(args(0))
        ElseIf (args.Length = 2) Then
            If (args(0).Equals("/list")) Then
                List(args(1))
            Else
                Upload(args(0), args(1))
            End If
        Else
            Console.WriteLine("Unrecognized argument.")
        End If
    End Sub

    Private Sub DisplayUsage()
        Console.WriteLine("USAGE:")
        Console.WriteLine("    FtpSample [/? | <FTP download URL> | <local file>")
        Console.WriteLine("               <FTP upload URL> | /list <FTP list URL>]")
        Console.WriteLine()
        Console.WriteLine("where")
        Console.WriteLine("    FTP download URL   URL of a file to download from an FTP server.")
        Console.WriteLine("    FTP upload URL     Location on a FTP server to upload a file to.")
        Console.WriteLine("    FTP list URL       Location on a FTP server to list the contents of.")
        Console.WriteLine("    local file         A local file to upload to an FTP server.")
        Console.WriteLine()
        Console.WriteLine("    Options:")
        Console.WriteLine("        /?             Display this help message.")
        Console.WriteLine("        /list          Specifies the list command.")
        Console.WriteLine()
        Console.WriteLine("EXAMPLES:")
        Console.WriteLine("    Download a file    FtpSample ftp://myserver/download.txt")
        Console.WriteLine("    Upload a file      FtpSample upload.txt ftp://myserver/upload.txt")
    End Sub

    Private Sub Download(ByVal downloadUrl As String)
        Dim responseStream As IO.Stream = Nothing
        Dim fileStream As IO.FileStream = Nothing
        Dim streamReader As IO.StreamReader = Nothing

        Try
            Dim request As Net.FtpWebRequest = Net.WebRequest.Create(downloadUrl)
            Dim response As Net.FtpWebResponse = request.GetResponse
            responseStream = response.GetResponseStream
            Dim fileName As String = IO.Path.GetFileName(request.RequestUri.AbsolutePath)

            ' If user is trying to download a directory, print the listing.
            If fileName.Length = 0 Then
                streamReader = New IO.StreamReader(responseStream)
                Console.WriteLine(streamReader.ReadToEnd)
            Else
                fileStream = IO.File.Create(fileName)
                ' A VB array bound of 1024 allocates 1025 bytes, and each write copies only the
                ' bytesRead actually returned.
                Dim buffer(1024) As Byte

                While (True)
                    Dim bytesRead As Integer = responseStream.Read(buffer, 0, buffer.Length)

                    ' Read returns zero only at end of stream, which ends the copy loop.
                    If bytesRead = 0 Then
                        Exit While
                    End If
                    fileStream.Write(buffer, 0, bytesRead)
                End While
            End If
            Console.WriteLine("Download complete.")

        Catch ex As UriFormatException
            ' The prefixes x1, x2 and x3 tell apart a malformed URL, a server or network error,
            ' and a local file error.
            MsgBox("x1" & ex.Message)
        Catch ex As Net.WebException
            MsgBox("x2" & ex.Message)
        Catch ex As IO.IOException
            MsgBox("x3" & ex.Message)
        Finally
            ' Closing the reader also closes the response stream beneath it, so only one of the
            ' two needs closing.
            If (streamReader IsNot Nothing) Then
                streamReader.Close()
            ElseIf (responseStream IsNot Nothing) Then
                responseStream.Close()
            End If
            If (fileStream IsNot Nothing) Then
                fileStream.Close()
            End If
        End Try
    End Sub

    Private Sub Upload(ByVal fileName As String, ByVal uploadUrl As String)
        Dim requestStream As IO.Stream = Nothing
        Dim fileStream As IO.FileStream = Nothing
        Dim ftpResponse As Net.FtpWebResponse = Nothing

        Try
            ' Create the request object. 
            Dim ftpRequest As Net.FtpWebRequest = Net.WebRequest.Create(uploadUrl)
            ftpRequest.Method = Net.WebRequestMethods.Ftp.UploadFile

            ' Bypass a proxy check so the request doesn't fail by trying to find a proxy.
            ftpRequest.Proxy = Nothing
            ' The request stream is opened before the local file, and a missing file raises
            ' FileNotFoundException, which the IOException handler catches.
            requestStream = ftpRequest.GetRequestStream()
            fileStream = IO.File.Open(fileName, IO.FileMode.Open)
            Dim buffer(1024) As Byte
            While (True)
                Dim bytesRead As Integer = fileStream.Read(buffer, 0, buffer.Length)

                If (bytesRead = 0) Then
                    Exit While
                End If

                requestStream.Write(buffer, 0, bytesRead)
            End While
            ' Closing the request stream ends the upload, and only then does GetResponse return
            ' the server's final reply; the later Close in Finally has no further effect on a
            ' closed stream.
            requestStream.Close()
            ftpResponse = ftpRequest.GetResponse()
            Console.WriteLine("Upload complete.")

        Catch ex As UriFormatException
            Console.WriteLine(ex.Message)
        Catch ex As IO.IOException
            Console.WriteLine(ex.Message)
        Catch ex As Net.WebException
            Console.WriteLine(ex.Message)
        Finally
            If (ftpResponse IsNot Nothing) Then
                ftpResponse.Close()
            End If
            If (fileStream IsNot Nothing) Then
                fileStream.Close()
            End If
            If (requestStream IsNot Nothing) Then
                requestStream.Close()
            End If
        End Try
    End Sub

    Private Sub List(ByVal listUrl As String)
        Dim streamReader As IO.StreamReader = Nothing

        Try
            Dim request As Net.FtpWebRequest = Net.WebRequest.Create(listUrl)
            ' ListDirectoryDetails returns the server's full listing text, which is printed as one
            ' block.
            request.Method = Net.WebRequestMethods.Ftp.ListDirectoryDetails
            Dim response As Net.FtpWebResponse = request.GetResponse
            streamReader = New IO.StreamReader(response.GetResponseStream)
            Console.WriteLine(streamReader.ReadToEnd)
            Console.WriteLine("List complete.")

        Catch ex As UriFormatException
            Console.WriteLine(ex.Message)
        Catch ex As Net.WebException
            Console.WriteLine(ex.Message)
        Finally
            If (streamReader IsNot Nothing) Then
                streamReader.Close()
            End If
        End Try
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs)
        ' An empty argument array takes the usage branch in Main.
        Dim Args() As String = {}
        Main(Args)
    End Sub

End Class
