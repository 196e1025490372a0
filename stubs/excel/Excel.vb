' Stand-in for Microsoft.Office.Interop.Excel (the Excel interop assembly) and for Excel itself, the host program, which
' are not to be had here. Only the types and members Net202's Form2 calls. Cells are kept in memory by their "A1"
' address. A workbook is kept on disk as a plain file of its own: one line per worksheet row, the cells of the row
' separated by tabs. Made Visible, the application shows a plain window of the first sheet's cells whose
' File > Save As writes that file; Workbooks.Open reads it back.

''' <summary>Stands in for XlWBATemplate: the template a new workbook is made from.</summary>
Public Enum XlWBATemplate
    xlWBATWorksheet = -4167
End Enum

''' <summary>Stands in for Excel's Application: the host program with its workbooks and its window.</summary>
Public Class Application
    Private ReadOnly books As New Workbooks(Me)
    Private window As ExcelWindow

    Public ReadOnly Property Workbooks As Workbooks
        Get
            Return books
        End Get
    End Property

    ''' <summary>True shows the window of the last added or opened workbook's first sheet.</summary>
    Public Property Visible As Boolean
        Get
            Return window IsNot Nothing AndAlso window.Visible
        End Get
        Set(value As Boolean)
            If value Then
                If window Is Nothing OrElse window.IsDisposed Then window = New ExcelWindow(Me)
                window.Show()
            ElseIf window IsNot Nothing Then
                window.Hide()
            End If
        End Set
    End Property

    Public Sub Quit()
        If window IsNot Nothing Then window.Close()
        window = Nothing
    End Sub

    Friend ReadOnly Property ActiveBook As _Workbook
        Get
            Return books.Last
        End Get
    End Property

    Friend Sub Changed()
        If window IsNot Nothing AndAlso Not window.IsDisposed Then window.ShowCells()
    End Sub
End Class

''' <summary>Stands in for ApplicationClass, the class that starts Excel.</summary>
Public Class ApplicationClass
    Inherits Application
End Class

''' <summary>Stands in for Workbooks: the open workbooks.</summary>
Public Class Workbooks
    Private ReadOnly app As Application
    Private ReadOnly books As New List(Of _Workbook)

    Friend Sub New(app As Application)
        Me.app = app
    End Sub

    Public Function Add(Optional Template As Object = Nothing) As _Workbook
        Dim book As New _Workbook(app)
        books.Add(book)
        app.Changed()
        Return book
    End Function

    Public Function Open(Filename As String) As _Workbook
        Dim book As New _Workbook(app)
        Dim sheet = CType(book.Worksheets.Item(1), _Worksheet)
        Dim lines = IO.File.ReadAllLines(Filename)
        For r = 0 To lines.Length - 1
            Dim cells = lines(r).Split(ControlChars.Tab)
            For c = 0 To cells.Length - 1
                If cells(c) <> "" Then sheet.Cells(ColumnName(c + 1) & (r + 1).ToString) = cells(c)
            Next
        Next
        book.FullName = Filename
        books.Add(book)
        app.Changed()
        Return book
    End Function

    Friend Function Last() As _Workbook
        If books.Count = 0 Then Return Nothing
        Return books(books.Count - 1)
    End Function

    Friend Shared Function ColumnName(col As Integer) As String
        Dim name = ""
        Do While col > 0
            name = ChrW(AscW("A"c) + (col - 1) Mod 26) & name
            col = (col - 1) \ 26
        Loop
        Return name
    End Function
End Class

''' <summary>Stands in for _Workbook: a workbook of one worksheet.</summary>
Public Class _Workbook
    Private ReadOnly sheetList As Sheets
    Friend FullName As String = "Book1"

    Friend Sub New(app As Application)
        sheetList = New Sheets(New _Worksheet(app))
    End Sub

    Public ReadOnly Property Worksheets As Sheets
        Get
            Return sheetList
        End Get
    End Property

    ''' <summary>Writes the plain file: one line per row up to the last used one, cells separated by tabs.</summary>
    Public Sub SaveAs(Filename As String)
        Dim sheet = CType(sheetList.Item(1), _Worksheet)
        Dim lastRow = 0, lastCol = 0
        For Each address In sheet.Cells.Keys
            Dim rc = _Worksheet.Parse(address)
            lastCol = Math.Max(lastCol, rc(0))
            lastRow = Math.Max(lastRow, rc(1))
        Next
        Dim lines As New List(Of String)
        For r = 1 To lastRow
            Dim cells As New List(Of String)
            For c = 1 To lastCol
                Dim value As Object = Nothing
                sheet.Cells.TryGetValue(Workbooks.ColumnName(c) & r.ToString, value)
                cells.Add(If(value Is Nothing, "", value.ToString))
            Next
            lines.Add(String.Join(ControlChars.Tab, cells))
        Next
        IO.File.WriteAllLines(Filename, lines)
        FullName = Filename
    End Sub
End Class

''' <summary>Stands in for Sheets: the worksheets of a workbook, from 1.</summary>
Public Class Sheets
    Private ReadOnly list As New List(Of _Worksheet)

    Friend Sub New(first As _Worksheet)
        list.Add(first)
    End Sub

    Public Function Item(Index As Object) As Object
        Return list(CInt(Index) - 1)
    End Function
