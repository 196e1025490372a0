' Lists the saved recap files and loads the one the user clicks into the owning panel. When the
' form loads, Load_Table looks for files named UVRECAP.S00 to UVRECAP.S99 in mainform.MyPath and
' shows each path with its first line. A click takes the path back out of the list text and reads
' the file's date and time line. It then copies the remaining lines into mainform.data_collection,
' sets data_max and enables the detail and summary buttons.
Imports System.text
Imports System.IO
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.Runtime.Serialization.Formatters.Binary

Public Class RecapList
    ''' <summary>
    ''' The owning panel gives the folder path and receives the loaded data and button states.
    ''' </summary>
    Dim mainform As Panel
    Dim sr As StreamReader
    Public Sub New(ByVal win As Panel)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        mainform = win
        Label3.Text = mainform.rtn.z_user_name
    End Sub


    Private Sub Form2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Load_Table()

    End Sub

    Private Sub Load_Table()

        Dim thisDate As String
        Try
            Dim x As Integer
            ListBox1.Items.Clear()
            ListBox1.BeginUpdate()
            ' The suffix always has two digits, so x = 7 checks UVRECAP.S07.
            For x = 0 To 99
                If File.Exists(mainform.MyPath & "\UVRECAP.S" & Format(x, "00")) Then
                    sr = New StreamReader(mainform.MyPath & "\UVRECAP.S" & Format(x, "00"))

                    thisDate = sr.ReadLine
                    sr.Close()
                    ' The click handler finds the path as the text before the first comma in this
                    ' entry.
                    ListBox1.Items.Add(mainform.MyPath & "\UVRECAP.S" & Format(x, "00") & ",  File Datetime Stamp = " & thisDate)
                End If
            Next x
            ListBox1.EndUpdate()

        Catch ex As Exception
            MsgBox("Load_Table rtn failed: " & ex.ToString())
        End Try

    End Sub

    Private Sub Button_Quit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Quit.Click
        Me.Close()
    End Sub

    Private Sub ListBox1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.Click
        Try
            If ListBox1.SelectedItem = Nothing Then
                Return
            End If
            Dim x As Integer
            Dim linex As String
            Dim thisDate As String
            linex = ListBox1.SelectedItem.ToString()
            x = InStr(linex, ",")
            If x = 0 Then
                MsgBox("No previous Recap Files Loaded", MsgBoxStyle.Exclamation, "Recap Selection")
                Me.Close()
            End If
            thisDate = Mid(linex, 1, x - 1)
            sr = New StreamReader(thisDate)
            linex = sr.ReadLine()
            ' The first line holds the date and time split at its first comma: the date is left of
            ' it and the time is right of it.
            x = InStr(linex, ",")
            mainform.File_DateString = Mid(linex, 1, x - 1)
            mainform.File_TimeString = Mid(linex, x + 1)
            Dim y As Integer = 0
            While sr.Peek() >= 0
                mainform.data_collection(y) = sr.ReadLine

                y = y + 1
            End While
            sr.Close()
            ' data_max is the last index filled, so 5 data lines give 4 and no data lines give -1.
            mainform.data_max = y - 1
            mainform.loaded_data_collection = True
            mainform.Button_Start_Recap.Enabled = False
            mainform.Button_View_Detail.Enabled = True
            mainform.Button_View_Summary.Enabled = True
            Me.Close()
            MsgBox("Recap File Loaded", MsgBoxStyle.Information, "Recap Selection")
        Catch ex As Exception
            MsgBox("ListBox1_Click rtn failed: " & ex.ToString())
        Finally
            ' This also closes the reader when an exception stops the read partway.
            If sr IsNot Nothing Then
                sr.Close()
            End If
        End Try
    End Sub

End Class
