Imports Btrieve
Imports UniversData
Imports UniversRtns

Partial Public Class CompSelection
    Inherits System.Windows.Forms.Form


#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' The maximum is read from b_max_base_rcds only on the first call, guarded by
    ''' progress_bar_max_set, so later changes to that count reach neither bar; positions above the
    ''' maximum are dropped, since ProgressBar.Value throws for values beyond Maximum.
    ''' </summary>
    Private Sub showProgress(ByVal pos As Integer)
        If Not progress_bar_max_set Then
            progress_bar_max_set = True
            Me.progressMax = b_max_base_rcds
            previewDlg.progressMax = b_max_base_rcds
        End If
        If pos <= Me.progressMax Then
            Me.progressPos = pos
            previewDlg.progressPos = pos
        End If
    End Sub

    'added 8/13/10 - used to avoid threading problem when accessing a control from a thread other than
    ' the one that created it.
    Friend Property progressPos() As Integer
        Get
            Return _curProgress
        End Get
        Set(ByVal value As Integer)
            ' The value is stored before changePos runs, so a run marshalled onto the UI thread
            ' reads the latest position.
            _curProgress = value
            changePos()
        End Set
    End Property
    Private Sub changePos()
        Try
            ' On a worker thread, Invoke reruns this same method on the form's UI thread and waits
            ' for it; that second run sees InvokeRequired as False and sets the bar.
            If Me.InvokeRequired Then
                Me.Invoke(New MethodInvoker(AddressOf changePos))
            Else
                Me.ProgressBar1.Value = _curProgress
            End If
        Catch ex As Exception
            'Ignore all errors
        End Try
    End Sub


    'added 8/13/10 - used to avoid threading problem when accessing a control from a thread other than
    ' the one that created it.
    Friend Property progressMax() As Integer
        Get
            Return _maxProgress
        End Get
        Set(ByVal value As Integer)
            _maxProgress = value
            changeMax()
        End Set
    End Property
    Private Sub changeMax()
        Try
            If Me.InvokeRequired Then
                Me.Invoke(New MethodInvoker(AddressOf changeMax))
            Else
                ' Reads through the property getter, so it uses whatever _maxProgress holds when
                ' the marshalled call runs.
                Me.ProgressBar1.Maximum = Me.progressMax
            End If
        Catch ex As Exception
            ' ignore all errors
        End Try
    End Sub
#End Region

End Class

''' <summary>
''' Holds one user's table as raw 48-character lines plus a column-per-row rearrangement of part of
''' it, loaded as soon as the object is built.
''' </summary>
Friend Class EditorData
    Private form1 As Form1

    Friend ud As Integer
    Friend univers_data_file_id As String
    Friend univers_data_pathfile As String
    ''' <summary>
    ''' Index 0 is never filled; records start at 1, so at most 99 records fit.
    ''' </summary>
    Friend univers_data(99) As String
    Friend ud_data_pre_format(99) As String
    Friend univers_data_max_tables As Short
    Public Sub New(ByVal f As Form1)
        form1 = f
        Load_Table()

    End Sub
    Friend Sub Load_Table()
        Dim udln As Integer = 1
        Dim TempField As String
        Try

            ' For example, ul = 7 gives "U241N007.USR", which is appended directly to data_path
            ' with no separator added.
            univers_data_file_id = "U241N" & Format(form1.ul, "000") & ".USR"
            univers_data_pathfile = form1.data_path & univers_data_file_id
            FileOpen(1, univers_data_pathfile, OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)
            Do Until EOF(1)
                ud = udln
                ' A string read in binary mode takes as many characters as the string passed
                ' already holds, so this 48-space buffer fixes the record size; position -1
                ' continues from the current spot.
                TempField = Space(48)
                FileGet(1, TempField, -1, False)
                univers_data(ud) = TempField
                udln = udln + 1
            Loop
            ' Number of records read; an empty file gives 0 and leaves ud unchanged.
            univers_data_max_tables = udln - 1
            FileClose(1)
            Call Pre_Format_Data_Lines()
        Catch errExcept As Exception
            ' Closing file number 1 on failure keeps the next FileOpen with that number from
            ' failing because the file is still open.
            FileClose(1)
            MsgBox("Load_Table rtn failed: " & errExcept.ToString)
        End Try
    End Sub
    Friend Sub Pre_Format_Data_Lines()
        Try
            Dim fdl As Integer
            Dim frc As Integer
            Dim wrc As Integer

            For fdl = 1 To 99
                ' Each row is 53 Chr(0) characters; only positions 1 to 13 are filled below, so
                ' positions 14 to 53 keep Chr(0).
                ud_data_pre_format(fdl) = StrDup(53, Chr(0))
            Next fdl
            For fdl = 5 To 17
                Select Case fdl

                    Case 5
                        For frc = 1 To 48
                            Mid(ud_data_pre_format(frc), 1, 1) = Mid(univers_data(fdl), frc, 1)
                        Next frc
                    Case 6
                        For frc = 1 To 48
                            Mid(ud_data_pre_format(frc), 2, 1) = Mid(univers_data(fdl), frc, 1)
                        Next frc
                    Case 7
                        For frc = 1 To 12
                            Mid(ud_data_pre_format(frc), 3, 4) = Mid(univers_data(fdl), frc * 4 - 3, 4)
                        Next frc
                    Case 8
                        For frc = 1 To 12
                            wrc = frc + 12
                            Mid(ud_data_pre_format(wrc), 3, 4) = Mid(univers_data(fdl), frc * 4 - 3, 4)
                        Next frc
                    Case 9
                        For frc = 1 To 12
                            wrc = frc + 24
                            Mid(ud_data_pre_format(wrc), 3, 4) = Mid(univers_data(fdl), frc * 4 - 3, 4)
                        Next frc
                    Case 10
                        For frc = 1 To 12
                            wrc = frc + 36
                            Mid(ud_data_pre_format(wrc), 3, 4) = Mid(univers_data(fdl), frc * 4 - 3, 4)
                        Next frc
                    Case 11
                        For frc = 1 To 12
                            Mid(ud_data_pre_format(frc), 7, 4) = Mid(univers_data(fdl), frc * 4 - 3, 4)
                        Next frc
                    Case 12
                        For frc = 1 To 12
                            wrc = frc + 12
                            Mid(ud_data_pre_format(wrc), 7, 4) = Mid(univers_data(fdl), frc * 4 - 3, 4)
                        Next frc
                    Case 13
                        For frc = 1 To 12
                            wrc = frc + 24
                            Mid(ud_data_pre_format(wrc), 7, 4) = Mid(univers_data(fdl), frc * 4 - 3, 4)
                        Next frc
                    Case 14
                        For frc = 1 To 12
                            wrc = frc + 36
                            Mid(ud_data_pre_format(wrc), 7, 4) = Mid(univers_data(fdl), frc * 4 - 3, 4)
                        Next frc
                    Case 15
                        For frc = 1 To 48
                            Mid(ud_data_pre_format(frc), 11, 1) = Mid(univers_data(fdl), frc, 1)
                        Next frc
                    Case 16
                        For frc = 1 To 48
                            Mid(ud_data_pre_format(frc), 12, 1) = Mid(univers_data(fdl), frc, 1)
                        Next frc
                    Case 17
                        For frc = 1 To 48
                            Mid(ud_data_pre_format(frc), 13, 1) = Mid(univers_data(fdl), frc, 1)
                        Next frc
                End Select
            Next fdl
        Catch errExcept As Exception
            MsgBox("Pre_Format_Data_Lines rtn failed: " & errExcept.ToString)
        End Try
    End Sub
    Friend Function Replace_Zero_Until_Period(ByVal arg_str As String)
        Dim position As Integer
        Dim result As String

        Try
            result = arg_str
            ' Only the first 8 characters are scanned; past the end Mid returns "", so shorter
            ' strings pass through unchanged.
            For position = 1 To 8
                If Mid(result, position, 1) = "0" Then
                    Mid(result, position, 1) = " "
                End If
                ' "." sorts below "0", so it needs its own test; other characters below "0", such
                ' as space or "-", don't stop the scan. Thus "0012.50" becomes "  12.50", "00.5"
                ' becomes "  .5" and "-005" becomes "-  5".
                If Mid(result, position, 1) = "." Or Mid(result, position, 1) > "0" Then
                    Exit For
                End If
            Next position
            Return result
        Catch errExcept As Exception
            MsgBox("Replace_Zero_Until_Period rtn failed: " & errExcept.ToString)
            ' On error the input is returned unchanged.
            Return arg_str
        End Try
    End Function
End Class
