''' <summary>
''' Net089 (024, UV089N76.EXE): signing a station off in batch.
''' </summary>
Public Class Net089Tests

    <Fact>
    Public Sub SignOffReleasesOnlyItsStationAndClosesTheAuditRecord()
        ' The sample with stations 1 and 2 on, as the Loader leaves them: station 1 (this folder) holds PPN 5
        ' and signed on with security on, station 2 holds PPN 7.
        Dim ws As String = TestData.Sample()
        ' The data folder sits beside the workstation folder, and the trailing backslash lets each
        ' file name be joined by plain concatenation.
        Dim data As String = IO.Path.Combine(IO.Path.GetDirectoryName(ws), "data") & "\"
        Dim u011() As Byte = IO.File.ReadAllBytes(data & "U011NS70.USR")
        ' Preserve keeps the sample's bytes and zero-fills the new end, so offsets 48, 400 and 600
        ' exist before they are set. After the run the asserts expect byte 48 to drop from 2 to 1,
        ' bytes 400 to 599 to be zeroed and byte 600 to stay 1.
        ReDim Preserve u011(799)
        u011(48) = 2 : u011(400) = 1 : u011(600) = 1
        IO.File.WriteAllBytes(data & "U011NS70.USR", u011)
        ' The asserts read byte 0 and byte 1 as stations 1 and 2, and PPNLOCK bytes 2 and 5 as the
        ' PPNs 5 and 7 those stations hold.
        Dim unvlock(254) As Byte
        unvlock(0) = 1 : unvlock(1) = 1
        IO.File.WriteAllBytes(data & "UNVLOCK.USR", unvlock)
        Dim ppnlock(764) As Byte
        ppnlock(2) = 5 : ppnlock(5) = 7
        IO.File.WriteAllBytes(data & "PPNLOCK.DAT", ppnlock)
        ' These are empty files that the sign-off should delete. PRINTER.002 goes with station 2
        ' and must still be there afterward.
        For Each name As String In {"UVGUILNK", "MENU001.INI", "PRINTER.001", "PRINTER.002"}
            IO.File.WriteAllText(IO.Path.Combine(ws, name), "")
        Next
        Dim before As String = Environment.CurrentDirectory
        ' The setup calls read the workstation files from the current directory. Finally restores
        ' it even when an assertion throws, so later tests don't run inside ws.
        Environment.CurrentDirectory = ws
        Try
            Dim uv As New Routines
            uv.Get_Common_Block_File()
            Dim sec As New Security(uv)
            sec.Initialize("BOB", "SECRET")
            ' A second Security is built after Initialize, so PasswordCheck runs on a fresh object
            ' rather than the one Initialize used.
            sec = New Security(uv)
            Assert.True(sec.PasswordCheck("BOB", "SECRET", 0))
            uv.Setup_Security(sec, "BOB")
            ' This audit record is the one the sign-off must close, and it is read back below as
            ' record 2.
            AuditLog.assignAuditRec(uv)
        Finally
            Environment.CurrentDirectory = before
        End Try

        ' The program runs as its own process under mono in ws. The quotes keep a path with spaces
        ' as one argument, and the 60-second wait fails the test instead of hanging if the program
        ' stops for input.
        Dim run As New ProcessStartInfo("mono", """" & IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "UV089N76.exe") & """")
        run.WorkingDirectory = ws
        run.UseShellExecute = False
        Using p As Process = Process.Start(run)
            Assert.True(p.WaitForExit(60000))
        End Using

        Assert.Equal(New Byte() {0, 1}, IO.File.ReadAllBytes(data & "UNVLOCK.USR").Take(2).ToArray())
        u011 = IO.File.ReadAllBytes(data & "U011NS70.USR")
        Assert.Equal(1, u011(48))
        Assert.True(u011.Skip(400).Take(200).All(Function(b) b = 0))
        Assert.Equal(1, u011(600))
        Assert.Equal(New Byte() {0, 0, 0, 0, 0, 7}, IO.File.ReadAllBytes(data & "PPNLOCK.DAT").Take(6).ToArray())
        For Each name As String In {"U000V000", "U000N001", "UVGUILNK", "MENU001.INI", "PRINTER.001"}
            Assert.False(IO.File.Exists(IO.Path.Combine(ws, name)), name)
        Next
        Assert.True(IO.File.Exists(IO.Path.Combine(ws, "PRINTER.002")))
        ' Audit record 2 (58 bytes): sign-on time at 1-6, sign-off time written at 7-12 (year at 9-10), initials at 13-15.
        Dim audit() As Byte = IO.File.ReadAllBytes(data & "U089NA70.USR").Skip(58).Take(58).ToArray()
        Assert.Equal("BOB", Text.Encoding.ASCII.GetString(audit, 12, 3))
        Assert.Equal(Now.Year, BitConverter.ToInt16(audit, 8))
    End Sub
End Class
