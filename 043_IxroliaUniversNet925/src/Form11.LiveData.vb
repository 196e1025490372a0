' Displays running counts from record processing and writes one edited field value back into a
' fixed-layout card buffer. Update_Display copies shared counters into labels and repaints the
' form. Update_Live_Data and Update_Live_LData both take the text in update_live_data_text,
' convert it according to the field type in form1.nf_type, and splice it into a buffer at nf_pos
' for nf_size characters. The first writes into form1.rtn.DBuf and the second into LBuf. The card
' and field come from which_card and which_factor, so both must be set before either update is
' called. The five buttons each start one processing routine.
Imports UniversRTns.Routines

Partial Public Class Form11
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Parcel numbers that are zero or negative show as blank, but the counter arrays are shown as
    ''' they are, so a zero count shows as "0". Each array is shown only over its own index range: 1
    ''' to 5 for UpdatedSubCardCount, 2 to 10 for Missing and SeriesCardCount, 1 to 10 for Deleted,
    ''' RecordCount and PPN2Count.
    ''' </summary>
    Sub Update_Display()
        Try
            ' For example, a Parcel of 0 clears the label, while 125 shows "125".
            If (Parcel > 0) Then
                Lbl_Processing_PPN.Text = Parcel
            Else
                Lbl_Processing_PPN.Text = ""
            End If
            If (ResParcel > 0) Then
                Me.Lbl_Res_Parcels.Text = ResParcel
            Else
                Me.Lbl_Res_Parcels.Text = ""
            End If
            If (ComParcel > 0) Then
                Me.Lbl_Com_Parcels.Text = ComParcel
            Else
                Me.Lbl_Com_Parcels.Text = ""
            End If
            'Update counters
            Me.Lbl_UpdatedSubCardCount1.Text = UpdatedSubCardCount(1)
            Me.Lbl_UpdatedSubCardCount2.Text = UpdatedSubCardCount(2)
            Me.Lbl_UpdatedSubCardCount3.Text = UpdatedSubCardCount(3)
            Me.Lbl_UpdatedSubCardCount4.Text = UpdatedSubCardCount(4)
            Me.Lbl_UpdatedSubCardCount5.Text = UpdatedSubCardCount(5)
            '11/06/1997 - add the checks for missing and ghost records
            Me.Lbl_Missing2.Text = Missing(2)
            Me.Lbl_Missing3.Text = Missing(3)
            Me.Lbl_Missing4.Text = Missing(4)
            Me.Lbl_Missing5.Text = Missing(5)
            Me.Lbl_Missing6.Text = Missing(6)
            Me.Lbl_Missing7.Text = Missing(7)
            Me.Lbl_Missing8.Text = Missing(8)
            Me.Lbl_Missing9.Text = Missing(9)
            Me.Lbl_Missing10.Text = Missing(10)
            Me.Lbl_Ghost1.Text = Deleted(1)
            Me.Lbl_Ghost2.Text = Deleted(2)
            Me.Lbl_Ghost3.Text = Deleted(3)
            Me.Lbl_Ghost4.Text = Deleted(4)
            Me.Lbl_Ghost5.Text = Deleted(5)
            Me.Lbl_Ghost6.Text = Deleted(6)
            Me.Lbl_Ghost7.Text = Deleted(7)
            Me.Lbl_Ghost8.Text = Deleted(8)
            Me.Lbl_Ghost9.Text = Deleted(9)
            Me.Lbl_Ghost10.Text = Deleted(10)

            Me.Lbl_ODBC_Record_Count1.Text = RecordCount(1)
            Me.Lbl_ODBC_Record_Count2.Text = RecordCount(2)
            Me.Lbl_ODBC_Record_Count3.Text = RecordCount(3)
            Me.Lbl_ODBC_Record_Count4.Text = RecordCount(4)
            Me.Lbl_ODBC_Record_Count5.Text = RecordCount(5)
            Me.Lbl_ODBC_Record_Count6.Text = RecordCount(6)
            Me.Lbl_ODBC_Record_Count7.Text = RecordCount(7)
            Me.Lbl_ODBC_Record_Count8.Text = RecordCount(8)
            Me.Lbl_ODBC_Record_Count9.Text = RecordCount(9)
            Me.Lbl_ODBC_Record_Count10.Text = RecordCount(10)

            Me.Lbl_ODBC_PPN_2_1.Text = PPN2Count(1)
            Me.Lbl_ODBC_PPN_2_2.Text = PPN2Count(2)
            Me.Lbl_ODBC_PPN_2_3.Text = PPN2Count(3)
            Me.Lbl_ODBC_PPN_2_4.Text = PPN2Count(4)
            Me.Lbl_ODBC_PPN_2_5.Text = PPN2Count(5)
            Me.Lbl_ODBC_PPN_2_6.Text = PPN2Count(6)
            Me.Lbl_ODBC_PPN_2_7.Text = PPN2Count(7)
            Me.Lbl_ODBC_PPN_2_8.Text = PPN2Count(8)
            Me.Lbl_ODBC_PPN_2_9.Text = PPN2Count(9)
            Me.Lbl_ODBC_PPN_2_10.Text = PPN2Count(10)

            Me.Lbl_ODBC_Series_Card2.Text = SeriesCardCount(2)
            Me.Lbl_ODBC_Series_Card3.Text = SeriesCardCount(3)
            Me.Lbl_ODBC_Series_Card4.Text = SeriesCardCount(4)
            Me.Lbl_ODBC_Series_Card5.Text = SeriesCardCount(5)
            Me.Lbl_ODBC_Series_Card6.Text = SeriesCardCount(6)
            Me.Lbl_ODBC_Series_Card7.Text = SeriesCardCount(7)
            Me.Lbl_ODBC_Series_Card8.Text = SeriesCardCount(8)
            Me.Lbl_ODBC_Series_Card9.Text = SeriesCardCount(9)
            Me.Lbl_ODBC_Series_Card10.Text = SeriesCardCount(10)

            ' Only index 2 of SeqNoCount has a label.
            Me.Lbl_ODBC_Sequence_Nr2.Text = SeqNoCount(2)

            ' Refresh repaints the form and its labels at once instead of waiting for the next
            ' paint message. It is skipped if any assignment above throws.
            Me.Refresh()
        Catch ex As Exception
            ' The error is shown and not rethrown, so the caller carries on after the dialog is
            ' closed.
            MsgBox("Update_Display rtn failed: " & ex.ToString)
        End Try
    End Sub

    Sub Update_Live_Data()

        Dim data As String
        Dim INData As String
        Dim single_data As String
        Dim double_data As String
        Dim another_double_data As String
        Dim true_integer_data As String
        Dim year As String


        Try
            ' In Visual Basic, a string compared with Nothing by = also matches "". So an empty or
            ' unset card buffer exits here, and a field is only written into a record that already
            ' has content.
            data = form1.rtn.DBuf(which_card)
            If data = Nothing Then Exit Sub
            ' The layout tables are zero-based while the card and factor are one-based. For
            ' example, which_card 2 and which_factor 3 read nf_type(1, 2). A type value not listed
            ' below leaves the buffer unchanged without any message.
            Select Case (form1.nf_type(which_card - 1, which_factor - 1))

                'Alpha Data
                Case 1

                    'There was a space on each mem alpha field in the scr.
                    'Therefore, it left the text box with that space (3/14/97)
                    update_live_data_text = RTrim(update_live_data_text)
                    ' A Mid$ assignment never changes the buffer length and replaces no more
                    ' characters than the new text has. Bringing the trimmed text to nf_size
                    ' before the assignment keeps leftover characters of the old value from
                    ' staying in the field.
                    update_live_data_text = Pad_With_Nulls(update_live_data_text, form1.nf_size(which_card - 1, which_factor - 1))

                    'Insert data into array for later update
                    Mid$(form1.rtn.DBuf(which_card), form1.nf_pos(which_card - 1, which_factor - 1), _
                        form1.nf_size(which_card - 1, which_factor - 1)) = update_live_data_text

                    'Integer data
                Case 2

                    ' CShort throws for non-numeric text or values outside -32768 to 32767, for
                    ' example "40000". The conversion runs before Mid$, so on failure the buffer
                    ' keeps its old bytes.
                    INData = Convert_Integer_to_String(CShort(update_live_data_text))

                    Mid$(form1.rtn.DBuf(which_card), form1.nf_pos(which_card - 1, which_factor - 1), _
                        form1.nf_size(which_card - 1, which_factor - 1)) = INData

                'Single real data
                Case 3
                    ' CSng parses the text using the current culture's number format.
                    single_data = Convert_Single_to_String(CSng(update_live_data_text))
                    Mid$(form1.rtn.DBuf(which_card), form1.nf_pos(which_card - 1, which_factor - 1), _
                        form1.nf_size(which_card - 1, which_factor - 1)) = single_data

                'Double real data
                Case 4
                    double_data = Convert_Double_to_String(CDbl(update_live_data_text))

                    another_double_data = Mid(form1.rtn.DBuf(1), 4, 6)

                    Mid$(form1.rtn.DBuf(which_card), form1.nf_pos(which_card - 1, which_factor - 1), _
                        form1.nf_size(which_card - 1, which_factor - 1)) = double_data

                'Character data
                Case 5, 7

                    ' CByte accepts 0 to 255, and Chr turns the value into one character, so "65"
                    ' is stored as "A". Only that one character is replaced, even when nf_size is
                    ' larger.
                    Mid$(form1.rtn.DBuf(which_card), form1.nf_pos(which_card - 1, which_factor - 1), _
                        form1.nf_size(which_card - 1, which_factor - 1)) = Chr(CByte(update_live_data_text))

                'True integer data
                Case 9
                    ' CInt accepts the 32-bit range and rounds fractional text to the nearest even
                    ' integer, so "2.5" becomes 2.
                    true_integer_data = Convert_True_Integer_to_String(CInt(update_live_data_text))

                    Mid$(form1.rtn.DBuf(which_card), form1.nf_pos(which_card - 1, which_factor - 1), _
                        form1.nf_size(which_card - 1, which_factor - 1)) = true_integer_data
            End Select

        Catch ex As Exception
            ' Every conversion happens before its Mid$ statement, so a failed conversion shows
            ' this message and leaves the field as it was.
            MsgBox("Update_Live_Data rtn failed: " & ex.ToString)
        End Try
        Exit Sub

    End Sub

    ''' <summary>
    ''' Performs the same type dispatch as Update_Live_Data, but against LBuf, while still using
    ''' form1's position, size and type tables. LBuf records must therefore follow the same field
    ''' layout, and a change to one routine's field handling needs the same change in the other.
    ''' </summary>
    Sub Update_Live_LData()

        Dim data As String
        Dim INData As String
        Dim single_data As String
        Dim double_data As String
        Dim another_double_data As String
        Dim true_integer_data As String
        Dim year As String

        Try

            data = LBuf(which_card)
            ' An empty or unset LBuf entry exits here, just as in the DBuf version.
            If data = Nothing Then Exit Sub
            Select Case (form1.nf_type(which_card - 1, which_factor - 1))

                'Alpha Data
                Case 1

                    'There was a space on each mem alpha field in the scr.
                    'Therefore, it left the text box with that space (3/14/97)
                    update_live_data_text = RTrim(update_live_data_text)
                    update_live_data_text = Pad_With_Nulls(update_live_data_text, form1.nf_size(which_card - 1, which_factor - 1))

                    'Insert data into array for later update
                    Mid$(LBuf(which_card), form1.nf_pos(which_card - 1, which_factor - 1), _
                        form1.nf_size(which_card - 1, which_factor - 1)) = update_live_data_text

                    'Integer data
                Case 2

                    ' The same conversion rules apply as for DBuf. An out-of-range value reaches
                    ' the Catch block before anything is written.
                    INData = Convert_Integer_to_String(CShort(update_live_data_text))

                    Mid$(LBuf(which_card), form1.nf_pos(which_card - 1, which_factor - 1), _
                        form1.nf_size(which_card - 1, which_factor - 1)) = INData

                    'Single real data
                Case 3
                    single_data = Convert_Single_to_String(CSng(update_live_data_text))

                    Mid$(LBuf(which_card), form1.nf_pos(which_card - 1, which_factor - 1), _
                        form1.nf_size(which_card - 1, which_factor - 1)) = single_data

                    'Double real data
                Case 4
                    double_data = Convert_Double_to_String(CDbl(update_live_data_text))

                    another_double_data = Mid(LBuf(1), 4, 6)

                    Mid$(LBuf(which_card), form1.nf_pos(which_card - 1, which_factor - 1), _
                        form1.nf_size(which_card - 1, which_factor - 1)) = double_data

                    'Character data
                Case 5, 7

                    ' A value of 256 or more overflows in CByte and is reported below.
                    Mid$(LBuf(which_card), form1.nf_pos(which_card - 1, which_factor - 1), _
                        form1.nf_size(which_card - 1, which_factor - 1)) = Chr(CByte(update_live_data_text))

                    'True integer data
                Case 9
                    true_integer_data = Convert_True_Integer_to_String(CInt(update_live_data_text))

                    Mid$(LBuf(which_card), form1.nf_pos(which_card - 1, which_factor - 1), _
                        form1.nf_size(which_card - 1, which_factor - 1)) = true_integer_data
            End Select

        Catch ex As Exception
            ' The exception text names this routine so that it can be told apart from failures in
            ' the DBuf version.
            MsgBox("Update_Live_LData rtn failed: " & ex.ToString)
        End Try

        Exit Sub


    End Sub

    ''' <summary>
    ''' Each button runs its routine directly inside the click handler, so the form stays busy until
    ''' that routine returns.
    ''' </summary>
    Private Sub Button_Do1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button_Do1.Click
        Update_Last_PPN()
    End Sub

    Private Sub Button_Do2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button_Do2.Click
        Update_Sub_Card_Counts()
    End Sub

    Private Sub Button_Do3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button_Do3.Click
        Create_Missing_Cards()
    End Sub

    Private Sub Button_Do4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button_Do4.Click
        Delete_Ghost_Records()
    End Sub

    Private Sub Button_Do5_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button_Do5.Click
        ODBC_Keys()
    End Sub

End Class
