Imports UniversRtns

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "Variable Declarations"

    ' This form deals with the index file for the current program.

    ' These are module-level variables we always declare for every program.
    ' They should be available to the entire program.
    Public WindowMinimized As Boolean = False
    Friend rtn As Routines

    ' Used for path names.

    ' This is the display name of the creating parent (normally menu) program.
    ' It appears on the title bar.
    Friend display_program_name As String = "Value Table"

    ' This is the array which passes variables to/from called subroutines.run process.
    Private cmdline(1) As Object

    ' This is the name of the current file as automatically
    ' determined by the system.  You do not need to set
    ' this variable, but it is useful for displaying
    ' to the user.  You can use this variable if you want
    ' to check the file update date against the recorded
    ' date of a secondary file on disk.

    ' The following statement, the 'using_card' array, is used to determine if 
    ' a card should be added to the current file.
    Private using_card(10) As Boolean

    'This statement is for dimensioning an array of Boolean values.
    'user-assigned value, which will later be set to values of True or False.
    'With the current declaration, all elements of the array will be set to equal False.
    'If you are using as few as 11 variables, it is easy to initialize them all in the above
    'assignment statement.
    '**Visual Basic initializes all Booleans to False unless otherwise declared.**

    'The array indexes in the above assignment statement represent the card numbers, but these
    'cards must be in numerical order with respect to the file.
    'Example:  using_card[5] = false;  The fifth card on this file equals FALSE; it is
    '                                  not being used in the file.
    '          using_card[6] = true;   The sixth card on this file equals TRUE; it is
    '                                  being used in the file.

    'Used by print and print preview routines.

    Private print_page_count_2 As Integer = 1
    Private what_page_am_i_on As Integer = 1
    Private do_i_print_this_page As Boolean = True

    Friend data_path As String

    Private fileName As String
    Private lsn As Integer
    Private login As String
    Private comp As String

