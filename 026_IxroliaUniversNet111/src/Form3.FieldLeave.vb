' Handles the Leave event of the 38 Panel1 text boxes on Form3, sending each edited value to
' Update_Live_Data under that box's field number. Every handler takes one path: set the box back
' to white, stop if the text still equals that field's hold_textbox value, otherwise put the text
' in update_live_data_text, call Update_Live_Data with the field number, then read
' failed_range_check. A raised flag is cleared and the box turns red. An OK/Cancel prompt then
' either restores the held text (Cancel) or returns focus to the box (OK), while a clear flag sets
' something_changed. These shared form fields carry the value in and the result out, so the text
' must be assigned before the call and the flag read only after it. Boxes 1 to 20 share one
' handler that works out the field number from the sender, while boxes 21 to 38 each repeat the
' same steps with their names written in.
Option Explicit On


Partial Public Class Form3
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fields 1 to 20 leave as fields 21 to 38 do (Panel1_Textbox21_Leave): the field number is the
    ''' number of the textbox, and the held value is that field's hold_textbox.
    ''' </summary>
    Private Sub Panel1_Textbox1_to_20_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel1_Textbox1.Leave, Panel1_Textbox2.Leave, Panel1_Textbox3.Leave, Panel1_Textbox4.Leave, Panel1_Textbox5.Leave, Panel1_Textbox6.Leave, Panel1_Textbox7.Leave, Panel1_Textbox8.Leave, Panel1_Textbox9.Leave, Panel1_Textbox10.Leave, Panel1_Textbox11.Leave, Panel1_Textbox12.Leave, Panel1_Textbox13.Leave, Panel1_Textbox14.Leave, Panel1_Textbox15.Leave, Panel1_Textbox16.Leave, Panel1_Textbox17.Leave, Panel1_Textbox18.Leave, Panel1_Textbox19.Leave, Panel1_Textbox20.Leave
        ' The cast holds because the Handles clause lists only the twenty Panel1 text boxes, so
        ' sender is always one of them.
        Dim box As TextBox = CType(sender, TextBox)
        ' IndexOf returns the zero-based slot of the sender in an array laid out in the same order
        ' as the Handles clause, and adding one turns it into the field number; for example
        ' Panel1_Textbox7 sits at index 6, giving field 7.
        Dim field As Integer = Array.IndexOf(New TextBox() {Panel1_Textbox1, Panel1_Textbox2, Panel1_Textbox3, Panel1_Textbox4, Panel1_Textbox5, Panel1_Textbox6, Panel1_Textbox7, Panel1_Textbox8, Panel1_Textbox9, Panel1_Textbox10, Panel1_Textbox11, Panel1_Textbox12, Panel1_Textbox13, Panel1_Textbox14, Panel1_Textbox15, Panel1_Textbox16, Panel1_Textbox17, Panel1_Textbox18, Panel1_Textbox19, Panel1_Textbox20}, box) + 1
        ' The hold array is built in the same order, so indexing with field - 1 picks the matching
        ' value, e.g. field 7 reads slot 6, which is hold_textbox7; the array is rebuilt on each
        ' leave and so reflects the hold values as they stand at that moment.
        Dim hold As String = {hold_textbox1, hold_textbox2, hold_textbox3, hold_textbox4, hold_textbox5, hold_textbox6, hold_textbox7, hold_textbox8, hold_textbox9, hold_textbox10, hold_textbox11, hold_textbox12, hold_textbox13, hold_textbox14, hold_textbox15, hold_textbox16, hold_textbox17, hold_textbox18, hold_textbox19, hold_textbox20}(field - 1)
        Try
            ' Setting white first removes any red left from an earlier failed range check on this
            ' box, whatever the outcome of this leave.
            box.BackColor = Color.White
            ' Unchanged text skips Update_Live_Data and leaves something_changed as it is; under
            ' Visual Basic string comparison a hold value of Nothing also counts as equal to an
            ' empty box.
            If box.Text = hold Then
                Exit Sub
            End If
            ' The value reaches Update_Live_Data only through this shared field, because the call
            ' passes just the field number, so this assignment has to come first.
            update_live_data_text = box.Text  ' Update Univers
            Call Update_Live_Data(field)
            ' The flag is read only after the call returns and is cleared at once, so a raised
            ' flag does not carry over to the next box that is left.
            If failed_range_check = True Then
                failed_range_check = False
                box.BackColor = Color.Red
                ' The answer is kept in the form-level range_response, and only Cancel is tested;
                ' OK falls through to the refocus below.
                range_response = MsgBox("Data entered is outside of Range Check.  Please correct.", MsgBoxStyle.OKCancel)  ' vbCancel
                If range_response = MsgBoxResult.Cancel Then  ' Reset the Data in the Form to original value
                    box.BackColor = Color.White
                    ' Restoring the held text makes the box equal to hold again, so a later leave
                    ' without further edits exits at the comparison and sends nothing.
                    box.Text = hold
                    Exit Sub
                End If
                ' The red color stays until the next leave of this box sets it back to white at
                ' the top of the handler.
                box.Focus()  ' Set focus back to this field to re-enter correct data
                Exit Sub
            Else
                ' Only an accepted edit marks the form as changed; hold is not reassigned here, so
                ' later leaves still compare against the same held value.
                something_changed = True
            End If
        Catch ex As Exception
            ' The message is built from the computed field number, so it reads like those of the
            ' named handlers, e.g. "Panel1_Textbox7_Leave rtn failed: " followed by the exception
            ' text.
            MsgBox("Panel1_Textbox" & field & "_Leave rtn failed: " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Field 21 handler, with the same steps as the shared handler above but with the box and
    ''' hold_textbox21 written in directly; a change to the common flow has to be copied into each
    ''' numbered handler from 21 to 38 as well as the shared one.
    ''' </summary>
    Private Sub Panel1_Textbox21_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel1_Textbox21.Leave
        Try
            Panel1_Textbox21.BackColor = Color.White

            ' hold_textbox21 is the value this box is measured against; an unchanged box leaves
            ' without touching update_live_data_text or the flags.
            If Panel1_Textbox21.Text = hold_textbox21 Then
                Exit Sub
            End If

            update_live_data_text = Panel1_Textbox21.Text  ' Update Univers

            ' 21 is both this box's number and the field number sent to Update_Live_Data, and the
            ' two must match or the value would go under another field.
            Call Update_Live_Data(21)

            If failed_range_check = True Then
                failed_range_check = False

                Panel1_Textbox21.BackColor = Color.Red

                ' The prompt is modal, so the handler waits here for OK or Cancel before deciding
                ' whether to restore the text or return focus.
                range_response = MsgBox("Data entered is outside of Range Check.  Please correct.", MsgBoxStyle.OKCancel)  ' vbCancel

                If range_response = MsgBoxResult.Cancel Then  ' Reset the Data in the Form to original value
                    Panel1_Textbox21.BackColor = Color.White
                    Panel1_Textbox21.Text = hold_textbox21
                    Exit Sub
                End If

                Panel1_Textbox21.Focus()  ' Set focus back to this field to re-enter correct data
                Exit Sub
            Else
                something_changed = True
            End If

        Catch ex As Exception
            MsgBox("Panel1_Textbox21_Leave rtn failed: " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Field 22 handler; the box and hold_textbox22 are named in place rather than taken from
    ''' sender.
    ''' </summary>
    Private Sub Panel1_Textbox22_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel1_Textbox22.Leave
        Try
            Panel1_Textbox22.BackColor = Color.White

            If Panel1_Textbox22.Text = hold_textbox22 Then
                Exit Sub
            End If

            ' This is set before the call because Update_Live_Data(22) receives only the field
            ' number.
            update_live_data_text = Panel1_Textbox22.Text

            Call Update_Live_Data(22)

            If failed_range_check = True Then
                failed_range_check = False

                ' Red marks the rejected value and is undone either by Cancel below or by the
                ' white reset at the start of the next leave.
                Panel1_Textbox22.BackColor = Color.Red

                range_response = MsgBox("Data entered is outside of Range Check.  Please correct.", MsgBoxStyle.OKCancel)  ' vbCancel

                If range_response = MsgBoxResult.Cancel Then
                    Panel1_Textbox22.BackColor = Color.White
                    Panel1_Textbox22.Text = hold_textbox22
                    Exit Sub
                End If

                Panel1_Textbox22.Focus()
                Exit Sub
            Else
                something_changed = True
            End If

        Catch ex As Exception
            MsgBox("Panel1_Textbox22_Leave rtn failed: " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Field 23 handler; sender is not used because the Handles clause ties this method to
    ''' Panel1_Textbox23 alone.
    ''' </summary>
    Private Sub Panel1_Textbox23_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel1_Textbox23.Leave
        Try
            Panel1_Textbox23.BackColor = Color.White

            If Panel1_Textbox23.Text = hold_textbox23 Then
                Exit Sub
            End If

            update_live_data_text = Panel1_Textbox23.Text

            Call Update_Live_Data(23)

            If failed_range_check = True Then
                ' The flag is cleared before the prompt, so whichever button is chosen it is
                ' already false for the next check.
                failed_range_check = False

                Panel1_Textbox23.BackColor = Color.Red

                range_response = MsgBox("Data entered is outside of Range Check.  Please correct.", MsgBoxStyle.OKCancel)  ' vbCancel

                If range_response = MsgBoxResult.Cancel Then
                    Panel1_Textbox23.BackColor = Color.White
                    ' After Cancel the box shows hold_textbox23 again, and this leave does not set
                    ' something_changed.
                    Panel1_Textbox23.Text = hold_textbox23
                    Exit Sub
                End If

                Panel1_Textbox23.Focus()
                Exit Sub
            Else
                something_changed = True
            End If

        Catch ex As Exception
            MsgBox("Panel1_Textbox23_Leave rtn failed: " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Field 24 handler, with the same exits: unchanged text, a Cancel restore, an OK refocus, or
    ''' an accepted change.
    ''' </summary>
    Private Sub Panel1_Textbox24_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel1_Textbox24.Leave
        Try
            Panel1_Textbox24.BackColor = Color.White

            If Panel1_Textbox24.Text = hold_textbox24 Then
                Exit Sub
            End If

            update_live_data_text = Panel1_Textbox24.Text

            ' Field number 24 goes with the text already placed in update_live_data_text.
            Call Update_Live_Data(24)

            If failed_range_check = True Then
                failed_range_check = False

                Panel1_Textbox24.BackColor = Color.Red

                range_response = MsgBox("Data entered is outside of Range Check.  Please correct.", MsgBoxStyle.OKCancel)  ' vbCancel

                If range_response = MsgBoxResult.Cancel Then
                    Panel1_Textbox24.BackColor = Color.White
                    Panel1_Textbox24.Text = hold_textbox24
                    Exit Sub
                End If

                ' On OK the box keeps the rejected text and its red color, and focus returns to it
                ' for correction.
                Panel1_Textbox24.Focus()
                Exit Sub
            Else
                something_changed = True
            End If

        Catch ex As Exception
            MsgBox("Panel1_Textbox24_Leave rtn failed: " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Field 25 handler; like the others, it only shows an exception in a message box and then
    ''' returns normally.
    ''' </summary>
    Private Sub Panel1_Textbox25_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel1_Textbox25.Leave
        Try
            Panel1_Textbox25.BackColor = Color.White

            If Panel1_Textbox25.Text = hold_textbox25 Then
                Exit Sub
            End If

            update_live_data_text = Panel1_Textbox25.Text

            Call Update_Live_Data(25)

            ' A true flag here is the result for the value just sent as field 25.
            If failed_range_check = True Then
                failed_range_check = False

                Panel1_Textbox25.BackColor = Color.Red

                range_response = MsgBox("Data entered is outside of Range Check.  Please correct.", MsgBoxStyle.OKCancel)  ' vbCancel

                If range_response = MsgBoxResult.Cancel Then
                    Panel1_Textbox25.BackColor = Color.White
                    Panel1_Textbox25.Text = hold_textbox25
                    Exit Sub
                End If

                Panel1_Textbox25.Focus()
                Exit Sub
            Else
                something_changed = True
            End If

        Catch ex As Exception
            MsgBox("Panel1_Textbox25_Leave rtn failed: " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Field 26 handler, comparing against hold_textbox26.
    ''' </summary>
    Private Sub Panel1_Textbox26_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel1_Textbox26.Leave
        Try
            Panel1_Textbox26.BackColor = Color.White

            If Panel1_Textbox26.Text = hold_textbox26 Then
                Exit Sub
            End If

            update_live_data_text = Panel1_Textbox26.Text

            Call Update_Live_Data(26)

            If failed_range_check = True Then
                failed_range_check = False

                Panel1_Textbox26.BackColor = Color.Red

                range_response = MsgBox("Data entered is outside of Range Check.  Please correct.", MsgBoxStyle.OKCancel)  ' vbCancel

                If range_response = MsgBoxResult.Cancel Then
                    Panel1_Textbox26.BackColor = Color.White
                    Panel1_Textbox26.Text = hold_textbox26
                    Exit Sub
                End If

                Panel1_Textbox26.Focus()
                Exit Sub
            Else
                ' This line is reached only when the flag is clear, and something_changed is set
                ' here but never reset, so it stays true once any edit on these boxes has been
                ' accepted.
                something_changed = True
            End If

        Catch ex As Exception
            MsgBox("Panel1_Textbox26_Leave rtn failed: " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Field 27 handler; apart from the names, only the number in the Update_Live_Data call below
    ''' tells this copy apart from the others.
    ''' </summary>
    Private Sub Panel1_Textbox27_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel1_Textbox27.Leave
        Try
            Panel1_Textbox27.BackColor = Color.White

            If Panel1_Textbox27.Text = hold_textbox27 Then
                Exit Sub
            End If

            update_live_data_text = Panel1_Textbox27.Text

            Call Update_Live_Data(27)

            If failed_range_check = True Then
                failed_range_check = False

                Panel1_Textbox27.BackColor = Color.Red

                range_response = MsgBox("Data entered is outside of Range Check.  Please correct.", MsgBoxStyle.OKCancel)  ' vbCancel

                ' Only MsgBoxResult.Cancel is acted on; OK leads to the refocus below.
                If range_response = MsgBoxResult.Cancel Then
                    Panel1_Textbox27.BackColor = Color.White
                    Panel1_Textbox27.Text = hold_textbox27
                    Exit Sub
                End If

                Panel1_Textbox27.Focus()
                Exit Sub
            Else
                something_changed = True
            End If

        Catch ex As Exception
            MsgBox("Panel1_Textbox27_Leave rtn failed: " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Field 28 handler.
    ''' </summary>
    Private Sub Panel1_Textbox28_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel1_Textbox28.Leave
        Try
            Panel1_Textbox28.BackColor = Color.White

            ' For example, leaving the box with the same text as hold_textbox28 returns right
            ' here, and Update_Live_Data(28) is not called.
            If Panel1_Textbox28.Text = hold_textbox28 Then
                Exit Sub
            End If

            update_live_data_text = Panel1_Textbox28.Text

            Call Update_Live_Data(28)

            If failed_range_check = True Then
                failed_range_check = False

                Panel1_Textbox28.BackColor = Color.Red

                range_response = MsgBox("Data entered is outside of Range Check.  Please correct.", MsgBoxStyle.OKCancel)  ' vbCancel

                If range_response = MsgBoxResult.Cancel Then
                    Panel1_Textbox28.BackColor = Color.White
                    Panel1_Textbox28.Text = hold_textbox28
                    Exit Sub
                End If

                Panel1_Textbox28.Focus()
                Exit Sub
            Else
                something_changed = True
            End If

        Catch ex As Exception
            MsgBox("Panel1_Textbox28_Leave rtn failed: " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Field 29 handler.
    ''' </summary>
    Private Sub Panel1_Textbox29_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel1_Textbox29.Leave
        Try
            Panel1_Textbox29.BackColor = Color.White

            If Panel1_Textbox29.Text = hold_textbox29 Then
                Exit Sub
            End If

            update_live_data_text = Panel1_Textbox29.Text

            Call Update_Live_Data(29)

            ' The flag is tested only after Update_Live_Data(29) has run, which is why the test
            ' follows the call.
            If failed_range_check = True Then
                failed_range_check = False

                Panel1_Textbox29.BackColor = Color.Red

                range_response = MsgBox("Data entered is outside of Range Check.  Please correct.", MsgBoxStyle.OKCancel)  ' vbCancel

                If range_response = MsgBoxResult.Cancel Then
                    Panel1_Textbox29.BackColor = Color.White
                    Panel1_Textbox29.Text = hold_textbox29
                    Exit Sub
                End If

                Panel1_Textbox29.Focus()
                Exit Sub
            Else
                something_changed = True
            End If

        Catch ex As Exception
            MsgBox("Panel1_Textbox29_Leave rtn failed: " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Field 30 handler.
    ''' </summary>
    Private Sub Panel1_Textbox30_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel1_Textbox30.Leave
        Try
            Panel1_Textbox30.BackColor = Color.White

            If Panel1_Textbox30.Text = hold_textbox30 Then
                Exit Sub
            End If

            update_live_data_text = Panel1_Textbox30.Text

            Call Update_Live_Data(30)

            If failed_range_check = True Then
                failed_range_check = False

                Panel1_Textbox30.BackColor = Color.Red

                range_response = MsgBox("Data entered is outside of Range Check.  Please correct.", MsgBoxStyle.OKCancel)  ' vbCancel

                If range_response = MsgBoxResult.Cancel Then
                    Panel1_Textbox30.BackColor = Color.White
                    Panel1_Textbox30.Text = hold_textbox30
                    Exit Sub
                End If

                ' Focus goes back to Panel1_Textbox30, so its next leave repeats the check with
                ' whatever is typed then.
                Panel1_Textbox30.Focus()
                Exit Sub
            Else
                something_changed = True
            End If

        Catch ex As Exception
            MsgBox("Panel1_Textbox30_Leave rtn failed: " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Field 31 handler.
    ''' </summary>
    Private Sub Panel1_Textbox31_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel1_Textbox31.Leave
        Try
            Panel1_Textbox31.BackColor = Color.White

            If Panel1_Textbox31.Text = hold_textbox31 Then
                Exit Sub
            End If

            ' The shared field now holds field 31's text until the next handler overwrites it.
            update_live_data_text = Panel1_Textbox31.Text

            Call Update_Live_Data(31)

            If failed_range_check = True Then
                failed_range_check = False

                Panel1_Textbox31.BackColor = Color.Red

                range_response = MsgBox("Data entered is outside of Range Check.  Please correct.", MsgBoxStyle.OKCancel)  ' vbCancel

                If range_response = MsgBoxResult.Cancel Then
                    Panel1_Textbox31.BackColor = Color.White
                    Panel1_Textbox31.Text = hold_textbox31
                    Exit Sub
                End If

                Panel1_Textbox31.Focus()
                Exit Sub
            Else
                something_changed = True
            End If

        Catch ex As Exception
            MsgBox("Panel1_Textbox31_Leave rtn failed: " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Field 32 handler.
    ''' </summary>
    Private Sub Panel1_Textbox32_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel1_Textbox32.Leave
        Try
            Panel1_Textbox32.BackColor = Color.White

            If Panel1_Textbox32.Text = hold_textbox32 Then
                Exit Sub
            End If

            update_live_data_text = Panel1_Textbox32.Text

            Call Update_Live_Data(32)

            If failed_range_check = True Then
                failed_range_check = False

                Panel1_Textbox32.BackColor = Color.Red

                range_response = MsgBox("Data entered is outside of Range Check.  Please correct.", MsgBoxStyle.OKCancel)  ' vbCancel

                If range_response = MsgBoxResult.Cancel Then
                    Panel1_Textbox32.BackColor = Color.White
                    ' Restoring hold_textbox32 brings the box back to its held value; the value
                    ' already passed to Update_Live_Data(32) is not sent again here.
                    Panel1_Textbox32.Text = hold_textbox32
                    Exit Sub
                End If

                Panel1_Textbox32.Focus()
                Exit Sub
            Else
                something_changed = True
            End If

        Catch ex As Exception
            MsgBox("Panel1_Textbox32_Leave rtn failed: " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Field 33 handler, with the same five steps: reset the color, compare, send, check, then
    ''' prompt or mark changed.
    ''' </summary>
    Private Sub Panel1_Textbox33_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel1_Textbox33.Leave
        Try
            Panel1_Textbox33.BackColor = Color.White

            If Panel1_Textbox33.Text = hold_textbox33 Then
                Exit Sub
            End If

            update_live_data_text = Panel1_Textbox33.Text

            Call Update_Live_Data(33)

            If failed_range_check = True Then
                failed_range_check = False

                Panel1_Textbox33.BackColor = Color.Red

                range_response = MsgBox("Data entered is outside of Range Check.  Please correct.", MsgBoxStyle.OKCancel)  ' vbCancel

                If range_response = MsgBoxResult.Cancel Then
                    Panel1_Textbox33.BackColor = Color.White
                    Panel1_Textbox33.Text = hold_textbox33
                    Exit Sub
                End If

                ' OK sends the user back to this box with the red color still showing.
                Panel1_Textbox33.Focus()
                Exit Sub
            Else
                something_changed = True
            End If

        Catch ex As Exception
            MsgBox("Panel1_Textbox33_Leave rtn failed: " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Field 34 handler.
    ''' </summary>
    Private Sub Panel1_Textbox34_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel1_Textbox34.Leave
        Try
            Panel1_Textbox34.BackColor = Color.White

            If Panel1_Textbox34.Text = hold_textbox34 Then
                Exit Sub
            End If

            update_live_data_text = Panel1_Textbox34.Text

            ' 34 is sent as the field number, and the text for it is already in
            ' update_live_data_text.
            Call Update_Live_Data(34)

            If failed_range_check = True Then
                failed_range_check = False

                Panel1_Textbox34.BackColor = Color.Red

                range_response = MsgBox("Data entered is outside of Range Check.  Please correct.", MsgBoxStyle.OKCancel)  ' vbCancel

                If range_response = MsgBoxResult.Cancel Then
                    Panel1_Textbox34.BackColor = Color.White
                    Panel1_Textbox34.Text = hold_textbox34
                    Exit Sub
                End If

                Panel1_Textbox34.Focus()
                Exit Sub
            Else
                something_changed = True
            End If

        Catch ex As Exception
            MsgBox("Panel1_Textbox34_Leave rtn failed: " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Field 35 handler; the exception message below names this box, so a failure can be traced to
    ''' field 35.
    ''' </summary>
    Private Sub Panel1_Textbox35_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel1_Textbox35.Leave
        Try
            Panel1_Textbox35.BackColor = Color.White

            If Panel1_Textbox35.Text = hold_textbox35 Then
                Exit Sub
            End If

            update_live_data_text = Panel1_Textbox35.Text

            Call Update_Live_Data(35)

            If failed_range_check = True Then
                failed_range_check = False

                Panel1_Textbox35.BackColor = Color.Red

                range_response = MsgBox("Data entered is outside of Range Check.  Please correct.", MsgBoxStyle.OKCancel)  ' vbCancel

                If range_response = MsgBoxResult.Cancel Then
                    Panel1_Textbox35.BackColor = Color.White
                    Panel1_Textbox35.Text = hold_textbox35
                    Exit Sub
                End If

                Panel1_Textbox35.Focus()
                Exit Sub
            Else
                something_changed = True
            End If

        Catch ex As Exception
            MsgBox("Panel1_Textbox35_Leave rtn failed: " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Field 36 handler.
    ''' </summary>
    Private Sub Panel1_Textbox36_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel1_Textbox36.Leave
        Try
            Panel1_Textbox36.BackColor = Color.White

            If Panel1_Textbox36.Text = hold_textbox36 Then
                Exit Sub
            End If

            update_live_data_text = Panel1_Textbox36.Text

            Call Update_Live_Data(36)

            ' When the flag is false, the Else branch marks the form changed instead of prompting.
            If failed_range_check = True Then
                failed_range_check = False

                Panel1_Textbox36.BackColor = Color.Red

                range_response = MsgBox("Data entered is outside of Range Check.  Please correct.", MsgBoxStyle.OKCancel)  ' vbCancel

                If range_response = MsgBoxResult.Cancel Then
                    Panel1_Textbox36.BackColor = Color.White
                    Panel1_Textbox36.Text = hold_textbox36
                    Exit Sub
                End If

                Panel1_Textbox36.Focus()
                Exit Sub
            Else
                something_changed = True
            End If

        Catch ex As Exception
            MsgBox("Panel1_Textbox36_Leave rtn failed: " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Field 37 handler.
    ''' </summary>
    Private Sub Panel1_Textbox37_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel1_Textbox37.Leave
        Try
            Panel1_Textbox37.BackColor = Color.White

            If Panel1_Textbox37.Text = hold_textbox37 Then
                Exit Sub
            End If

            update_live_data_text = Panel1_Textbox37.Text

            Call Update_Live_Data(37)

            If failed_range_check = True Then
                failed_range_check = False

                Panel1_Textbox37.BackColor = Color.Red

                range_response = MsgBox("Data entered is outside of Range Check.  Please correct.", MsgBoxStyle.OKCancel)  ' vbCancel

                If range_response = MsgBoxResult.Cancel Then
                    Panel1_Textbox37.BackColor = Color.White
                    ' Cancel restores hold_textbox37 and the white color, leaving the box as it
                    ' was before the edit.
                    Panel1_Textbox37.Text = hold_textbox37
                    Exit Sub
                End If

                Panel1_Textbox37.Focus()
                Exit Sub
            Else
                something_changed = True
            End If

        Catch ex As Exception
            MsgBox("Panel1_Textbox37_Leave rtn failed: " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Field 38 handler, the last box in the set.
    ''' </summary>
    Private Sub Panel1_Textbox38_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel1_Textbox38.Leave
        Try
            Panel1_Textbox38.BackColor = Color.White

            If Panel1_Textbox38.Text = hold_textbox38 Then
                Exit Sub
            End If

            update_live_data_text = Panel1_Textbox38.Text

            Call Update_Live_Data(38)

            If failed_range_check = True Then
                failed_range_check = False

                Panel1_Textbox38.BackColor = Color.Red

                range_response = MsgBox("Data entered is outside of Range Check.  Please correct.", MsgBoxStyle.OKCancel)  ' vbCancel

                If range_response = MsgBoxResult.Cancel Then
                    Panel1_Textbox38.BackColor = Color.White
                    Panel1_Textbox38.Text = hold_textbox38
                    Exit Sub
                End If

                Panel1_Textbox38.Focus()
                Exit Sub
            Else
                something_changed = True
            End If

        Catch ex As Exception
            ' The Catch shows the full exception text and returns, and it neither restores the box
            ' nor sets something_changed.
            MsgBox("Panel1_Textbox38_Leave rtn failed: " & ex.ToString)
        End Try
    End Sub


End Class
