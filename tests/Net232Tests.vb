Imports System.Windows.Forms
Imports Ixrolia.Univers.Net232

''' <summary>
''' Net232 Market Valuation Extract: a format run over the selected parcels.
''' </summary>
Public Class Net232Tests

    <Fact>
    Public Sub ExtractWritesOneRecordPerParcelWithTextAndNumberAreas()
        Dim uv As Routines = TestData.Workstation(TestData.Sample())
        Dim sel As New Selfil(uv, "001")
        Dim mx As New MarketExtract(uv, sel)
        Dim id As New MarketExtract.MXrecord With {.CardType = 1, .ItemNumbr = 2, .ItemName = "PARCEL_ID", .Datatype = "T"c, .DataFormat = 1, .ItemSize = 8, .ItemPos = 1}
        Dim total As New MarketExtract.MXrecord With {.CardType = 1, .ItemNumbr = 18, .ItemName = "TOTAL_VALUE", .Datatype = "N"c, .DataFormat = 0, .ItemSize = 4, .ItemPos = 2}
        mx.save("005", New List(Of MarketExtract.MXrecord) From {id, total})
        mx.Load("005")
        Dim extract As String = uv.z_data_path & "mdsada.dat"
        Using run As New ProcessingDialog(uv, mx, sel)
            Assert.Equal(10, run.Extract(extract))
        End Using
        Dim data() As Byte = IO.File.ReadAllBytes(extract)
        Assert.Equal(10 * 2700, data.Length)
        Assert.Equal("0101-001", Text.Encoding.ASCII.GetString(data, 0, 8))
        Assert.Equal(0.0, BitConverter.ToDouble(data, 300))
        Assert.True(BitConverter.ToDouble(data, 308) > 0)
    End Sub
    ''' <summary>Runs act while a timer answers the next modal box of type T with answer.</summary>
    Private Shared Sub Answer(Of T As Form)(ByVal answer As Action(Of T), ByVal act As Action)
        Dim seen As Integer = 0
        Using timer As New Timer With {.Interval = 50}
            AddHandler timer.Tick, Sub()
                                       ' The box is answered a few ticks after it shows, once its Shown handler has run.
                                       Dim f As T = Application.OpenForms.OfType(Of T).FirstOrDefault(Function(x) x.Modal AndAlso x.Visible)
                                       If f IsNot Nothing Then seen += 1
                                       If seen = 4 Then timer.Stop() : answer(f)
                                   End Sub
            timer.Start()
            act()
        End Using
    End Sub

    ''' <summary>File > Open through IndexDialog, choosing the first format (001).</summary>
    Private Shared Sub OpenFirst(ByVal f As MXForm)
        Answer(Of IndexDialog)(Sub(d)
                                   d.ListBox1.SelectedIndex = 0
                                   d.OK_Button.PerformClick()
                               End Sub, AddressOf f.OpenToolStripMenuItem.PerformClick)
    End Sub

    ''' <summary>File > Open lists U232NX; a row deleted and one added in the grid (card and factor picked fill in the rest) and Save As 007
    ''' write U232N007 with each row's position and its U232NX entry; the extract on 007 writes the added factor at its position.</summary>
    <Fact>
    Public Sub OpenEditSaveAsWritesFormatAndIndexEntry()
        Dim uv As Routines = TestData.Workstation(TestData.Sample())
        Using f As New MXForm(uv, New Ixrolia.Univers.MainMenu(New Form, uv, Nothing))
            f.Show()
            OpenFirst(f)
            Dim orig As New MarketExtract(uv, New Selfil(uv))
            orig.Load("001")
            Dim rows As Integer = orig.MXrecs.Count
            Assert.Equal(rows + 1, f.DataGridView1.Rows.Count)
            f.DataGridView1.CurrentCell = f.DataGridView1.Rows(0).Cells(1)
            Using New Answerer("Yes")
                f.DeleteMenuItem.PerformClick()
            End Using
            Dim g As DataGridView = f.DataGridView1, added As Integer = g.NewRowIndex
            g.CurrentCell = g.Rows(added).Cells(0) : g.BeginEdit(True) : g.EditingControl.Text = CStr(rows)
            g.CurrentCell = g.Rows(added).Cells(1) : g.BeginEdit(True)
            CType(g.EditingControl, ComboBox).SelectedIndex = 1                 ' LAND (2)
            g.CurrentCell = g.Rows(added).Cells(3) : g.BeginEdit(True)
            CType(g.EditingControl, ComboBox).SelectedIndex = 5                 ' Land_Value, item 7
            g.CurrentCell = g.Rows(0).Cells(0)
            Answer(Of SaveAsDialog)(Sub(d)
                                        d.IndexTextBox.Text = "7"
                                        d.DescrTextBox.Text = "Edited copy"
                                        d.OK_Button.PerformClick()
                                    End Sub, AddressOf f.SaveAsToolStripMenuItem.PerformClick)
            Dim saved As New MarketExtract(uv, New Selfil(uv))
            saved.Load("007")
            Assert.Equal(rows, saved.MXrecs.Count)
            Assert.Equal(1, saved.MXrecs(0).ItemPos)
            Dim land As MarketExtract.MXrecord = saved.MXrecs(rows - 1)
            Assert.Equal({2, 7, AscW("N"c), 0, 4, rows}, {land.CardType, land.ItemNumbr, AscW(land.Datatype), land.DataFormat, land.ItemSize, land.ItemPos})
            Using run As New ProcessingDialog(uv, saved, New Selfil(uv, "001"))
                run.Extract(uv.z_data_path & "mdsada.dat")
            End Using
            ' The first parcel's card-2 land value (sample: 42,000) in X slot rows.
            Assert.Equal(42000.0, BitConverter.ToDouble(IO.File.ReadAllBytes(uv.z_data_path & "mdsada.dat"), 300 + 8 * (rows - 1)))
            Dim nx As New TableIndex(uv.z_data_path & "U232NX" & uv.z_ver & uv.z_user, 46, uv.lsn)
            Assert.Contains(nx.indexList, Function(e) e.StartsWith(" 007") AndAlso e.Contains("Edited copy"))
            Using New Answerer("Yes")
                f.Close()
            End Using
        End Using
    End Sub

    ''' <summary>Edit > Undo Changes to Current Row gives an edited row back its own values, on row 4 and on row 1 of 001.</summary>
    <Fact>
    Public Sub UndoGivesAnEditedRowBackItsOwnValues()
        Dim uv As Routines = TestData.Workstation(TestData.Sample())
        Using f As New MXForm(uv, New Ixrolia.Univers.MainMenu(New Form, uv, Nothing))
            f.Show()
            OpenFirst(f)
            Dim g As DataGridView = f.DataGridView1, rows As Integer = g.Rows.Count
            For Each r As Integer In {3, 0}
                Dim before() As Object = g.Rows(r).Cells.Cast(Of DataGridViewCell).Select(Function(c) c.Value).ToArray
                g.CurrentCell = g.Rows(r).Cells(6) : g.BeginEdit(True) : g.EditingControl.Text = "9" : g.EndEdit()
                f.UndoToolStripMenuItem.PerformClick()
                Assert.Equal(rows, g.Rows.Count)
                Assert.Equal(before, g.Rows(r).Cells.Cast(Of DataGridViewCell).Select(Function(c) c.Value).ToArray)
            Next
            Using New Answerer("Yes")
                f.Close()
            End Using
        End Using
    End Sub

    ''' <summary>A click on another row checks the row left: a Seq typed into row 4 (TOTAL ACRES) moves it to row 2 and
    ''' renumbers the rest; a new row with only its card shows "Empty Fields Not Allowed" and stays current.</summary>
    <Fact>
    Public Sub ClickOnAnotherRowMovesARenumberedRowAndKeepsAnIncompleteOne()
        Dim uv As Routines = TestData.Workstation(TestData.Sample())
        Using f As New MXForm(uv, New Ixrolia.Univers.MainMenu(New Form, uv, Nothing))
            f.Show()
            OpenFirst(f)
            Dim g As DataGridView = f.DataGridView1
            TestData.ClickCell(g, 3, 0)
            g.BeginEdit(True) : g.EditingControl.Text = "2" : g.EndEdit()
            TestData.ClickCell(g, 5, 0)
            Dim column = Function(c As Integer) String.Join(",", g.Rows.Cast(Of DataGridViewRow).Where(Function(r) Not r.IsNewRow).Select(Function(r) CStr(r.Cells(c).Value)))
            Assert.Equal("2,15,5,4,18,138", column(2))
            Assert.Equal("1,2,3,4,5,6", column(0))
            Assert.Equal("1,1,2,3,4,5", column(7))
            Dim added As Integer = g.NewRowIndex
            TestData.ClickCell(g, added, 1)
            g.BeginEdit(True) : CType(g.EditingControl, ComboBox).SelectedIndex = 1
            Using box As New Answerer("OK")
                TestData.ClickCell(g, 2, 3)
                Assert.Equal({"Empty Fields Not Allowed: No empty values are allowed on a Market Extract record. Please insure that every column has appropriate values"}, box.Texts)
            End Using
            Assert.Equal(added, g.CurrentCell.RowIndex)
            Using New Answerer("Yes")
                f.Close()
            End Using
        End Using
    End Sub

    ''' <summary>File > Print shows the format's grid rows in the report viewer.</summary>
    <Fact>
    Public Sub PrintViewsTheFormatRows()
        Dim uv As Routines = TestData.Workstation(TestData.Sample())
        Using f As New MXForm(uv, New Ixrolia.Univers.MainMenu(New Form, uv, Nothing))
            f.Show()
            OpenFirst(f)
            f.PrintToolStripMenuItem.PerformClick()
            Dim viewer As MXreportViewer = Application.OpenForms.OfType(Of MXreportViewer).Single
            Dim shown = CType(viewer.MXdataBindingSource.DataSource, List(Of MXdata))
            Assert.Equal(f.DataGridView1.Rows.Count - 1, shown.Count)
            Assert.Equal(CStr(f.DataGridView1.Rows(0).Cells(3).Value), shown(0).Name)
            viewer.Close()
        End Using
    End Sub
End Class