End Class

''' <summary>Stands in for _Worksheet: cells by their "A1" address.</summary>
Public Class _Worksheet
    Private ReadOnly app As Application
    Friend ReadOnly Cells As New Dictionary(Of String, Object)

    Friend Sub New(app As Application)
        Me.app = app
    End Sub

    Public ReadOnly Property Range(Cell1 As Object, Optional Cell2 As Object = Nothing) As Range
        Get
            Dim address = CStr(Cell1).ToUpperInvariant()
            Parse(address)
            Return New Range(Me, address)
        End Get
    End Property

    Friend Sub SetCell(address As String, value As Object)
        If value Is Nothing OrElse value.ToString = "" Then Cells.Remove(address) Else Cells(address) = value
        app.Changed()
    End Sub

    ''' <summary>Column and row of an address such as "B12"; an address Excel refuses raises a COMException as there.</summary>
    Friend Shared Function Parse(address As String) As Integer()
        Dim m = Global.System.Text.RegularExpressions.Regex.Match(address, "^([A-Z]{1,3})([0-9]+)$")
        If Not m.Success Then Throw New Global.System.Runtime.InteropServices.COMException("Exception from HRESULT: 0x800A03EC", &H800A03EC)
        Dim col = 0
        For Each ch In m.Groups(1).Value
            col = col * 26 + (AscW(ch) - AscW("A"c) + 1)
        Next
        Return {col, CInt(m.Groups(2).Value)}
    End Function
End Class

''' <summary>Stands in for Range: one cell.</summary>
Public Class Range
    Private ReadOnly sheet As _Worksheet
    Private ReadOnly address As String

    Friend Sub New(sheet As _Worksheet, address As String)
        Me.sheet = sheet
        Me.address = address
    End Sub

    Public Property Value2 As Object
        Get
            Dim value As Object = Nothing
            sheet.Cells.TryGetValue(address, value)
            Return value
        End Get
        Set(value As Object)
            sheet.SetCell(address, value)
        End Set
    End Property
End Class

''' <summary>The host program's window: the first sheet's cells in a grid, and File > Save As.</summary>
Friend Class ExcelWindow
    Inherits Form
    Private ReadOnly app As Application
    Private ReadOnly grid As New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False}
    Friend WithEvents SaveAsItem As New ToolStripMenuItem("Save &As...")

    Friend Sub New(app As Application)
        Me.app = app
        Text = "Excel"
        Size = New Drawing.Size(640, 400)
        Dim menu As New MenuStrip
        Dim file As New ToolStripMenuItem("&File")
        file.DropDownItems.Add(SaveAsItem)
        menu.Items.Add(file)
        Controls.Add(grid)
        Controls.Add(menu)
        MainMenuStrip = menu
        ShowCells()
    End Sub

    Friend Sub ShowCells()
        Dim book = app.ActiveBook
        grid.Rows.Clear()
        grid.Columns.Clear()
        If book Is Nothing Then Return
        Text = "Excel - " & IO.Path.GetFileName(book.FullName)
        Dim sheet = CType(book.Worksheets.Item(1), _Worksheet)
        Dim lastRow = 0, lastCol = 0
        For Each address In sheet.Cells.Keys
            Dim rc = _Worksheet.Parse(address)
            lastCol = Math.Max(lastCol, rc(0))
            lastRow = Math.Max(lastRow, rc(1))
        Next
        For c = 1 To lastCol
            grid.Columns.Add(Workbooks.ColumnName(c), Workbooks.ColumnName(c))
        Next
        For r = 1 To lastRow
            Dim values(lastCol - 1) As Object
            For c = 1 To lastCol
                sheet.Cells.TryGetValue(Workbooks.ColumnName(c) & r.ToString, values(c - 1))
            Next
            grid.Rows(grid.Rows.Add(values)).HeaderCell.Value = r.ToString
        Next
    End Sub

    Private Sub SaveAsItem_Click(sender As Object, e As EventArgs) Handles SaveAsItem.Click
        Using dialog As New SaveFileDialog With {.Filter = "Excel files (*.xls)|*.xls|All files (*.*)|*.*"}
            If dialog.ShowDialog(Me) = DialogResult.OK Then app.ActiveBook.SaveAs(dialog.FileName)
        End Using
    End Sub
End Class
