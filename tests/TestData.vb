''' <summary>
''' Scratch folders for the tests.
''' </summary>
Public Module TestData
    Public Function NewFolder() As String
        Dim dir As String = IO.Path.Combine(IO.Path.GetTempPath(), "univers-tests", Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(dir)
        Return dir
    End Function
End Module
