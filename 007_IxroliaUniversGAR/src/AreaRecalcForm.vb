' Lets the user choose a Selfil entry and the processing options, then runs an AreaRecalc worker
' and shows its status and progress. Every combo or checkbox change calls CheckReadiness, which
' rewrites the status box and decides whether Start is enabled. The worker gets this form at
' construction, and the form exposes CalcAreas, SketchJpegs and selected_selfil alongside status,
' progress and reset methods. The status, progress and reset methods check InvokeRequired and
' re-run themselves on the UI thread. The started flag marks an active run: Start sets it,
' resetWindowUI clears it, and closing or stopping prompt only while it is set.
Imports Ixrolia.Univers
Imports Ixrolia.Univers.Areas

Public Class AreaRecalcForm
    Friend uv As Routines
    Private sel As Selfil
    Private updateThread As AreaRecalc
    Private started As Boolean
    Private progress As Integer
    Private progressMax As Integer

    ''' <summary>
    ''' Both delegates point back at their own method, so a call from another thread re-enters that
    ''' method on the UI thread, where InvokeRequired is false.
    ''' </summary>
    Private tbDelegate = New SetTextCallback(AddressOf setStatus)    'Used to work safely with UI worker threads
    Private resetDelegate = New ResetCallback(AddressOf resetWindowUI)

    'A delegate used to safely set the status box's text from a worker thread.
    Delegate Sub SetTextCallback(ByVal [text] As String)

    Delegate Sub ResetCallback(ByVal complete As Boolean)

    Public Sub New(ByVal rtn As Routines)
        InitializeComponent()
        uv = rtn
        sel = New Selfil(uv)
        ' The worker holds a reference to this form and is created once, so every Start reuses the
        ' same AreaRecalc instance.
        updateThread = New AreaRecalc(Me)
    End Sub

    Private Sub AreaRecalcForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ToolStripComboBox1.ComboBox.Items.AddRange(sel.selfil_index)
    End Sub

    Private Sub AreaRecalcForm_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Answering No sets e.Cancel, which keeps the form open. Yes asks the worker to cancel and
        ' lets the close go ahead.
        If started Then
            Dim r As DialogResult
            r = MessageBox.Show("The update is not complete, are you sure you want to exit now?", _
                                "Confirm Exit Request", MessageBoxButtons.YesNo)
            If r = Windows.Forms.DialogResult.No Then
                e.Cancel = True
            Else
                updateThread.Cancel()
            End If
        End If
    End Sub

#Region "Status Window"

    ''' <summary>
    ''' The status box is cleared first, so only the current state's messages are shown. Both
    ''' failure messages can appear together, and the result is True only when neither check fails.
    ''' </summary>
    Private Function CheckReadiness() As Boolean
        'called from:
        '   combo change         selected_selfil
        '   checkbox change      calc_areas, sketch_jpegs
        Dim ready = True

        clearStats()

        If ToolStripComboBox1.SelectedIndex < 0 Then
            writeStatusLine("Select the desired Selfil above to control parcel selection.")
            ready = False
        End If
        If CheckBoxAreas.Checked = False And CheckBoxSketch.Checked = False Then
            writeStatusLine("At least one processing option must be selected.")
            ready = False
        End If
        If ready Then
            writeStatusLine("If desired, use the SETUP option above to alter Selfil parameters." & vbCrLf & _
                            "Press START to begin Global Area Recalc processing.")
        End If

        ' Leaves no text highlighted after the rewrite.
        TextBoxStatus.SelectionLength = 0
        Return ready
    End Function


    Private Sub setStatus(ByVal [text] As String)
        ' InvokeRequired required compares the thread ID of the
        ' calling thread to the thread ID of the creating thread.
        ' If these threads are different, it returns true.
        If Me.TextBoxStatus.InvokeRequired Then
            Me.TextBoxStatus.Invoke(tbDelegate, New Object() {[text]})
        Else
            TextBoxStatus.Text = [text]
        End If
    End Sub

    Public Function getStatus() As String
        Return TextBoxStatus.Text
    End Function

    Public Sub clearStats()
        setStatus("")
    End Sub
    ''' <summary>
    ''' Appends by reading the whole current text and writing it back with the new line and a
    ''' newline added.
    ''' </summary>
    Public Sub writeStatusLine(ByVal [text] As String)
        setStatus(TextBoxStatus.Text & [text] & Environment.NewLine)
    End Sub

#End Region

