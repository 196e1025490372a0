''' <summary>
''' Edits a market extract format as a grid of rows (sequence, card, item, item name, data type,
''' format, size, position), loads and saves it through MarketExtract, and starts an extract run
''' against the chosen Selfil filter. Loaded records become grid rows through formatMXRec, and
''' saveFormat maps the grid labels back into MXrecord values before mx.save. One eight-cell
''' snapshot (_savedRowData), taken when a row is entered, drives Undo, shows sequence and size
''' changes in RowValidated, and lets the dirty-state handler restore a row. The dirty flag and
''' formatIndex decide the save prompts and when the format's index entry is unlocked. A changed
''' sequence number reorders rows through a deferred moveGridRows call, after which
''' recalcFieldPositions renumbers positions; on Mono, MouseDown runs row validation by hand.
''' </summary>
Public Class MXForm

    Private uv As Routines
    Private sel As Selfil
    Private index As IndexDialog
    Private saveDialog As SaveAsDialog
    Private mx As MarketExtract
    Delegate Sub rowMoveCallBack(ByVal oldIdx As Integer, ByVal newIdx As Integer)
    Private WithEvents UniversMenu As MainMenu
    Private WindowMinimized As Boolean = False

    ''' <summary>
    ''' True once any grid cell value changes; cleared by New, by saveFormat and on Open unless the
    ''' loaded format reports it was converted.
    ''' </summary>
    Private dirty As Boolean
    ''' <summary>
    ''' Number of the format being edited; empty means no format is open, so Save falls through to
    ''' Save As and confirmClear has no index entry to unlock.
    ''' </summary>
    Private formatIndex As String
    Private indexFile As String
    Private dataFormats As List(Of String)
    Private fieldNames As List(Of String)
    Private _title As String

    ''' <summary>
    ''' Grid index of the row the user has just started adding, or -1 when there is none; Undo
    ''' removes such a row instead of restoring it.
    ''' </summary>
    Private _UserAddedRowIndex As Integer = -1
    ''' <summary>
    ''' Dropdown index last picked in a combo editing control; the ItemName branch turns it into an
    ''' item number.
    ''' </summary>
    Private _selectedIndex As Integer
    ''' <summary>
    ''' Snapshot of cells 0 to 7 of the row at _savedRowIndex, in grid column order, taken before
    ''' the row is edited.
    ''' </summary>
    Private _savedRowData(7) As String
    Private _savedRowIndex As Integer = -1

    ''' <summary>
    ''' Set while moveGridRows removes and reinserts a row, so the RowValidated raised by that move
    ''' does not resequence again.
    ''' </summary>
    Private _rowMoveInProgress As Boolean = False
    ''' <summary>
    ''' Lets resequenceMovedGridRows queue the row move through BeginInvoke, so it runs after the
    ''' current grid event has finished rather than inside RowValidated.
    ''' </summary>
    Private rmDelegate = New rowMoveCallBack(AddressOf moveGridRows)

    Sub New(ByVal rtn As Routines, ByVal menu As MainMenu)
        InitializeComponent()
        uv = rtn
        sel = New Selfil(uv)
        mx = New MarketExtract(uv, sel)
        UniversMenu = menu
        dirty = False
        formatIndex = ""
        _title = Me.Text

        ' Path of the table index file whose entries confirmClear unlocks; it is built from the
        ' data path, a fixed prefix, the version and the user.
        indexFile = uv.z_data_path & "U232NX" & uv.z_ver & uv.z_user

        fieldNames = New List(Of String)
        ' Collects the names of every field of all nine cards, so any item name in a loaded format
        ' is a valid value for the ItemName combo column; CellBeginEdit narrows the list for the
        ' row being edited.
        For i As Integer = 0 To 8
            For kk As Integer = 0 To sel.max_factors(i) - 1
                fieldNames.Add(sel.field_names(i, kk).Trim)
            Next kk
        Next i
        ItemName.DataSource = fieldNames

        ' Full list of the six format labels; saveFormat and formatMXRec use these exact strings.
        dataFormats = New List(Of String)
        dataFormats.Add("Left Justified")
        dataFormats.Add("Right Justified")
        dataFormats.Add("Numeric")
        dataFormats.Add("Categorical Level")
        dataFormats.Add("Categorical Name")
        dataFormats.Add("Categorical Value")
        Format.DataSource = dataFormats

    End Sub

    Private Sub Net232_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Setting SelectedIndex below raises SelectedIndexChanged, which applies the saved section
        ' to sel.
        SelfilComboBox.ComboBox.Items.AddRange(sel.selfil_index)
        SelfilComboBox.ComboBox.SelectedIndex = UniversMenu.SelfilSection
    End Sub


    Private Sub Net232_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' A No answer keeps the form open; any other path returns True, and confirmClear has then
        ' already unlocked the open format's index entry.
        If Not (confirmClear("Exit Without Saving?")) Then e.Cancel = True
    End Sub

    Private Sub OptionsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptionsToolStripMenuItem.Click
        UniversMenu.OptionsDialog()
    End Sub

    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        Me.MdiParent.Close()
    End Sub

    Private Sub SelfilComboBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles SelfilComboBox.SelectedIndexChanged
        ' The section is also stored on the main menu object, so it becomes the initial choice the
        ' next time this form loads.
        sel.SetSelection(SelfilComboBox.SelectedIndex)
        UniversMenu.SelfilSection = SelfilComboBox.ComboBox.SelectedIndex
    End Sub

    Private Sub SelfilSetupButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelfilSetupButton.Click
        If SelfilComboBox.SelectedIndex > -1 Then
            sel.RuntimeSetup(Me)
        Else
            MsgBox("No Selfil has been selected.", MsgBoxStyle.Exclamation, "No Selfil Selection")
        End If
    End Sub

    ''' <summary>
    ''' Raised by the main menu after a Selfil is edited; the combo box is refilled, and selecting
    ''' the reloaded number also reapplies it through SelectedIndexChanged when the index differs.
    ''' </summary>
    Private Sub SelfilUpdated() Handles UniversMenu.SelfilUpdated
        'Reload Updated Selfil Index
        Dim selfile_number As Integer = sel.ReloadIndex()
        'Load the combobox with the updated index
        SelfilComboBox.ComboBox.Items.Clear()
        SelfilComboBox.ComboBox.Items.AddRange(sel.selfil_index)
        SelfilComboBox.ComboBox.SelectedIndex = selfile_number
        UniversMenu.SelfilSection = selfile_number
    End Sub

    ''' <summary>
    ''' Returns True when the current format may be discarded; unsaved changes require a Yes answer.
    ''' On every True path the open format's index entry is unlocked, so a caller must not keep
    ''' using formatIndex as locked afterwards. A No leaves the lock in place.
    ''' </summary>
    Private Function confirmClear(ByVal title As String) As Boolean
        If dirty Then
            Dim msg As String = "Changes have been made to the Market Extract Format. Are you sure" & vbCrLf & _
                                                 "you want to continue without saving first?"
            Dim buttons As MsgBoxStyle = MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2
            If MsgBox(msg, buttons, title) = MsgBoxResult.Yes Then
                If formatIndex.Length > 0 Then
                    Dim tblIdx As New TableIndex(indexFile, 46, CByte(uv.lsn)) : tblIdx.unlockEntry(formatIndex)
                End If
                Return True
            End If
            Return False
        Else
            If formatIndex.Length > 0 Then
                Dim tblIdx As New TableIndex(indexFile, 46, CByte(uv.lsn)) : tblIdx.unlockEntry(formatIndex)
            End If
            Return True
        End If

    End Function


    ''' <summary>
    ''' Follows the main window: owned forms are hidden while it is minimized and shown again
    ''' otherwise.
    ''' </summary>
    Private Sub MenuMinimizeStateChanged(ByVal mdiParentState As FormWindowState) Handles UniversMenu.MinimizeStateChange
        If mdiParentState = FormWindowState.Minimized Then
            HideOwnedForms()
        Else
            ShowOwnedForms()
        End If
    End Sub

    ''' <summary>
    ''' WindowMinimized records that this form itself was minimized, so owned forms are shown again
    ''' only on the restore that follows, not on every resize.
    ''' </summary>
    Private Sub MXForm_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        If Me.WindowState = FormWindowState.Minimized Then
            WindowMinimized = True
            Me.HideOwnedForms()
        ElseIf WindowMinimized Then
            ShowOwnedForms()
            WindowMinimized = False
        End If
    End Sub

    Private Sub HideOwnedForms()
        For i As Integer = 0 To OwnedForms.Length - 1
            OwnedForms(i).Hide()
        Next
    End Sub

    Private Sub ShowOwnedForms()
        For i As Integer = 0 To OwnedForms.Length - 1
            OwnedForms(i).Show()
        Next
    End Sub

    ''' <summary>
    ''' Clears the grid, the snapshot and formatIndex, so the next Save prompts for a new number.
    ''' </summary>
    Private Sub NewToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewToolStripMenuItem.Click
        If confirmClear("Clear Extract Format Without Saving?") Then
            mx.reset()
            DataGridView1.Rows.Clear()
            Array.Clear(_savedRowData, 0, _savedRowData.Length)
            UndoToolStripMenuItem.Enabled = False
            formatIndex = ""
            Me.Text = _title
            dirty = False
        End If
    End Sub

    Private Sub OpenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenToolStripMenuItem.Click
        index = New IndexDialog(uv)
        ' The file dialog comes before the unsaved-changes prompt; cancelling it leaves the
        ' current format and its lock untouched.
        If index.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            If confirmClear("Load New Format Without Saving?") Then
                formatIndex = index.selectedIndex
                mx.Load(formatIndex)
                DataGridView1.Rows.Clear()
                Array.Clear(_savedRowData, 0, _savedRowData.Length)
                _UserAddedRowIndex = -1
                UndoToolStripMenuItem.Enabled = False

                Dim mxrecs As List(Of MarketExtract.MXrecord) = mx.MXrecs
                ' Sequence numbers are not read from the records: row i gets i + 1, so a loaded
                ' grid always starts numbered 1, 2, 3 in list order.
                For i As Integer = 0 To mxrecs.Count - 1
                    DataGridView1.Rows.Add(formatMXRec(i + 1, mxrecs(i)))
                Next

                Me.Text = _title & " - " & index.selectedTitle
                ' A format that MarketExtract converted while loading counts as unsaved, so it
                ' must be saved before an extract can start.
                dirty = mx.wasConverted
                ' Snapshots the first row; with no records loaded this is the grid's new row.
                saveRowData(0)
            End If
        End If
    End Sub

    Private Sub SaveToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveToolStripMenuItem.Click
        If formatIndex.Length = 0 Then
            SaveAs()
        Else
            saveFormat()
        End If
    End Sub

    Private Sub SaveAsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveAsToolStripMenuItem.Click
        SaveAs()
    End Sub

    Private Sub PrintToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintToolStripMenuItem.Click
        Dim rptViewer As New MXreportViewer(Me)
        rptViewer.Show()
    End Sub

    Private Sub UndoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UndoToolStripMenuItem.Click
        ' Commits any open edit first, so CellValueChanged has already fired and the restored
        ' values are not overwritten by the pending edit.
        DataGridView1.EndEdit()
        If DataGridView1.CurrentRow.Index = _UserAddedRowIndex Then
            DataGridView1.Rows.Remove(DataGridView1.CurrentRow)
        Else
            ' CellBeginEdit narrowed these combo cells to one card's fields and formats; the full
            ' lists are put back first so every snapshot value is among the cell's items when
            ' SetValues applies it.
            CType(DataGridView1.CurrentRow.Cells(ItemName.Index), DataGridViewComboBoxCell).DataSource = fieldNames
            CType(DataGridView1.CurrentRow.Cells(Format.Index), DataGridViewComboBoxCell).DataSource = dataFormats
            DataGridView1.CurrentRow.SetValues(_savedRowData)
        End If
        ' Only one level of Undo exists; the snapshot is not changed, but the menu item stays off
        ' until a cell value changes again.
        UndoToolStripMenuItem.Enabled = False
    End Sub

    ''' <summary>
    ''' Moves to the Card cell of the grid's new row and seeds its sequence with the previous row's
    ''' sequence + 1, or 1 for an empty grid; for example, after rows numbered 1 to 4 the new row
    ''' gets 5.
    ''' </summary>
    Private Sub InsertMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InsertMenuItem.Click
        If DataGridView1.NewRowIndex > -1 Then
            DataGridView1.CurrentCell = DataGridView1.Rows(DataGridView1.NewRowIndex).Cells(1)
            If DataGridView1.CurrentRow.Index > 0 Then
                DataGridView1.CurrentRow.Cells(0).Value = DataGridView1.Rows(DataGridView1.CurrentRow.Index - 1).Cells(0).Value + 1
            Else
                DataGridView1.CurrentRow.Cells(0).Value = 1
            End If
            DataGridView1.BeginEdit(True)
        End If

    End Sub

    Private Sub DeleteMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteMenuItem.Click
        ' The new row cannot be deleted; the confirmation prompt appears only when the Confirm Row
        ' Delete menu option is checked.
        If DataGridView1.CurrentRow.Index <> DataGridView1.NewRowIndex Then
            If ConfirmRowDelToolStripMenuItem.Checked Then
                If MsgBox("Delete the current item from the extract layout?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, "Confirm Delete Row") = MsgBoxResult.No Then
                    Exit Sub
                End If
            End If
            Dim rowIndex As Integer = DataGridView1.CurrentRow.Index
            DataGridView1.Rows.Remove(DataGridView1.CurrentRow)
            ' Rows below the removed one move up a place, so their sequence numbers drop by one
            ' (deleting 2 of 1,2,3,4 leaves 1,2,3); Count - 2 skips the grid's new row.
            For i As Integer = rowIndex To DataGridView1.Rows.Count - 2
                With DataGridView1.Rows(i).Cells(Sequence.Index)
                    .Value = .Value - 1
                End With
            Next
            recalcFieldPositions()
            ' Snapshots the row that now occupies the deleted row's index, which may be the new
            ' row if the last row was deleted.
            saveRowData(rowIndex)
        End If

    End Sub

    Private Sub DataGridView1_UserAddedRow(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowEventArgs) Handles DataGridView1.UserAddedRow
        _UserAddedRowIndex = DataGridView1.CurrentRow.Index
    End Sub

    Private Sub DataGridView1_EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles DataGridView1.EditingControlShowing
        'Capture index of ComboBox selection on editing control
        If TypeOf e.Control Is ComboBox Then
            ' Editing controls are reused between cells, so the handler is removed before it is
            ' added to keep exactly one copy attached.
            Dim combo As ComboBox = CType(e.Control, ComboBox)
            ' First remove event handler to keep from attaching multiple copies
            RemoveHandler combo.SelectedIndexChanged, AddressOf comboBox_SelectedIndexChanged
            'Capture the selected index as the combobox selection changes
            AddHandler combo.SelectedIndexChanged, AddressOf comboBox_SelectedIndexChanged
        End If
    End Sub

    ''' <summary>
    ''' Forwards the change with the ComboBox as sender, which makes the dirty-state handler treat
    ''' it as a pending edit even when IsCurrentCellDirty is False.
    ''' </summary>
    Private Sub comboBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
        'Capture changes to the selected index in a combobox dropdown, and fill in the row (Mono raises no CurrentCellDirtyStateChanged for combo cells)
        _selectedIndex = CType(sender, ComboBox).SelectedIndex
        DataGridView1_CurrentCellDirtyStateChanged(sender, e)
    End Sub

    ''' <summary>
    ''' Narrows each dropdown to what fits the row: ItemName to the chosen card's fields and Format
    ''' to the labels allowed for the row's data type and field type.
    ''' </summary>
    Private Sub DataGridView1_CellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles DataGridView1.CellBeginEdit
        If e.ColumnIndex = ItemName.Index Then
            CType(DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex), DataGridViewComboBoxCell).DataSource = CardFields(DataGridView1.Rows(e.RowIndex))
        End If
        If e.ColumnIndex = Format.Index Then
            CType(DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex), DataGridViewComboBoxCell).DataSource = FormatTypes(DataGridView1.Rows(e.RowIndex))
        End If
    End Sub


    Private Sub DataGridView1_CellValidating(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) Handles DataGridView1.CellValidating
        ' The new row is checked only once it becomes a real row.
        If DataGridView1.Rows(e.RowIndex).IsNewRow Then Exit Sub

        Dim cardCode As Integer, itemCode As Integer

        Select Case e.ColumnIndex
            Case DataType.Index
                ' The card number is the digit just before the closing parenthesis of the label:
                ' "SALE (7)" reversed is ")7( ELAS", whose second character is 7. Only one-digit
                ' card numbers are read this way.
                cardCode = Val(Mid(StrReverse(DataGridView1.CurrentRow.Cells(1).Value), 2, 1))
                itemCode = DataGridView1.CurrentRow.Cells(2).Value
                ' The Numeric data type is refused for a field whose nf_type is 1, the date type;
                ' the edit is cancelled and the cell keeps focus.
                If itemCode > 0 And cardCode > 0 Then
                    Dim nfType As Byte = sel.nf_type(cardCode - 1, itemCode - 1)
                    If nfType = 1 And e.FormattedValue = "Numeric" Then
                        Beep()
                        e.Cancel = True
                    End If
                End If

            ' Sequence and size must be numbers greater than zero; text, blanks and 0 all cancel
            ' the edit.
            Case Sequence.Index, FieldSize.Index
                If IsNumeric(e.FormattedValue) Then
                    If Not e.FormattedValue > 0 Then
                        Beep() : e.Cancel = True
                    End If
                Else
                    Beep() : e.Cancel = True
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Any value change, including ones made by code such as recalcFieldPositions or resequencing,
    ''' marks the format unsaved and enables Undo.
    ''' </summary>
    Private Sub DataGridView1_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellValueChanged
        dirty = True
        UndoToolStripMenuItem.Enabled = True
    End Sub


    ''' <summary>
    ''' Fires for grid edits and, through comboBox_SelectedIndexChanged, for every dropdown pick;
    ''' dependent cells are cleared or defaulted at once so they can be recomputed, and the Else
    ''' branch restores the snapshot when a key cell is set back to its saved value.
    ''' </summary>
    Private Sub DataGridView1_CurrentCellDirtyStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView1.CurrentCellDirtyStateChanged
        Dim colIdx As Integer = DataGridView1.CurrentCell.ColumnIndex

        If DataGridView1.IsCurrentCellDirty OrElse TypeOf sender Is ComboBox Then
            ' A new card makes every cell from Item through Position invalid, so those cells are
            ' cleared; this relies on those columns being adjacent in that order.
            If colIdx = Card.Index Then
                'When user changes the Card selection in a row, reset the Item, Item Name, Datatype, Format, Size and Position cells so they can be recomputed
                For c As Integer = Item.Index To Position.Index
                    DataGridView1.CurrentRow.Cells(c).Value = Nothing
                Next

            ElseIf colIdx = ItemName.Index Then
                Dim cardCode As Integer = Val(Mid(StrReverse(DataGridView1.CurrentRow.Cells(1).Value), 2, 1))
                ' CardFields lists fields from index 1 up, and item numbers count from 1, so
                ' dropdown index 0 is item 2: picking the first name gives itemCode 2 and
                ' nf_type(card - 1, 1).
                Dim itemCode As Integer = _selectedIndex + 2
                DataGridView1.CurrentRow.Cells(Item.Index).Value = itemCode

                If itemCode > 0 And cardCode > 0 Then
                    Dim nfType As Byte = sel.nf_type(cardCode - 1, itemCode - 1)
                    '  1 = TP_DATE		Date Field
                    '  2 = TP_TEXT		Alphanumeric Field
                    '  3 = TP_VALUE	Numeric Field with Decimal Places
                    '  4 = TP_NUM		Numeric Field without Decimal Places
                    '  5 = TP_CODE		Categorical Variable
                    Dim saveDataType As String = DataGridView1.CurrentRow.Cells(Me.DataType.Index).Value
                    Dim saveFormat As String = DataGridView1.CurrentRow.Cells(Me.Format.Index).Value
                    Select Case nfType
                        ' A date field is forced to Text, Left Justified, with size and position
                        ' cleared; if it was already Text, only a categorical format is cleared.
                        Case 1 'Date field
                            If saveDataType <> "Text" Then
                                DataGridView1.CurrentRow.Cells(DataType.Index).Value = "Text"
                                DataGridView1.CurrentRow.Cells(Format.Index).Value = "Left Justified"
                                DataGridView1.CurrentRow.Cells(Me.FieldSize.Index).Value = Nothing
                                DataGridView1.CurrentRow.Cells(Me.Position.Index).Value = Nothing
                            ElseIf Mid(saveFormat, 1, 3) = "Cat" Then
                                DataGridView1.CurrentRow.Cells(Format.Index).Value = Nothing
                                DataGridView1.CurrentRow.Cells(Me.FieldSize.Index).Value = Nothing
                                DataGridView1.CurrentRow.Cells(Me.Position.Index).Value = Nothing
                            End If

                        ' A categorical field keeps a Cat format if it already has one; otherwise
                        ' Text becomes Categorical Name, Numeric becomes Categorical Level, and
                        ' any other type leaves the format empty.
                        Case 5 'categorical variable
                            If Mid(saveFormat, 1, 3) <> "Cat" Then
                                Select Case saveDataType
                                    Case "Text"
                                        DataGridView1.CurrentRow.Cells(Format.Index).Value = "Categorical Name"
                                    Case "Numeric"
                                        DataGridView1.CurrentRow.Cells(Format.Index).Value = "Categorical Level"
                                    Case Else
                                        DataGridView1.CurrentRow.Cells(Me.Format.Index).Value = Nothing
                                End Select
                                DataGridView1.CurrentRow.Cells(Me.FieldSize.Index).Value = Nothing
                                DataGridView1.CurrentRow.Cells(Me.Position.Index).Value = Nothing
                            End If

                        ' Any other field type is set to Numeric with format Numeric and size 4,
                        ' unless it is already Numeric with format Numeric; the position is
                        ' cleared so recalcFieldPositions assigns it.
                        Case Else 'Text / Numeric field
                            If saveDataType = "Text" Then
                                DataGridView1.CurrentRow.Cells(DataType.Index).Value = "Numeric"
                                DataGridView1.CurrentRow.Cells(Format.Index).Value = "Numeric"
                                DataGridView1.CurrentRow.Cells(Me.FieldSize.Index).Value = "4"
                                DataGridView1.CurrentRow.Cells(Me.Position.Index).Value = Nothing
                            ElseIf saveFormat <> "Numeric" Then
                                DataGridView1.CurrentRow.Cells(DataType.Index).Value = "Numeric"
                                DataGridView1.CurrentRow.Cells(Format.Index).Value = "Numeric"
                                DataGridView1.CurrentRow.Cells(Me.FieldSize.Index).Value = "4"
                                DataGridView1.CurrentRow.Cells(Me.Position.Index).Value = Nothing
                            End If

                    End Select

                End If
            ElseIf colIdx = DataType.Index Then
                Dim saveDataType As String = DataGridView1.CurrentCell.Value
                Dim cardCode As Integer = Val(Mid(StrReverse(DataGridView1.CurrentRow.Cells(Card.Index).Value), 2, 1))
                Dim itemCode As Integer = DataGridView1.CurrentRow.Cells(Item.Index).Value
                If itemCode > 0 And cardCode > 0 Then
                    Dim nfType As Byte = sel.nf_type(cardCode - 1, itemCode - 1)
                    ' Switching to Numeric clears format, size and position, so the user has to
                    ' choose a format from the narrowed list; switching to Text leaves them.
                    If saveDataType = "Numeric" Then
                        DataGridView1.CurrentRow.Cells(Format.Index).Value = Nothing
                        DataGridView1.CurrentRow.Cells(FieldSize.Index).Value = Nothing
                        DataGridView1.CurrentRow.Cells(Position.Index).Value = Nothing
                    End If
                End If
            End If

        Else
            ' When a committed Card or ItemName value equals the snapshot, the user has picked the
            ' original value again, so all eight cells are restored, undoing the clearing done
            ' above.
            If _savedRowData(colIdx) = DataGridView1.CurrentCell.Value AndAlso (colIdx = Card.Index Or colIdx = ItemName.Index) Then
                For c As Integer = 0 To 7
                    DataGridView1.CurrentRow.Cells(c).Value = _savedRowData(c)
                Next
            End If
        End If
    End Sub

    Private Sub DataGridView1_RowEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.RowEnter
        If Not DataGridView1.CurrentRow Is Nothing Then
            ' Skips the snapshot when the row is entered again, so a row returned to after a
            ' cancelled check keeps its original Undo values.
            If e.RowIndex <> _savedRowIndex Then
                saveRowData(e.RowIndex)
            End If
        End If
    End Sub

    Private Sub DataGridView1_RowValidating(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles DataGridView1.RowValidating
        If DataGridView1.Rows(e.RowIndex).IsNewRow Then Exit Sub

        Dim rowErr As Boolean = False
        ' Columns 0 to 6 must hold non-blank values; column 7, Position, is left to
        ' recalcFieldPositions. The first blank cell shows the message and cancels, keeping the
        ' user on the row.
        For c As Integer = 0 To 6
            If DataGridView1.CurrentRow.Cells(c).Value = Nothing Then
                rowErr = True
            ElseIf DataGridView1.CurrentRow.Cells(c).Value.ToString.Trim.Length = 0 Then
                rowErr = True
            End If
            If rowErr Then
                MsgBox("No empty values are allowed on a Market Extract record. Please insure that every column has appropriate values", MsgBoxStyle.Exclamation, "Empty Fields Not Allowed")
                e.Cancel = True
                Exit Sub
            End If
        Next

    End Sub

    Private Sub DataGridView1_RowValidated(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.RowValidated
        If DataGridView1.Rows(e.RowIndex).IsNewRow Then Exit Sub

        If _rowMoveInProgress Then Exit Sub
        ' The row is committed, so there is nothing left for Undo to restore.
        UndoToolStripMenuItem.Enabled = False

        ' Rows.Count includes the new row, so lastSeq is the number of real rows; a sequence above
        ' it is clamped down, and one below 1 is raised to 1.
        Dim lastSeq As Integer = DataGridView1.Rows.Count - 1
        If DataGridView1.CurrentRow.Cells(Sequence.Index).Value > lastSeq Then DataGridView1.CurrentRow.Cells(Sequence.Index).Value = lastSeq
        If DataGridView1.CurrentRow.Cells(Sequence.Index).Value < 1 Then DataGridView1.CurrentRow.Cells(Sequence.Index).Value = 1

        ' A newly added row had no real snapshot sequence, so its expected place, the previous
        ' row's sequence + 1, is recorded instead. For example, a fifth row typed as 2 is compared
        ' with 5 below and is moved to 2.
        If e.RowIndex = _UserAddedRowIndex Then
            If _UserAddedRowIndex > 0 Then
                _savedRowData(Sequence.Index) = Me.DataGridView1.Rows(_UserAddedRowIndex - 1).Cells(0).Value + 1
            End If
            _UserAddedRowIndex = -1
        End If

        If _savedRowData(Me.Sequence.Index) IsNot Nothing Then
            ' A changed sequence reorders the rows, and moveGridRows also recalculates positions;
            ' otherwise only a changed size or a missing position needs the recalculation.
            If DataGridView1.CurrentRow.Cells(Sequence.Index).Value <> _savedRowData(Sequence.Index) Then 'sequence number changed
                resequenceMovedGridRows(_savedRowData(Sequence.Index), DataGridView1.CurrentRow.Cells(Sequence.Index).Value)
            ElseIf DataGridView1.CurrentRow.Cells(FieldSize.Index).Value <> _savedRowData(FieldSize.Index) Or DataGridView1.CurrentRow.Cells(Position.Index).Value Is Nothing Then
                recalcFieldPositions()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Mono's DataGridView raises no RowValidating or RowValidated. A click on another row runs them for the current
    ''' row before the grid moves (Mono's EndEdit of a just-added row's first cell moves to the new row, so the cell is
    ''' made current again first); after a cancelled check the row is made current again with its Undo values.
    ''' </summary>
    Private ReadOnly OnMono As Boolean = Type.GetType("Mono.Runtime") IsNot Nothing

    Private Sub DataGridView1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseDown
        Dim cell As DataGridViewCell = DataGridView1.CurrentCell, hitRow As Integer = DataGridView1.HitTest(e.X, e.Y).RowIndex
        ' Runs only on Mono, for a click on a row other than the current one; clicks on headers or
        ' empty space (row -1) are ignored.
        If Not OnMono OrElse cell Is Nothing OrElse hitRow < 0 OrElse hitRow = cell.RowIndex Then Exit Sub
        DataGridView1.EndEdit()
        ' EndEdit can move Mono's current cell to the new row, so the original cell is made
        ' current again before the row is validated.
        DataGridView1.CurrentCell = cell
        Dim check As New DataGridViewCellCancelEventArgs(cell.ColumnIndex, cell.RowIndex)
        DataGridView1_RowValidating(sender, check)
        If check.Cancel Then
            ' The click's RowEnter will snapshot the clicked row, so the invalid row's snapshot is
            ' copied now and restored, together with its row index, after the click when the grid
            ' returns to that row.
            Dim saved() As String = CType(_savedRowData.Clone, String())
            DataGridView1.BeginInvoke(New MethodInvoker(Sub()
                                                            DataGridView1.CurrentCell = cell
                                                            _savedRowData = saved : _savedRowIndex = cell.RowIndex
                                                        End Sub))
        Else
            DataGridView1_RowValidated(sender, New DataGridViewCellEventArgs(cell.ColumnIndex, cell.RowIndex))
        End If
    End Sub

    ''' <summary>
    ''' Text rows get running byte positions from their sizes, for example sizes 10 then 5 give
    ''' positions 1 and 11; Numeric rows are fixed at size 4 and numbered 1, 2, 3 in a separate
    ''' count. Rows of any other data type are left alone, and Count - 2 skips the new row.
    ''' </summary>
    Private Sub recalcFieldPositions()
        Dim startPos As Int16 = 1
        Dim numPos As Int16 = 1
        ' Positions follow grid order, so this must run after every reorder, delete or size change
        ' and before saving.
        For i As Integer = 0 To DataGridView1.Rows.Count - 2
            Select Case DataGridView1.Rows(i).Cells(DataType.Index).Value
                Case "Text"
                    DataGridView1.Rows(i).Cells(Me.Position.Index).Value = startPos
                    startPos += DataGridView1.Rows(i).Cells(Me.FieldSize.Index).Value
                Case "Numeric"
                    DataGridView1.Rows(i).Cells(Me.FieldSize.Index).Value = "4"
                    DataGridView1.Rows(i).Cells(Me.Position.Index).Value = numPos
                    numPos += 1
            End Select
        Next
    End Sub

    ''' <summary>
    ''' Renumbers the rows between the old and new places and then queues the move itself. For
    ''' example, moving sequence 5 to 2 adds 1 to rows at indexes 3, 2 and 1 (old 2, 3 and 4 become
    ''' 3, 4 and 5), then moves index 4 to index 1.
    ''' </summary>
    Private Sub resequenceMovedGridRows(ByVal oldSeq As Integer, ByVal newSeq As Integer)
        Dim oldIdx As Integer = oldSeq - 1, newIdx As Integer = newSeq - 1
        If oldSeq > newSeq Then
            For y As Integer = oldIdx - 1 To newIdx Step -1
                With DataGridView1.Rows(y).Cells(Sequence.Index)
                    .Value += 1
                End With
            Next
        Else
            For y As Integer = oldIdx + 1 To newIdx
                With DataGridView1.Rows(y).Cells(Sequence.Index)
                    .Value -= 1
                End With
            Next
        End If
        Me.DataGridView1.BeginInvoke(rmDelegate, New Object() {oldIdx, newIdx})
    End Sub

    ''' <summary>
    ''' Removing and reinserting the row raises RowValidated again, which _rowMoveInProgress makes
    ''' return at once.
    ''' </summary>
    Private Sub moveGridRows(ByVal oldIdx As Integer, ByVal newIdx As Integer)
        _rowMoveInProgress = True
        Dim movingRow As DataGridViewRow = DataGridView1.Rows(oldIdx)
        DataGridView1.Rows.RemoveAt(oldIdx)
        DataGridView1.Rows.Insert(newIdx, movingRow)
        recalcFieldPositions()
        _rowMoveInProgress = False
    End Sub

    ''' <summary>
    ''' Also records which row the snapshot belongs to; rowIdx must be an existing grid row.
    ''' </summary>
    Private Sub saveRowData(ByVal rowIdx As Integer)
        'Save snapshot of the current row prior to changing it to support Undo
        'and to detect changes in calculated fields for recalc after editing
        For i As Integer = 0 To 7
            _savedRowData(i) = DataGridView1.Rows(rowIdx).Cells(i).Value
        Next
        _savedRowIndex = rowIdx
    End Sub

    ''' <summary>
    ''' Lists a card's field names from field index 1 up to max_factors - 1, leaving out field 0; an
    ''' unreadable card label gives an empty list.
    ''' </summary>
    Private Function CardFields(ByVal row As DataGridViewRow) As List(Of String)
        Dim items As New List(Of String)
        Dim cardCode As Integer = Val(Mid(StrReverse(row.Cells(Card.Index).Value), 2, 1))
        If cardCode > 0 Then
            For x As Integer = 1 To sel.max_factors(cardCode - 1) - 1
                items.Add(sel.field_names(cardCode - 1, x).Trim)
            Next x
        End If
        Return items
    End Function

    ''' <summary>
    ''' Text allows both justifications, plus Categorical Name for categorical fields; Numeric
    ''' allows Categorical Level and Value for categorical fields and Numeric otherwise. Without a
    ''' card and item, or with any other data type, the list is empty.
    ''' </summary>
    Private Function FormatTypes(ByVal row As DataGridViewRow) As List(Of String)
        Dim formats As New List(Of String)
        Dim cardCode As Integer = Val(Mid(StrReverse(row.Cells(Me.Card.Index).Value), 2, 1))
        Dim itemCode As Integer = row.Cells(Me.Item.Index).Value
        If itemCode > 0 And cardCode > 0 Then
            Dim nfType As Byte = sel.nf_type(cardCode - 1, itemCode - 1)
            '  1 = TP_DATE		Date Field
            '  2 = TP_TEXT		Alphanumeric Field
            '  3 = TP_VALUE	Numeric Field with Decimal Places
            '  4 = TP_NUM		Numeric Field without Decimal Places
            '  5 = TP_CODE		Categorical Variable
            Select Case row.Cells(Me.DataType.Index).Value
                Case "Text"
                    formats.Add("Left Justified")
                    formats.Add("Right Justified")
                    If nfType = 5 Then
                        formats.Add("Categorical Name")
                    End If

                Case "Numeric"
                    If nfType = 5 Then
                        formats.Add("Categorical Level")
                        formats.Add("Categorical Value")
                    Else
                        formats.Add("Numeric")
                    End If
            End Select
        End If
        Return formats
    End Function

    ''' <summary>
    ''' Builds a grid row in column order: sequence n, card label, item number, item name, data
    ''' type, format, size and position.
    ''' </summary>
    Private Function formatMXRec(ByVal n As Integer, ByVal mxrec As MarketExtract.MXrecord) As String()
        Dim strs(7) As String
        strs(0) = n.ToString

        Select Case mxrec.CardType
            Case 1
                strs(1) = "BASE (1)"
            Case 2
                strs(1) = "LAND (2)"
            Case 3
                strs(1) = "RBLD (3)"
            Case 4
                strs(1) = "ROBY (4)"
            Case 5
                strs(1) = "CBLD (5)"
            Case 6
                strs(1) = "COBY (6)"
            Case 7
                strs(1) = "SALE (7)"
            Case 8
                strs(1) = "NOTE (8)"
            Case 9
                strs(1) = "VALU (9)"
            Case Else
                ' Unknown card numbers are shown with a question mark, for example CardType 12
                ' gives "? (12)", which saveFormat does not map back.
                strs(1) = "? (" & mxrec.CardType & ")"
        End Select

        strs(2) = mxrec.ItemNumbr
        strs(3) = mxrec.ItemName

        Select Case mxrec.Datatype
            Case "T"c				'  T = TEXT
                strs(4) = "Text"
            Case "N"c				'  N = NUMERIC
                strs(4) = "Numeric"
            Case Else				'  B = BOOLEAN  C = CODE DATE = DATE DOLL = DOLLAR
                ' Data type codes other than T and N are shown as they are stored.
                strs(4) = mxrec.Datatype
        End Select

        Select Case mxrec.DataFormat
            Case 0					'  N =  Numeric Value
                strs(5) = "Numeric"
            Case 1					'  L = Left Justified Text
                strs(5) = "Left Justified"
            Case 2					'  R = Right Justified Text
                strs(5) = "Right Justified"
            Case 4						'  C = Categorical Variable - Level, Name or Value.
                ' A categorical format is told apart only by CatCode; any other code, or any other
                ' DataFormat value, leaves the format cell empty.
                Select Case mxrec.CatCode
                    Case "CL"
                        strs(5) = "Categorical Level"
                    Case "CN"
                        strs(5) = "Categorical Name"
                    Case "CV"
                        strs(5) = "Categorical Value"
                End Select
        End Select

        strs(6) = mxrec.ItemSize
        strs(7) = mxrec.ItemPos

        Return strs
    End Function

    Private Sub SaveAs()
        saveDialog = New SaveAsDialog(uv)
        If saveDialog.ShowDialog(Me) = DialogResult.OK Then
            ' The number chosen in the dialog becomes the open format, so later Saves write to it
            ' without asking again.
            formatIndex = saveDialog.newNumber
            Me.Text = _title & " - " & formatIndex & " " & saveDialog.newDescr
            saveFormat()
        End If
    End Sub

    Private Sub saveFormat()
        Dim mxrec As MarketExtract.MXrecord
        Dim mxrecs As New List(Of MarketExtract.MXrecord)
        ' Positions are brought up to date first so the saved records match the current row order
        ' and sizes.
        recalcFieldPositions()
        For Each row As DataGridViewRow In DataGridView1.Rows
            If Not row.IsNewRow Then
                mxrec = New MarketExtract.MXrecord

                ' The labels must match the ones formatMXRec produces exactly; an unmatched label
                ' leaves that MXrecord field at its default.
                Select Case row.Cells(Card.Index).Value
                    Case "BASE (1)"
                        mxrec.CardType = 1
                    Case "LAND (2)"
                        mxrec.CardType = 2
                    Case "RBLD (3)"
                        mxrec.CardType = 3
                    Case "ROBY (4)"
                        mxrec.CardType = 4
                    Case "CBLD (5)"
                        mxrec.CardType = 5
                    Case "COBY (6)"
                        mxrec.CardType = 6
                    Case "SALE (7)"
                        mxrec.CardType = 7
                    Case "NOTE (8)"
                        mxrec.CardType = 8
                    Case "VALU (9)"
                        mxrec.CardType = 9
                End Select

                mxrec.ItemNumbr = row.Cells(Item.Index).Value
                mxrec.ItemName = row.Cells(ItemName.Index).Value

                Select Case row.Cells(DataType.Index).Value
                    Case "Text"
                        mxrec.Datatype = "T"c
                    Case "Numeric"
                        mxrec.Datatype = "N"c
                End Select

                Select Case row.Cells(Format.Index).Value
                    Case "Numeric"
                        mxrec.DataFormat = 0
                    Case "Left Justified"
                        mxrec.DataFormat = 1
                    Case "Right Justified"
                        mxrec.DataFormat = 2
                    Case "Categorical Level"
                        mxrec.DataFormat = 4
                        mxrec.CatCode = "CL"
                    Case "Categorical Name"
                        mxrec.DataFormat = 4
                        mxrec.CatCode = "CN"
                    Case "Categorical Value"
                        mxrec.DataFormat = 4
                        mxrec.CatCode = "CV"
                End Select

                mxrec.ItemSize = row.Cells(FieldSize.Index).Value
                mxrec.ItemPos = row.Cells(Position.Index).Value

                mxrecs.Add(mxrec)
            End If
        Next
        ' Writes every non-new row in grid order under formatIndex; the sequence column itself is
        ' not stored.
        mx.save(formatIndex, mxrecs)
        dirty = False
    End Sub

    Private Sub StartExtractButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StartExtractButton.Click
        ' Runs the extract in a modal dialog that shares this form's mx and sel objects, only
        ' after validateSetup passes.
        If validateSetup() Then
            Dim processDialog As New ProcessingDialog(uv, mx, sel)
            processDialog.ShowDialog(Me)
        End If
    End Sub

    Private Function validateSetup() As Boolean
        If SelfilComboBox.SelectedIndex = -1 Then
            MsgBox("A Selfil must be selected before the extract can be started.", MsgBoxStyle.Exclamation, "No Selfil Selected")
            Return False
        End If

        ' Unsaved changes block the run; the card-type check below reads mx.CardTypes rather than
        ' the grid rows.
        If dirty Then
            MsgBox("The Market Extract Format contains unsaved changes. Please" & vbCrLf & "save changes before continuing.", MsgBoxStyle.Exclamation, "Unsaved Changes")
            Return False
        End If

        Dim missingTypes As String = getMissingCardTypes()
        If missingTypes.Length > 0 Then
            Dim msg As String = "The Market Extract Format contains the following card type(s) that are" & vbCrLf & _
                                "not provided by the Selfil data selection filter chosen for this run." & vbCrLf & vbCrLf & _
                                missingTypes & vbCrLf & "Either select a different Selfil, or remove any unsupported fields."
            MsgBox(msg, MsgBoxStyle.Exclamation, "Card Types Missing From Selfil")
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Lists, one indented line each, the card types in mx.CardTypes whose matching sel.card flag
    ''' is 0; type 1 (BASE) is never checked, and an empty string means nothing is missing.
    ''' </summary>
    Private Function getMissingCardTypes() As String
        Dim rv As String = ""

        For Each ct As Byte In mx.CardTypes
            Select Case ct
                Case 2
                    If sel.card2 = 0 Then
                        rv += "   LAND (type 2)" & vbCrLf
                    End If
                Case 3
                    If sel.card3 = 0 Then
                        rv += "   RBLD (type 3)" & vbCrLf
                    End If
                Case 4
                    If sel.card4 = 0 Then
                        rv += "   ROBY (type 4)" & vbCrLf
                    End If
                Case 5
                    If sel.card5 = 0 Then
                        rv += "   CBLD (type 5)" & vbCrLf
                    End If
                Case 6
                    If sel.card6 = 0 Then
                        rv += "   COBY (type 6)" & vbCrLf
                    End If
                Case 7
                    If sel.card7 = 0 Then
                        rv += "   SALE (type 7)" & vbCrLf
                    End If
                Case 8
                    If sel.card8 = 0 Then
                        rv += "   NOTE (type 8)" & vbCrLf
                    End If
                Case 9
                    If sel.card9 = 0 Then
                        rv += "   VALU (type 9)" & vbCrLf
                    End If
            End Select
        Next

        Return rv
    End Function

    ''' <summary>
    ''' Replaces the grid's default error dialog with a message giving the row and column indexes of
    ''' the failing cell.
    ''' </summary>
    Private Sub DataGridView1_DataError(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles DataGridView1.DataError
        MsgBox("DataError on Row " & e.RowIndex & " Column " & e.ColumnIndex, MsgBoxStyle.Information, "DataGridView DataError")
    End Sub

End Class
