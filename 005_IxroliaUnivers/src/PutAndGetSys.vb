''' <summary>
''' Sys records are 4 bytes in file 1. Record R is guarded by byte (R-1) Mod 4 + 1 of record (R-1)\4
''' + 81; record 15 uses byte 3 of record 84. A nonzero flag is the lsn of the station holding it.
''' </summary>
Module PutAndGetSys

    ''' <summary>
    ''' Waits until no station holds the flag, then reads without taking it, so the value can change
    ''' right after.
    ''' </summary>
    Public Sub GetSys(ByVal Rcrd As Integer, ByRef Buf As String)
        'Purpose:   Get sys record
        'Inputs:    Rcrd  - Sys record number
        '           Buf   - Text receiving the sys record
        'Outputs:   Sys record placed in Buf.

        Dim l As Integer   ' Sys record
        Dim r As Integer   ' Character position

        ' Compute block and character position from the sys record number.
        l = (Rcrd - 1) \ 4 + 81
        r = (Rcrd - 1) Mod 4 + 1


        Do
            LockBlock(l)
            FileGet(1, Buf, l)    ' Prevent conflict with other stations
            Unlock(1, l)
            If Asc(Mid(Buf, r)) > 0 Then
                Threading.Thread.Sleep(100)
            Else
                Exit Do
            End If                ' When the lock flag is cleared, read
        Loop
        ' the record.
        FileGet(1, Buf, Rcrd)
    End Sub

    ''' <summary>
    ''' Takes the file lock on flag block l, waiting while another station holds it.
    ''' </summary>
    Private Sub LockBlock(ByVal l As Integer)
        Do
            Try
                Lock(1, l)
                Exit Sub
            Catch ex As IO.IOException
                Threading.Thread.Sleep(100)
            End Try
        Loop
    End Sub

    ''' <summary>
    ''' Returns True when another station changed a byte this caller changed; nothing is written
    ''' then and the caller should reread and retry. lsn must be 1 to 255 so its flag differs from
    ''' the free value 0.
    ''' </summary>
    Public Function PutSys(ByVal Rcrd As Integer, _
        ByVal OldBuf As String, ByRef Buf As String, ByRef lsn As Integer) As Boolean
        '::Purpose:   Put sys record
        '::Inputs:    Rcrd   - Sys record number
        '::           OldBuf - Text containing sys record before change
        '::           Buf    - Text containing revised sys record
        '::Outputs:   Buf    - Sys record, updated to the actual data put into the record
        '::           PutSys - True if the record has been changed since it was read into OldBuf

        Dim l As Integer        ' Sys record
        Dim r As Integer        ' Character position
        Dim idx As Integer      ' Byte index
        Dim Bufx As String      ' Text containing altered bytes
        Dim NewBuf As String    ' Text containing updated sys record

        ' Check if any byte has been changed by some other user.
        Dim ChangedByOthers As Boolean = False

        NewBuf = Buf

        ' Nothing changed, so no flag is taken and nothing is written.
        If OldBuf = NewBuf Then
            Return (False)
        End If

        ' Identify bytes accessed by this user, which have been
        ' altered by the other user since the last read of the
        ' record.
        Bufx = StrDup(4, Chr(0))
        ' Mark with 255 each byte the caller changed; only these are checked and merged.
        For idx = 1 To 4
            If Mid(OldBuf, idx, 1) <> Mid(NewBuf, idx, 1) Then
                Mid(Bufx, idx, 1) = Chr(255)
            End If
        Next

        ' Compute block and character position from sys record
        ' number.
        l = (Rcrd - 1) \ 4 + 81
        r = (Rcrd - 1) Mod 4 + 1


        ' Read block containing sys record with character of sys
        ' record locked and insert update flag.
        Do
            LockBlock(l)
            FileGet(1, Buf, l) ' Prevent conflict with other users
            If Asc(Mid(Buf, r)) > 0 Then
                Unlock(1, l)
                Threading.Thread.Sleep(500)
            Else
                ' Claim the flag, then read it back; when two stations write at once, only the one
                ' whose lsn remains goes on.
                Mid(Buf, r, 1) = Chr(lsn)
                FilePut(1, Buf, l)
                FileGet(1, Buf, l)
                Unlock(1, l)

                ' REALLY Prevent conflict with other users
                If Asc(Mid(Buf, r)) = lsn Then Exit Do

                ' If not clear to write, go try it again
            End If
        Loop


        ' Update sys record for any character changed while record
        ' was locked and released for another user.
        FileGet(1, Buf, Rcrd)

        For idx = 1 To 4
            If Asc(Mid(Bufx, idx, 1)) = 255 And Mid(OldBuf, idx, 1) <> Mid(Buf, idx, 1) Then
                ChangedByOthers = True
                OldBuf = Buf ' newer value changed by someone else
            End If
        Next

        ' If everything is changed by others just use their record the way it is.
        OldBuf = NewBuf
        ' Buf becomes the disk record with the caller's changed bytes laid over it, handed back
        ' even when not written.
        For idx = 1 To 4
            If Asc(Mid(Bufx, idx, 1)) = 255 Then Mid(Buf, idx, 1) = Mid(NewBuf, idx, 1)
        Next

        NewBuf = Buf
        If ChangedByOthers Then
            ' someone else changed a byte of data we just read, immediately use the record
            ' the way it is in memory, don't put to disk
        Else
            ' if no one else changed data we just read, put it to disk
            FilePut(1, Buf, Rcrd)

        End If

        ' Clear update flag and release lock.
        LockBlock(l)
        FileGet(1, Buf, l)
        ' The flag is cleared whether or not the record was written, so other stations are not
        ' held.
        Mid(Buf, r, 1) = Chr(0)
        FilePut(1, Buf, l)
        Unlock(1, l)

        Buf = NewBuf

        Return (ChangedByOthers)

    End Function
End Module
