''' <summary>
''' The shared print preview: PrintFile previewing and printing a report text file, and save as text
''' through CancelSaveAs.
''' </summary>
Public Class PreviewTests

    ''' <summary>A three-page report text file with its embedded commands, as the value procedure writes it.</summary>
    Private Shared Function Report() As String
        Dim dir As String = TestData.NewFolder()
        Dim img As String = IO.Path.Combine(dir, "logo.png")
        ' A 4x4 bitmap is saved as a PNG so the IMAGE command on page one points at a file that
        ' really exists.
        Using b As New Drawing.Bitmap(4, 4)
            b.Save(img, Drawing.Imaging.ImageFormat.Png)
        End Using
        Dim file As String = IO.Path.Combine(dir, "report.txt")
        ' The Chr(12) form feeds split the text into three pages. Each page opens with embedded
        ' {{...}} commands (image, font size, landscape, font name), so the preview must get past
        ' each kind of command and still count three pages.
        IO.File.WriteAllText(file, "{{IMAGE," & img & ",300,100,200,100}}PAGE ONE" & vbLf & "line 2" & vbLf & Chr(12) &
                             "{{FONTSIZE,12}}PAGE TWO" & vbLf & Chr(12) & "{{LANDSCAPE}}{{FONTNAME,DejaVu Sans}}PAGE THREE" & vbLf)
        Return file
    End Function

    <Fact>
    Public Sub PrintFilePreviewsEveryPageOfTheReportThenDeletesIt()
        Dim file As String = Report()
        ' If no preview with pages is ever seen, -1 stays, so the assert fails instead of passing
        ' on a zero.
        Dim pages As Integer = -1
        ' Process_Print blocks in a modal preview. A WinForms timer keeps ticking inside that
        ' modal loop, so it can inspect the preview and close it.
        Dim t As New Windows.Forms.Timer With {.Interval = 200}
        AddHandler t.Tick, Sub()
                               For Each f As Windows.Forms.Form In Windows.Forms.Application.OpenForms
                                   Dim pv As UniversPreview = TryCast(f, UniversPreview)
                                   ' The preview is taken only once PageCount is above zero, so it
                                   ' is not closed while its pages are still being made.
                                   If pv IsNot Nothing AndAlso pv.PageCount > 0 Then
                                       ' The timer stops before Close so a later tick cannot
                                       ' record the count again or close a second time.
                                       t.Stop()
                                       pages = pv.PageCount
                                       pv.Close()
                                       Exit For
                                   End If
                               Next
                           End Sub
        t.Start()
        ' With "/YES" the run previews the file named by "/VALGEN=". The last assert checks that
        ' the file is deleted afterwards.
        Call New PrintFile("/YES", "/VALGEN=" & file).Process_Print()
        t.Dispose()
        Assert.Equal(3, pages)
        Assert.False(IO.File.Exists(file))
    End Sub

    ''' <summary>The default printer is CUPS' PDF printer, which writes each printout to ~/PDF.</summary>
    <Fact>
    Public Sub PrintFilePrintsTheReportToTheDefaultPrinter()
        Dim file As String = Report()
        ' TestData.Printout runs the print and returns the path of the printout it produced, which
        ' is read below as bytes.
        Dim pdf As String = TestData.Printout(Sub() Call New PrintFile("/PRINT", "/VALGEN=" & file).Process_Print())
        Assert.False(IO.File.Exists(file))
        Dim content As String = System.Text.Encoding.ASCII.GetString(IO.File.ReadAllBytes(pdf))
        ' Each page object carries /Type /Page. The \b stops /Pages, the page tree, from matching,
        ' so three matches means three printed pages.
        Assert.Equal(3, System.Text.RegularExpressions.Regex.Matches(content, "/Type\s*/Page\b").Count)
    End Sub

    <Fact>
    Public Sub SaveAsTextHandsTheFileToTheCallerAndWaitsForItsGenerator()
        Dim file As String = IO.Path.Combine(TestData.NewFolder(), "report.txt")
        Using pv As New UniversPreview
            pv.allowTextSave = True
            ' Reading Handle creates the form's window without showing it, so calls marshalled
            ' onto the form have a window to run on.
            Dim handle As IntPtr = pv.Handle
            AddHandler pv.saveAsTextFile, Sub(name)
                                              ' The file is written on a separate thread because
                                              ' SaveAsText waits until quitSaveAs is called, and
                                              ' this handler has to return first.
                                              Dim generator As New Threading.Thread(Sub()
                                                                                        IO.File.WriteAllText(name, "PAGE ONE")
                                                                                        ' quitSaveAs signals that the generator is done and
                                                                                        ' ends SaveAsText's wait. The file is complete by
                                                                                        ' then, so the assert can read it.
                                                                                        pv.quitSaveAs()
                                                                                    End Sub)
                                              generator.Start()
                                          End Sub
            pv.SaveAsText(file)
        End Using
        Assert.Equal("PAGE ONE", IO.File.ReadAllText(file))
    End Sub

    <Fact>
    Public Sub CancelWhileSavingAsTextRaisesAbortSaveAs()
        Dim aborted As Boolean
        Using pv As New UniversPreview
            pv.allowTextSave = True
            Dim handle As IntPtr = pv.Handle
            AddHandler pv.abortSaveAs, Sub() aborted = True
            AddHandler pv.saveAsTextFile, Sub(name)
                                              ' BeginInvoke defers the click until SaveAsText's
                                              ' wait is pumping messages. At that point the
                                              ' CancelSaveAs form is open and can be found.
                                              pv.BeginInvoke(New Windows.Forms.MethodInvoker(
                                                  Sub()
                                                      For Each f As Windows.Forms.Form In Windows.Forms.Application.OpenForms
                                                          If TypeOf f Is CancelSaveAs Then CType(f, CancelSaveAs).Cancel_Button.PerformClick() : Exit For
                                                      Next
                                                  End Sub))
                                          End Sub
            pv.SaveAsText(IO.Path.Combine(TestData.NewFolder(), "report.txt"))
        End Using
        ' Cancel on CancelSaveAs is what must raise abortSaveAs, and it is the only path here that
        ' sets aborted.
        Assert.True(aborted)
    End Sub
End Class
