''' <summary>
''' Net089 (024, UV089N76.EXE): signing a station off in batch.
''' </summary>
Public Class Net089Tests

    <Fact>
    Public Sub SignOffReleasesOnlyItsStationAndClosesTheAuditRecord()
        ' Stations 1 and 2 are on; station 2 holds PPN 7 and signed on with security on, as the Loader leaves it.
        Dim root As String = TestData.NewFolder()
        Dim ws As String = IO.Path.Combine(root, "ws")
        Dim data As String = IO.Path.Combine(root, "data") & "\"
        IO.Directory.CreateDirectory(ws)
        IO.Directory.CreateDirectory(data & "Logs")
        Dim u011(799) As Byte
        u011(40) = 15 : u011(41) = 66 : u011(42) = 63 : u011(49) = 255 : u011(54) = 34
        u011(48) = 2
        u011(401 - 1) = 1 : u011(601 - 1) = 1
        IO.File.WriteAllBytes(data & "U011NS70.USR", u011)
        Dim unvlock(254) As Byte
        unvlock(0) = 1 : unvlock(1) = 1
        IO.File.WriteAllBytes(data & "UNVLOCK.USR", unvlock)
        Dim ppnlock(764) As Byte
        ppnlock(2) = 5 : ppnlock(5) = 7
        IO.File.WriteAllBytes(data & "PPNLOCK.DAT", ppnlock)
        IO.File.WriteAllText(IO.Path.Combine(ws, "U000V000"), "CLT=002" & vbCrLf & "1" & vbCrLf)
        IO.File.WriteAllText(IO.Path.Combine(ws, "U000N002"), String.Join(vbCrLf, "-1", "", "70", ".USR", root & "\", data, "1", "7.60", "") & vbCrLf)
        For Each name As String In {"UVGUILNK", "MENU002.INI", "PRINTER.002", "PRINTER.001"}
            IO.File.WriteAllText(IO.Path.Combine(ws, name), "")
        Next
        Dim before As String = Environment.CurrentDirectory
        Environment.CurrentDirectory = ws
        Try
            Dim uv As New Routines
            uv.Get_Common_Block_File()
            Dim sec As New Security(uv)
            sec.Initialize("BOB", "SECRET")
            sec = New Security(uv)
            Assert.True(sec.PasswordCheck("BOB", "SECRET", 0))
            uv.Setup_Security(sec, "BOB")
            AuditLog.assignAuditRec(uv)
        Finally
            Environment.CurrentDirectory = before
        End Try

        Dim run As New ProcessStartInfo("mono", """" & IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "UV089N76.exe") & """")
        run.WorkingDirectory = ws
        run.UseShellExecute = False
        Using p As Process = Process.Start(run)
            Assert.True(p.WaitForExit(60000))
        End Using

        unvlock = IO.File.ReadAllBytes(data & "UNVLOCK.USR")
        Assert.Equal(New Byte() {1, 0}, unvlock.Take(2).ToArray())
        u011 = IO.File.ReadAllBytes(data & "U011NS70.USR")
        Assert.Equal(1, u011(48))
        Assert.Equal(1, u011(400))
        Assert.True(u011.Skip(600).Take(200).All(Function(b) b = 0))
        ppnlock = IO.File.ReadAllBytes(data & "PPNLOCK.DAT")
        Assert.Equal(New Byte() {0, 0, 5, 0, 0, 0}, ppnlock.Take(6).ToArray())
        Assert.Equal(New String() {IO.Path.Combine(ws, "PRINTER.001")}, IO.Directory.GetFiles(ws))
        ' Audit record 2 (58 bytes): sign-on time at 1-6, sign-off time written at 7-12, initials at 13-15.
        Dim audit() As Byte = IO.File.ReadAllBytes(data & "U089NA70.USR").Skip(58).Take(58).ToArray()
        Assert.Equal("BOB", Text.Encoding.ASCII.GetString(audit, 12, 3))
        Assert.Equal(Now.Year, BitConverter.ToInt16(audit, 8))
    End Sub
End Class
