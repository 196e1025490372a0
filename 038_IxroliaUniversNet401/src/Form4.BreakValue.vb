Partial Public Class Form4
    Inherits System.Windows.Forms.Form

    Private Sub Right_Align_String_Break_Value()

        Try

            For S = 1 To Len(StringBreak)
                ' Nulls become spaces first so RTrim also removes trailing nulls.
                If Asc(Mid(StringBreak, S, 1)) = 0 Then Mid(StringBreak, S, 1) = Chr(32)
            Next S
            StringBreak = RTrim(StringBreak)
            PadLength = 30 - Len(StringBreak)
            ' Over 30 characters would make PadLength negative; such a label is left
            ' trimmed but unpadded.
            If PadLength < 0 Then PadLength = 0
            StringBreak = StrDup(PadLength, Chr(32)) + StringBreak

        Catch ex As Exception

            MsgBox("Right_Align_String_Break_Value rtn failed: " & ex.ToString)

        End Try

    End Sub

End Class
