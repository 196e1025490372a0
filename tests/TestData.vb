''' <summary>
''' Scratch folders for the tests, and fresh copies of the sample data set.
''' </summary>
Public Module TestData
    Public Function NewFolder() As String
        ' 12 hex digits keep DATA_PATH within the 50 characters Net015 allows.
        Dim dir As String = IO.Path.Combine(IO.Path.GetTempPath(), "univers-tests", Guid.NewGuid().ToString("N").Substring(0, 12))
        IO.Directory.CreateDirectory(dir)
        Return dir
    End Function

    ''' <summary>
    ''' Sample([exePath]): copies sample/data, exe, ws into a new folder, fills ws's UNIVERS.INI, U000V000/U000N001 with EXE_PATH (exe\, or exePath which then gets SYSTEM.INI) and DATA_PATH (data\) as "/abs/dir\", and returns the ws folder.
    ''' </summary>
    Public Function Sample(Optional ByVal exePath As String = Nothing) As String
        Dim src As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "sample")
        Dim root As String = NewFolder()
        For Each part As String In {"data", "exe", "ws"}
            FileIO.FileSystem.CopyDirectory(IO.Path.Combine(src, part), IO.Path.Combine(root, part))
        Next
        If exePath Is Nothing Then
            exePath = IO.Path.Combine(root, "exe")
        Else
            For Each f As String In IO.Directory.GetFiles(IO.Path.Combine(src, "exe"))
                IO.File.Copy(f, IO.Path.Combine(exePath, IO.Path.GetFileName(f)), True)
            Next
        End If
        Dim ws As String = IO.Path.Combine(root, "ws")
        For Each f As String In IO.Directory.GetFiles(ws)
            IO.File.WriteAllText(f, IO.File.ReadAllText(f).Replace("@EXE@", exePath & "\").Replace("@DATA@", IO.Path.Combine(root, "data") & "\"))
        Next
        Return ws
    End Function

    ''' <summary>
    ''' The workstation as a module sees it: the current folder is ws, and Routines reads the desktop's hand-off files there.
    ''' </summary>
    Public Function Workstation(ByVal ws As String) As Routines
        ChDir(ws)
        Dim uv As New Routines
        uv.Get_Common_Block_File()
        Return uv
    End Function
End Module
