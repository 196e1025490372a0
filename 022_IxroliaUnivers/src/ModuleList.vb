''' <summary>
''' Modules > Set Access Levels: one minimum user level (0-255) per module, in Routines.ModuleList order,
''' starting from the security file's module access list. After OK, ModuleAccess holds the 34 levels.
''' </summary>
Public Class ModuleList
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The grid fills the form and has exactly one row per module, since users cannot add or delete
    ''' rows.
    ''' </summary>
    Private WithEvents Grid As New DataGridView With {.Dock = DockStyle.Fill, .AllowUserToAddRows = False,
        .AllowUserToDeleteRows = False, .RowHeadersVisible = False}
    Private OK_Button As New Button With {.Text = "OK", .DialogResult = Windows.Forms.DialogResult.OK, .Dock = DockStyle.Right}
    Private Cancel_Button As New Button With {.Text = "Cancel", .DialogResult = Windows.Forms.DialogResult.Cancel, .Dock = DockStyle.Right}

    Public Sub New(ByVal sec As Security)
        ' Padding to NumberModules makes sure Mid finds a character for each module in the loop
        ' below.
        Dim modAcc As String = Routines.Pad_With_Nulls(sec.ModuleAccess, Routines.NumberModules)
        ' The codes come in Routines.ModuleList order, which gives each row its position in the
        ' access string.
        Dim codes As String() = New Routines().ModuleList
        Dim buttons As New Panel With {.Dock = DockStyle.Bottom, .Height = 30}

        Text = "Module Access Levels"
        FormBorderStyle = Windows.Forms.FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(260, 480)
        Grid.Columns.Add("Module", "Module")
        Grid.Columns.Add("Level", "Minimum Level")
        Grid.Columns(0).ReadOnly = True
        For i As Integer = 0 To Routines.NumberModules - 1
            ' The level shown is the character's code: Chr(5) appears as 5.
            Grid.Rows.Add(codes(i), Asc(Mid(modAcc, i + 1, 1)))
        Next
        buttons.Controls.Add(OK_Button)
        buttons.Controls.Add(Cancel_Button)
        Controls.Add(Grid)
        Controls.Add(buttons)
        ' Enter acts as OK and Esc as Cancel. Each button's DialogResult closes the dialog.
        AcceptButton = OK_Button
        CancelButton = Cancel_Button
    End Sub

    ''' <summary>The 34 levels, one character per module.</summary>
    Public ReadOnly Property ModuleAccess() As String
        Get
            Dim acc As New System.Text.StringBuilder
            For Each row As DataGridViewRow In Grid.Rows
                ' Each level goes back to one character in row order, so position i still belongs
                ' to module i. Validation keeps values from 0 to 255, which Chr accepts.
                acc.Append(Chr(CInt(row.Cells(1).Value)))
            Next
            Return acc.ToString
        End Get
    End Property

    Private Sub Grid_CellValidating(ByVal sender As Object, ByVal e As DataGridViewCellValidatingEventArgs) Handles Grid.CellValidating
        Dim lvl As Integer
        ' Only the Level column is checked. Cancelling keeps the user in the cell until a number
        ' from 0 to 255 is entered.
        If e.ColumnIndex = 1 AndAlso Not (Integer.TryParse(CStr(e.FormattedValue), lvl) AndAlso lvl >= 0 AndAlso lvl <= 255) Then
            MsgBox("The level must be a number from 0 to 255.", MsgBoxStyle.Exclamation, "Invalid Level")
            e.Cancel = True
        End If
    End Sub
End Class
