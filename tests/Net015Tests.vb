''' <summary>
''' Net015, the security administration program: one test per job, through its own code (SysParInit, Security,
''' the ModuleList dialog, 005's AuditLog and AuditList).
''' </summary>
Public Class Net015Tests

    ''' <summary>A data folder with CAT, where a first station has started as Net015 does.</summary>
    Private Shared Function StartStation() As Routines
        Dim dir As String = TestData.NewFolder()
        IO.Directory.CreateDirectory(IO.Path.Combine(dir, "CAT"))
        Dim uv As New Routines With {.z_data_path = dir & "/"}
        ' Get_LSN claims the next station number from the lock file: the first claim on a new
        ' folder gives 1, and the test below shows a second claim gives 2.
        uv.lsn = SysParInit.Get_LSN(uv.z_data_path & "UNVLOCK" & uv.z_user)
        ' Only the first station to start clears the index, so a later station never wipes what
        ' earlier stations have set up.
        If uv.lsn = 1 Then SysParInit.Clear_Index_Rtn(uv)
        ' With True the station is counted online, and byte 49 of the parameter file goes to 1;
        ' with False, as in the test below, the count drops back to 0.
        SysParInit.ClearWorkStationParms(uv, True)
        Return uv
    End Function

    <Fact>
    Public Sub StartClaimsStationAfterSystemReset()
        Dim uv As Routines = StartStation()
        Assert.Equal(1, uv.lsn)
        Dim sys As Byte() = IO.File.ReadAllBytes(uv.SysParName)
        Assert.Equal(34, sys(54))   ' byte 55: module access bytes
        Assert.Equal(1, sys(48))    ' byte 49: stations online
        ' Station 1 still holds its claim, so a second claim on the same lock file gets the next
        ' number, 2.
        Assert.Equal(2, SysParInit.Get_LSN(uv.z_data_path & "UNVLOCK.USR"))
        SysParInit.ClearWorkStationParms(uv, False)
        Assert.Equal(0, IO.File.ReadAllBytes(uv.SysParName)(48))
    End Sub

    <Fact>
    Public Sub FirstTimeSetUpTurnsSecurityOn()
        Dim uv As Routines = StartStation()
        Dim sec As New Security(uv)
        Assert.False(sec.isLive)
        sec.Initialize("ADM", "SECRET")
        ' The security file is written at 25 × 254 = 6350 bytes as soon as the first administrator
        ' is set up.
        Assert.Equal(25 * 254, New IO.FileInfo(uv.z_data_path & "U015NS70.USR").Length)
        Dim desktop As New Security(uv)
        Assert.True(desktop.isLive)
        Assert.False(desktop.PasswordCheck("ADM", "WRONG1"))
        Assert.True(desktop.PasswordCheck("ADM", "SECRET"))
        ' ReadWriteLvl follows the last successful PasswordCheck, so here it is the set-up
        ' administrator's level, 255.
        Assert.Equal(255, desktop.ReadWriteLvl)
    End Sub

    <Fact>
    Public Sub OneAdministratorAtATime()
        Dim uv As Routines = StartStation()
        Dim setUp As New Security(uv)
        setUp.Initialize("ADM", "SECRET")
        Assert.True(setUp.LockedByAdmin)    ' released when the set-up session closes
        setUp.adminRelease()
        ' A second station, number 2, on the same data folder competes with station 1 for the
        ' administrator lock.
        Dim other As New Routines With {.z_data_path = uv.z_data_path, .lsn = 2}
        Dim first As New Security(uv), second As New Security(other)
        Assert.True(first.adminLock())
        Assert.False(second.adminLock())
        first.adminRelease()
        Assert.True(second.adminLock())
    End Sub

    <Fact>
    Public Sub UsersSavedAndReadBack()
        Dim uv As Routines = StartStation()
        Dim sec As New Security(uv)
        sec.Initialize("ADM", "ABC")
        ' The third argument is the user's level as one character, and it comes back as
        ' ReadWriteLvl after that user's password check (221 for BOB below).
        Assert.True(sec.addUser("BOB", "PASS", Chr(221)))
        Assert.True(sec.addUser("CAT", "KITTEN", Chr(238)))
        ' PutSecur writes the users to disk, and a new Security object reads them back, so the
        ' later checks test the saved file rather than memory.
        sec.PutSecur(True)
        sec = New Security(uv)
        Assert.True(sec.PasswordCheck("ADM", "ABC"))
        Assert.True(sec.PasswordCheck("CAT", "KITTEN"))
        Assert.True(sec.PasswordCheck("BOB", "PASS"))
        Assert.Equal(221, sec.ReadWriteLvl)
        Assert.True(sec.updateUser("BOB", "NEW", Chr(204)))
        Assert.True(sec.deleteUser("CAT"))
        sec.PutSecur(True)
        sec = New Security(uv)
        Assert.False(sec.PasswordCheck("BOB", "PASS"))
        ' The password must match in full: "NEWS" fails although it begins with the right password
        ' "NEW".
        Assert.False(sec.PasswordCheck("BOB", "NEWS"))
        Assert.True(sec.PasswordCheck("BOB", "NEW"))
        Assert.Equal(204, sec.ReadWriteLvl)
        Assert.False(sec.PasswordCheck("CAT", "KITTEN"))
    End Sub

    <Fact>
    Public Sub SaveKeepsThePasswordAUserChangedMeanwhile()
        Dim uv As Routines = StartStation()
        Dim sec As New Security(uv)
        sec.Initialize("ADM", "SECRET")
        Assert.True(sec.addUser("BOB", "PASS", Chr(238)))
        sec.PutSecur(True)
        ' admin loads the users before the desktop station changes BOB's password, so its later
        ' save must not put "PASS" back.
        Dim admin As New Security(uv)
        Dim desktop As New Security(New Routines With {.z_data_path = uv.z_data_path, .lsn = 2})
        Assert.True(desktop.changePassword("BOB", "MINE"))
        admin.PutSecur(True)
        Assert.True(New Security(uv).PasswordCheck("BOB", "MINE"))
    End Sub

    <Fact>
    Public Sub ModuleAccessLevelsSaved()
        Dim uv As Routines = StartStation()
        Dim sec As New Security(uv)
        sec.Initialize("ADM", "SECRET")
        Dim levels As String = New ModuleList(sec).ModuleAccess
        ' A new set-up has 34 module levels, all zero, one for each of the module access bytes
        ' counted in the system file.
        Assert.Equal(StrDup(34, Chr(0)), levels)
        ' Only the first module's level changes, to 238, and the other 33 are kept as read.
        sec.ModuleAccess = Chr(238) & Mid(levels, 2)
        sec.PutSecur(True)
        Assert.Equal(238, New Security(uv).ModAccList(0))
        Assert.Equal(Chr(238), Left(New ModuleList(New Security(uv)).ModuleAccess, 1))
    End Sub

    ''' <summary>A signed-on desktop session that used module 040, as the desktop records it.</summary>
    Private Shared Sub DesktopSession(ByVal uv As Routines)
        uv.userID = "BOB"
        AuditLog.assignAuditRec(uv)
        Using sys As New IO.FileStream(uv.SysParName, IO.FileMode.Open)
            ' This is the desktop's access flag in the station's block, 0-based; for station 1 it
            ' is (1 × 50 + 50) × 4 + 162 = 562. The flag is set between opening and closing the
            ' audit record so that the close reports module 040 as used.
            sys.Position = (uv.lsn * 50 + 50) * 4 + 161 - 1 + 2
            sys.WriteByte(1)
        End Using
        AuditLog.closeAuditRec(uv)
    End Sub

    <Fact>
    Public Sub AuditRecordsListed()
        Dim uv As Routines = StartStation()
        DesktopSession(uv)
        Dim recs As List(Of AuditRec) = New AuditList(uv).AuditRecs()
        Assert.Single(recs)
        ' Entry numbers start at 2, both on a new trail and after a reset, as AuditTrailCleared
        ' also shows.
        Assert.Equal(2, recs(0).EntryNum)
        Assert.Equal("BOB", recs(0).UserInits)
        Assert.Equal(Today, recs(0).TimeOn.Date)
        ' closeAuditRec stamps the time off after assignAuditRec stamped the time on, so the two
        ' can be equal but never reversed.
        Assert.True(recs(0).TimeOff >= recs(0).TimeOn)
        Assert.Equal("040 ", recs(0).Accesses)
    End Sub

    <Fact>
    Public Sub AuditTrailCleared()
        Dim uv As Routines = StartStation()
        DesktopSession(uv)
        ' Reset deletes the audit file itself, and the list then reads an empty trail.
        AuditLog.Reset(uv)
        Assert.False(IO.File.Exists(uv.AuditFileName))
        Assert.Empty(New AuditList(uv).AuditRecs())
        DesktopSession(uv)
        Assert.Equal(2, New AuditList(uv).AuditRecs().Single().EntryNum)
    End Sub
End Class