#Region "Control Handlers"

    Public ReadOnly Property selected_selfil As Selfil
        Get
            Return sel
        End Get
    End Property

    Private Sub ToolStripComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripComboBox1.SelectedIndexChanged
        Dim item = ToolStripComboBox1.SelectedIndex
        ' The raw index goes to the Selfil unchanged, so -1 is passed through when nothing is
        ' selected.
        sel.SetSelection(item)
        ButtonStart.Enabled = CheckReadiness()
    End Sub

    Private Sub ToolStripDropDownButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripDropDownButton1.Click
        sel.RuntimeSetup(Me)
    End Sub

    Private Sub CheckBoxSketch_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxSketch.CheckedChanged
        ButtonStart.Enabled = CheckReadiness()
    End Sub

    Private Sub CheckBoxAreas_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxAreas.CheckedChanged
        ButtonStart.Enabled = CheckReadiness()
    End Sub

    Public ReadOnly Property CalcAreas As Boolean
        Get
            Return CheckBoxAreas.Checked
        End Get
    End Property

    Public ReadOnly Property SketchJpegs As Boolean
        Get
            Return CheckBoxSketch.Checked
        End Get
    End Property

    Public Property Pos() As Integer
        Get
            Return progress
        End Get
        Set(value As Integer)
            ' The field is stored before the bar is touched, so Pos returns the new value even if
            ' the bar update fails.
            progress = value
            changePos()
        End Set
    End Property
    Private Sub changePos()
        Try
            ' The marshalled call reads the progress field when it runs on the UI thread, so it
            ' shows the latest stored value. Any exception is swallowed. For example, with Max at
            ' 100, setting Pos to 150 makes ProgressBar throw, and the bar keeps its old value.
            If ProgressBar1.InvokeRequired Then
                ProgressBar1.Invoke(New MethodInvoker(AddressOf changePos))
                Return
            End If
            ProgressBar1.Value = progress
        Catch ex As Exception
            ' could get "Invoke or BeginInvoke cannot be called on a control until the window handle has been created."
        End Try
    End Sub
    Public Property Max() As Integer
        Get
            Return progressMax
        End Get
        Set(value As Integer)
            progressMax = value
            changeMax()
        End Set
    End Property
    Private Sub changeMax()
        Try
            If ProgressBar1.InvokeRequired Then
                ProgressBar1.Invoke(New MethodInvoker(AddressOf changeMax))
                Return
            End If
            ProgressBar1.Maximum = progressMax
        Catch ex As Exception
            ' could get "Invoke or BeginInvoke cannot be called on a control until the window handle has been created."
        End Try
    End Sub

    ''' <summary>
    ''' With complete True, Start stays disabled. It is re-enabled only when a combo or checkbox
    ''' change makes CheckReadiness pass. Clearing started stops the close and stop prompts.
    ''' </summary>
    Public Sub resetWindowUI(ByVal complete As Boolean)
        If Me.ButtonExit.InvokeRequired Then
            Me.Invoke(resetDelegate, New Object() {complete})
            Return
        End If
        ToolStrip1.Enabled = True
        GroupBoxOptions.Enabled = True
        If Not complete Then
            ButtonStart.Enabled = True
        End If
        ButtonStop.Enabled = False
        ButtonExit.Focus()
        started = False
    End Sub
    Private Sub ButtonStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonStart.Click
        clearStats()
        ' The toolbar and options are locked so the Selfil and checkbox choices cannot change
        ' during a run. They are unlocked only by resetWindowUI.
        started = True
        updateThread.Start()
        ToolStrip1.Enabled = False
        GroupBoxOptions.Enabled = False
        ButtonStart.Enabled = False
        ButtonStop.Enabled = True
    End Sub
    Private Sub ButtonStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonStop.Click
        ' Stop acts only during a run. After confirmation it disables itself, but the other
        ' controls stay locked until resetWindowUI is called.
        If started Then
            Dim r As DialogResult
            r = MessageBox.Show("The update is not complete, are you sure you want to abort now?", _
                                "Confirm Abort Request", MessageBoxButtons.YesNo)
            If r = Windows.Forms.DialogResult.Yes Then
                clearStats()
                writeStatusLine("Stopping all activity now...")
                updateThread.Cancel()
                ButtonStop.Enabled = False
            End If
        End If

    End Sub
    Private Sub ButtonExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonExit.Click
        Me.Close()
    End Sub

#End Region
End Class
