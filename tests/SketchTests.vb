''' <summary>
''' SketchViewer (014) drawing a station's vectors file with SketchImage (020).
''' </summary>
Public Class SketchTests

    ''' <summary>
    ''' Polls the condition every 50 ms for up to 20 seconds, pumping the message loop so the
    ''' viewer's form can run on this thread; the final assert fails the test on timeout.
    ''' </summary>
    Private Shared Sub WaitFor(ByVal done As Func(Of Boolean))
        Dim until As Date = Now.AddSeconds(20)
        Do Until done() OrElse Now > until
            Windows.Forms.Application.DoEvents()
            Threading.Thread.Sleep(50)
        Loop
        Assert.True(done())
    End Sub

    <Fact>
    Public Sub ViewerDrawsVectorsFileAndRedrawsWhenItChanges()
        ' The sample's station 1 with its hand-made vectors file (a main area and a garage).
        Dim ws As String = TestData.Sample()
        Dim vectors As String = IO.Path.Combine(ws, "vectors.001")
        Dim jpg As String = IO.Path.Combine(ws, "sketch.jpg")
        ' The test expects the viewer to read vectors.001 and write sketch.jpg in the current
        ' folder, so the current folder is switched to ws and restored in Finally.
        Dim before As String = Environment.CurrentDirectory
        Environment.CurrentDirectory = ws
        Dim viewer As New SketchViewer()
        Try
            viewer.Show()
            WaitFor(Function() IO.File.Exists(jpg))
            Dim first() As Byte = IO.File.ReadAllBytes(jpg)
            Using img As Drawing.Image = Drawing.Image.FromStream(New IO.MemoryStream(first))
                Assert.Equal(New Drawing.Size(800, 600), img.Size)
            End Using
            ' Rewriting the vectors file with a single 30 by 30 square must make the viewer
            ' redraw, which shows up as different bytes in sketch.jpg.
            IO.File.WriteAllText(vectors, "LCI=C" & vbCrLf & "[VECTORS]" & vbCrLf & "V=A0CR30D30L30U30F" & vbCrLf)
            WaitFor(Function() Not IO.File.ReadAllBytes(jpg).SequenceEqual(first))
        Finally
            viewer.Close()
            Environment.CurrentDirectory = before
        End Try
    End Sub

    <Fact>
    Public Sub AreaSizesGoToTheSlotOfTheAreaNumber()
        Dim uv As New Routines
        uv.z_data_path = IO.Path.Combine(IO.Path.GetDirectoryName(TestData.Sample()), "data") & "\"
        Dim additions(15) As String
        additions(0) = "10      "
        additions(2) = "31      "
        ' Area 0 draws a 40 by 30 rectangle (1200); area 2 moves right 40 and then draws 20 by 20
        ' (400); area 1 is never drawn, so it stays 0.
        Dim sketch As New SketchImage(uv, "R", "A0CR40D30L40U30FA2R40CR20D20L20U20F", additions)
        Assert.Equal("", sketch.errorMessage)
        Assert.Equal(1200, sketch.areasizes(0))
        Assert.Equal(0, sketch.areasizes(1))
        Assert.Equal(400, sketch.areasizes(2))
        ' The array's slots end at 14: area 15 is reported, not written past the end.
        Assert.Equal("Encountered an area number greater than 15: A15", New SketchImage(uv, "R", "A15CR40D30L40U30F", additions).errorMessage)
    End Sub
End Class
