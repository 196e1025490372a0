Option Strict Off
Imports System
Module PutAndGetSys
    Public Sub GetSys(ByVal Rcrd As Integer, ByRef Buf As String)

    ' returns Buf contents of system file record Rcrd
    Dim g As Integer, h As Integer

        ' Four records share one lock record, starting at 81. Record 6 gives lock record 82, byte
        ' 2.
        g = ((Rcrd - 1) \ 4) + 81
        h = ((Rcrd - 1) Mod 4) + 1
        ' wait until the record is unlocked
        Do
            LockLockRecord(g)
            FileGet(1, Buf, g, True)
            Unlock(1, g)
            If Asc(Mid(Buf, h)) <= 0 Then Exit Do
            Threading.Thread.Sleep(100)
        Loop
        FileGet(1, Buf, Rcrd, True)
    End Sub
    Private Sub LockLockRecord(ByVal g As Integer)
        ' holds lock record g for one read-modify-write, waiting while another process holds it
        Do
            Try
                Lock(1, g)
                Exit Sub
            Catch ex As IO.IOException
                Threading.Thread.Sleep(50)
            End Try
        Loop
    End Sub
    Public Function PutSys(ByVal Rcrd As Integer, ByVal OldBuf As String, ByRef Buf As String, ByRef lsn As Integer) As Boolean

    ' if another process keeps the Buf changed, this routine waits for the Buf change
    ' to complete and then applies differences between the process' Buf and the disk Buf
    ' to the lsn'th byte in systembynumber array in the retrieved record.
    ' Writes Buf to file record Rcrd. returns true if the differences between Buf and the
    ' disk contents of this record were not merged into the disk record during PutSys

    Dim g As Integer, h As Integer
    Dim PersonalizedMask As String, LocalBuf As String, i As Integer
    Dim BufOverlayedByAnotherProcess As Boolean

        BufOverlayedByAnotherProcess = False
        LocalBuf = Buf
        ' if the files are the same it is a GSB - do not PutSys
        If OldBuf = LocalBuf Then PutSys = False : Exit Function
        PersonalizedMask = StrDup(4, Chr(0))
        For i = 1 To 4
            ' Chr(255) marks each of the four fields this user changed.
            If Mid(OldBuf, i, 1) <> Mid(LocalBuf, i, 1) Then Mid(PersonalizedMask, i, 1) = Chr(255)
        Next i
        g = ((Rcrd - 1) \ 4) + 81
        h = ((Rcrd - 1) Mod 4) + 1
        ' lock the system record get buf apply changed fields do put the record go home 
        Do
            LockLockRecord(g)
            FileGet(1, Buf, g, True)
            If Asc(Mid(Buf, h)) > 0 Then
                Unlock(1, g)
                Threading.Thread.Sleep(500)
                GoTo SleepNow
            End If
            ' Set the owner bit for the changed records thereby locking (d) the record
            Mid(Buf, h, 1) = Chr(lsn)
            FilePut(1, Buf, g, True)
            ' Rcrd is locked; recheck to insure the record was assigned to this lsn
            FileGet(1, Buf, g, True)
            Unlock(1, g)
            ' Re-read after writing: if another user wrote their lsn at the same moment, only the
            ' one whose byte stayed owns the lock. lsn must be nonzero or the lock is never seen.
            If Asc(Mid(Buf, h)) = lsn Then Exit Do
SleepNow:
        Loop

        FileGet(1, Buf, Rcrd, True)
        For i = 1 To 4
            ' A field changed here and also changed on disk since OldBuf was read is a conflict,
            ' and the save is refused.
            If Asc(Mid(PersonalizedMask, i, 1)) = 255 And Mid(OldBuf, i, 1) <> Mid(Buf, i, 1) Then
                BufOverlayedByAnotherProcess = True
                OldBuf = Buf
            End If
        Next i
        ' use disk data for s$(Rcrd) if no other job has changed one of the suppressed records
        OldBuf = LocalBuf
        For i = 1 To 4
            ' Only this user's changed fields overwrite the disk record, keeping other users'
            ' changes.
            If Asc(Mid(PersonalizedMask, i, 1)) = 255 Then Mid(Buf, i, 1) = Mid(LocalBuf, i, 1)
        Next i
        LocalBuf = Buf
        If BufOverlayedByAnotherProcess Then GoTo LeaveOwner Else FilePut(1, Buf, Rcrd, True)
    ' write and unlock the Rcrd
LeaveOwner:
        ' Re-read before clearing, since the other bytes lock other records.
        LockLockRecord(g)
        FileGet(1, Buf, g, True)
        Mid(Buf, h, 1) = Chr(0)
        FilePut(1, Buf, g, True)
        Unlock(1, g)
        PutSys = BufOverlayedByAnotherProcess
        Buf = LocalBuf
    End Function

End Module
