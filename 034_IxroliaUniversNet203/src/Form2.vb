' Edits one Net203 value procedure table. The table is a binary file of 64-byte records, and its
' first record carries the line count. The file is loaded into univers_data, shown in ListBox1,
' edited one line at a time and written back on save. Modify, Insert and Delete switch the form
' into an edit mode; there Process_Commands checks the typed arguments against a list of parameter
' types for each command before the line is stored. Five cross-reference tool windows list the
' lines that start with L, s, (, t or n, and their positions, sizes and visibility are kept in a
' separate 90-byte parameter file. On closing, the form saves that geometry and opens a new Form1
' in its place under the menu window.
Option Explicit On
Option Strict Off

Imports UniversRtns.Routines

''' <summary>
''' Code throughout maps ListBox1 row p to univers_data(p + 1), so table line N lives at index N;
''' insert, delete, paste, the text-box handlers and the xref jumps all use that mapping.
''' </summary>
Public Class Form2
    ''' <summary>
    ''' Routines object passed in by the constructor; its z_data_path is the folder prefix for both
    ''' the table file and the parameter file.
    ''' </summary>
    Private rtn As Routines
    Private findReplaceForm As Form4
    Private gotoForm As Form5
    ''' <summary>
    ''' Held WithEvents so its MinimizeStateChange event reaches MenuMinimizeStateChanged; its
    ''' formList is also updated when this form closes.
    ''' </summary>
    Private WithEvents UniversMenu As MainMenu
    ''' <summary>
    ''' Set when this form is minimized, so the SizeChanged handler reshows the owned forms only on
    ''' the first resize after a minimize, not on every resize.
    ''' </summary>
    Dim WindowMinimized As Boolean = False
    ''' <summary>
    ''' Load_Table formats this value as three digits in the table file name, so 7 gives U203N007.
    ''' </summary>
    Dim ul As Integer 'the Univers language being maintained
    Friend univers_data_file_id As String
    Friend univers_data_pathfile As String
    ''' <summary>
    ''' Shared cursor with several uses. Populate_List_Box uses it as its loop variable, and insert,
    ''' delete and paste set it to the selected table line number. Its value is only meaningful
    ''' right after the routine that set it.
    ''' </summary>
    Friend ud As Integer 'the univers data field counter
    Friend univers_data_max_tables As Short 'the max number of valgen lines
    Friend univers_data_first_buffer As String
    ''' <summary>
    ''' Load_Table sets index 0 to 64 spaces and nothing clears it afterwards. The backward scans
    ''' for the last used line in insert, delete and paste therefore stop there at the latest.
    ''' </summary>
    Friend univers_data(6000) As String 'the max number of lines is 6000 (a univers data file can store 93, 64-byte records per cylinder (12,000 bytes). a table cylinder number for Net203 could be up to 64 cylinders.
    '                                                                       93*64=5,952) so 6,000 would be the highest index.
    Friend something_changed As Boolean
    ''' <summary>
    ''' File name U203N000 and its full path, both set by Input_Param_File. Output_Param_File and
    ''' the menu handlers write to this path, so Input_Param_File has to run before them.
    ''' </summary>
    Private univers_param_file_id As String
    Private univers_param_pathfile As String
    Private univers_data_in_use_flag As Boolean

    Private univers_copy(999) As String 'max copy/paste lines
    ''' <summary>
    ''' Number of entries placed in univers_copy by the last Copy; Paste inserts that many lines.
    ''' </summary>
    Private uc As Integer 'univers copy counter
    Private print_line_lgth_error As Boolean
    Private temp_byte As Byte
    Private temp_buffer As String
    Private form_size As Size
    Private form_lower_size As Size
    Private listbox_size As Size
    Private listbox_lower_size As Size
    Private icon_size As Size
    ''' <summary>
    ''' Five tool windows, each a plain Form holding one docked ListBox. Their ListBoxes are
    ''' WithEvents so that double-clicking an entry jumps ListBox1 to that table line.
    ''' </summary>
    Private Form_Label As New Form
    Private WithEvents Form_Label_Listbox As New ListBox
    ''' <summary>
    ''' Saved geometry and visibility for each window. These fifteen fields are the whole content of
    ''' the parameter file, and they are written and read in the same fixed order.
    ''' </summary>
    Private form_label_location As Point
    Private form_label_size As Size
    Private form_label_visible As Boolean
    Private Form_Variable As New Form
    Private WithEvents Form_Variable_Listbox As New ListBox
    Private form_variable_location As Point
    Private form_variable_size As Size
    Private form_variable_visible As Boolean
    Private Form_Include As New Form
    Private WithEvents Form_Include_Listbox As New ListBox
    Private form_include_location As Point
    Private form_include_size As Size
    Private form_include_visible As Boolean
    Private Form_Table As New Form
    Private WithEvents Form_Table_Listbox As New ListBox
    Private form_table_location As Point
    Private form_table_size As Size
    Private form_table_visible As Boolean
    Private Form_Level_Name As New Form
    Private WithEvents Form_Level_Name_Listbox As New ListBox
    Private form_level_name_location As Point
    Private form_level_name_size As Size
    Private form_level_name_visible As Boolean

    Public Sub New(ByVal uv As Routines, ByVal menu As MainMenu, ByVal tableitem As Integer)
        ''' <summary>
        ''' The following construnctor:
        '''  - Initializes and places the components on the form
        '''  - Sets local variables to the values of those passed in as parameters 
        '''  - adds owned forms to pick up tabs if App Menu is used
        ''' </summary>
        InitializeComponent()
        rtn = uv
        UniversMenu = menu
        ' tableitem picks which table file Load_Table opens.
        ul = tableitem
        'Add owned forms for picking up tabs
        AddOwnedForm(Form_Label)
        ' Owned forms are what HideOwnedForms, ShowOwnedForms and formNotOpen iterate, so the five
        ' xref windows follow this form's minimize state.
        AddOwnedForm(Form_Variable)
        AddOwnedForm(Form_Include)
        AddOwnedForm(Form_Table)
        AddOwnedForm(Form_Level_Name)
        icon_size.Height = 0
        icon_size.Width = 0
    End Sub

#Region " Process Form Load Logic"
    ''' <summary>
    '''  The form load logic:
    '''     - the commands are loaded 
    ''' </summary>
    Private Sub Form2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        something_changed = False
        Load_Commands()          'Load the available commands
        ' Starts in browse mode, with the edit controls hidden and the row buttons shown.
        Hide_Fields()
        ' Order matters. Input_Param_File sets the geometry fields and the parameter path that the
        ' Create_Form_* calls and the closing code use. Load_Table fills univers_data before
        ' Populate_List_Box reads it.
        Input_Param_File()
        Load_Table()
        Create_Form_Label()
        Create_Form_Variable()
        Create_Form_Include()
        Create_Form_Table()
        Create_Form_Level_Name()
        Populate_List_Box()
        ' Selecting the first row gives Modify, Insert and Delete a starting line. An empty table
        ' leaves nothing selected, and those buttons then ask for a selection.
        If ListBox1.Items.Count > 0 Then
            ListBox1.SetSelected(0, True) 'set selected index of the list box
        End If
    End Sub
#End Region

#Region " Form Closing Logic"
    Private Sub Form2_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim style As MsgBoxStyle
        Dim response As MsgBoxResult
        style = MsgBoxStyle.DefaultButton2 Or MsgBoxStyle.Question Or MsgBoxStyle.YesNo
        ' Answering No cancels the close and returns at once, so the window geometry is not saved
        ' and no Form1 is opened.
        If something_changed = True Then
            response = MsgBox("Changes have been made which have not been saved. Do" & Chr(13) & Chr(10) & "you want to quit without saving first?", style, "Quit without Saving?")
            If response = MsgBoxResult.No Then
                e.Cancel = True
                Exit Sub
            End If
        End If
        ' The live positions and sizes are copied into the fields first because Output_Param_File
        ' writes the fields, not the windows. The visibility fields keep whatever the menu items
        ' last set.
        form_label_location.X = Form_Label.Location.X
        form_label_location.Y = Form_Label.Location.Y
        form_label_size.Height = Form_Label.Size.Height
        form_label_size.Width = Form_Label.Size.Width
        form_variable_location.X = Form_Variable.Location.X
        form_variable_location.Y = Form_Variable.Location.Y
        form_variable_size.Height = Form_Variable.Size.Height
        form_variable_size.Width = Form_Variable.Size.Width
        form_include_location.X = Form_Include.Location.X
        form_include_location.Y = Form_Include.Location.Y
        form_include_size.Height = Form_Include.Size.Height
        form_include_size.Width = Form_Include.Size.Width
        form_table_location.X = Form_Table.Location.X
        form_table_location.Y = Form_Table.Location.Y
        form_table_size.Height = Form_Table.Size.Height
        form_table_size.Width = Form_Table.Size.Width
        form_level_name_location.X = Form_Level_Name.Location.X
        form_level_name_location.Y = Form_Level_Name.Location.Y
        form_level_name_size.Height = Form_Level_Name.Size.Height
        form_level_name_size.Width = Form_Level_Name.Size.Width
        Output_Param_File()
        ' The tool windows are closed only after their geometry has been read above.
        Form_Label.Close()
        Form_Include.Close()
        Form_Variable.Close()
        Form_Table.Close()
        Form_Level_Name.Close()

        'reload the Net203 module
        UniversMenu.formList.Remove("Net203edit")    'remove the form name from the list of forms
        Dim frm As Form1 'MDI children should not call their own constructor multiple times. If called again, 
        '                 they enter an infinite loop when forms are closed and reopened
        frm = New Form1(rtn, UniversMenu)
        frm.MdiParent = UniversMenu
        UniversMenu.formList.Add(frm, "Net203") 'add the form name to the list of forms
        frm.Show()

    End Sub
#End Region

#Region " Load Commands"
    ''' <summary>
    ''' ComCode(i) holds the command letter in column 1 and its parameter template in columns 3 to
    ''' 31, which the edit handlers show, followed by a description. MaxLen(i) is the longest
    ''' argument allowed after the letter, and Help(i) is a four-character name. The three arrays
    ''' share index i from 1 to MaxCode, and ListBox2 row i minus 1 shows ComCode(i).
    ''' </summary>
    Public Sub Load_Commands()
        Try
            ComCode(1) = "!                              (Comment)       " 'comment                  Cmnt
            MaxLen(1) = 62 'comment
            Help(1) = "Cmnt"
            ComCode(2) = "( NNN                          (Include Tbl)   " 'include                  Incl
            MaxLen(2) = 3 'include
            Help(2) = "Incl"
            ComCode(3) = "A @AAA aBBB x aCCC             (Action +-*/^&) " 'action                   Math
            MaxLen(3) = 20 'math
            Help(3) = "Math"
            ComCode(4) = "c                              (Clear Screen)  " 'clear screen            Cls 
            ' Zero marks a command that takes no argument, as do Quit and Return below.
            MaxLen(4) = 0
            Help(4) = "Cls "
            ComCode(5) = "F @AAA                         (Solicit Char)  " 'solicit to file         Sol 
            MaxLen(5) = 4 'solicit to file
            Help(5) = "Sol "
            ComCode(6) = "f @AAA aRRR aCCC               (Display)       " 'display                  Disp
            MaxLen(6) = 14 'display
            Help(6) = "Disp"

            ComCode(7) = "G LLL                          (GoSub)         " 'gosub                    Sub 
            MaxLen(7) = 3 'gosub
            Help(7) = "Sub "
            ComCode(8) = "g LLL                          (Get SelFil)    " 'select file              Get 
            MaxLen(8) = 3 'select file
            Help(8) = "Get "
            ComCode(9) = "I aAAA OP aBBB LLL             (Cond. GoTo)    " 'conditional branch       IfGO
            MaxLen(9) = 20 'conditional branch
            Help(9) = "IfGo"
            ComCode(10) = "i aAAA OP aBBB LLL             (Cond. GoSub)   " 'conditional branch       IfSb
            MaxLen(10) = 20 'conditional branch
            Help(10) = "IfSb"
            ComCode(11) = "L LLL                          (Label)         " 'label                    Labl
            MaxLen(11) = 3 'label
            Help(11) = "Labl"
            ComCode(12) = "M @AAA @BBB aPOS aLEN          (Mid String)    " 'rtn to plug and return  Mid 
            MaxLen(12) = 19 'rtn to plug and retrieve
            Help(12) = "Mid "

            ComCode(13) = "N @AAA cIII                    (Factor Name)   " 'access named variable   FacN
            MaxLen(13) = 9 'access named variable
            Help(13) = "FacN"
            ComCode(14) = "n @AAA cIII                    (Level Name)    " 'access named variable   LevN
            MaxLen(14) = 9 'access named variable
            Help(14) = "LevN"
            ComCode(15) = "O @AAA @BBB                    (Copy Ms)       " 'move string              Copy
            MaxLen(15) = 9 'move string
            Help(15) = "Copy"
            ComCode(16) = "P @AAA SZ FFF Form             (Print)         " 'print text               Prnt
            MaxLen(16) = 62 'print text
            Help(16) = "Prnt"
            ComCode(17) = "Q                              (Quit)          " 'quit                     Quit
            MaxLen(17) = 0 'quit
            Help(17) = "Quit"
            ComCode(18) = "R                              (Return)        " 'return                   Retn
            MaxLen(18) = 0 'return
            Help(18) = "Retn"
            ComCode(19) = "r @AAA POS                     (Round)         " 'round real num to int    Rond
            MaxLen(19) = 8 'round real to integer
            Help(19) = "Rond"
            ComCode(20) = "s T @AAA V..V                  (Set)           " 'set int                  Set 
            MaxLen(20) = 62 'set a variable
            Help(20) = "Set "
            ComCode(21) = "T LLL                          (Transfer)      " 'transfer                 GoTo
            MaxLen(21) = 3 'transfer
            Help(21) = "GoTo"
            ComCode(22) = "t TAB @AAA aROW aCOL aELM LLL  (Table)         " 'table lookup             Tabl
            MaxLen(22) = 27 'table lookup
            Help(22) = "Tabl"
            ComCode(23) = "v @AAA cIII                    (Linear Value)  " 'linear value             LVal
            MaxLen(23) = 9 'real num from ms
            Help(23) = "LVal"
            ComCode(24) = "z AAA BBB                      (Zero)          " 'zero area                Zero
            MaxLen(24) = 7 'zero area
            Help(24) = "Zero"

            Cmd = "" 'before adding 'z'
            Me.ListBox2.Items.Clear()
            Me.ListBox2.BeginUpdate()
            Dim i As Integer
            ' Cmd collects the first character of each ComCode in order, which gives the 24 valid
            ' command letters as one string.
            For i = 1 To MaxCode
                Cmd = Cmd & Mid(ComCode(i), 1, 1)
                Me.ListBox2.Items.Add(Me.ComCode(i))
            Next
            Me.ListBox2.EndUpdate()
        Catch ex As Exception
            MsgBox("Load_Commands rtn failed: " & ex.ToString)
        End Try
    End Sub
#End Region

#Region " Output Parameter File"
    ''' <summary>
    ''' The Output Parameter File process logic:
    '''     - delete the file if it already exits
    '''     - open file for binary output
    '''     - write the values to the parameter file
    '''     - write the 5 sets of x and y values
    '''     - close the param file
    ''' </summary>
    Public Sub Output_Param_File()
        Try
            ' The file is deleted first because opening in Binary mode would keep any old bytes
            ' beyond the end of the new data.
            If System.IO.File.Exists(univers_param_pathfile) = True Then
                System.IO.File.Delete(univers_param_pathfile)
            End If
            ' File number 2 is shared with Input_Param_File; each routine closes it before
            ' returning on its normal path.
            FileOpen(2, univers_param_pathfile, OpenMode.Binary)
            ' Each location and size part is an Integer written as 4 bytes, and each Boolean is
            ' written as 2 bytes. One window therefore takes 18 bytes and five take 90, the exact
            ' length Input_Param_File accepts. The order here must match the FileGet order there.
            FilePut(2, form_label_location.X)
            FilePut(2, form_label_location.Y)
            FilePut(2, form_label_size.Height)
            FilePut(2, form_label_size.Width)
            FilePut(2, form_label_visible)
            FilePut(2, form_variable_location.X)
            FilePut(2, form_variable_location.Y)
            FilePut(2, form_variable_size.Height)
            FilePut(2, form_variable_size.Width)
            FilePut(2, form_variable_visible)
            FilePut(2, form_include_location.X)
            FilePut(2, form_include_location.Y)
            FilePut(2, form_include_size.Height)
            FilePut(2, form_include_size.Width)
            FilePut(2, form_include_visible)
            FilePut(2, form_table_location.X)
            FilePut(2, form_table_location.Y)
            FilePut(2, form_table_size.Height)
            FilePut(2, form_table_size.Width)
            FilePut(2, form_table_visible)
            FilePut(2, form_level_name_location.X)
            FilePut(2, form_level_name_location.Y)
            FilePut(2, form_level_name_size.Height)
            FilePut(2, form_level_name_size.Width)
            FilePut(2, form_level_name_visible)
            FileClose(2)
        Catch ex As Exception
            MsgBox("Output_Param_File rtn failed: " & ex.ToString)
        End Try
    End Sub
#End Region

#Region " Input Param File"
    ''' <summary>
    ''' The Input Param File process logic:
    '''     - read the values from the Param file
    '''     the file will be:
    '''         'U203N000' 
    ''' </summary>
    Public Sub Input_Param_File()
        Try
            ' The name has a fixed suffix of 000 whatever ul is, so every table opened in this
            ' editor shares one window layout file.
            univers_param_file_id = "U203N000"
            univers_param_pathfile = rtn.z_data_path & univers_param_file_id
            If System.IO.File.Exists(univers_param_pathfile) = True Then
                FileOpen(2, univers_param_pathfile, OpenMode.Binary)
                ' Any length other than 90 bytes, including an empty file, is treated as unusable.
                ' The file is closed, all five windows get default geometry, and a new 90-byte
                ' file is written. The reads below run only on an exact match.
                If LOF(2) = 0 Or LOF(2) <> 90 Then '90 if comparing till the end value was last variable added (max 30 bytes per variable)
                    FileClose(2)
                    Default_Label()
                    Default_Variable()
                    Default_Include()
                    Default_Table()
                    Default_Level_Name()
                    Output_Param_File()
                    Exit Sub
                End If
                ' Passing a property such as Location.X ByRef makes VB copy the result back after
                ' the call, which is how each read lands in the Point and Size fields.
                FileGet(2, form_label_location.X)
                FileGet(2, form_label_location.Y)
                FileGet(2, form_label_size.Height)
                FileGet(2, form_label_size.Width)
                FileGet(2, form_label_visible)
                FileGet(2, form_variable_location.X)
                FileGet(2, form_variable_location.Y)
                FileGet(2, form_variable_size.Height)
                FileGet(2, form_variable_size.Width)
                FileGet(2, form_variable_visible)
                FileGet(2, form_include_location.X)
                FileGet(2, form_include_location.Y)
                FileGet(2, form_include_size.Height)
                FileGet(2, form_include_size.Width)
                FileGet(2, form_include_visible)
                FileGet(2, form_table_location.X)
                FileGet(2, form_table_location.Y)
                FileGet(2, form_table_size.Height)
                FileGet(2, form_table_size.Width)
                FileGet(2, form_table_visible)
                FileGet(2, form_level_name_location.X)
                FileGet(2, form_level_name_location.Y)
                FileGet(2, form_level_name_size.Height)
                FileGet(2, form_level_name_size.Width)
                FileGet(2, form_level_name_visible)
                FileClose(2)
            Else
                ' When there is no file yet, the defaults are used and written out so the next
                ' load finds a valid file.
                Default_Label()
                Default_Variable()
                Default_Include()
                Default_Table()
                Default_Level_Name()
                Output_Param_File()
            End If
        Catch ex As Exception
            MsgBox("Input_Param_File rtn failed: " & ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' The defaults place the Label, Variable and Include windows side by side along the top, at x
    ''' 640, 853 and 1066, each 185 wide and 500 high. The Table and Level Name windows go below
    ''' them at y 610, and all five start visible.
    ''' </summary>
    Public Sub Default_Label()
        form_label_location.X = 640
        form_label_location.Y = 50
        form_label_size.Height = 500
        form_label_size.Width = 185
        form_label_visible = True
    End Sub
    Public Sub Default_Variable()
        form_variable_location.X = 853
        form_variable_location.Y = 50
        form_variable_size.Height = 500
        form_variable_size.Width = 185
        form_variable_visible = True
    End Sub
    Public Sub Default_Include()
        form_include_location.X = 1066
        form_include_location.Y = 50
        form_include_size.Height = 500
        form_include_size.Width = 185
        form_include_visible = True
    End Sub
    Public Sub Default_Table()
        form_table_location.X = 20
        form_table_location.Y = 610
        form_table_size.Height = 325
        form_table_size.Width = 335
        form_table_visible = True
    End Sub
    Public Sub Default_Level_Name()
        form_level_name_location.X = 380
        form_level_name_location.Y = 610
        form_level_name_size.Height = 325
        form_level_name_size.Width = 330
        form_level_name_visible = True
    End Sub
