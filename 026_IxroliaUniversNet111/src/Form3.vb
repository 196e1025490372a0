' Declares the state of a Windows Forms form and its clean-up on disposal. The state is references
' to Form1, Form2 and Selfil values, Boolean flags, scratch strings and numbers, screen Point
' positions, 38 labels, 38 held strings and three Byte arrays. Dispose releases the designer's
' component container and then hands off to the base Form. Option Strict Off lets the whole class
' use late binding and implicit narrowing conversions, such as putting an Integer into temp_byte,
' which are then checked only at run time.
Option Strict Off
Option Explicit On

Imports Ixrolia.Univers.Net111.SubRoutines
Imports Ixrolia.Univers.Net111.UniversDataTypes
Imports Ixrolia.Univers.Net111.Form3_SubRoutines


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Form3
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' A class-level Dim is Private, so these references can be reached only from code in Form3.
    ''' They stay Nothing until some code assigns them, and any member access before that throws a
    ''' NullReferenceException.
    ''' </summary>
    Dim form1 As Form1
    Dim editorForm As Form2
    Dim sel As Selfil
    ''' <summary>
    ''' The Boolean flags start as False, and the Integer counters and positions start at 0, until
    ''' they are set.
    ''' </summary>
    Dim something_changed As Boolean
    Dim flash_error As Boolean
    Dim temp_byte As Byte
    Dim temp_buffer As String
    Dim start_pos As Integer
    Dim hold_text As String
    Dim hold_label_text As String
    Dim hold_item_nr As String
    Dim doing_populate As Boolean
    Dim temp_selfil_line As String
    Dim temp_chain_selfil_line As String
    Dim EOFile As Boolean
    Dim b_max_base_rcds As Integer
    Dim b_processed_count As Integer
    Dim record_not_found As Boolean
    Dim user_abort As Boolean
    Dim b_series_card_present As Boolean
    Dim b_series_card As Integer
    Dim first_get_next As Boolean
    Dim textbox_size As Integer
    Dim current_field As Integer
    Dim current_x As Integer
    Dim current_y As Integer
    ''' <summary>
    ''' Point is a structure, so these fields start as (0, 0) rather than Nothing. Copying one
    ''' copies its X and Y values.
    ''' </summary>
    Dim current_location As Point
    Dim label_location As Point
    Dim box_location As Point
    ''' <summary>
    ''' These are 38 label fields, Panel1_Label1 to Panel1_Label38. They are declared without
    ''' WithEvents, so no Handles clause can bind events to them, and any handlers must be attached
    ''' with AddHandler.
    ''' </summary>
    Private Panel1_Label1 As System.Windows.Forms.Label
    Private Panel1_Label2 As System.Windows.Forms.Label
    Private Panel1_Label3 As System.Windows.Forms.Label
    Private Panel1_Label4 As System.Windows.Forms.Label
    Private Panel1_Label5 As System.Windows.Forms.Label
    Private Panel1_Label6 As System.Windows.Forms.Label
    Private Panel1_Label7 As System.Windows.Forms.Label
    Private Panel1_Label8 As System.Windows.Forms.Label
    Private Panel1_Label9 As System.Windows.Forms.Label
    Private Panel1_Label10 As System.Windows.Forms.Label
    Private Panel1_Label11 As System.Windows.Forms.Label
    Private Panel1_Label12 As System.Windows.Forms.Label
    Private Panel1_Label13 As System.Windows.Forms.Label
    Private Panel1_Label14 As System.Windows.Forms.Label
    Private Panel1_Label15 As System.Windows.Forms.Label
    Private Panel1_Label16 As System.Windows.Forms.Label
    Private Panel1_Label17 As System.Windows.Forms.Label
    Private Panel1_Label18 As System.Windows.Forms.Label
    Private Panel1_Label19 As System.Windows.Forms.Label
    Private Panel1_Label20 As System.Windows.Forms.Label
    Private Panel1_Label21 As System.Windows.Forms.Label
    Private Panel1_Label22 As System.Windows.Forms.Label
    Private Panel1_Label23 As System.Windows.Forms.Label
    Private Panel1_Label24 As System.Windows.Forms.Label
    Private Panel1_Label25 As System.Windows.Forms.Label
    Private Panel1_Label26 As System.Windows.Forms.Label
    Private Panel1_Label27 As System.Windows.Forms.Label
    Private Panel1_Label28 As System.Windows.Forms.Label
    Private Panel1_Label29 As System.Windows.Forms.Label
    Private Panel1_Label30 As System.Windows.Forms.Label
    Private Panel1_Label31 As System.Windows.Forms.Label
    Private Panel1_Label32 As System.Windows.Forms.Label
    Private Panel1_Label33 As System.Windows.Forms.Label
    Private Panel1_Label34 As System.Windows.Forms.Label
    Private Panel1_Label35 As System.Windows.Forms.Label
    Private Panel1_Label36 As System.Windows.Forms.Label
    Private Panel1_Label37 As System.Windows.Forms.Label
    Private Panel1_Label38 As System.Windows.Forms.Label
    ''' <summary>
    ''' These are 38 string fields, hold_textbox1 to hold_textbox38, numbered to match the label
    ''' fields above. Each is Nothing until assigned.
    ''' </summary>
    Dim hold_textbox1 As String
    Dim hold_textbox2 As String
    Dim hold_textbox3 As String
    Dim hold_textbox4 As String
    Dim hold_textbox5 As String
    Dim hold_textbox6 As String
    Dim hold_textbox7 As String
    Dim hold_textbox8 As String
    Dim hold_textbox9 As String
    Dim hold_textbox10 As String
    Dim hold_textbox11 As String
    Dim hold_textbox12 As String
    Dim hold_textbox13 As String
    Dim hold_textbox14 As String
    Dim hold_textbox15 As String
    Dim hold_textbox16 As String
    Dim hold_textbox17 As String
    Dim hold_textbox18 As String
    Dim hold_textbox19 As String
    Dim hold_textbox20 As String
    Dim hold_textbox21 As String
    Dim hold_textbox22 As String
    Dim hold_textbox23 As String
    Dim hold_textbox24 As String
    Dim hold_textbox25 As String
    Dim hold_textbox26 As String
    Dim hold_textbox27 As String
    Dim hold_textbox28 As String
    Dim hold_textbox29 As String
    Dim hold_textbox30 As String
    Dim hold_textbox31 As String
    Dim hold_textbox32 As String
    Dim hold_textbox33 As String
    Dim hold_textbox34 As String
    Dim hold_textbox35 As String
    Dim hold_textbox36 As String
    Dim hold_textbox37 As String
    Dim hold_textbox38 As String
    Dim update_live_data_text As String
    Dim which_card As Integer
    Dim which_item As Integer
    Dim temp_export_field As String
    Dim temp_cat_name As String
    Dim temp_integer_string As String
    Dim temp_single_string As String
    Dim temp_double_string As String
    Dim temp_true_integer_string As String
    Dim failed_range_check As Boolean
    ''' <summary>
    ''' This field holds the MsgBoxResult returned by a MsgBox call, for example MsgBoxResult.Yes or
    ''' MsgBoxResult.No.
    ''' </summary>
    Dim range_response As MsgBoxResult
    ''' <summary>
    ''' These arrays are declared without bounds, so each is Nothing until it is ReDim'd or
    ''' assigned. Indexing one earlier throws a NullReferenceException.
    ''' </summary>
    Dim ppn_2() As Byte
    Dim series_card() As Byte
    Dim sequence_number() As Byte
    Dim enable_box As Boolean

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The container is disposed only when disposing is True, meaning the call came from
        ' Dispose and not from a finalizer, and only if it was ever created. AndAlso
        ' short-circuits, so components is never dereferenced when it is Nothing.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' This runs on both paths so the base Form always releases its window handle and child
        ' controls.
        MyBase.Dispose(disposing)
    End Sub

End Class
