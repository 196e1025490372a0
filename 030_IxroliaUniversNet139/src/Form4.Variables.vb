Option Strict Off
Option Explicit On

Imports System.Resources
Imports Ixrolia.Univers.Net139.Rtns
Imports Ixrolia.Univers.Selfil

Partial Public Class Form4
    Inherits System.Windows.Forms.Form

#Region " Initialized Variables "

    ' variable for comparing number each time printing thread, sleeps for 15 seconds
    Dim progress_bar_max_set As Boolean = False
    ' variable to keep track of which page to print on (1-4) - for holding line number breaks
    Dim what_page_am_i_on As Integer = 1
    ' boolean variable to determine if you print a line on a page (do actually print, or skip over it)
    Dim do_i_print_this_page As Boolean = True

#End Region

#Region " SELFIL Variables "

    ' variables used for transferring SELFIL information from form 1 to form 4

    ' variables for any manipulation of SELFIL info
    'code_type is the same as card_type
    Dim selfil_card_type(4) As Byte
    ''' <summary>
    ''' VB array bounds are inclusive upper indexes, so this holds 13 bytes (0 to 12) and each array
    ''' sized (4) holds 5 entries (0 to 4).
    ''' </summary>
    Dim selfil_card_nr(12) As Byte
    Dim selfil_srch_card_type(4) As Byte
    Dim selfil_srch_item_nr(4) As Byte
    Dim selfil_srch_condition(4) As Byte
    Dim selfil_srch_relation(4) As Byte
    ''' <summary>
    ''' The elements start as Nothing, not as an empty string, until code fills them.
    ''' </summary>
    Dim selfil_srch_string(4) As String
    ''' <summary>
    ''' Both arrays are declared As Object, and with Option Strict Off any calls on their elements
    ''' are resolved at run time.
    ''' </summary>
    Dim CrdTyp(4), Item(4) As Object   'In convert_selfil_CrdTypNum_To_CrdTypString method

    ''' <summary>
    ''' This holds 1010 strings (0 to 1009), and every element is Nothing until it is filled.
    ''' </summary>
    Public MS(1009) As String
    ''' <summary>
    ''' This holds 24 strings (0 to 23).
    ''' </summary>
    Public SYP(23) As String

    ''' <summary>
    ''' This holds 51 Object entries (0 to 50).
    ''' </summary>
    Dim CrdTyp_String(50) As Object
    Dim FC(4) As String 'In convert_selfil_CrdTypNum_To_CrdTypString method
    Dim FC_Double(4) As Object
    ''' <summary>
    ''' ADB and PB each hold 4 Single values (0 to 3) that start at 0.
    ''' </summary>
    Dim ADB(3) As Single
    Dim PB(3) As Single
    Dim CATIM(3) As String
    ''' <summary>
    ''' This holds 3 strings (0 to 2).
    ''' </summary>
    Dim VLD(2) As String
#End Region

#Region "       Combo Box Lists and original copies"
    ''' <summary>
    ''' In this constructor this is set only from the Form1 passed to New.
    ''' </summary>
    Public form1 As Form1
#End Region

#Region "       Used by print functions"
#End Region

#Region " New Methods "
    ''' <summary>
    ''' Builds the form, then stores f and creates the editor form and the Selfil object from it. f
    ''' must not be Nothing, because f.rtn is read when sel is created.
    ''' </summary>
    Public Sub New(ByVal f As Form1, ByVal s As Selfil.SelfilParms)
        ' The base Form constructor has to run before InitializeComponent creates and lays out the
        ' child controls.
        MyBase.New()
        'This call is required by the Windows Form  Designer.
        InitializeComponent()
        'This call passes the Window1 object so you can acces the variables, if need be.
        form1 = f
        ' A new Form2 is created for every Form4, so each selection screen gets its own editor
        ' form.
        editorForm = New Form2(f, False)
        ' This reads f.rtn, so it throws NullReferenceException when f is Nothing, after form1 and
        ' editorForm have already been assigned.
        sel = New Selfil(f.rtn, s)
    End Sub

#End Region
End Class