#End Region

#Region " Populate ListBoxes"
    ''' <summary>
    ''' Fills ListBox1 from every stored line and copies lines into the five xref lists by their
    ''' first character: L, s, (, t and n. Only the xref lists are cleared here, not ListBox1. A
    ''' refresh therefore goes through Repopulate_ListBox, while the first load starts with an empty
    ''' ListBox1.
    ''' </summary>
    Public Sub Populate_List_Box()
        Try
            Form_Label_Listbox.Items.Clear()
            Form_Variable_Listbox.Items.Clear()
            Form_Include_Listbox.Items.Clear()
            Form_Table_Listbox.Items.Clear()
            Form_Level_Name_Listbox.Items.Clear()
            Form_Label_Listbox.BeginUpdate()
            Form_Variable_Listbox.BeginUpdate()
            Form_Include_Listbox.BeginUpdate()
            Form_Table_Listbox.BeginUpdate()
            Form_Level_Name_Listbox.BeginUpdate()
            ListBox1.BeginUpdate()
            ' The loop runs to univers_data_max_tables inclusive, one past the last loaded line,
            ' and skips entries that are Nothing or empty. It leaves ud one past that count.
            For ud = 1 To univers_data_max_tables
                If univers_data(ud) = Nothing Then
                    Continue For
                End If
                ListBox1.Items.Add(" " & RSet(Format(CInt(ud), "###0"), 4) & "  " & univers_data(ud))
                If Mid(univers_data(ud), 1, 1) = "L" Then
                    ' Xref rows are right-trimmed, while ListBox1 rows keep the record's trailing
                    ' padding.
                    Form_Label_Listbox.Items.Add(" " & RSet(Format(CInt(ud), "###0"), 4) & "  " & RTrim(univers_data(ud)))
                End If
                If Mid(univers_data(ud), 1, 1) = "s" Then
                    Form_Variable_Listbox.Items.Add(" " & RSet(Format(CInt(ud), "###0"), 4) & "  " & RTrim(univers_data(ud)))
                End If
                If Mid(univers_data(ud), 1, 1) = "(" Then
                    Form_Include_Listbox.Items.Add(" " & RSet(Format(CInt(ud), "###0"), 4) & "  " & RTrim(univers_data(ud)))
                End If
                If Mid(univers_data(ud), 1, 1) = "t" Then
                    Form_Table_Listbox.Items.Add(" " & RSet(Format(CInt(ud), "###0"), 4) & "  " & RTrim(univers_data(ud)))
                End If
                If Mid(univers_data(ud), 1, 1) = "n" Then
                    Form_Level_Name_Listbox.Items.Add(" " & RSet(Format(CInt(ud), "###0"), 4) & "  " & RTrim(univers_data(ud)))
                End If
            Next
            ListBox1.EndUpdate()
            Form_Label_Listbox.EndUpdate()
            Form_Variable_Listbox.EndUpdate()
            Form_Include_Listbox.EndUpdate()
            Form_Table_Listbox.EndUpdate()
            Form_Level_Name_Listbox.EndUpdate()
        Catch ex As Exception
            MsgBox("Populate_List_Box rtn failed: " & ex.ToString)
        End Try
    End Sub
