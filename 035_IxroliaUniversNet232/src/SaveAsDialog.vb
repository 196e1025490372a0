''' <summary>
''' Lets the user save a Market Extract format under a three-digit index number and a description,
''' using a per-user TableIndex. On Shown it tries to lock the whole index and cancels the dialog if
''' that fails, and FormClosing releases the lock only if it was taken. OK runs processForm, which
''' checks the input and either adds a new entry or, after the user confirms and an entry lock is
''' taken, renames an existing one. Callers read newNumber and newDescr after an OK result.
''' </summary>
Public Class SaveAsDialog

    Private uv As Routines
    Private mxIndex As TableIndex
    ''' <summary>
    ''' Holds the padded number from the last numeric entry; it is set before the replace prompt, so
    ''' a declined replace still leaves it set.
    ''' </summary>
    Private indexNumber As String
    Private lockApplied As Boolean

    Public ReadOnly Property newNumber() As String
        Get
            Return indexNumber
        End Get
    End Property

    Public ReadOnly Property newDescr() As String
        Get
            Return DescrTextBox.Text
        End Get
    End Property


    Public Sub New(ByVal rtn As Routines)
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        uv = rtn
        ' The index file name joins the data path, a fixed prefix, the version and the user, so
        ' each user and version has its own index.
        mxIndex = New TableIndex(uv.z_data_path & "U232NX" & uv.z_ver & uv.z_user, 46, uv.lsn)

    End Sub


    Private Sub SaveAsDialog_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Shown
        lockApplied = mxIndex.lockIndex

        If lockApplied Then
            IndexTextBox.Focus()
        Else : MsgBox("Unable to apply an exclusive update lock to the Market Extract Index.", vbExclamation, "Market Extract Index already locked.")
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Me.Close()
        End If

    End Sub


    Private Sub SaveAsDialog_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' The guard stops a dialog that failed to lock on Shown from releasing a lock held
        ' elsewhere.
        If lockApplied Then mxIndex.unlockIndex()
    End Sub


    Private Function processForm() As Boolean
        If DescrTextBox.Text.Length = 0 Then
            MsgBox("An description for this Market Extract format must be provided", vbExclamation, "Description Missing")
            Return False
        End If

        If IsNumeric(IndexTextBox.Text) Then
            ' Val then the 000 format pads to three digits, so 7 becomes 007 and 12.6 rounds to
            ' 013.
            indexNumber = Val(IndexTextBox.Text).ToString("000")
            Dim msg As String
            Dim btns As MsgBoxStyle

            If mxIndex.Exists(indexNumber) Then
                msg = "This Market Extract Index number already exists. Are you sure" & vbCrLf & _
                      "you want to replace the existing format?"
                btns = vbYesNo + vbQuestion + vbDefaultButton2
                If MsgBox(msg, btns, "Index Number Already Exists") = vbYes Then
                    If mxIndex.lockEntry(indexNumber) Then
                        mxIndex.renameEntry(indexNumber, DescrTextBox.Text)
                        Return True
                    Else : MsgBox("Unable to apply lock to Market Extract Format", vbExclamation, "Lock Failure")
                        Return False
                    End If
                Else : Return False
                End If
            Else : mxIndex.addEntry(indexNumber, DescrTextBox.Text)
                Return True
            End If

        Else : MsgBox("An index number for the Market Extract format must be provided", vbExclamation, "Index Number Missing")
            Return False
        End If

    End Function

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        If processForm() Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub


End Class