#End Region

    ''' <summary>
    ''' The routines object must already carry the data path, exe path and lsn, because they are
    ''' copied here before Load uses them.
    ''' </summary>
    Public Sub New(ByVal uv As Routines, ByVal menu As MainMenu)

        '/********************************/
        '/* The InitializeComponent()    */
        '/* call is required for the    */
        '/* Windows Forms Designer.      */
        '/********************************/
        InitializeComponent()

        '/************************************************************/
        '/* The 'rtn' variable is defined in each and every program. */
        '/* Once defined in any program it must remain like this so  */
        '/* it remains consistent throughout all programs.           */
        '/* Add new code below.                                      */
        '/************************************************************/
        rtn = uv
        UniversMenu = menu

        '/************************************************************/
        '/* Assign the path name to a variable.   This way you       */
        '/* won't have to hard code path names.                      */
        '/* This should not change needed per program.               */
        '/* Add code beow.                                           */
        '/************************************************************/
        MyPath = CurDir()

        '/****************************************************/
        '/* This is the data path to a specific environment  */
        '/* default data path */
        '/****************************************************/
        data_path = rtn.z_data_path
        exe_path = rtn.z_exe_path
        ' CType throws if z_lsn cannot be converted to an Integer.
        lsn = CType(rtn.z_lsn, Integer)

    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The index file name is the data path, then "U202NX", then the version and user values
        ' joined with no separators.
        Dim tblIdxName As String = data_path & "U202NX" & rtn.z_ver & rtn.z_user
        ' CByte throws an OverflowException if lsn is outside 0 to 255, and the form then never
        ' gets an index.
        tblIdx = New TableIndex(tblIdxName, 78, CByte(lsn))

        ' Filling the list disables every action. Selecting the first item afterwards raises
        ' SelectedIndexChanged, which enables them again, so this order must stay.
        Populate_List_Box()
        ' select first one
        If ListBox1.Items.Count > 0 Then
            ListBox1.SetSelected(0, True)
        End If

    End Sub

    Private Sub Form1_FormClosing( _
                           ByVal sender As Object, _
                           ByVal e As System.Windows.Forms.FormClosingEventArgs _
                           ) Handles Me.FormClosing
        ' tblIdx is Nothing if Load failed before it was assigned.
        If Not tblIdx Is Nothing Then
            ' The lock is released only when this instance holds it, so closing without the lock
            ' leaves other holders alone.
            If tblIdx.haveLock Then tblIdx.unlockIndex()
        End If
    End Sub

    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        ' This closes the whole MDI parent, not just this window. Closing the parent raises this
        ' form's FormClosing, which releases the index lock. This throws if the form has no
        ' MdiParent.
        Me.MdiParent.Close()
    End Sub

    ''' <summary>
    ''' After a refill nothing is selected, so all actions stay disabled until the caller or the
    ''' user selects an item.
    ''' </summary>
    Friend Sub Populate_List_Box()

        ListBox1.Items.Clear()
        ListBox1.Items.AddRange(tblIdx.indexList)
        ' The same ten menu items and both buttons are disabled here and in SelectedIndexChanged,
        ' so any new selection-dependent action must be added in both places.
        ModifyMenuItem.Enabled = False
        DeleteMenuItem.Enabled = False
        CopyMenuItem.Enabled = False
        RenameMenuItem.Enabled = False
        ExportMenuItem.Enabled = False
        ModifyContextMenuItem.Enabled = False
        DeleteContextMenuItem.Enabled = False
        CopyContextMenuItem.Enabled = False
        RenameContextMenuItem.Enabled = False
        ExportContextMenuItem.Enabled = False

        Button_Table.Enabled = False
        Button_Index.Enabled = False

    End Sub

    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged

        ' SelectedIndex is -1 when nothing is selected, for example after Clear.
        If ListBox1.SelectedIndex = -1 Then
            ModifyMenuItem.Enabled = False
            DeleteMenuItem.Enabled = False
            CopyMenuItem.Enabled = False
            RenameMenuItem.Enabled = False
            ExportMenuItem.Enabled = False
            ModifyContextMenuItem.Enabled = False
            DeleteContextMenuItem.Enabled = False
            CopyContextMenuItem.Enabled = False
            RenameContextMenuItem.Enabled = False
            ExportContextMenuItem.Enabled = False

            Button_Table.Enabled = False
            Button_Index.Enabled = False

        Else
            ' Otherwise enable them all.

            ModifyMenuItem.Enabled = True
            DeleteMenuItem.Enabled = True
            CopyMenuItem.Enabled = True
            RenameMenuItem.Enabled = True
            ModifyContextMenuItem.Enabled = True
            DeleteContextMenuItem.Enabled = True
            CopyContextMenuItem.Enabled = True
            RenameContextMenuItem.Enabled = True
            ExportContextMenuItem.Enabled = True
            ExportMenuItem.Enabled = True
            Button_Table.Enabled = True
            Button_Index.Enabled = True

        End If

    End Sub

    Private Sub ListBox1_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListBox1.MouseDoubleClick
        ' A double-click on blank list space can leave no selection. Without this check,
        ' showEditor would read SelectedItem as Nothing and throw.
        If ListBox1.SelectedIndex <> -1 Then
            showEditor()
        End If
    End Sub

    Private Sub Button_Table_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Table.Click
        ' No selection check is needed here, because the button is enabled only while an item is
        ' selected.
        showEditor()
    End Sub

    Private Sub Button_Index_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Index.Click
        indexEditor()
    End Sub

    Private Function formNotOpen(ByVal formTag As String) As Boolean

        For Index As Integer = 0 To Me.OwnedForms.Length - 1
            ' Owned forms are matched by Tag, not by type, so an owned form without that Tag is
            ' never found and reactivated.
            If OwnedForms(Index).Tag = formTag Then
                Return False
            End If
        Next Index
        Return True

    End Function

    Private Sub showEditor()
        ' Only an owned form whose Tag equals "Form2" counts as open. Otherwise a new editor is
        ' created, and editorForm then points at the newest one.
        If formNotOpen("Form2") Then
            ' Characters 2 through 4 of the selected item are taken as the table number, so an
            ' item such as "X042 Rates" gives ultext "042" and ul 42. CInt throws if those three
            ' characters are not numeric.
            ultext = Mid(ListBox1.SelectedItem.ToString(), 2, 3)
            ul = CInt(ultext)
            ' The list position is kept so the owned forms can refer back to the row that opened
            ' them.
            return_ul = ListBox1.SelectedIndex()
            editorForm = New Form2(Me)
            ' The title shows the table number plus characters 5 through 44 of that table's index
            ' record, passed through WipeOut.
            editorForm.Label2.Text = "Table : " & ultext & "   " & Routines.WipeOut(Mid(tblIdx.indexRec(ultext), 5, 40))
            AddOwnedForm(editorForm)
            editorForm.Show()
        Else
            ' A second request brings the existing editor forward instead of opening another
            ' editor for a different selection.
            editorForm.Activate()
        End If
    End Sub

    Private Sub indexEditor()

        ' Same rule as showEditor, keyed on the Tag "Form3" and the indexForm reference.
        If formNotOpen("Form3") Then
            ultext = Mid(ListBox1.SelectedItem.ToString(), 2, 3)
            ul = CInt(ultext)
            return_ul = ListBox1.SelectedIndex()
            indexForm = New Form3(Me)
            indexForm.Label2.Text = "Table : " & ultext & "   " & Routines.WipeOut(Mid(tblIdx.indexRec(ultext), 5, 40))
            AddOwnedForm(indexForm)
            indexForm.Show()
        Else
            indexForm.Activate()
        End If

    End Sub

    ''' <summary>
    ''' Owned editor windows follow the parent menu window: they are hidden when it is minimized and
    ''' shown again when it is restored.
    ''' </summary>
    Private Sub MenuMinimizeStateChanged( _
        ByVal mdiParentState As System.Windows.Forms.FormWindowState _
        ) Handles UniversMenu.MinimizeStateChange

        If mdiParentState = FormWindowState.Minimized Then
            ' Parent minimized.
            HideOwnedForms()
        Else
            ' Parent restored.
            ShowOwnedForms()
        End If

    End Sub

End Class
