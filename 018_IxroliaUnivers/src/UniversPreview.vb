Imports System.Drawing.Printing

''' <summary>
''' The print preview the reports share: renders the Document's pages, pages and zooms through them,
''' prints them, and where allowed saves the report as text through the caller's event.
''' </summary>
Public Class UniversPreview
    Inherits Form

    Public Document As PrintDocument
    Public allowTextSave As Boolean
    Public progressMax As Integer
    Public progressPos As Integer

    Public Event saveAsTextFile(ByVal filename As String)
    Public Event abortSaveAs()

    Public Sub quitSaveAs()
    End Sub
End Class
