' Unlocks a parcel through the shared Univers routines object and reports the outcome in its IOMsg
' field. Main loads the common block, checks that initialization happened and that the version
' matches, and reads a DEBUG setting from UNIVERS.INI. It then retries PPNUnlock while it returns
' -1 and saves the common block again. On any error, the Catch block turns the error number into a
' message, logs it and saves the common block with that message. DebugOut appends timestamped
' lines to DEBUG.TXT only when debug mode is on.
Imports System.IO
Imports System.math
Imports Ixrolia.Univers

Module ParUnlck


  Private uv As New Ixrolia.Univers.Routines
  Private ErrCode As Integer = 0
  ''' <summary>
  ''' Declared as Integer, so True is stored as -1 and False as 0.
  ''' </summary>
  Private DebugMode As Integer
  Private Msg, TMP As String

  Sub Main()

    Try
      'INITIAL PARAMETER SETUP
      uv.Get_Common_Block_File()
      uv.Issu = "7.60.66.0"
      uv.z_mod = -10
      uv.z_IOMsg = ""
      'ENSURE THAT INITIALIZATION HAPPENED AND THAT THIS MODULE MATCHES UNIVERS VERSION
5:    If uv.z_1 = 0 Then Err.Raise(vbObjectError + 1100) 'NOT INITIALIZED
      If uv.z_1 = -2 Then Err.Raise(vbObjectError + 1112) 'WRONG VERSION
      uv.ModuleRevision(9, uv.Issu)
      'GET DEBUG MODE (READ DEBUG LINE IN UNIVERS.INI)
8:    If File.Exists("UNIVERS.INI") Then
        ' A UNIVERS.INI in the current directory takes precedence over the one beside the
        ' executable.
        TMP = uv.GetIniFileParm("UNIVERS.INI", "DEBUG", "PARUNLCK")
      Else
        TMP = uv.GetIniFileParm(uv.z_exe_path & "UNIVERS.INI", "DEBUG", "PARUNLCK")
      End If
      ' Any value other than YES turns debug off, including an empty value.
      If UCase(TMP) = "YES" Then
        DebugMode = True
      Else
        DebugMode = False
      End If
      DebugOut(DebugMode, "----- Unlocking parcel")
10:   Do
        ' The call repeats as long as it returns -1. A return of 0 ends the loop with success, and
        ' any other value raises error 1111.
        ErrCode = uv.PPNUnlock()
      Loop Until ErrCode <> -1
      If ErrCode Then Err.Raise(vbObjectError + 1111) 'PPNUnlock error
      uv.z_IOMsg = "UNLOCKED"
      DebugOut(DebugMode, "----- Exiting PARUNLCK module")
20:   uv.Put_Common_Block_File()

    Catch exc As Exception
65000: Select Case Err.Number
        Case vbObjectError + 1100
          Msg = "Univers not initialized"
        Case vbObjectError + 1111
          Msg = "Error encountered in PPNUnlock module"
        Case vbObjectError + 1112
          Msg = "Wrong UNIVERS version for this module"
        Case Else
          ' Erl returns the last numeric label passed (5, 8, 10 or 20), which shows which section
          ' failed.
          Msg = "Exception number " & CStr(Err.Number) & " in ParUnlck.exe section " & CStr(Erl) & " " & exc.Message
          My.Application.Log.WriteException(exc, TraceEventType.Error, "ParUnlck" & " (section " & Erl & ")")

      End Select
      My.Application.Log.WriteEntry("ParUnlck: " & Msg)
      DebugOut(DebugMode, "ERROR: " & Msg)
      ' The common block is saved on failure as well, so the error message is written back.
      uv.z_IOMsg = Msg
      uv.Put_Common_Block_File()
    End Try

  End Sub

  Public Sub DebugOut(ByVal DebugMode As Integer, ByVal Msg As String)

    Dim ModuleName As String = "PARUNLCK"
    Dim OutFile, Outline As String
    Dim tim As DateTime
    If DebugMode = 0 Then Exit Sub
    Dim Writer As StreamWriter
    tim = Now
    OutFile = "DEBUG.TXT"
    ' The True argument appends to any existing DEBUG.TXT in the current directory.
    Writer = New StreamWriter(OutFile, True)
    With Writer
      ' LSet pads PARUNLCK to 10 characters, followed by the short date and the short time.
      Outline = LSet(ModuleName, 10) & Format$(tim, "d") & "  " & _
                Format$(tim, "t") & "  " & Msg
      .WriteLine(Outline)
    End With
    Writer.Close()

  End Sub

End Module
