' Tears down one network station's working state. Main loads the common block into the shared
' Routines instance uv, checks it, records the module revision and closes the audit record when
' security is live. It then deletes the station's work files, calls PPNUnlock until it stops
' returning -1, and clears the workstation parameters. The file paths depend on uv.lsn, so the
' checks must come first. Any failure is mapped to a message and written to the application log.
Option Explicit On
Module Net089
    Dim uvguilnk_pathfile As String
    Dim u000n_pathfile As String
    Dim u000v000_pathfile As String
    Dim menu_pathfile As String
    Dim ErrCode As Integer
    Dim Msg As String
    Dim uv As New Routines
    Sub Main()
        uv.Issu = "7.60.66.1"
        Dim MySec As Ixrolia.Univers.Security
1:      Try
            uv.Get_Common_Block_File()
            ' Each raised code is vbObjectError plus an offset, so the handler's subtraction gives
            ' 1100 here, 1106 below and 1102 for a station number outside 1..255.
            If uv.z_1 = 0 Then
                Err.Raise(-2147220404)
            End If
            If uv.z_1 = -2 Then
                Err.Raise(-2147220398)
            End If
            If uv.lsn < 1 Or uv.lsn > 255 Then
                Err.Raise(-2147220402)
            End If
10:         uv.ModuleRevision(21, uv.Issu)
30:         MySec = New Ixrolia.Univers.Security(uv)
            If MySec.isLive Then
                AuditLog.closeAuditRec(uv)
            End If
            ' With lsn 7 the name ends in U000N007, which is three-digit padded to match the
            ' MENU007.INI name.
            u000n_pathfile = uv.z_start_in_path & "\U000N" & Format((uv.lsn), "000")
            u000v000_pathfile = uv.z_start_in_path & "\U000V000"
            uvguilnk_pathfile = uv.z_start_in_path & "\UVGUILNK"
            menu_pathfile = uv.z_start_in_path & "\MENU" & Format(uv.lsn, "000") & ".INI"

2000:       If Len(Dir("PRINTER" & uv.NetStation)) Then
                Kill("PRINTER" & uv.NetStation)
            End If
3010:       If System.IO.File.Exists(u000v000_pathfile) Then
                System.IO.File.Delete(u000v000_pathfile)
            End If
3020:       If System.IO.File.Exists(uvguilnk_pathfile) Then
                System.IO.File.Delete(uvguilnk_pathfile)
            End If
            If System.IO.File.Exists(u000n_pathfile) Then
                System.IO.File.Delete(u000n_pathfile)
            End If
            If System.IO.File.Exists(menu_pathfile) Then
                System.IO.File.Delete(menu_pathfile)
            End If
4005:       Do
                ' A return of -1 means retry. Zero ends the loop as success, and any other value
                ' ends it as a failure.
                ErrCode = uv.PPNUnlock()
            Loop Until ErrCode <> -1
            If ErrCode Then Throw New ApplicationException("Error encountered in PPNUnlock module")

4010:       SysParInit.ClearWorkStationParms(uv, False)
        Catch e As Exception
65000:      Select Case Err.Number - vbObjectError
                Case 1100
                    Msg = "Univers not initialized"
                Case 1101
                    Msg = "Security is corrupt"
                Case 1102
                    Msg = "Network station number is corrupt"
                Case 1103
                    Msg = "User count is corrupt"
                Case 1104
                    Msg = "Audit record pointer is corrupt"
                Case 1105
                    Msg = "Error encountered in PPNUnlock module"
                Case 1106
                    Msg = "Wrong UNIVERS version for this module"
                Case Else
                    ' Erl gives the last line label reached, such as 4005, which points to the
                    ' step that failed.
                    Msg = "Exception number " & CStr(Err.Number) & " in Module 89 section " & CStr(Erl()) & " " & e.Message
                    My.Application.Log.WriteException(e, TraceEventType.Error, "Net089 (section " & CStr(Erl()) & ")")
            End Select
            My.Application.Log.WriteEntry("Net089: " & Msg)
        End Try
        End
    End Sub
End Module
