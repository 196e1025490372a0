''' <summary>
''' Shared code that every job rests on: the parameter files.
''' </summary>
Public Class SharedTests

    <Fact>
    Public Sub ParameterFileTakesFirstKeyValueMatch()
        Dim dir As String = TestData.NewFolder()
        IO.File.WriteAllText(IO.Path.Combine(dir, "UNIVERS.INI"), "EXE_PATH=C:\EXE\" & vbCrLf & "USER_NAME=Town Office  " & vbCrLf & "USER_NAME=Other" & vbCrLf & "DATA_PATH = X" & vbCrLf)
        Dim uv As New Routines
        Assert.Equal("Town Office", uv.Get_Univers_Parameter_File(dir, "UNIVERS.INI", "USER_NAME"))
        Assert.Null(uv.Get_Univers_Parameter_File(dir, "UNIVERS.INI", "DATA_PATH"))
        Assert.Throws(Of ApplicationException)(Function() uv.Get_Univers_Parameter_File(dir, "NONE.INI", "X"))
    End Sub
End Class
