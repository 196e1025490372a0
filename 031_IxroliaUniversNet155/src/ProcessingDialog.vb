' Builds a sorted index file on a background thread from the records a Selfil selects, while the
' dialog shows progress. Showing the form starts the thread. Each record yields a key made from up
' to five configured fields in editorForm.ud_data plus the first three characters of the record's
' DBuf(1). The keys are sorted, and the last three characters of each are written in that order to
' a binary file. The worker updates the progress bar, label and buttons only through members that
' marshal onto the UI thread, and the started and success flags it sets decide how closing and the
' buttons behave.
Imports System.Threading
Imports System.Windows.Forms

Public Class ProcessingDialog
    
    ''' <summary>
    ''' Supplies the routines object, the ul number used in the file name, and the ud_data field
    ''' definitions that shape each key.
    ''' </summary>
    Dim editorForm As IndexEditor
    Dim uv As Routines
    Dim sel As Selfil

    Protected bgThread As Thread
    ''' <summary>
    ''' True only while BuildStaticIndex runs; FormClosing and the Cancel button read it to decide
    ''' between aborting and closing.
    ''' </summary>
    Dim started As Boolean
    Dim ReadCount As Integer
    Dim MaxRecs As Integer
    Dim progress As Integer
    Dim progressMax As Integer
    Dim statusmsg As String
    ''' <summary>
    ''' Set only after the index file is fully written; FormClosing then returns DialogResult.OK.
    ''' </summary>
    Dim success As Boolean
    Dim filePath As String
    Dim ErrorLOG As System.IO.StreamWriter

    ''' <summary>
    ''' IsBackground means a running build does not keep the process alive after the forms close.
    ''' </summary>
    Friend Sub Start()
        bgThread = New Thread(AddressOf BuildStaticIndex)
        bgThread.SetApartmentState(ApartmentState.MTA)
        bgThread.IsBackground = True
        bgThread.Start()

    End Sub

    ''' <summary>
    ''' The abort surfaces inside BuildStaticIndex as a ThreadAbortException, which its handler
    ''' reports as a user stop. Start must have run first, or bgThread is Nothing.
    ''' </summary>
    Friend Sub Cancel()
        bgThread.Abort()

    End Sub

    Public Sub New(ByVal f As IndexEditor, ByVal s As Selfil.SelfilParms)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        editorForm = f
        uv = editorForm.indexForm.rtn

        ' Add any initialization after the InitializeComponent() call.
        sel = New Selfil(uv, s)
        ' The index path is the data path, then "U155N", then ul padded to three digits; for
        ' example, ul 7 gives a name ending in U155N007. The log uses the same path plus ".log".
        filePath = uv.z_data_path & "U155N" & Format(editorForm.indexForm.ul, "000")

    End Sub

    ''' <summary>
    ''' Starting on Shown means the controls exist and are visible before the worker begins invoking
    ''' onto them.
    ''' </summary>
    Private Sub ProcessingDialog_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Start()
    End Sub

    Private Sub BuildStaticIndex()

        Dim parcels As New List(Of String)
        Dim PID As String = ""
        success = False
        started = True
        Try
            ErrorLOG = New System.IO.StreamWriter(filePath & ".log")

            ' The first read happens before the loop; Read returning True ends the loop, so an
            ' empty selection adds no keys.
            Dim done As Boolean = sel.Read(ReadCount, MaxRecs)
            Max = MaxRecs
            Do Until done
                Pos = ReadCount
                PID = sel.getTextField(1, 2)
                ' PSTR goes at the end of the key so that, after sorting by the leading fields,
                ' Strings.Right(parcel, 3) can recover it.
                Dim PSTR As String = Strings.Left(sel.DBuf(1), 3)
                Dim devfield As New System.Text.StringBuilder
                Dim fixed As String = ""
                ' Up to five field definitions are used, and the first one with ud_card_type 0
                ' ends the list.
                For i As Integer = 0 To 4 Step 1
                    If editorForm.ud_data(i).ud_card_type = 0 Then Exit For
                    ' The number format is the entry chosen by ud_factor_format, cut to 21
                    ' characters with trailing spaces removed.
                    Dim frmt As String = RTrim(Mid(sel.nr_format(CInt(editorForm.ud_data(i).ud_factor_format)), 1, 21))
                    ' Text fields are left- or right-aligned by ud_factor_format. Numeric fields
                    ' are formatted and right-aligned in ud_format_places, so non-negative numbers
                    ' of equal width sort numerically: 5 and 12 in width 4 become "   5" and "
                    ' 12". LSet and RSet also truncate longer values to the width.
                    Select Case editorForm.ud_data(i).ud_factor_type
                        Case 1
                            fixed = sel.getTextField(editorForm.ud_data(i).ud_card_type, editorForm.ud_data(i).ud_item_nr).Trim
                            If editorForm.ud_data(i).ud_factor_format = 0 Then
                                fixed = LSet(fixed, editorForm.ud_data(i).ud_format_places)
                            Else
                                fixed = RSet(fixed, editorForm.ud_data(i).ud_format_places)
                            End If
                        Case 2
                            fixed = RSet(Format(sel.getIntField(editorForm.ud_data(i).ud_card_type, editorForm.ud_data(i).ud_item_nr), frmt), _
                            editorForm.ud_data(i).ud_format_places)
                        Case 3
                            fixed = RSet(Format(sel.getSingleField(editorForm.ud_data(i).ud_card_type, editorForm.ud_data(i).ud_item_nr), frmt), _
                            editorForm.ud_data(i).ud_format_places)
                        Case 4
                            fixed = RSet(Format(sel.getDoubleField(editorForm.ud_data(i).ud_card_type, editorForm.ud_data(i).ud_item_nr), frmt), _
                            editorForm.ud_data(i).ud_format_places)
                        Case 5
                            fixed = RSet(Format(sel.getByteField(editorForm.ud_data(i).ud_card_type, editorForm.ud_data(i).ud_item_nr), frmt), _
                            editorForm.ud_data(i).ud_format_places)
                        Case 7
                            fixed = RSet(Format(sel.getByteField(editorForm.ud_data(i).ud_card_type, editorForm.ud_data(i).ud_item_nr), frmt), _
                            editorForm.ud_data(i).ud_format_places)
                        Case 9
                            fixed = RSet(Format(sel.getLongField(editorForm.ud_data(i).ud_card_type, editorForm.ud_data(i).ud_item_nr), frmt), _
                            editorForm.ud_data(i).ud_format_places)
                    End Select
                    devfield.Append(fixed)
                Next
                devfield.Append(PSTR)
                parcels.Add(devfield.ToString)
                done = sel.Read(ReadCount, MaxRecs)
            Loop
            Pos = Max
            ' With no keys, the method exits here. Finally still clears started, but OK stays
            ' disabled and success stays False.
            If parcels.Count = 0 Then
                StatusText = "Static Index generation failed, no parcels were selected."
                MessageBox.Show("Unable to build Static Index, no parcels were selected by this Selfil.", _
                                "Static Index Generation Failed", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
            StatusText = "Sorting Index..."
            ' Sorting uses the default string comparison on the whole key, so field order in
            ' ud_data sets sort priority.
            parcels.Sort()
            ' The progress bar is reused for writing: it restarts at 1 and moves once per key,
            ' never past Max.
            Pos = 1
            StatusText = "Writing Static Index..."
            ' Any existing index is removed so the new file holds only this run's entries.
            If System.IO.File.Exists(filePath) Then
                System.IO.File.Delete(filePath)
            End If

            Dim OutFile As Integer = FreeFile()
            FileOpen(OutFile, filePath, OpenMode.Binary, OpenAccess.Write, OpenShare.LockReadWrite)
            Try
            For Each parcel As String In parcels
                ' Each parcel adds four characters to the file: its three-character suffix, then
                ' Chr(1).
                Dim SeqPSTR As String = Strings.Right(parcel, 3) & Chr(1)
                FilePut(OutFile, SeqPSTR)
                If Pos < Max Then Pos += 1
            Next
            Finally
                ' Closing in Finally releases the write lock even when a FilePut fails.
                FileClose(OutFile)
            End Try
            Pos = Max
            enableOK()
            disableCancel()
            success = True
            StatusText = "Static Index Generation Complete, " & parcels.Count & " parcels in index"
            MessageBox.Show("Static Index Generation completed successfully.", _
                            "Static Index Complete", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As System.Threading.ThreadAbortException
            StatusText = "Static Index Generation Failed"
            MessageBox.Show("Static Index Generation has been stopped by user request.", _
                            "Processing Stopped", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As Exception
            StatusText = "Static Index Generation Failed"
            MessageBox.Show("Exception encountered while processing record: " & ReadCount _
                            & vbCrLf & "Parcel ID " & PID & vbCrLf & ex.Message, _
                            "Caught Exception", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            ' Runs on every path, including abort, so the form can close normally afterwards.
            started = False
            If ErrorLOG IsNot Nothing Then ErrorLOG.Close()

        End Try

    End Sub

    Friend Property Pos() As Integer
        Set(ByVal value As Integer)
            progress = value
            changePos()
        End Set
        Get
            Return progress
        End Get
    End Property
    ''' <summary>
    ''' From the worker thread, this re-invokes itself on the UI thread, which then reads the
    ''' progress field. Any exception is ignored, such as a Value beyond Maximum, so a display error
    ''' cannot end the build.
    ''' </summary>
    Friend Sub changePos()
        Try
            If Me.ProgressBar1.InvokeRequired Then
                ProgressBar1.Invoke(New MethodInvoker(AddressOf changePos))
            Else
                ProgressBar1.Value = progress
            End If

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Set once from MaxRecs after the first read, and used both as the bar's maximum and as the
    ''' cap while writing.
    ''' </summary>
    Friend Property Max() As Integer
        Set(ByVal value As Integer)
            progressMax = value
            changeMax()
        End Set
        Get
            Return progressMax
        End Get
    End Property
    Friend Sub changeMax()
        Try
            If Me.ProgressBar1.InvokeRequired Then
                ProgressBar1.Invoke(New MethodInvoker(AddressOf changeMax))
            Else
                ProgressBar1.Maximum = progressMax
            End If
        Catch ex As Exception

        End Try

    End Sub

    Friend Property StatusText() As String
        Set(ByVal value As String)
            statusmsg = value
            setStatus()
        End Set
        Get
            Return statusmsg
        End Get

    End Property

    ''' <summary>
    ''' Uses the same marshal-and-ignore pattern as changePos, reading statusmsg at the time it runs
    ''' on the UI thread.
    ''' </summary>
    Friend Sub setStatus()
        Try
            If LabelStatus.InvokeRequired Then
                LabelStatus.Invoke(New MethodInvoker(AddressOf setStatus))
            Else
                LabelStatus.Text = statusmsg
            End If
        Catch ex As Exception

        End Try

    End Sub

    Friend Sub enableOK()
        Try
            If OK_Button.InvokeRequired Then
                OK_Button.Invoke(New MethodInvoker(AddressOf enableOK))
            Else
                OK_Button.Enabled = True
            End If
        Catch ex As Exception

        End Try
    End Sub

    Friend Sub disableCancel()
        Try
            If Cancel_Button.InvokeRequired Then
                Cancel_Button.Invoke(New MethodInvoker(AddressOf disableCancel))
            Else
                Cancel_Button.Enabled = False
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' While the build runs, a close request aborts the thread and keeps the dialog open. After
    ''' success, it returns OK; otherwise the default result stands.
    ''' </summary>
    Private Sub ProcessingDialog_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If started Then
            Me.Cancel()
            e.Cancel = True
        ElseIf success Then
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        End If
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' While running, this only aborts the build; the dialog stays open so the stop message and
    ''' status remain visible until the next close.
    ''' </summary>
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        If started Then
            Me.Cancel()
        Else
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
            Me.Close()
        End If
    End Sub

End Class