#End Region

#Region " Form Property Routines"
    ''' <summary>
    ''' Applies the saved size, visibility and desktop position to the Label window and matches the
    ''' menu check mark to the visible flag. It runs at load and again after a menu toggle or a
    ''' reset, each time re-applying the current field values.
    ''' </summary>
    Public Sub Create_Form_Label()
        Form_Label.ControlBox = False
        Form_Label.FormBorderStyle = Windows.Forms.FormBorderStyle.SizableToolWindow
        Form_Label.ShowInTaskbar = False
        Form_Label.Text = "Xref.Label"
        Form_Label.Size = form_label_size
        Form_Label.Visible = form_label_visible
        LabelsToolStripMenuItem.Checked = form_label_visible
        ' SetDesktopLocation takes desktop coordinates, so the saved X and Y are positions on the
        ' screen, not offsets within this form.
        Form_Label.SetDesktopLocation(form_label_location.X, form_label_location.Y)
        Form_Label.Controls.Add(Form_Label_Listbox)
        ' Courier New is fixed-width, so the right-aligned numbers line up in a column.
        Form_Label_Listbox.Font = New Drawing.Font("Courier New", 10)
        Form_Label_Listbox.HorizontalScrollbar = True
        Form_Label_Listbox.Dock = DockStyle.Fill
    End Sub
    ''' <summary>
    ''' Same steps as Create_Form_Label, for the window listing s lines.
    ''' </summary>
    Public Sub Create_Form_Variable()
        Form_Variable.ControlBox = False
        Form_Variable.FormBorderStyle = Windows.Forms.FormBorderStyle.SizableToolWindow
        Form_Variable.ShowInTaskbar = False
        Form_Variable.Text = "Xref.Variable"
        Form_Variable.Size = form_variable_size
        Form_Variable.Visible = form_variable_visible
        VariablesToolStripMenuItem.Checked = form_variable_visible
        Form_Variable.SetDesktopLocation(form_variable_location.X, form_variable_location.Y)
        Form_Variable.Controls.Add(Form_Variable_Listbox)
        Form_Variable_Listbox.Font = New Drawing.Font("Courier New", 10)
        Form_Variable_Listbox.HorizontalScrollbar = True
        Form_Variable_Listbox.Dock = DockStyle.Fill
    End Sub
    ''' <summary>
    ''' Same steps as Create_Form_Label, for the window listing ( lines.
    ''' </summary>
    Public Sub Create_Form_Include()
        Form_Include.ControlBox = False
        Form_Include.FormBorderStyle = Windows.Forms.FormBorderStyle.SizableToolWindow
        Form_Include.ShowInTaskbar = False
        Form_Include.Text = "Xref.Include"
        Form_Include.Size = form_include_size
        Form_Include.Visible = form_include_visible
        IncludesToolStripMenuItem.Checked = form_include_visible
        Form_Include.SetDesktopLocation(form_include_location.X, form_include_location.Y)
        Form_Include.Controls.Add(Form_Include_Listbox)
        Form_Include_Listbox.Font = New Drawing.Font("Courier New", 10)
        Form_Include_Listbox.HorizontalScrollbar = True
        Form_Include_Listbox.Dock = DockStyle.Fill
    End Sub
    ''' <summary>
    ''' Same steps as Create_Form_Label, for the window listing t lines.
    ''' </summary>
    Public Sub Create_Form_Table()
        Form_Table.ControlBox = False
        Form_Table.FormBorderStyle = Windows.Forms.FormBorderStyle.SizableToolWindow
        Form_Table.ShowInTaskbar = False
        Form_Table.Text = "Xref.Table"
        Form_Table.Size = form_table_size
        Form_Table.Visible = form_table_visible
        TablesToolStripMenuItem.Checked = form_table_visible
        Form_Table.SetDesktopLocation(form_table_location.X, form_table_location.Y)
        Form_Table.Controls.Add(Form_Table_Listbox)
        Form_Table_Listbox.Font = New Drawing.Font("Courier New", 10)
        Form_Table_Listbox.HorizontalScrollbar = True
        Form_Table_Listbox.Dock = DockStyle.Fill
    End Sub
    ''' <summary>
    ''' Same steps as Create_Form_Label, for the window listing n lines.
    ''' </summary>
    Public Sub Create_Form_Level_Name()
        Form_Level_Name.ControlBox = False
        Form_Level_Name.FormBorderStyle = Windows.Forms.FormBorderStyle.SizableToolWindow
        Form_Level_Name.ShowInTaskbar = False
        Form_Level_Name.Text = "Xref.Level Name"
        Form_Level_Name.Size = form_level_name_size
        Form_Level_Name.Visible = form_level_name_visible
        LevelNamesToolStripMenuItem.Checked = form_level_name_visible
        Form_Level_Name.SetDesktopLocation(form_level_name_location.X, form_level_name_location.Y)
        Form_Level_Name.Controls.Add(Form_Level_Name_Listbox)
        Form_Level_Name_Listbox.Font = New Drawing.Font("Courier New", 10)
        Form_Level_Name_Listbox.HorizontalScrollbar = True
        Form_Level_Name_Listbox.Dock = DockStyle.Fill
    End Sub
#End Region

#Region " Form Minimized by Menu"
    ''' <summary>
    ''' Raised by the menu form, so the owned windows also follow the menu's minimize state when
    ''' this form itself is not minimized.
    ''' </summary>
    Private Sub MenuMinimizeStateChanged(ByVal mdiParentState As FormWindowState) Handles UniversMenu.MinimizeStateChange
        If mdiParentState = FormWindowState.Minimized Then
            HideOwnedForms()
        Else
            ShowOwnedForms()
        End If
    End Sub
#End Region

#Region "Form Minimized by User"
    ''' <summary>
    'Sizechanged event is raised whenever the form is being resized. 
    ''' </summary>
    Private Sub Form1_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        If Me.WindowState = FormWindowState.Minimized Then
            'if app menu is visible, the owned forms are also minimized 
            'Hide owned forms if app menu is hidden
            WindowMinimized = True
            HideOwnedForms()
        Else
            If WindowMinimized Then
                'Show owned forms if app menu is visible
                ShowOwnedForms()
                WindowMinimized = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Covers every owned form: the five xref windows, plus the Find/Replace and Go To forms once
    ''' they have been opened.
    ''' </summary>
    Private Sub HideOwnedForms()
        Dim frm As Integer
        For frm = 0 To OwnedForms.Length - 1
            OwnedForms(frm).Hide()
        Next
    End Sub

    Private Sub ShowOwnedForms()
        Dim frm As Integer
        For frm = 0 To OwnedForms.Length - 1
            OwnedForms(frm).Show()
        Next
    End Sub
#End Region

#Region " Process Button_Quit"
    ''' <summary>
    ''' Handles the Quit button 
    ''' </summary>
    Private Sub Button_Quit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Quit.Click
        Me.Close()
    End Sub
#End Region

#Region " Process Button_Save"
    Private Sub Button_Save_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button_Save.Click
        Try
            ' Unload_Table rethrows after its own message. On a failed write the success message
            ' is skipped and something_changed stays True.
            Unload_Table()
            MsgBox("Value Procedure Table Data Saved", MsgBoxStyle.Information Or MsgBoxStyle.OkOnly, "Table Saved")
            something_changed = False
        Catch ex As Exception
            MsgBox("Button_Save_Click rtn failed: " & ex.ToString)
        End Try
    End Sub
#End Region

#Region "Open and load the Table File"
    Public Sub Load_Table()
        Dim x As Integer = 1
        Try

            ' Entries 1 to 6000 are cleared so that no lines from a previously loaded or longer
            ' table remain; index 0 is set separately below.
            For x = 1 To 6000 'Clear the data table before reading
                univers_data(x) = Nothing
            Next
            x = 1
            univers_data_file_id = "U203N" & Format(CInt(ul), "000")
            univers_data_pathfile = rtn.z_data_path & univers_data_file_id
            FileOpen(1, univers_data_pathfile, OpenMode.Binary)
            ' read from the data file. Read the first 64-byte record
            univers_data_first_buffer = Space(64)
            FileGet(1, univers_data_first_buffer, , False)
            ' Bytes 1 and 2 of the header are the count, low byte first. Bytes 44 and 1 give 44 +
            ' 1 * 256 = 300, shown as Nr of Lines = 299 because the count includes the header
            ' record.
            univers_data_max_tables = Asc(Mid(univers_data_first_buffer, 1, 1))
            univers_data_max_tables = univers_data_max_tables + (Asc(Mid(univers_data_first_buffer, 2, 1)) * 256)
            lbl_nr_of_lines.Text = "Nr of Lines = " & Format(univers_data_max_tables - 1, "###0")
            univers_data(0) = Space(64)
            ' Reads records 1 to count minus 1 into the same indexes, stopping early at end of
            ' file.
            Do Until EOF(1) Or x > univers_data_max_tables - 1
                ud = x
                temp_buffer = Space(64)
                FileGet(1, temp_buffer, , False)
                ' Chr(254) marks the end of a short line, and the text is cut just before it. A
                ' record without the marker keeps all 64 characters.
                If InStr(temp_buffer, Chr(254)) = 0 Then
                    univers_data(ud) = temp_buffer
                Else
                    univers_data(ud) = Mid(temp_buffer, 1, InStr(temp_buffer, Chr(254)) - 1)
                End If
                x += 1
            Loop
            FileClose(1)
        Catch ex As Exception
            MsgBox("Load_Table rtn failed: " & ex.ToString)
            FileClose(1)
            ' Save is disabled after a failed load, so the partly filled array cannot be written
            ' back over the file.
            Button_Save.Enabled = False
        End Try
    End Sub
#End Region

#Region "Unload the Table File"
    Public Sub Unload_Table()
        Dim x As Integer = 1
        Dim test_buffer As String 'string variable used to test for existence of chr(254) end-of-line designation
        Try
            ' Deleted first because Binary mode would otherwise leave any old bytes beyond the new
            ' end.
            If System.IO.File.Exists(univers_data_pathfile) = True Then
                System.IO.File.Delete(univers_data_pathfile)
            End If
            FileOpen(1, univers_data_pathfile, OpenMode.Binary, OpenAccess.Write)
            ' univers_data_max_tables is a Short, so FilePut writes it as 2 bytes, low byte first.
            ' The 62 zero bytes that follow complete the 64-byte header record that Load_Table
            ' reads back.
            FilePut(1, univers_data_max_tables)
            FilePut(1, StrDup(62, Chr(0)), , False)
            Do Until x > univers_data_max_tables - 1
                If univers_data(x) = Nothing Then
                    GoTo skip
                Else
                    test_buffer = RTrim(univers_data(x))
                    ' A line shorter than 64 characters after trimming gets Chr(254) and is padded
                    ' with spaces to 64: L 010 becomes those 5 characters, the marker and 58
                    ' spaces. A full 64-character line is written without a marker, and Load_Table
                    ' keeps it whole.
                    If Len(test_buffer) <> 64 Then
                        test_buffer = LSet((test_buffer & Chr(254)), 64)
                    End If
                    FilePut(1, test_buffer, , False)
                End If
skip:
                x += 1
            Loop
            FileClose(1)
        Catch ex As Exception
            MsgBox("Unload_Table rtn failed: " & ex.ToString)
            ' The file is closed before rethrowing, so file number 1 is free for the next load or
            ' save.
            FileClose(1)
            Throw
        End Try
    End Sub
#End Region

#Region " Process Button_Modify"
    ''' <summary>
    '''  handles the (M)odify button
    ''' </summary>
    Private Sub Button_Modify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Modify.Click
        Dim i As Integer
        Try
            If ListBox1.SelectedItem = Nothing Then
                MsgBox("You must select an item first")
                Exit Sub
            End If
            Unhide_Fields()
            ' Row p holds table line p + 1. The first character is the command letter, column 2 is
            ' the separating space, and the argument runs from column 3 on.
            Me.txt_command.Text = Mid(univers_data(ListBox1.SelectedIndex + 1), 1, 1)
            txt_valgen_line.Text = RTrim(Mid(univers_data(ListBox1.SelectedIndex + 1), 3))
            ' Finds the command whose ComCode starts with this letter. It selects that command in
            ' ListBox2 at row i minus 1, shows its template from columns 3 to 31 and limits the
            ' argument length. A limit of 0 becomes 1 because a TextBox treats MaxLength 0 as no
            ' limit.
            For i = 1 To MaxCode
                If Me.txt_command.Text = Mid(ComCode(i), 1, 1) Then
                    Me.ListBox2.SelectedIndex = (i - 1)
                    Me.Label4.Text = Mid(ComCode(i), 3, 29)
                    txt_valgen_line.MaxLength = MaxLen(i)
                    If txt_valgen_line.MaxLength = 0 Then
                        txt_valgen_line.MaxLength = 1
                    End If
                    txt_command.Focus()
                End If
            Next
        Catch ex As Exception
            MsgBox("Button_Modify_Click rtn failed: " & ex.ToString)
        End Try
    End Sub
#End Region

#Region " Process ListBox1_DoubleClick"
    ''' <summary>
    '''  handles the DoubleClicking on the Modify button
    ''' </summary>
    Private Sub ListBox1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.DoubleClick
        Dim i As Integer
        Try
            ' Same steps as Button_Modify_Click, without its check for a selected row.
            Unhide_Fields()
            Me.txt_command.Text = Mid(univers_data(ListBox1.SelectedIndex + 1), 1, 1)
            txt_valgen_line.Text = RTrim(Mid(univers_data(ListBox1.SelectedIndex + 1), 3))
            For i = 1 To MaxCode
                If Me.txt_command.Text = Mid(ComCode(i), 1, 1) Then
                    Me.ListBox2.SelectedIndex = (i - 1)
                    Me.Label4.Text = Mid(ComCode(i), 3, 29)
                    txt_valgen_line.MaxLength = MaxLen(i)
                    If txt_valgen_line.MaxLength = 0 Then
                        txt_valgen_line.MaxLength = 1
                    End If
                    txt_command.Focus()
                End If
            Next
        Catch ex As Exception
            MsgBox("ListBox1_DoubleClick rtn failed: " & ex.ToString)
        End Try
    End Sub
#End Region

    ''' <summary>
    '''  provides the Hide_Fields and the Unhide_Fields methods
    ''' </summary>

#Region " Hide_Fields"
    ''' <summary>
    ''' Browse mode, in which ListBox1, the Edit menu and the xref windows are usable again.
    ''' Unhide_Fields reverses each setting, except that Button_Repeat stays hidden until
    ''' Process_Insert_Logic shows it.
    ''' </summary>
    Public Sub Hide_Fields()
        Me.txt_valgen_line.Visible = False
        Me.txt_command.Visible = False
        Me.Label3.Visible = False
        Me.Label4.Visible = False
        Me.Label6.Visible = False
        Me.ListBox2.Visible = False
        Me.Button_Done.Visible = False
        Me.Button_Repeat.Visible = False
        Me.Button_Modify.Visible = True
        Me.Button_Insert.Visible = True
        Me.Button_Delete.Visible = True
        Me.Button_Save.Visible = True
        Me.Button_Quit.Visible = True
        Me.ListBox1.Enabled = True
        Me.ListBox1.Focus()
        Me.EditToolStripMenuItem.Enabled = True
        Me.Form_Label.Enabled = True
        Me.Form_Variable.Enabled = True
        Me.Form_Include.Enabled = True
        Me.Form_Table.Enabled = True
        Me.Form_Level_Name.Enabled = True
    End Sub
#End Region


#Region " Unhide_Fields"
    ''' <summary>
    ''' Edit mode disables ListBox1, the Edit menu and the xref windows so the selection cannot move
    ''' during an edit. The store steps write to univers_data at SelectedIndex + 1, and a moved
    ''' selection would send the text to a different line.
    ''' </summary>
    Public Sub Unhide_Fields()
        Me.txt_valgen_line.Visible = True
        Me.txt_command.Visible = True
        Me.Label3.Visible = True
        Me.Label4.Visible = True
        Me.Label6.Visible = True
        Me.ListBox2.Visible = True
        Me.Button_Done.Visible = True
        ' A visible Button_Repeat is what marks insert mode for the Enter key handler, so it
        ' starts hidden here.
        Me.Button_Repeat.Visible = False
        Me.Button_Modify.Visible = False
        Me.Button_Insert.Visible = False
        Me.Button_Delete.Visible = False
        Me.Button_Save.Visible = False
        Me.Button_Quit.Visible = False
        Me.ListBox1.Enabled = False
        Me.EditToolStripMenuItem.Enabled = False
        Me.Form_Label.Enabled = False
        Me.Form_Variable.Enabled = False
        Me.Form_Include.Enabled = False
        Me.Form_Table.Enabled = False
        Me.Form_Level_Name.Enabled = False
    End Sub
#End Region


#Region " Process Button_Insert"
    ''' <summary>
    '''  handles the (I)nsert button
    ''' </summary>
    Private Sub Button_Insert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Insert.Click
        Try
            If ListBox1.SelectedItem = Nothing Then
                MsgBox("You must select an item first")
                Exit Sub
            End If
            Process_Insert_Logic()
        Catch ex As Exception
            MsgBox("Button_Insert_Click rtn failed: " & ex.ToString)
        End Try
    End Sub
#End Region

#Region " Process Button_Repeat"
    ''' <summary>
    '''  handles the repeat button clicking after doing an insert
    ''' </summary>
    Private Sub Button_Repeat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Repeat.Click
        Try
            Dim x As Integer
            ' Commits the current line, restores the selection that Repopulate_ListBox cleared,
            ' then inserts another line after it.
            x = ListBox1.SelectedIndex
            Process_Done_Logic()
            ud = x
            ListBox1.SelectedIndex = ud
            Process_Insert_Logic()
        Catch ex As Exception
            MsgBox("Button_Repeat_Click rtn failed: " & ex.ToString)
        End Try
    End Sub
#End Region


#Region " Process_Insert_Logic"
    Public Sub Process_Insert_Logic()
        Dim i As Integer 'for the univers_data items lookup while loop
        Dim t As Integer 'for the comcode check loop
        Dim x As Boolean
        Try
            ' With Option Strict Off, SelectedIndex.ToString + 1 converts the string to a number
            ' before adding, so row 3 gives ud = 4, the selected table line.
            ud = ListBox1.SelectedIndex.ToString + 1
            ' Scans down from the top of the array to the last used line.
            i = 6000 'start from the most end of the table
            x = False
            Do Until x = True
                If univers_data(i) = Nothing Then
                    i -= 1
                Else
                    x = True
                End If
            Loop

            Dim y As Boolean
            y = False
            Do Until y = True
                If i < ud Then
                    Exit Do
                Else
                    univers_data(i + 1) = univers_data(i)
                    i -= 1
                End If
            Loop
            ' The header count rises by one to match the added line.
            univers_data_max_tables = univers_data_max_tables + 1
            lbl_nr_of_lines.Text = "Nr of Lines = " & Format(univers_data_max_tables - 1, "###0")
            Repopulate_ListBox()
            something_changed = True
            ListBox1.SelectedIndex = (i + 1)
            Unhide_Fields()
            Me.txt_command.Text = Mid(univers_data(ListBox1.SelectedIndex + 1), 1, 1)
            txt_valgen_line.Text = RTrim(Mid(univers_data(ListBox1.SelectedIndex + 1), 3))
            For t = 1 To MaxCode
                If Me.txt_command.Text = Mid(ComCode(t), 1, 1) Then
                    Me.ListBox2.SelectedIndex = (t - 1)
                    Me.Label4.Text = Mid(ComCode(t), 3, 29)
                    txt_valgen_line.MaxLength = MaxLen(t)
                    If txt_valgen_line.MaxLength = 0 Then
                        txt_valgen_line.MaxLength = 1
                    End If
                End If
            Next
            ' Marks insert mode, so Enter in the argument box commits this line and opens the next
            ' one.
            Button_Repeat.Visible = True
            txt_valgen_line.Focus()
            ' Focus ends on the command box, ready for a new command letter.
            txt_command.Focus()
        Catch ex As Exception
            MsgBox("Process_Insert_Logic rtn failed: " & ex.ToString)
        End Try
    End Sub
#End Region

#Region " Process Button_Delete"
    ''' <summary>
    '''  handles the (D)elete button
    ''' </summary>
    Private Sub Button_Delete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Delete.Click
        Dim result As MsgBoxResult
        Try
            If ListBox1.SelectedItem = Nothing Then
                MsgBox("You must select an item first")
                Exit Sub
            End If
            result = MsgBox("OK to Delete Line " & ListBox1.SelectedIndex.ToString + 1 & "? ", MsgBoxStyle.YesNo, "Delete Confirmation")
            If result = MsgBoxResult.No Then
                MsgBox("Delete Canceled")
                Exit Sub
            End If
            Process_Delete_Logic()
        Catch ex As Exception
            MsgBox("Button_Delete_Click rtn failed: " & ex.ToString)
        End Try
    End Sub
#End Region

#Region " Process_Delete_Logic"
    Public Sub Process_Delete_Logic()
        Dim i As Integer 'for the univers_data items lookup while loop
        Dim temp_ud As Integer 'for univers_data while loop and to preserve ud
        Dim x As Boolean
        Dim y As Boolean
        Try
            ' As in insert, ud becomes the selected table line number.
            ud = ListBox1.SelectedIndex.ToString + 1
            i = 6000 'start from the most end of the table
            x = False
            Do Until x = True
                If univers_data(i) = Nothing Then
                    i -= 1
                Else
                    x = True
                End If
            Loop
            y = False
            temp_ud = ud
            Do Until y = True
                If ud = i Then
                    Exit Do
                Else
                    univers_data(ud) = univers_data(ud + 1)
                    ud += 1
                End If
            Loop
            univers_data(ud) = Nothing
            univers_data_max_tables = univers_data_max_tables - 1
            lbl_nr_of_lines.Text = "Nr of Lines = " & Format(univers_data_max_tables - 1, "###0")
            Repopulate_ListBox()
            something_changed = True
            ' Reselects the same row, which now holds the following line. When the last line was
            ' deleted, it selects the new last row instead. temp_ud keeps the starting number
            ' because the loop advanced ud.
            If ListBox1.Items.Count > 0 Then
                If temp_ud > ListBox1.Items.Count Then
                    temp_ud = ListBox1.Items.Count
                End If
                ListBox1.SelectedIndex = (temp_ud - 1)
            End If
        Catch ex As Exception
            MsgBox("Process_Delete_Logic rtn failed: " & ex.ToString)
        End Try
    End Sub
#End Region


#Region " Process Button_Done"
    ''' <summary>
    '''  handles the Escape key or the clicking on the Modify button
    ''' </summary>
    Private Sub Button_Done_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Done.Click
        Try
            Dim x As Integer
            ' Repopulate_ListBox clears ListBox1 and its selection, so the index is saved and
            ' restored around the commit.
            x = ListBox1.SelectedIndex
            Process_Done_Logic()
            ListBox1.SelectedIndex = x
        Catch ex As Exception
            MsgBox("Button_Done_Click rtn failed: " & ex.ToString)
        End Try
    End Sub
#End Region

#Region " Process_Done_Logic"
    Public Sub Process_Done_Logic()
        Try
            ' Process_Commands reads ComStr and Arg and reports through Flag and Pptr.
            ComStr = txt_command.Text & " " & txt_valgen_line.Text
            Arg = txt_valgen_line.Text
            Process_Commands()
            ' An invalid argument keeps edit mode with focus on the argument box so it can be
            ' corrected; nothing is stored.
            If Flag = -1 Then
                MsgBox("Command parameter #" & Str(Pptr) & " is invalid.")
                txt_valgen_line.Focus()
                Exit Sub
            End If
            ' The stored line is the letter, a space, then the argument padded or cut to 62
            ' characters: 64 in all, the record size Unload_Table writes.
            univers_data(ListBox1.SelectedIndex + 1) = txt_command.Text & " " & LSet(RTrim(txt_valgen_line.Text), 62)
            If print_line_lgth_error = True Then
                Exit Sub
            End If
            Hide_Fields()
            Repopulate_ListBox()
        Catch ex As Exception
            MsgBox("Process_Done_Logic rtn failed: " & ex.ToString)
        End Try
    End Sub
#End Region


#Region " Repopulate_ListBox"
    Public Sub Repopulate_ListBox()
        Try
            ' ListBox1 must be cleared here because Populate_List_Box clears only the xref lists;
            ' those are cleared again there.
            ListBox1.BeginUpdate()
            ListBox1.Items.Clear()
            ListBox1.EndUpdate()
            Form_Label_Listbox.BeginUpdate()
            Form_Label_Listbox.Items.Clear()
            Form_Label_Listbox.EndUpdate()
            Form_Variable_Listbox.BeginUpdate()
            Form_Variable_Listbox.Items.Clear()
            Form_Variable_Listbox.EndUpdate()
            Form_Include_Listbox.BeginUpdate()
            Form_Include_Listbox.Items.Clear()
            Form_Include_Listbox.EndUpdate()
            Form_Table_Listbox.BeginUpdate()
            Form_Table_Listbox.Items.Clear()
            Form_Table_Listbox.EndUpdate()
            Form_Level_Name_Listbox.BeginUpdate()
            Form_Level_Name_Listbox.Items.Clear()
            Form_Level_Name_Listbox.EndUpdate()
            Populate_List_Box()
        Catch ex As Exception
            MsgBox("Repopulate_ListBox rtn failed: " & ex.ToString)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Provides the Keypress and Leave events for "txt_valgen_line"
    ''' </summary>
    Dim pressed_escape As Boolean

#Region " txt_valgen_line_KeyPress"
    Private Sub txt_valgen_line_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_valgen_line.KeyPress
        Try
            pressed_escape = False
            If e.KeyChar = Chr(27) Then '27 = escape key code
                ' Escape removes the line at the current selection, the one being edited, and
                ' returns to browse mode. After an insert this takes the new line back out.
                Process_Delete_Logic()
                e.Handled = True
                ' pressed_escape is True only while Hide_Fields runs. Hiding the focused box
                ' raises its Leave event, and txt_valgen_line_Leave returns on this flag instead
                ' of writing the edited text over the line that the delete moved into the selected
                ' slot.
                pressed_escape = True
                Hide_Fields()
                pressed_escape = False
            End If
            If e.KeyChar = Chr(13) Then '13 = enter key code
                Dim x As Integer
                ' In insert mode, Enter commits the line and reselects it. When the check passed,
                ' it also inserts the next line below. Otherwise Enter commits and keeps the row
                ' selected. Handled stops the Enter character from reaching the box.
                If Button_Repeat.Visible = True Then
                    x = ListBox1.SelectedIndex
                    Process_Done_Logic()
                    ud = x
                    ListBox1.SelectedIndex = ud
                    If Flag <> -1 Then
                        Process_Insert_Logic()
                    End If
                Else
                    x = ListBox1.SelectedIndex
                    Process_Done_Logic()
                    ListBox1.SelectedIndex = x
                End If
                e.Handled = True
            End If
        Catch ex As Exception
            MsgBox("txt_valgen_line_KeyPress rtn failed: " & ex.ToString)
        End Try
    End Sub
#End Region

#Region " txt_valgen_line_Leave"
    Private Sub txt_valgen_line_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_valgen_line.Leave
        Try
            If pressed_escape = True Then
                Exit Sub
            End If
            ' Compares the box with the stored argument from column 3. When they differ, the text
            ' is stored without running Process_Commands and the table is marked as changed.
            If txt_valgen_line.Text = Mid(univers_data(ListBox1.SelectedIndex + 1), 3) Then
                Exit Sub
            End If
            univers_data(ListBox1.SelectedIndex + 1) = txt_command.Text & " " & LSet(RTrim(txt_valgen_line.Text), 62)
            something_changed = True
        Catch ex As Exception
            MsgBox("txt_valgen_line_Leave rtn failed: " & ex.ToString)
        End Try
    End Sub
#End Region

#Region " Validate_txt_command"
    Private Sub txt_command_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_command.KeyPress
        Dim i As Integer
        Try
            pressed_escape = False
            ' Typing the letter the line already has returns without setting Handled, so the box
            ' takes the character as typed.
            If e.KeyChar = Mid(univers_data(ListBox1.SelectedIndex + 1), 1, 1) Then
                Exit Sub
            End If
            If e.KeyChar = Chr(27) Then '27 = escape key code
                Process_Delete_Logic()
                e.Handled = True
                pressed_escape = True
                Hide_Fields()
                pressed_escape = False
            Else
                ' The string lists the same 24 letters that begin the ComCode entries. A valid
                ' letter selects its command, shows its template, sets the argument limit and
                ' clears the argument. It then exits without setting Handled, so the letter itself
                ' goes into the box.
                If InStr("!cQRAOfgGiI(LvPrstTzNnFM", e.KeyChar) > 0 Then
                    For i = 1 To MaxCode
                        If e.KeyChar = Mid(ComCode(i), 1, 1) Then
                            Me.ListBox2.SelectedIndex = (i - 1)
                            Me.Label4.Text = Mid(ComCode(i), 3, 29)
                            txt_valgen_line.MaxLength = MaxLen(i)
                            If txt_valgen_line.MaxLength = 0 Then
                                txt_valgen_line.MaxLength = 1
                            End If
                            txt_valgen_line.Text = Nothing
                            txt_valgen_line.Focus()
                        End If
                    Next
                    Exit Sub
                Else
                    MsgBox("Invalid Command")
                    txt_command.Focus()
                End If
            End If
            ' Reached after Escape or an invalid letter: the box is emptied and the key discarded.
            txt_command.Text = Nothing
            e.Handled = True
        Catch ex As Exception
            MsgBox("txt_command_KeyPress rtn failed: " & ex.ToString)
        End Try
    End Sub
#End Region

#Region " Form_Label_ListBox_DoubleClick"
    Private Sub Form_Label_ListBox_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Form_Label_Listbox.DoubleClick
        Try
            Dim x As Integer
            ' The table line number sits in characters 2 to 5 of the row, as Populate_List_Box
            ' formats it, and ListBox1 row x - 1 holds line x. Clearing the selection first leaves
            ' only the target row selected, and TopIndex scrolls that row to the top.
            x = CInt(Mid(Me.Form_Label_Listbox.SelectedItem, 2, 4))
            ListBox1.SelectedItem = Nothing
            ListBox1.SelectedIndex = (x - 1)
            ListBox1.TopIndex = (x - 1)
            ListBox1.Focus()
        Catch ex As Exception
            MsgBox("Form_Label_Listbox_DoubleClick rtn failed: " & ex.ToString)
        End Try
    End Sub
#End Region

#Region " Form_Variable_ListBox_DoubleClick"
    Private Sub Form_Variable_ListBox_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Form_Variable_Listbox.DoubleClick
        Try
            Dim x As Integer
            ' Same jump as the Label window handler.
            x = CInt(Mid(Me.Form_Variable_Listbox.SelectedItem, 2, 4))
            ListBox1.SelectedItem = Nothing
            ListBox1.SelectedIndex = (x - 1)
            ListBox1.TopIndex = (x - 1)
            ListBox1.Focus()
        Catch ex As Exception
            MsgBox("Form_Variable_Listbox_DoubleClick rtn failed: " & ex.ToString)
        End Try
    End Sub
#End Region

#Region " Form_Include_ListBox_DoubleClick"
    Private Sub Form_Include_ListBox_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Form_Include_Listbox.DoubleClick
        Try
            Dim x As Integer
            ' Same jump as the Label window handler.
            x = CInt(Mid(Me.Form_Include_Listbox.SelectedItem, 2, 4))
            ListBox1.SelectedItem = Nothing
            ListBox1.SelectedIndex = (x - 1)
            ListBox1.TopIndex = (x - 1)
            ListBox1.Focus()
        Catch ex As Exception
            MsgBox("Form_Include_Listbox_DoubleClick rtn failed: " & ex.ToString)
        End Try
    End Sub
#End Region

#Region " Form_Table_ListBox_DoubleClick"
    Private Sub Form_Table_ListBox_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Form_Table_Listbox.DoubleClick
        Try
            Dim x As Integer
            ' Same jump as the Label window handler.
            x = CInt(Mid(Me.Form_Table_Listbox.SelectedItem, 2, 4))
            ListBox1.SelectedItem = Nothing
            ListBox1.SelectedIndex = (x - 1)
            ListBox1.TopIndex = (x - 1)
            ListBox1.Focus()
        Catch ex As Exception
            MsgBox("Form_Table_Listbox_DoubleClick rtn failed: " & ex.ToString)
        End Try
    End Sub
#End Region

#Region " Form_Level_Name_ListBox_DoubleClick"
    Private Sub Form_Level_Name_ListBox_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Form_Level_Name_Listbox.DoubleClick
        Try
            Dim x As Integer
            ' Same jump as the Label window handler.
            x = CInt(Mid(Me.Form_Level_Name_Listbox.SelectedItem, 2, 4))
            ListBox1.SelectedItem = Nothing
            ListBox1.SelectedIndex = (x - 1)
            ListBox1.TopIndex = (x - 1)
            ListBox1.Focus()
        Catch ex As Exception
            MsgBox("Form_Level_Name_Listbox_DoubleClick rtn failed: " & ex.ToString)
        End Try
    End Sub
#End Region


#Region " Process is forms are open or not"
    ''' <summary>
    ''' Returns False when any owned form carries the given Tag and True otherwise. The five xref
    ''' windows are created here without a Tag.
    ''' </summary>
    Private Function formNotOpen(formTag As String) As Boolean
        Dim frm As Integer
        For frm = 0 To OwnedForms.Length - 1
            If OwnedForms(frm).Tag = formTag Then
                Return False
            End If
        Next
        Return True
    End Function
#End Region

#Region " Process Find And Replace Menu Item"
    Private Sub FindAndReplaceToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FindAndReplaceToolStripMenuItem.Click
        ' Keeps a single Find/Replace form. A new Form4 is made only when no owned form has the
        ' Form4 tag; otherwise the existing one is activated. As an owned form it is hidden and
        ' shown along with this form.
        If formNotOpen("Form4") Then
            findReplaceForm = New Form4(Me)
            AddOwnedForm(findReplaceForm)
            findReplaceForm.Show()
        Else
            findReplaceForm.Activate()
        End If
        findReplaceForm.cmb_find_what.Focus()
    End Sub
#End Region

#Region " Process the Labels Menu Item"
    Private Sub LabelsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LabelsToolStripMenuItem.Click
        Try
            ' Default_Label runs first, so every toggle also returns the window to its default
            ' position and size. The flipped visible flag is then saved, and Create_Form_Label
            ' applies both.
            Default_Label()
            If LabelsToolStripMenuItem.Checked = True Then
                form_label_visible = False
                Form_Label.Visible = False
                LabelsToolStripMenuItem.Checked = False
            Else
                form_label_visible = True
                Form_Label.Visible = True
                LabelsToolStripMenuItem.Checked = True
            End If
            If System.IO.File.Exists(univers_param_pathfile) = True Then
                System.IO.File.Delete(univers_param_pathfile)
            End If
            Output_Param_File()
            Create_Form_Label()
        Catch ex As Exception
            MsgBox("LabelsToolStripMenuItem_Click rtn failed: " & ex.ToString)
        End Try
    End Sub
#End Region

#Region " Process the Variables Menu Item"
    Private Sub VariablesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles VariablesToolStripMenuItem.Click
        Try
            ' Same toggle and default reset as the Labels item, for the Variable window.
            Default_Variable()
            If VariablesToolStripMenuItem.Checked = True Then
                form_variable_visible = False
                Form_Variable.Visible = False
                VariablesToolStripMenuItem.Checked = False
            Else
                form_variable_visible = True
                Form_Variable.Visible = True
                VariablesToolStripMenuItem.Checked = True
            End If
            If System.IO.File.Exists(univers_param_pathfile) = True Then
                System.IO.File.Delete(univers_param_pathfile)
            End If
            Output_Param_File()
            Create_Form_Variable()
        Catch ex As Exception
            MsgBox("VariablesToolStripMenuItem_Click rtn failed: " & ex.ToString)
        End Try
    End Sub
#End Region

#Region " Process the Includes Menu Item"
    Private Sub IncludesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles IncludesToolStripMenuItem.Click
        Try
            ' Same toggle and default reset as the Labels item, for the Include window.
            Default_Include()
            If IncludesToolStripMenuItem.Checked = True Then
                form_include_visible = False
                Form_Include.Visible = False
                IncludesToolStripMenuItem.Checked = False
            Else
                form_include_visible = True
                Form_Include.Visible = True
                IncludesToolStripMenuItem.Checked = True
            End If
            If System.IO.File.Exists(univers_param_pathfile) = True Then
                System.IO.File.Delete(univers_param_pathfile)
            End If
            Output_Param_File()
            Create_Form_Include()
        Catch ex As Exception
            MsgBox("IncludesToolStripMenuItem_Click rtn failed: " & ex.ToString)
        End Try
    End Sub
#End Region

#Region " Process the Tables Menu Item"
    Private Sub TablesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TablesToolStripMenuItem.Click
        Try
            ' Same toggle and default reset as the Labels item, for the Table window.
            Default_Table()
            If TablesToolStripMenuItem.Checked = True Then
                form_table_visible = False
                Form_Table.Visible = False
                TablesToolStripMenuItem.Checked = False
            Else
                form_table_visible = True
                Form_Table.Visible = True
                TablesToolStripMenuItem.Checked = True
            End If
            If System.IO.File.Exists(univers_param_pathfile) = True Then
                System.IO.File.Delete(univers_param_pathfile)
            End If
            Output_Param_File()
            Create_Form_Table()
        Catch ex As Exception
            MsgBox("TablesToolStripMenuItem_Click rtn failed: " & ex.ToString)
        End Try
    End Sub
#End Region

#Region " Process the Level Names Menu Item"
    Private Sub LevelNamesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LevelNamesToolStripMenuItem.Click
        Try
            ' Same toggle and default reset as the Labels item, for the Level Name window.
            Default_Level_Name()
            If LevelNamesToolStripMenuItem.Checked = True Then
                form_level_name_visible = False
                Form_Level_Name.Visible = False
                LevelNamesToolStripMenuItem.Checked = False
            Else
                form_level_name_visible = True
                Form_Level_Name.Visible = True
                LevelNamesToolStripMenuItem.Checked = True
            End If
            If System.IO.File.Exists(univers_param_pathfile) = True Then
                System.IO.File.Delete(univers_param_pathfile)
            End If
            Output_Param_File()
            Create_Form_Level_Name()
        Catch ex As Exception
            MsgBox("LevelNamesToolStripMenuItem_Click rtn failed: " & ex.ToString)
        End Try
    End Sub
#End Region

#Region " Process Go To Menu Item"
    Private Sub GoToToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles GoToToolStripMenuItem.Click
        If formNotOpen("Form5") Then
            gotoForm = New Form5(Me)
            AddOwnedForm(gotoForm)
            gotoForm.Show()
        Else
            gotoForm.Activate()
        End If
        ' The Go To form is moved to desktop position 240, 440 and its number field is cleared
        ' every time, whether the form is new or reused.
        gotoForm.SetDesktopLocation(240, 440)
        gotoForm.num_goto.ResetText()
        gotoForm.num_goto.Focus()
    End Sub
#End Region

#Region " Process the X-ref To Default Size and Position Menu Item"
    Private Sub ResetXrefViewsToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles ResetXrefViewsToolStripMenuItem1.Click
        Dim response As MsgBoxResult
        Try
            response = MsgBox("This will cause all the Xref Forms to be " & Chr(13) & "set to their original size and postion." & Chr(13) & "Do you want to proceed?",
                MsgBoxStyle.YesNo, "Reset Xref Forms Confirmation")
            If response = MsgBoxResult.No Then
                Exit Sub
            End If
            ' Deleting the file makes Input_Param_File take its no-file path, which loads every
            ' default and writes a new file. The Create_Form_* calls then apply those defaults to
            ' the open windows.
            If System.IO.File.Exists(univers_param_pathfile) = True Then
                System.IO.File.Delete(univers_param_pathfile)
            End If
            Input_Param_File()
            Create_Form_Label()
            Create_Form_Variable()
            Create_Form_Include()
            Create_Form_Table()
            Create_Form_Level_Name()
            ListBox1.Focus()
        Catch ex As Exception
            MsgBox("ResetXrefViewsToolStripMenuItem1_Click rtn failed: " & ex.ToString)
        End Try
    End Sub
#End Region

#Region " Process the Copy Menu Item"
    Private Sub CopyToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CopyToolStripMenuItem.Click
        Try
            uc = 0
            Dim write_line As String
            write_line = Nothing
            Dim x As Integer
            For x = 0 To univers_data_max_tables - 2
                If ListBox1.GetSelected(x) = True Then
                    univers_copy(uc) = univers_data(x + 1)
                    write_line = write_line & " " & RSet(Format(CInt(x + 1), "###0"), 4) & "  " & univers_data(x + 1) & Chr(13) & Chr(10)
                    uc = uc + 1
                    ' Once uc passes 999 the copy stops and uc is set to 999, so a later Paste
                    ' inserts 999 lines.
                    If uc > 999 Then
                        MsgBox("Can only Copy max of 1000 lines")
                        uc = 999
                        Exit For
                    End If
                End If
            Next
            Clipboard.SetText(write_line)
            ListBox1.SelectedItem = Nothing
        Catch ex As Exception
            MsgBox("CopyToolStripMenuItem1_Click rtn failed: " & ex.ToString)
        End Try
    End Sub
#End Region

#Region " Process the Paste Menu Item"
    Private Sub PasteToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PasteToolStripMenuItem.Click
        Dim i As Integer 'for the univers_data items lookup while loop
        Dim t As Integer 'for univers_data loop (the copied records)
        Dim x As Boolean 'for the univers_data items
        Dim w As Boolean
        Dim aa As Integer 'for the univers_copy loop
        Dim ss As Integer 'to save the position of where to paste
        Try
            ' ss keeps the selected row and ud its table line number; the pasted lines go right
            ' after that line.
            ss = ListBox1.SelectedIndex 'for universs_data(getting the last max used line)
            ud = ListBox1.SelectedIndex + 1 'for universs_data(the insertion point)
            ' The one-line shift is repeated uc times, finding the last used line again on each
            ' pass. This opens uc free slots after line ud.
            For aa = 0 To uc - 1
                i = 6000
                x = False
                Do Until x = True
                    If univers_data(i) = Nothing Then
                        i -= 1
                    Else
                        x = True
                    End If
                Loop

                w = False
                Do Until w = True
                    If i < ud Then
                        Exit Do
                    Else
                        univers_data(i + 1) = univers_data(i)
                        i -= 1
                    End If
                Loop
            Next
            univers_data_max_tables = univers_data_max_tables + uc
            lbl_nr_of_lines.Text = "Nr of Lines = " & Format(univers_data_max_tables - 1, "###0")
            For t = 0 To uc - 1
                univers_data(ss + 2) = univers_copy(t)
                ss += 1
            Next
            Repopulate_ListBox()
            something_changed = True
            ' ss has grown by uc, so ss - uc is the originally selected row.
            ListBox1.SelectedIndex = (ss - uc)
        Catch ex As Exception
            MsgBox("PasteToolStripMenuItem1_Click rtn failed: " & ex.ToString)
        End Try
    End Sub
#End Region

#Region " Process_Commands"
    ''' <summary>
    ''' Cmd holds the valid command letters from Load_Commands. ComStr is the letter, a space and
    ''' the arguments; Arg is the arguments alone, and Cmnd is a working copy of them.
    ''' </summary>
    Dim Cmd As String
    Dim ComStr As String
    Dim Arg As String
    Dim Cmnd As String
    ''' <summary>
    ''' Flag is 0 when the line passed and -1 when it failed. Pptr is the 1-based position of the
    ''' parameter being checked and is reported in the error; it is 0 for a missing argument. Aflag
    ''' marks an A-prefixed type 2 parameter, which is checked as a number. Cflag marks a reference
    ''' that starts with a digit, which lowers its minimum to 0.
    ''' </summary>
    Dim Flag As Integer
    Dim Aflag As Integer
    Dim Cflag As Integer
    Dim Pptr As Integer
    ''' <summary>
    ''' MaxCode is 24, so the three arrays have indexes 0 to 24; Load_Commands does not fill index
    ''' 0.
    ''' </summary>
    Friend MaxCode As Integer = 24
    Friend ComCode(MaxCode) As String
    Private MaxLen(MaxCode) As Integer
    Private Help(MaxCode) As String 'Help shows abreviations for commands in on-screen video
    ''' <summary>
    ''' Checks one command line against the parameter types listed for its letter. Pt is a comma
    ''' list of type codes, one per parameter. Each space-separated argument is cut from Cmnd in
    ''' turn and checked by the section for its code; on success, control returns to NextPt for the
    ''' next argument. Checking stops with Flag -1 at the first failure, or with Flag 0 when either
    ''' the type codes or the arguments run out.
    ''' </summary>
    Public Sub Process_Commands()
        Dim Loc As Integer
        Dim Lloc As Integer
        Dim Start As Integer
        Dim Str As String
        Dim Minval As Integer
        Dim Maxval As Integer
        Dim Xx As String
        Dim Point As Integer
        Dim Sign As Integer
        Dim Pt As String
        Dim Ptval As String
        Try
            Flag = 0
            ' Comment, clear screen, quit and return need no check; only the comment keeps its
            ' text in Arg.
            Loc = InStr("!cQR", Mid$(ComStr, 1, 1))
            If Loc > 0 Then
                If Mid$(ComStr, 1, 1) <> "!" Then Arg = ""
                Exit Sub
            End If
            ' Any other command with no argument fails at parameter 0. Comparing a String with
            ' Nothing is also True for an empty string.
            If Arg = Nothing Then
                Pptr = 0
                Flag = -1
                Exit Sub
            End If
            Cmnd = Arg
            Pt = " "
            ' Type codes, as the sections below test them. 1 and 2 are a prefix of @, C or a digit
            ' 1 to 9 followed by three digits; 2 also takes A followed by a number. 3 and 4 are
            ' three digits from 1 to 999, and 6 three digits from 1 to 258. 5 is a signed decimal
            ' from -10 to 10. 7 is any three characters, and 8 a C or digit prefix with three
            ' digits. 9 is one digit from 0 to 8, 10 is the rest of the line, 11 an operator, 12 a
            ' comparison, and 13 two digits.
            Select Case (Mid(ComStr, 1, 1))
                Case "A"   'arithmetic and logical
                    Pt = "1,2,11,2"
                Case "O"
                    Pt = "1,1"
                Case "f"
                    Pt = "1,2,2"
                Case "g"
                    Pt = "7"
                Case "G"
                    Pt = "7"
                Case "i"
                    Pt = "2,12,2,7"
                Case "I"
                    Pt = "2,12,2,7"
                Case "("
                    Pt = "4"
                Case "L"
                    Pt = "7"
                Case "v"
                    Pt = "1,8"
                Case "P"
                    Pt = "1,13,6,10"
                Case "r"
                    Pt = "1,5"
                Case "s"
                    Pt = "9,1,10"
                Case "t"
                    Pt = "4,1,2,2,2,10"
                Case "T"
                    Pt = "7"
                Case "z"
                    Pt = "3,3"
                Case "N"
                    Pt = "1,8"
                Case "n"
                    Pt = "1,8"
                Case "F"
                    Pt = "1"
                Case "M"
                    Pt = "1,1,2,2"
                    ' M sets its list but returns here, so its arguments are not checked and Flag
                    ' stays 0.
                    Exit Sub
                Case Else
                    MsgBox("Invalid Command")
                    Exit Sub
            End Select

            'Loops here. loops thru each param told by PT (max of 6 params)
            Pptr = 0
            Start = 0
            Flag = 0
            Str = ""
            ' A trailing space is appended so that every argument, including the last, ends at a
            ' space for the InStr search below.
            Cmnd = Cmnd & " "
NextPt:
13000:      Aflag = 0
            Cflag = 0
            Pptr = Pptr + 1
            If Pptr > 6 Then GoTo Done
            Ptval = Nothing
            Which_Param_To_Process(Pt, Pptr, Ptval)
            ' Start moves past the previous argument and its space. After @001, Str was cut to 001
            ' and Start had been advanced to 2 for the prefix, so 2 + 3 + 1 gives 6.
            Start = Start + Len(Str) + 1
            ' Start at or past the length means the arguments are used up, and the check ends
            ' without error.
            If Start >= Len(Cmnd) Then GoTo Done
            ' Ptval is a String that is compared and matched against numbers; with Option Strict
            ' Off these comparisons convert it numerically. Type 10 takes everything to the end
            ' except the added space; the other types take up to the next space.
            If Ptval = 10 Then          'remaining line
                Str = Mid$(Cmnd, Start, Len(Cmnd) - Start)
            Else
                Str = Mid$(Cmnd, Start, InStr(Start + 1, Cmnd, " ") - Start)
            End If
            ' The character before Start must be a space, which confirms that the computed
            ' position lines up with the start of an argument.
            If Start > 1 Then
                If Mid$(Cmnd, Start - 1, 1) <> " " Then Flag = -1 : GoTo Done
            End If

            ' Jumps to the section for the type. Sections fall through into each other where their
            ' checks share steps.
            Select Case (Ptval)
                Case 1
                    GoTo Case1_2
                Case 2
                    GoTo Case1_2
                Case 3
                    GoTo Case3_4_6
                Case 4
                    GoTo Case3_4_6
                Case 5
                    GoTo Case5
                Case 6
                    GoTo Case3_4_6
                Case 7
                    GoTo Case7
                Case 8
                    GoTo Case8
                Case 9
                    GoTo Case9
                Case 10
                    GoTo Case10
                Case 11
                    GoTo Case11
                Case 12
                    GoTo Case12
                Case 13
                    GoTo Case13
            End Select

Case1_2:
13100:      If Mid$(Str, 1, 1) = "@" Then
                GoTo Label5
            End If
            ' And &H5F clears the lowercase bit, so c and C both match here, as do a and A below.
            If (Asc(Str) And &H5F) = Asc("C") Then
                GoTo Label5
            End If
            ' Only type 2 accepts the A prefix; type 1 skips straight to the leading-digit test.
            If Ptval = 1 Then
                GoTo Label6
            End If
            If (Asc(Str) And &H5F) = Asc("A") Then
                Aflag = -1
                GoTo Label5
            End If
Label6:
13200:      If Mid$(Str, 1, 1) = " " Then
                GoTo Label5
            End If

Case8:
13300:      If (Asc(Str) And &H5F) <> Asc("C") Then
                If Mid$(Str, 1, 1) > "0" And Mid$(Str, 1, 1) <= "9" Then
                    Cflag = -1
                Else
                    Flag = -1
                    GoTo Done
                End If
            End If

Label5:
13400:      Str = Mid(Str, 2)
            If (Len(Str) <= 2) Then
                Flag = -1
                GoTo Done
            End If
            Start = Start + 1

Case3_4_6:
13500:      If Aflag <> 0 Then GoTo Case5
            If Len(Str) <> 3 Then
                Flag = -1
                GoTo Done
            End If
            For Lloc = 1 To 3
                If InStr("0123456789", Mid$(Str, Lloc, 1)) = 0 Then
                    Flag = -1
                    GoTo Done
                End If
            Next
            GoTo Check_Range

Case13:
            If Len(Str) <> 2 Then
                Flag = -1
                GoTo Done
            End If
            For Lloc = 1 To 2
                If InStr("0123456789", Mid$(Str, Lloc, 1)) = 0 Then
                    Flag = -1
                    GoTo Done
                End If
            Next
            GoTo Check_Range

Case5:
13600:      Sign = 0
            If Mid$(Str, 1, 1) = "-" Then
                Str = Mid$(Str, 2)
                Sign = -1
            End If
            Point = 0
            For Lloc = 1 To Len(Str)
                Xx = Mid$(Str, Lloc, 1)
                If Xx = "." Then
                    Point = Point + 1
                Else
                    If Xx < "0" Or Xx > "9" Then
                        Flag = -1
                        GoTo Label7
                    End If
                End If
            Next
            If Point > 1 Then
                Flag = -1
            End If
Label7:
13700:      If Sign <> 0 Then
                Str = "-" & Str
            End If
            ' Returning here leaves Flag at -1 and Pptr on this parameter for the error message.
            If Flag <> 0 Then
                Exit Sub
            End If
            ' Only type 5 goes on to the -10 to 10 range check; an A-prefixed type 2 number is
            ' accepted without a range.
            If (Ptval <> 5) Then
                GoTo Case10
            End If

Check_Range:
13800:      Select Case (Ptval)
                Case 1
                    GoTo Labelx_1
                Case 2
                    GoTo Labelx_1
                Case 3
                    GoTo Labelx_1
                Case 4
                    GoTo Labelx_4
                Case 5
                    GoTo Labelx_5
                Case 6
                    GoTo Labelx_6
                Case 7
                    GoTo Case7
                Case 8
                    GoTo Labelx_1
                Case Else
                    Minval = 0
                    Maxval = 99
                    GoTo Labely_1
            End Select
Labelx_1:
13810:      Maxval = 999
            ' A reference that starts with a digit also allows 0.
            If Cflag <> 0 Then
                Minval = 0
            Else
                Minval = 1
            End If
            GoTo Labely_1
Labelx_4:
13820:      Minval = 1
            Maxval = 999
            GoTo Labely_1
Labelx_5:
13830:      Minval = -10
            Maxval = 10
            GoTo Labely_1
Labelx_6:
13840:      Minval = 1
            Maxval = 258
Labely_1:
13850:      If Val(Str) >= Minval And Val(Str) <= Maxval Then
                GoTo Case10
            End If

            Flag = -1
            GoTo Done

Case7:
            ' Labels are any three characters, not only digits.
            If Len(Str) <> 3 Then
                Flag = -1
                GoTo Done
            End If
            GoTo Case10

Case9:
            If Len(Str) <> 1 Then
                Flag = -1
                GoTo Done
            End If
            If InStr("012345678", Str) = 0 Then
                Flag = -1
                GoTo Done
            End If
            GoTo Case10

Case11:
            If Len(Str) <> 1 Then
                Flag = -1
                GoTo Done
            End If
            If InStr("+-*/^&", Str) = 0 Then
                Flag = -1
                GoTo Done
            End If
            GoTo Case10

Case12:
            ' A one-character comparison is padded with a space so that it can match the
            ' two-character cases below.
            If Len(Str) = 1 Then
                Str = Str & " "
            End If
            If Len(Str) <> 2 Then
                Flag = -1
                GoTo Done
            End If
            Select Case (Str)
                Case "= "
                    GoTo Case10
                Case "< "
                    GoTo Case10
                Case "> "
                    GoTo Case10
                Case ">="
                    GoTo Case10
                Case "<="
                    GoTo Case10
                Case "<>"
                    GoTo Case10
            End Select
            Flag = -1
            GoTo Done

Case10:
13950:      GoTo NextPt

Done:
            If ComStr = "P" And Pptr = 4 And Str <> "258" Then
                Exit Sub
            End If
            Exit Sub
        Catch ex As Exception
            MsgBox("Process_Commands rtn failed: " & ex.ToString)
        End Try
    End Sub
#End Region

#Region " Which_Param_To_Process"
    ''' <summary>
    ''' Returns in Ptval the Pptr-th comma-separated item of Pt, or Nothing past the end of the list
    ''' or past 6. Example: for Pt 1,2,11,2 and Pptr 3, the scan builds 1, 2, 11 and 2 in pt32(0) to
    ''' pt32(3) and returns 11.
    ''' </summary>
    Public Sub Which_Param_To_Process(ByRef Pt As Object, ByRef Pptr As Object, ByRef Ptval As Object)
        Dim Loc As Integer
        Dim pt32(5) As String
        Dim Ptr As Integer
        ' This Flag is local and leaves the form's Flag untouched.
        Dim Flag As Integer
        Try
            If Pptr > 6 Then
                Ptval = Nothing
                Exit Sub
            End If
            Flag = 1
            Ptr = 0
            pt32(0) = Nothing
            pt32(1) = Nothing
            pt32(2) = Nothing
            pt32(3) = Nothing
            pt32(4) = Nothing
            pt32(5) = Nothing
            ' A comma moves to the next slot and the comma itself is skipped; at most 30
            ' characters of Pt are read.
            For Loc = 1 To 30
                If Loc > Len(Pt) Then Exit For
                If Mid$(Pt, Loc, 1) = "," Then
                    Ptr = Ptr + 1
                    Loc = Loc + 1
                End If
                pt32(Ptr) = pt32(Ptr) & Mid$(Pt, Loc, 1)
            Next
            Ptval = pt32(Pptr - 1)
        Catch ex As Exception
            MsgBox("Which_Param_To_Process rtn failed: " & ex.ToString)
        End Try
    End Sub
#End Region

#Region " ListBox2_Click and ListBox2_DoubleClick"
    Private Sub ListBox2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox2.Click
        Try
            ' ListBox2 rows are the ComCode strings, so the first character is the command letter
            ' and row i belongs to ComCode(i + 1). Picking a row starts with an empty argument.
            txt_command.Text = Mid(ListBox2.SelectedItem, 1, 1)
            Label4.Text = Mid(ComCode(ListBox2.SelectedIndex + 1), 3, 29)
            txt_valgen_line.MaxLength = MaxLen(ListBox2.SelectedIndex + 1)
            If txt_valgen_line.MaxLength = 0 Then
                txt_valgen_line.MaxLength = 1
            End If
            txt_valgen_line.Text = Nothing
        Catch ex As Exception
            MsgBox("ListBox2_Click rtn failed: " & ex.ToString)
        End Try
    End Sub

    Private Sub ListBox2_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox2.DoubleClick
        Try
            ' Same as a single click on the row.
            txt_command.Text = Mid(ListBox2.SelectedItem, 1, 1)
            Label4.Text = Mid(ComCode(ListBox2.SelectedIndex + 1), 3, 29)
            txt_valgen_line.MaxLength = MaxLen(ListBox2.SelectedIndex + 1)
            If txt_valgen_line.MaxLength = 0 Then
                txt_valgen_line.MaxLength = 1
            End If
            txt_valgen_line.Text = Nothing
        Catch ex As Exception
            MsgBox("ListBox2_DoubleClick rtn failed: " & ex.ToString)
        End Try
    End Sub
#End Region
End Class
