''' <summary>
''' SketchViewer (014) drawing a station's vectors file with SketchImage (020).
''' </summary>
Public Class SketchTests

    ' A station folder for LSN 1 as the Loader leaves it, with the data folder's Addition.xml.
    Private Shared Function Station() As String
        Dim root As String = TestData.NewFolder()
        Dim ws As String = IO.Path.Combine(root, "ws")
        Dim data As String = IO.Path.Combine(root, "data")
        IO.Directory.CreateDirectory(ws)
        IO.Directory.CreateDirectory(data)
        IO.File.WriteAllText(IO.Path.Combine(data, "Addition.xml"), "<ADDITIONS><ADDITION><CODE>10</CODE><DESCR>ONE STORY FRAME</DESCR></ADDITION></ADDITIONS>")
        IO.File.WriteAllText(IO.Path.Combine(ws, "U000V000"), "CLT=001" & vbCrLf & "1" & vbCrLf)
        IO.File.WriteAllText(IO.Path.Combine(ws, "U000N001"), String.Join(vbCrLf, "-1", "", "70", ".USR", root & "\", data & "\", "1", "7.60", "") & vbCrLf)
        Return ws
    End Function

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
        Dim ws As String = Station()
        Dim vectors As String = IO.Path.Combine(ws, "vectors.001")
        Dim jpg As String = IO.Path.Combine(ws, "sketch.jpg")
        IO.File.WriteAllText(vectors, "LCI=R" & vbCrLf & "[VECTORS]" & vbCrLf & "V=A0CR40D30L40U30F" & vbCrLf & "V=A1R40CR20D20L20U20F" & vbCrLf & "[ADDITIONS]" & vbCrLf & "0=10" & vbCrLf & "1=31" & vbCrLf)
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
        uv.z_data_path = IO.Path.GetDirectoryName(Station()) & "\data\"
        Dim additions(15) As String
        additions(0) = "10      "
        additions(2) = "31      "
        Dim sketch As New SketchImage(uv, "R", "A0CR40D30L40U30FA2R40CR20D20L20U20F", additions)
        Assert.Equal("", sketch.errorMessage)
        Assert.Equal(1200, sketch.areasizes(0))
        Assert.Equal(0, sketch.areasizes(1))
        Assert.Equal(400, sketch.areasizes(2))
    End Sub
End Class
