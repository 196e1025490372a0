Imports Ixrolia.Univers.Net925
Imports System.Windows.Forms

''' <summary>
''' Net925 System Administration: station list, login lock, module versions, database utilities
''' (statistics, check, missing, pictures, repair) and the Munis transfer, on the sample data.
''' </summary>
Public Class Net925Tests

    ''' <summary>
    ''' Answers the modal windows (message boxes, dialogs) that appear while a job runs: clicks Yes or
    ''' OK where there is one, else closes the window, and keeps their texts.
    ''' </summary>
    Private Class Answer
        Implements IDisposable
        ''' <summary>
        ''' Texts of the boxes answered with Yes or OK.
        ''' </summary>
        Public ReadOnly Seen As New List(Of String)
        ''' <summary>
        ''' Forms already clicked; one still open on a later tick is closed instead of being clicked
        ''' again.
        ''' </summary>
        Private ReadOnly tried As New List(Of Form)
        Private WithEvents tick As New Timer With {.Interval = 100}

        Public Sub New()
            tick.Start()
        End Sub

        Private Sub tick_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tick.Tick
            ' ToList takes a snapshot, because clicks and Close change OpenForms during the loop.
            For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                If Not f.Modal Then Continue For
                ' Mono's message box draws its text itself and keeps it in msgbox_text.
                Dim message As Reflection.FieldInfo = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                ' The title, the message field and the text of every control in the form, so
                ' checks can match text shown in labels too.
                Dim text As String = f.Text & ":" & If(message Is Nothing, "", message.GetValue(f) & ":") & String.Join(" ", Controls(f).Select(Function(c) c.Text))
                Dim button As Button = Controls(f).OfType(Of Button).FirstOrDefault(Function(b) b.Text.Replace("&", "") = "Yes" OrElse b.Text.Replace("&", "") = "OK")
                ' A form with no Yes or OK button, or one already clicked, is closed without being
                ' recorded.
                If tried.Contains(f) OrElse button Is Nothing Then
                    f.Close()
                Else
                    Seen.Add(text)
                    tried.Add(f)
                    button.PerformClick()
                End If
            Next
        End Sub

        Private Shared Function Controls(ByVal c As Control) As IEnumerable(Of Control)
            ' Flattens the control tree, each control followed by its descendants.
            Return c.Controls.Cast(Of Control).SelectMany(Function(x) {x}.Concat(Controls(x)))
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            ' Stopping first keeps a tick from running while the timer is disposed.
            tick.Stop()
            tick.Dispose()
        End Sub
    End Class

    ''' <summary>
    ''' The sample workstation as station 1 after its sign-on: one user online, station block in use with
    ''' initials ABC, activity now.
    ''' </summary>
    Private Shared Function SignedOn() As Routines
        Dim uv As Routines = TestData.Workstation(TestData.Sample())
        Dim sys As Byte() = IO.File.ReadAllBytes(uv.SysParName)
        ' Sizes the array to 800 bytes, keeping its leading bytes, so the writes at 400 and 412
        ' fit in a shorter file.
        ReDim Preserve sys(799)
        sys(48) = 1
        sys(400) = 1
        ' The three ASCII bytes of ABC go to 412-414.
        Text.Encoding.ASCII.GetBytes("ABC").CopyTo(sys, 412)
        IO.File.WriteAllBytes(uv.SysParName, sys)
        ' Stamps the station's activity as now, so the list shows today's date.
        uv.ActivityUpdate()
        Return uv
    End Function

    Private Shared Function Admin(ByVal uv As Routines) As Form1
        Dim f As New Form1(uv, Nothing)
        f.Show()
        ' Process_Fresh fills the station list from the system file.
        f.Process_Fresh()
        Return f
    End Function

    Private Shared Function SysByte(ByVal uv As Routines, ByVal pos As Integer) As Byte
        ' pos counts from 1, so SysByte(uv, 51) reads sys(50).
        Return IO.File.ReadAllBytes(uv.SysParName)(pos - 1)
    End Function

    <Fact>
    Public Sub StationListShowsEachSignedOnStationAndPreviews()
        Dim uv As Routines = SignedOn()
        Using f As Form1 = Admin(uv), answer As New Answer
            Assert.Equal(1, f.ListBox1.Items.Count)
            ' The first 28 characters of the row: the initials, station 001 and today's date as
            ' MM/dd.
            Assert.Equal(" ABC" & Space(11) & "001*" & Space(4) & Now.ToString("MM/dd"), Left(CStr(f.ListBox1.Items(0)), 28))
            f.PrintPreviewToolStripMenuItem.PerformClick()
            Assert.DoesNotContain(answer.Seen, Function(s) s.Contains("failed"))
        End Using
    End Sub

    <Fact>
    Public Sub DisablingLoginsLocksTheSystemForThisStationAndEnablingFreesIt()
        Dim uv As Routines = SignedOn()
        Using f As Form1 = Admin(uv)
            f.LoginsCheckBox.Checked = False
            ' Unchecking logins writes 1 to byte 51, and checking them again writes 0.
            Assert.Equal(1, SysByte(uv, 51))
            Assert.True(f.Button_Reset.Enabled)
            f.LoginsCheckBox.Checked = True
            Assert.Equal(0, SysByte(uv, 51))
            Assert.False(f.Button_Database.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub ModulesListsEachProgramsVersionAndFlagsADifference()
        Dim uv As Routines = SignedOn()
        IO.File.WriteAllLines(uv.z_data_path & "U925NREV.DAT", {"UV925N76.DLL", "1.0.0.0"})
        IO.File.WriteAllLines(uv.z_data_path & "VERSINFO.TXT", {"NOSUCH.EXE", "7.60"})
        ' The test's own assembly is copied under the listed DLL name, so a version can be read
        ' from it.
        IO.File.Copy(GetType(Form1).Assembly.Location, uv.z_exe_path.TrimEnd("\"c) & "/UV925N76.DLL")
        Using f As Form1 = Admin(uv), modules As New Form3(f)
            modules.Show()
            ' Mid(s, 8) drops the first 7 characters. Each row gives the name, the listed version,
            ' the version found or "not found", and Yes where the two differ.
            Assert.Equal({"NOSUCH.EXE" & Space(8) & "7.60" & Space(14) & "not found" & Space(7) & "Yes",
                          "UV925N76.DLL" & Space(6) & "1.0.0.0" & Space(11) & "1.0.0.0"},
                         modules.ListBox1.Items.Cast(Of String).Select(Function(s) Mid(s, 8).TrimEnd()))
        End Using
    End Sub

    ''' <summary>Database: statistics of the nine card files, Check, Missing.</summary>
    <Fact>
    Public Sub DatabaseShowsCardFileStatisticsAndCheckAllowsRepair()
        Dim uv As Routines = SignedOn()
        Using f As Form1 = Admin(uv), answer As New Answer
            Using db As New Form7(f, Nothing)
                db.Show()
                ' One row per card file: nine.
                Assert.Equal(9, db.ListBox1.Items.Count)
                Using check As New Form8(f)
                    check.Show()
                    ' Check_Database is called directly rather than through a button.
                    check.Check_Database()
                    Assert.Contains("Base records      = 8", check.ListBox1.Items.Cast(Of String))
                    ' The check sets DbCheckFlag once it has run.
                    Assert.True(f.DbCheckFlag)
                End Using
                Using missing As New Form10(f)
                    missing.Show()
                    missing.Load_Table()
                    Assert.Equal({"0 missing parcels"}, missing.ListBox1.Items.Cast(Of String))
                End Using
            End Using
            ' No box appeared during any of the three screens.
            Assert.Empty(answer.Seen)
        End Using
        Assert.Contains("***Stop Check Database", IO.File.ReadAllText(uv.z_data_path & "DBCHECK.TXT"))
    End Sub

    <Fact>
    Public Sub RepairDoAllRaisesTheLastPPNValueToTheHighestUsedAndLogs()
        Dim uv As Routines = SignedOn()
        Dim sys As Byte() = IO.File.ReadAllBytes(uv.SysParName)
        ' The log expects "from 5 to 8", so the 5 written here is the last PPN value the repair
        ' starts from.
        sys(46) = 5
        IO.File.WriteAllBytes(uv.SysParName, sys)
        Using f As Form1 = Admin(uv), answer As New Answer
            ' Set as a completed Check leaves it.
            f.DbCheckFlag = True
            Using db As New Form7(f, Nothing)
                db.Show()
                Using repair As New Form11(f)
                    repair.Show()
                    repair.Button_Start.PerformClick()
                    ' Start raises the value to 8, the highest used, matching the 8 base records
                    ' the check reports.
                    Assert.Equal("8", repair.Lbl_Last_PPN_Used.Text)
                    ' Do3 is disabled once Start has finished.
                    Assert.False(repair.Button_Do3.Enabled)
                    repair.Close()
                End Using
                db.Close()
            End Using
            Assert.DoesNotContain(answer.Seen, Function(s) s.Contains("FATAL") OrElse s.ToLower().Contains("failed"))
        End Using
        Assert.Equal(8, uv.Get_Last_PPN())
        Dim log As String = IO.File.ReadAllText(uv.z_data_path & "DBCHECK.TXT")
        Assert.Contains("Last PPN value updated from 5 to 8", log)
        Assert.Contains("===End ODBC Key Updates", log)
        Assert.Contains("***Stop Repair Database", log)
    End Sub

    <Fact>
    Public Sub PicturesCopiesEachParcelsExtrapolatorImageIntoPicture()
        Dim uv As Routines = SignedOn()
        Dim shots As String = TestData.NewFolder()
        ' The photo index is an alpha item: here the parcel ID (card 1 item 2).
        Dim ini As String = uv.z_exe_path.TrimEnd("\"c) & "/SYSTEM.INI"
        ' PHOTO_INDEX now points at item 2.
        IO.File.WriteAllText(ini, IO.File.ReadAllText(ini).Replace("PHOTO_INDEX=34", "PHOTO_INDEX=2"))
        IO.File.WriteAllText(IO.Path.Combine(shots, "0101-002-2.JPG"), "jpg")
        ' The PICTURE folder must exist before images are copied into it.
        IO.Directory.CreateDirectory(uv.z_data_path.TrimEnd("\"c) & "/PICTURE")
        Using f As Form1 = Admin(uv), answer As New Answer
            Using db As New Form7(f, Nothing)
                db.Show()
                Using pics As New Form13(f)
                    pics.Show()
                    pics.Txt_Extrapolator_Path.Text = shots
                    pics.Button_Start.PerformClick()
                End Using
            End Using
        End Using
        ' The image found in the extrapolator folder is copied into PICTURE under the name
        ' asserted here.
        Assert.True(IO.File.Exists(uv.z_data_path.TrimEnd("\"c) & "/PICTURE/00000202.JPG"))
        Assert.Contains("***Stop Import Landisc Image Files", IO.File.ReadAllText(uv.z_data_path & "DBCHECK.TXT"))
    End Sub

    <Fact>
    Public Sub MunisGetUpdateSendMovesTheFilesAndOpensTheUpdateModule()
        Dim uv As Routines = SignedOn()
        Dim exe As String = uv.z_exe_path.TrimEnd("\"c)
        Dim server As String = TestData.NewFolder()
        IO.Directory.CreateDirectory(server & "/munis")
        For Each name As String In {"parcel.txt", "legal.txt", "names.txt"}
            ' Each file is two lines padded to 500 characters, so the status later reports 2
            ' records.
            IO.File.WriteAllText(server & "/munis/" & name, String.Concat(Enumerable.Repeat(name.PadRight(500) & vbLf, 2)))
        Next
        ' The appended section gives the transfer directory, the server and the sign-in.
        IO.File.AppendAllText(exe & "/SYSTEM.INI", vbCrLf & "[MUNIS]" & vbCrLf & "TRANSFER_DIRECTORY=/munis" & vbCrLf &
                              "SERVER_NAME=localhost" & vbCrLf & "USER=univers" & vbCrLf & "PASSWORD=secret" & vbCrLf)
        IO.File.WriteAllText(exe & "/MunisUpd.dll", "")
        ' Both files are written to the current directory, from which Local_Logs sends
        ' RSPARCEL.DAT to the server folder.
        IO.File.WriteAllText("CMPARCEL.DAT", "C")
        IO.File.WriteAllText("RSPARCEL.DAT", "R")
        ' The environment variable points the stub commands at the server folder.
        Environment.SetEnvironmentVariable("MUNIS_FTP_ROOT", server)
        ' The stubs folder goes first on PATH, so its commands are found before any others of the
        ' same name.
        Environment.SetEnvironmentVariable("PATH", IO.Path.GetFullPath(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "stubs", "munis")) & ":" & Environment.GetEnvironmentVariable("PATH"))
        Dim opened As New List(Of String)
        Dim update As Ixrolia.Univers.MunisUpd.MunisUpdForm = Nothing
        ' The menu's module factory records each tag it is asked for and returns an update form
        ' the test can inspect.
        Using host As New Form, menu As New Ixrolia.Univers.MainMenu(host, uv, Function(tag)
                                                                   opened.Add(tag)
                                                                   update = New Ixrolia.Univers.MunisUpd.MunisUpdForm(uv, Nothing)
                                                                   Return update
                                                               End Function)
            Using f As New Form1(uv, menu), answer As New Answer
                f.Show()
                f.Process_Fresh()
                Using munis As New Form12(f)
                    munis.Show()
                    ' System_Logs fetches the server files into the data folder.
                    munis.Button_System_Logs.PerformClick()
                    Assert.StartsWith("names.txt", IO.File.ReadAllText(uv.z_data_path.TrimEnd("\"c) & "/names.txt"))
                    munis.Button_Local_Logs.PerformClick()
                    Assert.Equal("R", IO.File.ReadAllText(server & "/munis/RSPARCEL.DAT"))
                    ' Update opens the update module through the menu's factory.
                    munis.Button_Update.PerformClick()
                End Using
                ' The update opens on the fetched files; only a window that fetched none asks whether they are current.
                Assert.Contains("Munis PARCEL data import file:          2 records", update.TextBoxStatus.Text)
                Assert.True(update.ButtonStart.Enabled)
                Using again As New Form12(f)
                    again.Show()
                    ' A second window that fetched nothing asks the question recorded in Seen.
                    again.Button_Update.PerformClick()
                End Using
                Assert.Single(answer.Seen, Function(s) s.Contains("may not be current"))
            End Using
        End Using
        ' The factory was called once: the second window did not open another module.
        Assert.Equal({"MunisUpd"}, opened)
    End Sub

    <Fact>
    Public Sub MunisFtpSampleButtonShowsItsUsage()
        Dim out As New IO.StringWriter
        Dim was As IO.TextWriter = Console.Out
        ' Console output goes to a StringWriter to capture the usage text; Finally restores it
        ' even if the call fails.
        Console.SetOut(out)
        Try
            Using munis As New Form12(Nothing)
                ' Button1_Click is a private handler, so it is invoked through reflection with a
                ' null sender.
                GetType(Form12).GetMethod("Button1_Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(munis, {Nothing, EventArgs.Empty})
            End Using
        Finally
            Console.SetOut(was)
        End Try
        Assert.StartsWith("USAGE:", out.ToString())
    End Sub

    <Fact>
    Public Sub ClosingLeavesALockHeldByAnotherStation()
        Dim uv As Routines = SignedOn()
        Dim sys As Byte() = IO.File.ReadAllBytes(uv.SysParName)
        ' Byte 51, read back through SysByte, holds 2 here, a station other than this one.
        sys(50) = 2
        IO.File.WriteAllBytes(uv.SysParName, sys)
        Using answer As New Answer, f As Form1 = Admin(uv)
            f.Close()
        End Using
        ' Closing this station's window must leave the other station's 2 in place.
        Assert.Equal(2, SysByte(uv, 51))
    End Sub

    <Fact>
    Public Sub DatabaseIsRefusedWhileAnotherUserIsOn()
        Dim uv As Routines = SignedOn()
        Dim sys As Byte() = IO.File.ReadAllBytes(uv.SysParName)
        ' Two users online, so Database must refuse.
        sys(48) = 2
        sys(50) = 1
        IO.File.WriteAllBytes(uv.SysParName, sys)
        Using answer As New Answer, f As Form1 = Admin(uv)
            f.Button_Database.PerformClick()
            ' No window was opened by the refused click.
            Assert.Empty(f.OwnedForms)
            Assert.Contains(answer.Seen, Function(s) s.Contains("All other users must exit UNIVERS"))
        End Using
    End Sub

    <Fact>
    Public Sub AStepStoppedByAFatalErrorLetsTheNextStepRun()
        Dim uv As Routines = SignedOn()
        Dim ini As String = uv.z_exe_path.TrimEnd("\"c) & "/SYSTEM.INI"
        ' MAX_SUB_CARD pointed at the LCI item, a text item (type 1).
        IO.File.WriteAllText(ini, IO.File.ReadAllText(ini).Replace("MAX_SUB_CARD=21", "MAX_SUB_CARD=117"))
        Using answer As New Answer, f As Form1 = Admin(uv)
            f.DbCheckFlag = True
            Using db As New Form7(f, Nothing)
                db.Show()
                Using repair As New Form11(f)
                    repair.Show()
                    ' Do2 hits the text item and logs a fatal error; Do3 must still run and log
                    ' its step.
                    repair.Button_Do2.PerformClick()
                    repair.Button_Do3.PerformClick()
                    repair.Close()
                End Using
            End Using
        End Using
        Dim log As String = IO.File.ReadAllText(uv.z_data_path & "DBCHECK.TXT")
        Assert.Contains("Unexpected data type 1 for MAX SUB CARD", log)
        Assert.Contains("===Create Missing Cards", log)
    End Sub

    <Fact>
    Public Sub RepairDoesNotStartWithoutTheItemNumbersItReads()
        Dim uv As Routines = SignedOn()
        Dim ini As String = uv.z_exe_path.TrimEnd("\"c) & "/SYSTEM.INI"
        ' Removing the entry leaves the repair without the MAX SUB CARD item number.
        IO.File.WriteAllText(ini, IO.File.ReadAllText(ini).Replace("MAX_SUB_CARD=21", ""))
        Using answer As New Answer, f As Form1 = Admin(uv)
            f.DbCheckFlag = True
            Using db As New Form7(f, Nothing)
                db.Show()
                Using repair As New Form11(f)
                    repair.Show()
                    repair.Button_Start.PerformClick()
                    ' Do2 stays enabled after the refused Start.
                    Assert.True(repair.Button_Do2.Enabled)
                    repair.Close()
                End Using
            End Using
            Assert.Contains(answer.Seen, Function(s) s.Contains("MAX SUB CARD item number not found"))
        End Using
        Dim log As String = IO.File.ReadAllText(uv.z_data_path & "DBCHECK.TXT")
        Assert.Contains("Repair processing has STOPPED.", log)
        ' The log holds the stop message and never the start line.
        Assert.DoesNotContain("***Start Repair Database", log)
    End Sub
End Class
