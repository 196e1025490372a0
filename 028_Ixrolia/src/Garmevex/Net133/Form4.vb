' Lets the user view and change report generator options that are kept inside one fixed-width
' record string, main_form.tblIdx.indexRec(main_form.ul). On load the record is decoded into the
' ud_opt_* fields, the controls are filled from those fields, and the change flag is cleared.
' Leave and SelectedValueChanged handlers copy a control back into its field only when the value
' differs, and then set something_changed. Save re-encodes the fields into the record at the same
' character positions, and closing while the flag is set asks before the edits are dropped. The
' card and item lists are built from the names and counts held in main_form.sel.
Namespace Univers.Net133
Public Class Form4
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The owning Form1. It supplies the options record (tblIdx.indexRec at index ul) and the card
    ''' and field names (sel) that fill the combo boxes.
    ''' </summary>
    Private main_form As Form1

    ''' <summary>
    ''' The caller must pass its Form1 because Load reads the record through main_form right away. A
    ''' Nothing here would make every record access fail.
    ''' </summary>
    Public Sub New(ByVal f As Form1)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        main_form = f

    End Sub

    ''' <summary>
    ''' A working copy of the options, decoded from the record by Update_UD_Opt_Items_From_Table.
    ''' The Leave and SelectedValueChanged handlers change them, and only
    ''' Update_UD_Opt_Items_To_Table writes them back. The Byte fields are stored in the record as
    ''' the single character with that code, so cpi 12 becomes Chr(12), not the text "12".
    ''' </summary>
    Friend ud_opt_page_in_corner As Byte
    Friend ud_opt_cpi As Byte
    Friend ud_opt_lpi As Byte
    ''' <summary>
    ''' Stored as four characters formatted "00.0", so 7.5 is written as "07.5".
    ''' </summary>
    Friend ud_opt_ipp As Single
    Friend ud_opt_rpp As Byte
    ''' <summary>
    ''' The string options each hold one character code. For example this one is "N", "1" or "2",
    ''' and the date and sketch-error options are "N" or "Y".
    ''' </summary>
    Friend ud_opt_print_landscape As String
    Friend ud_opt_date_in_corner As String
    Friend ud_opt_print_duplex As String
    Friend ud_opt_sketch_card As Byte
    Friend ud_opt_sketch_item As Byte
    Friend ud_opt_sketch_lines As Byte
    Friend ud_opt_sketch_width As Single
    Friend ud_opt_sketch_height As Single
    Friend ud_opt_display_sketch_errors As String
    Friend ud_opt_addition_card As Byte
    Friend ud_opt_addition_item As Byte
    Friend ud_opt_addition_lines As Byte

    ''' <summary>
    ''' Set by any handler that changes a field, and cleared after Load and after a successful Save.
    ''' FormClosing reads it to decide whether to warn.
    ''' </summary>
    Private something_changed As Boolean
    ''' <summary>
    ''' Save checks this after calling chk_for_unchecked_fields, and when it is True the record is
    ''' not written.
    ''' </summary>
    Private flash_error As Boolean

    ''' <summary>
    ''' The order matters. The fields must be decoded before Populate_Form4 reads them. The flag is
    ''' cleared last so that any handlers fired while the controls are filled do not leave the form
    ''' marked as changed.
    ''' </summary>
    Private Sub Form4_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Update_UD_Opt_Items_From_Table()
        Populate_Form4()
        something_changed = False

    End Sub

    ''' <summary>
    ''' Runs for every close, including the Quit button, which only calls Close.
    ''' </summary>
    Private Sub Form4_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        Dim Msg As String
        Dim TitleBarText As String
        Dim MBoxStyle As Microsoft.VisualBasic.MsgBoxStyle
        Dim Response As Microsoft.VisualBasic.MsgBoxResult

        ' Check to see if changes have been made not yet saved. Give the option to cancel to allow the 
        ' user to save the changes or to quit anyway.

        Msg = "Changes have been made which have not been saved. Do" & Chr(13) & Chr(10) & _
        "you want to quit without saving first?"
        TitleBarText = "Quit without Saving?"
        ' DefaultButton2 makes No the default, so pressing Enter keeps the form open rather than
        ' dropping the edits.
        MBoxStyle = MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2

        If something_changed Then      ' Something has been changed so give opportunity to cancel the closing.
            Response = MsgBox(Msg, MBoxStyle, TitleBarText)

            ' The question asks whether to quit without saving, so No means stay. Yes lets the
            ' close go ahead, and the unsaved field values are lost with the form.
            If Response = MsgBoxResult.No Then   ' User chose No, so cancel the close.
                e.Cancel = True       ' Don't close - return to do a save first.
            End If
        End If

    End Sub

    ''' <summary>
    ''' Clicking the button moves focus to it, so the Leave handler of the last edited group or
    ''' number box runs before this and its value is already in the fields.
    ''' </summary>
    Private Sub Button_Save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Save.Click

        chk_for_unchecked_fields()      ' make sure everything checked for current table
        If flash_error Then
            Exit Sub
        End If

        ' Writes the fields into main_form's record string. The message then confirms the save,
        ' and the flag is cleared so that closing does not warn.
        Update_UD_Opt_Items_To_Table()
        MsgBox("Report Generator Options Saved")
        something_changed = False
    End Sub

    Private Sub Button_Quit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Quit.Click
        Close()
    End Sub

    ''' <summary>
    ''' Each option sets one radio button or number box from its field. An unknown code falls back
    ''' to the first choice, so a cpi of 15 shows as 10 and a duplex code of "X" shows as No. Any
    ''' exception is shown in a message box, and the remaining controls are then left unset.
    ''' </summary>
    Sub Populate_Form4()

        Dim err_ As Exception

        Try

            ' Any value other than 0 shows as Yes. The Yes button itself stores 3.
            If ud_opt_page_in_corner = 0 Then                   'user default options
                rb_page_in_corner_no.Checked = True
            Else
                rb_page_in_corner_yes.Checked = True
            End If

            Select Case ud_opt_cpi
                Case 10
                    rb_cpi_10.Checked = True
                Case 12
                    rb_cpi_12.Checked = True
                Case 17
                    rb_cpi_17.Checked = True
                Case Else
                    rb_cpi_10.Checked = True
            End Select

            Select Case ud_opt_lpi
                Case 6
                    rb_lpi_6.Checked = True
                Case 8
                    rb_lpi_8.Checked = True
                Case Else
                    rb_lpi_6.Checked = True
            End Select

            ' NumericUpDown rejects a value below its Minimum, so a smaller stored value is raised
            ' to the minimum first. Because the shown value then differs from the field, leaving
            ' the box later copies it back and marks the form as changed.
            num_ipp.Value = Math.Max(ud_opt_ipp, num_ipp.Minimum)
            num_rpp.Value = Math.Max(ud_opt_rpp, num_rpp.Minimum)

            Select Case ud_opt_print_landscape
                Case "N"
                    rb_print_landscape_no.Checked = True
                Case "1"
                    rb_print_landscape_1.Checked = True
                Case "2"
                    rb_print_landscape_2.Checked = True
                Case Else
                    rb_print_landscape_no.Checked = True
            End Select

            Select Case ud_opt_date_in_corner
                Case "N"
                    rb_date_in_corner_no.Checked = True
                Case "Y"
                    rb_date_in_corner_yes.Checked = True
                Case Else
                    rb_date_in_corner_no.Checked = True
            End Select

            Select Case ud_opt_print_duplex
                Case "N"
                    rb_print_duplex_no.Checked = True
                Case "L"
                    rb_print_duplex_l.Checked = True
                Case "S"
                    rb_print_duplex_s.Checked = True
                Case Else
                    rb_print_duplex_no.Checked = True
            End Select

            num_sketch_width.Value = ud_opt_sketch_width
            num_sketch_height.Value = ud_opt_sketch_height

            Select Case ud_opt_display_sketch_errors
                Case "N"
                    rb_display_sketch_errors_no.Checked = True
                Case "Y"
                    rb_display_sketch_errors_yes.Checked = True
                Case Else
                    rb_display_sketch_errors_no.Checked = True
            End Select

            num_sketch_lines.Value = ud_opt_sketch_lines
            num_addition_lines.Value = ud_opt_addition_lines

            ' Each card list is built before its item list. Selecting the stored card raises
            ' SelectedValueChanged, but the handler finds the same number and exits, so loading
            ' does not reset the item.
            Populate_Sketch_Card()
            Populate_Sketch_Item()
            Populate_Addition_Card()
            Populate_Addition_Item()
        Catch err_

            MsgBox("Populate_Form4 rtn failed: " & err_.ToString)

        End Try

    End Sub

    ''' <summary>
    ''' Fills the sketch card combo with nine entries, each one the card number followed by a space
    ''' and the name from sel.card_names(0..8). The first character of an entry is the card number,
    ''' and the selection handler relies on this.
    ''' </summary>
    Sub Populate_Sketch_Card()

        Dim err_ As Exception

        Try

            ' Clearing and adding are done in separate update blocks, so the list is redrawn empty
            ' before it is refilled.
            cbo_sketch_card.BeginUpdate()
            cbo_sketch_card.Items.Clear()
            cbo_sketch_card.EndUpdate()

            cbo_sketch_card.BeginUpdate()
            cbo_sketch_card.Items.Add("1 " & main_form.sel.card_names(0))
            cbo_sketch_card.Items.Add("2 " & main_form.sel.card_names(1))
            cbo_sketch_card.Items.Add("3 " & main_form.sel.card_names(2))
            cbo_sketch_card.Items.Add("4 " & main_form.sel.card_names(3))
            cbo_sketch_card.Items.Add("5 " & main_form.sel.card_names(4))
            cbo_sketch_card.Items.Add("6 " & main_form.sel.card_names(5))
            cbo_sketch_card.Items.Add("7 " & main_form.sel.card_names(6))
            cbo_sketch_card.Items.Add("8 " & main_form.sel.card_names(7))
            cbo_sketch_card.Items.Add("9 " & main_form.sel.card_names(8))
            cbo_sketch_card.EndUpdate()

            ' Only card numbers 1 to 9 select an entry, since the list index is the number minus
            ' one. A stored 0 or an out-of-range code leaves nothing selected.
            If ud_opt_sketch_card > 0 And ud_opt_sketch_card < 10 Then
                cbo_sketch_card.SelectedIndex = ud_opt_sketch_card - 1
            End If

        Catch err_

            MsgBox("Populate_Sketch_Card rtn failed: " & err_.ToString)

        End Try

    End Sub

    ''' <summary>
    ''' Lists the fields of the current sketch card, numbered from 1. The count comes from
    ''' sel.max_factors and the names from sel.field_names, both indexed by card minus one. With no
    ''' valid card the list stays empty.
    ''' </summary>
    Sub Populate_Sketch_Item()

        Dim n As Integer
        Dim max_itm As Integer
        Dim err_ As Exception

        Try

            cbo_sketch_item.BeginUpdate()
            cbo_sketch_item.Items.Clear()
            cbo_sketch_item.EndUpdate()
            cbo_sketch_item.Visible = True
            If ud_opt_sketch_card > 0 And ud_opt_sketch_card < 10 Then
                cbo_sketch_item.BeginUpdate()
                max_itm = main_form.sel.max_factors(ud_opt_sketch_card - 1)
                For n = 1 To max_itm
                    ' Format "##0" gives the number without padding, so item 5 reads "5 name" and
                    ' item 12 reads "12 name". The selection handler takes the text before the
                    ' first space as the number.
                    cbo_sketch_item.Items.Add(Format(n, "##0") & " " & main_form.sel.field_names(ud_opt_sketch_card - 1, n - 1))
                Next
                cbo_sketch_item.EndUpdate()

                ' Selects the stored item only if it lies between 1 and the card's item count.
                ' Otherwise, for example after a card change resets the item to 0, nothing is
                ' selected.
                If ud_opt_sketch_card > 0 And ud_opt_sketch_item <= main_form.sel.max_factors(ud_opt_sketch_card - 1) And ud_opt_sketch_item > 0 Then
                    cbo_sketch_item.SelectedIndex = ud_opt_sketch_item - 1
                End If
            End If

        Catch err_

            MsgBox("Populate_Sketch_Item rtn failed: " & err_.ToString)

        End Try

    End Sub

    ''' <summary>
    ''' Fills the addition card combo the same way as the sketch card list, with nine entries built
    ''' from sel.card_names, each led by its one-digit card number.
    ''' </summary>
    Sub Populate_Addition_Card()

        Dim err_ As Exception

        Try

            cbo_addition_card.BeginUpdate()
            cbo_addition_card.Items.Clear()
            cbo_addition_card.EndUpdate()

            cbo_addition_card.BeginUpdate()
            cbo_addition_card.Items.Add("1 " & main_form.sel.card_names(0))
            cbo_addition_card.Items.Add("2 " & main_form.sel.card_names(1))
            cbo_addition_card.Items.Add("3 " & main_form.sel.card_names(2))
            cbo_addition_card.Items.Add("4 " & main_form.sel.card_names(3))
            cbo_addition_card.Items.Add("5 " & main_form.sel.card_names(4))
            cbo_addition_card.Items.Add("6 " & main_form.sel.card_names(5))
            cbo_addition_card.Items.Add("7 " & main_form.sel.card_names(6))
            cbo_addition_card.Items.Add("8 " & main_form.sel.card_names(7))
            cbo_addition_card.Items.Add("9 " & main_form.sel.card_names(8))
            cbo_addition_card.EndUpdate()

            If ud_opt_addition_card > 0 And ud_opt_addition_card < 10 Then
                cbo_addition_card.SelectedIndex = ud_opt_addition_card - 1
            End If

        Catch err_

            MsgBox("Populate_Addition_Card rtn failed: " & err_.ToString)

        End Try

    End Sub

    ''' <summary>
    ''' Lists the fields of the current addition card in the same "number name" form as the sketch
    ''' items. A stored item number is selected only when it lies between 1 and the card's item
    ''' count.
    ''' </summary>
    Sub Populate_Addition_Item()

        Dim n As Integer
        Dim max_itm As Integer
        Dim err_ As Exception

        Try

            cbo_addition_item.Visible = True
            cbo_addition_item.BeginUpdate()
            cbo_addition_item.Items.Clear()
            cbo_addition_item.EndUpdate()
            cbo_addition_item.Visible = True
            If ud_opt_addition_card > 0 And ud_opt_addition_card < 10 Then
                cbo_addition_item.BeginUpdate()
                max_itm = main_form.sel.max_factors(ud_opt_addition_card - 1)
                For n = 1 To max_itm
                    cbo_addition_item.Items.Add(Format(n, "##0") & " " & main_form.sel.field_names(ud_opt_addition_card - 1, n - 1))
                Next
                cbo_addition_item.EndUpdate()

                If ud_opt_addition_card > 0 And ud_opt_addition_item <= main_form.sel.max_factors(ud_opt_addition_card - 1) And ud_opt_addition_item > 0 Then
                    cbo_addition_item.SelectedIndex = ud_opt_addition_item - 1
                End If
            End If

        Catch err_

            MsgBox("Populate_Addition_Item rtn failed: " & err_.ToString)

        End Try

    End Sub

    ''' <summary>
    ''' Encodes every field into the record at fixed one-based positions, mirroring
    ''' Update_UD_Opt_Items_From_Table. Positions 45, 46 and everything outside 44 to 71 are left as
    ''' they were. The edits are made on a local copy, which is stored back in one assignment.
    ''' </summary>
    Sub Update_UD_Opt_Items_To_Table()
        Dim working_value As String = main_form.tblIdx.indexRec(main_form.ul)

        ' The Mid statement overwrites exactly the given number of characters, so the record keeps
        ' its length and the neighbouring fields stay in place.
        Mid(working_value, 44, 1) = Chr(ud_opt_page_in_corner)
        Mid(working_value, 47, 1) = Chr(ud_opt_cpi)
        Mid(working_value, 48, 1) = Chr(ud_opt_lpi)
        ' Format(7.5, "00.0") gives "07.5", which fills positions 49 to 52 and is read back by
        ' Val.
        Mid(working_value, 49, 4) = Format(ud_opt_ipp, "00.0").ToString
        Mid(working_value, 53, 1) = Chr(ud_opt_rpp)
        Mid(working_value, 54, 1) = ud_opt_print_landscape
        Mid(working_value, 55, 1) = ud_opt_date_in_corner
        Mid(working_value, 56, 1) = ud_opt_print_duplex
        Mid(working_value, 57, 1) = Chr(ud_opt_sketch_card)
        Mid(working_value, 58, 1) = Chr(ud_opt_sketch_item)
        Mid(working_value, 59, 1) = Chr(ud_opt_sketch_lines)
        Mid(working_value, 60, 4) = Format(ud_opt_sketch_width, "00.0").ToString
        Mid(working_value, 64, 4) = Format(ud_opt_sketch_height, "00.0").ToString
        Mid(working_value, 68, 1) = ud_opt_display_sketch_errors
        Mid(working_value, 69, 1) = Chr(ud_opt_addition_card)
        Mid(working_value, 70, 1) = Chr(ud_opt_addition_item)
        Mid(working_value, 71, 1) = Chr(ud_opt_addition_lines)

        ' Replaces the record in main_form's table, so other code that reads indexRec(ul) sees the
        ' new options.
        main_form.tblIdx.indexRec(main_form.ul) = working_value

    End Sub

    ''' <summary>
    ''' Decodes the record at the same positions the save uses. Byte options come from Asc of one
    ''' character, so a stored Chr(12) gives cpi 12. The three sizes are four-character numbers
    ''' passed through WipeOut and Val. The string options are copied as one-character strings.
    ''' </summary>
    Sub Update_UD_Opt_Items_From_Table()
        ud_opt_page_in_corner = Asc(Mid$(main_form.tblIdx.indexRec(main_form.ul), 44, 1))       'For the Report Generator.
        ud_opt_cpi = Asc(Mid$(main_form.tblIdx.indexRec(main_form.ul), 47, 1))
        ud_opt_lpi = Asc(Mid$(main_form.tblIdx.indexRec(main_form.ul), 48, 1))
        ' Val reads the leading number, so "07.5" gives 7.5 and text that holds no number gives 0.
        ud_opt_ipp = Val(WipeOut(Mid$(main_form.tblIdx.indexRec(main_form.ul), 49, 4)))
        ud_opt_rpp = Asc(Mid$(main_form.tblIdx.indexRec(main_form.ul), 53, 1))
        ud_opt_print_landscape = Mid$(main_form.tblIdx.indexRec(main_form.ul), 54, 1)           'Y or N or 1 or 2, Landscape or Paper sz
        ud_opt_date_in_corner = Mid$(main_form.tblIdx.indexRec(main_form.ul), 55, 1)            'Y or N 
        ud_opt_print_duplex = Mid$(main_form.tblIdx.indexRec(main_form.ul), 56, 1)              'L or S or N for Duplex (Long or Short binding)
        ud_opt_sketch_card = Asc(Mid$(main_form.tblIdx.indexRec(main_form.ul), 57, 1))          'Default Sketch card.
        ud_opt_sketch_item = Asc(Mid$(main_form.tblIdx.indexRec(main_form.ul), 58, 1))          'Default Sketch item.
        ud_opt_sketch_lines = Asc(Mid$(main_form.tblIdx.indexRec(main_form.ul), 59, 1))         'Default Sketch lines.
        ud_opt_sketch_width = Val(WipeOut(Mid$(main_form.tblIdx.indexRec(main_form.ul), 60, 4)))
        ud_opt_sketch_height = Val(WipeOut(Mid$(main_form.tblIdx.indexRec(main_form.ul), 64, 4)))
        ud_opt_display_sketch_errors = Mid$(main_form.tblIdx.indexRec(main_form.ul), 68, 1)
        ud_opt_addition_card = Asc(Mid$(main_form.tblIdx.indexRec(main_form.ul), 69, 1))        'Default Addition card.
        ud_opt_addition_item = Asc(Mid$(main_form.tblIdx.indexRec(main_form.ul), 70, 1))        'Default Addition item.
        ud_opt_addition_lines = Asc(Mid$(main_form.tblIdx.indexRec(main_form.ul), 71, 1))       'Default Addition lines.
    End Sub

    ''' <summary>
    ''' Clears flash_error. The save goes ahead only if flash_error is still False after this call.
    ''' </summary>
    Public Sub chk_for_unchecked_fields()

        Dim look_at_pos As Integer = 0

        Dim err_ As Exception

        Try

            flash_error = False

        Catch err_

            MsgBox("chk_for_unchecked_fields rtn failed: " & err_.ToString)

        End Try

    End Sub

    ''' <summary>
    ''' Copies the number box back to its field only when it differs, so tabbing through without
    ''' editing does not mark the form as changed.
    ''' </summary>
    Private Sub num_addition_lines_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles num_addition_lines.Leave

        Dim err_ As Exception

        Try

            If num_addition_lines.Value = ud_opt_addition_lines Then Exit Sub
            ud_opt_addition_lines = num_addition_lines.Value
            something_changed = True

        Catch err_

            MsgBox("num_addition_lines_Leave rtn failed: " & err_.ToString)

        End Try

    End Sub

    ''' <summary>
    ''' Same pattern as the other number boxes. Because the value may have been raised to the
    ''' control's minimum when the form was filled, leaving this box can record a change the user
    ''' did not type.
    ''' </summary>
    Private Sub num_ipp_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles num_ipp.Leave

        Dim err_ As Exception

        Try

            If num_ipp.Value = ud_opt_ipp Then Exit Sub
            ud_opt_ipp = num_ipp.Value
            something_changed = True

        Catch err_

            MsgBox("num_ipp_lines_Leave rtn failed: " & err_.ToString)

        End Try

    End Sub

    ''' <summary>
    ''' Copies the value into the Byte field only when it differs from the stored one.
    ''' </summary>
    Private Sub num_rpp_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles num_rpp.Leave

        Dim err_ As Exception

        Try

            If num_rpp.Value = ud_opt_rpp Then Exit Sub
            ud_opt_rpp = num_rpp.Value
            something_changed = True

        Catch err_

            MsgBox("num_rpp_lines_Leave rtn failed: " & err_.ToString)

        End Try

    End Sub

    ''' <summary>
    ''' Copies the value into the Single field only when it differs from the stored one.
    ''' </summary>
    Private Sub num_sketch_height_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles num_sketch_height.Leave

        Dim err_ As Exception

        Try

            If num_sketch_height.Value = ud_opt_sketch_height Then Exit Sub
            ud_opt_sketch_height = num_sketch_height.Value
            something_changed = True

        Catch err_

            MsgBox("num_sketch_height_Leave rtn failed: " & err_.ToString)

        End Try

    End Sub

    Private Sub num_sketch_lines_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles num_sketch_lines.Leave

        Dim err_ As Exception

        Try

            If num_sketch_lines.Value = ud_opt_sketch_lines Then Exit Sub
            ud_opt_sketch_lines = num_sketch_lines.Value
            something_changed = True

        Catch err_

            MsgBox("num_sketch_lines_Leave rtn failed: " & err_.ToString)

        End Try

    End Sub

    Private Sub num_sketch_width_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles num_sketch_width.Leave

        Dim err_ As Exception

        Try

            If num_sketch_width.Value = ud_opt_sketch_width Then Exit Sub
            ud_opt_sketch_width = num_sketch_width.Value
            something_changed = True

        Catch err_

            MsgBox("num_sketch_width_Leave rtn failed: " & err_.ToString)

        End Try

    End Sub

    ''' <summary>
    ''' Runs when focus leaves the cpi group. The first checked button wins, and the field and flag
    ''' change only if its value differs, so selecting 12 over a stored 12 does nothing. If no
    ''' button is checked, nothing changes.
    ''' </summary>
    Private Sub gb_cpi_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles gb_cpi.Leave

        Dim err_ As Exception

        Try

            If rb_cpi_10.Checked = True Then
                If ud_opt_cpi = 10 Then Exit Sub
                ud_opt_cpi = 10
                something_changed = True
                Exit Sub
            End If
            If rb_cpi_12.Checked = True Then
                If ud_opt_cpi = 12 Then Exit Sub
                ud_opt_cpi = 12
                something_changed = True
                Exit Sub
            End If
            If rb_cpi_17.Checked = True Then
                If ud_opt_cpi = 17 Then Exit Sub
                ud_opt_cpi = 17
                something_changed = True
                Exit Sub
            End If

        Catch err_

            MsgBox("gb_cpi_Leave rtn failed: " & err_.ToString)

        End Try

    End Sub

    ''' <summary>
    ''' Same pattern as the cpi group, but with the one-character codes "N" and "Y".
    ''' </summary>
    Private Sub gb_date_in_corner_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles gb_date_in_corner.Leave

        Dim err_ As Exception

        Try

            If rb_date_in_corner_no.Checked = True Then
                If ud_opt_date_in_corner = "N" Then Exit Sub
                ud_opt_date_in_corner = "N"
                something_changed = True
                Exit Sub
            End If
            If rb_date_in_corner_yes.Checked = True Then
                If ud_opt_date_in_corner = "Y" Then Exit Sub
                ud_opt_date_in_corner = "Y"
                something_changed = True
                Exit Sub
            End If

        Catch err_

            MsgBox("gb_date_in_corner_Leave rtn failed: " & err_.ToString)

        End Try

    End Sub

    ''' <summary>
    ''' Same pattern as the other groups. It stores "N" or "Y" for the sketch error display.
    ''' </summary>
    Private Sub gb_display_sketch_errors_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles gb_display_sketch_errors.Leave

        Dim err_ As Exception

        Try

            If rb_display_sketch_errors_no.Checked = True Then
                If ud_opt_display_sketch_errors = "N" Then Exit Sub
                ud_opt_display_sketch_errors = "N"
                something_changed = True
                Exit Sub
            End If
            If rb_display_sketch_errors_yes.Checked = True Then
                If ud_opt_display_sketch_errors = "Y" Then Exit Sub
                ud_opt_display_sketch_errors = "Y"
                something_changed = True
                Exit Sub
            End If

        Catch err_

            MsgBox("gb_display_sketch_errors_Leave rtn failed: " & err_.ToString)

        End Try

    End Sub

    ''' <summary>
    ''' Same pattern as the cpi group, with the values 6 and 8.
    ''' </summary>
    Private Sub gb_lpi_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles gb_lpi.Leave

        Dim err_ As Exception

        Try

            If rb_lpi_6.Checked = True Then
                If ud_opt_lpi = 6 Then Exit Sub
                ud_opt_lpi = 6
                something_changed = True
                Exit Sub
            End If
            If rb_lpi_8.Checked = True Then
                If ud_opt_lpi = 8 Then Exit Sub
                ud_opt_lpi = 8
                something_changed = True
                Exit Sub
            End If

        Catch err_

            MsgBox("gb_lpi_Leave rtn failed: " & err_.ToString)

        End Try

    End Sub

    ''' <summary>
    ''' Stores 3 for Yes and 0 for No. The populate step treats any nonzero value as Yes, so a
    ''' stored 1 also shows as Yes but is rewritten as 3 only if the user picks Yes after No.
    ''' </summary>
    Private Sub gb_page_in_corner_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles gb_page_in_corner.Leave

        Dim err_ As Exception

        Try

            If rb_page_in_corner_no.Checked = True Then
                If ud_opt_page_in_corner = 0 Then Exit Sub
                ud_opt_page_in_corner = 0
                something_changed = True
                Exit Sub
            End If
            If rb_page_in_corner_yes.Checked = True Then
                If ud_opt_page_in_corner = 3 Then Exit Sub
                ud_opt_page_in_corner = 3
                something_changed = True
                Exit Sub
            End If

        Catch err_

            MsgBox("gb_page_in_corner_Leave rtn failed: " & err_.ToString)

        End Try

    End Sub

    ''' <summary>
    ''' Same pattern as the cpi group, with the codes "N", "L" and "S".
    ''' </summary>
    Private Sub gb_print_duplex_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles gb_print_duplex.Leave

        Dim err_ As Exception

        Try

            If rb_print_duplex_no.Checked = True Then
                If ud_opt_print_duplex = "N" Then Exit Sub
                ud_opt_print_duplex = "N"
                something_changed = True
                Exit Sub
            End If
            If rb_print_duplex_l.Checked = True Then
                If ud_opt_print_duplex = "L" Then Exit Sub
                ud_opt_print_duplex = "L"
                something_changed = True
                Exit Sub
            End If
            If rb_print_duplex_s.Checked = True Then
                If ud_opt_print_duplex = "S" Then Exit Sub
                ud_opt_print_duplex = "S"
                something_changed = True
                Exit Sub
            End If

        Catch err_

            MsgBox("gb_print_duplex_Leave rtn failed: " & err_.ToString)

        End Try

    End Sub

    ''' <summary>
    ''' Same pattern as the cpi group, with the codes "N", "1" and "2".
    ''' </summary>
    Private Sub gb_print_landscape_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles gb_print_landscape.Leave

        Dim err_ As Exception

        Try

            If rb_print_landscape_no.Checked = True Then
                If ud_opt_print_landscape = "N" Then Exit Sub
                ud_opt_print_landscape = "N"
                something_changed = True
                Exit Sub
            End If
            If rb_print_landscape_1.Checked = True Then
                If ud_opt_print_landscape = "1" Then Exit Sub
                ud_opt_print_landscape = "1"
                something_changed = True
                Exit Sub
            End If
            If rb_print_landscape_2.Checked = True Then
                If ud_opt_print_landscape = "2" Then Exit Sub
                ud_opt_print_landscape = "2"
                something_changed = True
                Exit Sub
            End If

        Catch err_

            MsgBox("gb_print_landscape_Leave rtn failed: " & err_.ToString)

        End Try

    End Sub

    ''' <summary>
    ''' Compares the entry's first character with the stored card number. If they match, which
    ''' happens when Populate_Sketch_Card selects the stored card, nothing changes.
    ''' </summary>
    Private Sub cbo_sketch_card_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbo_sketch_card.SelectedValueChanged

        Dim err_ As Exception

        Try

            If Mid(cbo_sketch_card.SelectedItem.ToString, 1, 1) = ud_opt_sketch_card.ToString Then Exit Sub

            ' A new card makes the old item number meaningless. The item is therefore cleared,
            ' with the handler exiting on index -1, reset to 0 and the item list rebuilt for the
            ' new card. No item is then selected until the user picks one.
            ud_opt_sketch_card = CByte(Mid(cbo_sketch_card.SelectedItem.ToString, 1, 1))
            cbo_sketch_item.SelectedIndex = -1
            ud_opt_sketch_item = 0
            Populate_Sketch_Item()
            something_changed = True

        Catch err_

            MsgBox("cbo_sketch_card_SelectedValueChanged rtn failed: " & err_.ToString)

        End Try

    End Sub

    ''' <summary>
    ''' Index -1 comes from a card change or an empty list, and the handler exits on it so that item
    ''' 0 is kept.
    ''' </summary>
    Private Sub cbo_sketch_item_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbo_sketch_item.SelectedValueChanged

        Dim err_ As Exception

        Try

            If cbo_sketch_item.SelectedIndex = -1 Then Exit Sub
            ' Takes the text before the first space as the item number, so "12 name" gives "12".
            ' The string is compared with and stored into the Byte field by Visual Basic's
            ' implicit conversion.
            If Mid(cbo_sketch_item.SelectedItem.ToString, 1, InStr(cbo_sketch_item.SelectedItem.ToString, " ") - 1) = ud_opt_sketch_item Then Exit Sub
            ud_opt_sketch_item = Mid(cbo_sketch_item.SelectedItem.ToString, 1, InStr(cbo_sketch_item.SelectedItem.ToString, " ") - 1)
            something_changed = True

        Catch err_

            MsgBox("cbo_sketch_item_SelectedValueChanged rtn failed: " & err_.ToString)

        End Try

    End Sub

    ''' <summary>
    ''' Works the same way as the sketch card handler: on a different card number it resets the
    ''' addition item to 0 and rebuilds the addition item list.
    ''' </summary>
    Private Sub cbo_addition_card_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbo_addition_card.SelectedValueChanged

        Dim err_ As Exception

        Try

            If Mid(cbo_addition_card.SelectedItem.ToString, 1, 1) = ud_opt_addition_card.ToString Then Exit Sub

            ud_opt_addition_card = CByte(Mid(cbo_addition_card.SelectedItem.ToString, 1, 1))
            cbo_addition_item.SelectedIndex = -1
            ud_opt_addition_item = 0
            Populate_Addition_Item()
            something_changed = True

        Catch err_

            MsgBox("cbo_addition_card_SelectedValueChanged rtn failed: " & err_.ToString)

        End Try

    End Sub

    ''' <summary>
    ''' Works the same way as the sketch item handler: it ignores index -1 and stores the number
    ''' before the first space when it differs.
    ''' </summary>
    Private Sub cbo_addition_item_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbo_addition_item.SelectedValueChanged

        Dim err_ As Exception

        Try

            If cbo_addition_item.SelectedIndex = -1 Then Exit Sub
            If Mid(cbo_addition_item.SelectedItem.ToString, 1, InStr(cbo_addition_item.SelectedItem.ToString, " ") - 1) = ud_opt_addition_item Then Exit Sub
            ud_opt_addition_item = Mid(cbo_addition_item.SelectedItem.ToString, 1, InStr(cbo_addition_item.SelectedItem.ToString, " ") - 1)
            something_changed = True

        Catch err_

            MsgBox("cbo_addition_item_SelectedValueChanged rtn failed: " & err_.ToString)

        End Try

    End Sub

End Class
End Namespace
