' Declares a Windows Forms form whose shown code only releases its designer component container on
' disposal and otherwise holds state. That state is sixteen label controls, error and abort flags,
' progress counters, parcel, card and PPN values, six stream writers and a set of unsized arrays.
' Every field starts at its type's default, so numbers read 0, Booleans False, and strings,
' writers and arrays Nothing until assigned. Public fields can be read and set by any code holding
' the form, so their values are shared rather than owned by one routine.
Imports System.IO
Imports UV9250000.Univers.Api
Imports UV9250000.Univers.GErr

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Form11
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Disposing is True only on an explicit Dispose call, not during finalization; components
        ' stays Nothing when the designer added no container-owned components, so the check avoids
        ' a null reference.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs whether or not a container existed, so the form's own controls and
        ' window handle are still released.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses bind to these labels' events; assigning a new Label to the
    ''' field moves those handlers to the new control.
    ''' </summary>
    Friend WithEvents Lbl_ODBC_PPN_2_1 As System.Windows.Forms.Label
    Friend WithEvents Lbl_ODBC_Series_Card10 As System.Windows.Forms.Label
    Friend WithEvents Lbl_ODBC_Series_Card9 As System.Windows.Forms.Label
    Friend WithEvents Lbl_ODBC_Series_Card8 As System.Windows.Forms.Label
    Friend WithEvents Lbl_ODBC_Series_Card7 As System.Windows.Forms.Label
    Friend WithEvents Lbl_ODBC_Series_Card6 As System.Windows.Forms.Label
    Friend WithEvents Lbl_ODBC_Series_Card5 As System.Windows.Forms.Label
    Friend WithEvents Lbl_ODBC_Series_Card4 As System.Windows.Forms.Label
    Friend WithEvents Lbl_ODBC_Series_Card3 As System.Windows.Forms.Label
    Friend WithEvents Lbl_ODBC_Series_Card2 As System.Windows.Forms.Label
    Friend WithEvents Lbl_ODBC_Sequence_Nr2 As System.Windows.Forms.Label
    Friend WithEvents Label66 As System.Windows.Forms.Label
    Friend WithEvents Label67 As System.Windows.Forms.Label
    Friend WithEvents Label68 As System.Windows.Forms.Label
    Friend WithEvents Label69 As System.Windows.Forms.Label
    Friend WithEvents Label36 As System.Windows.Forms.Label

    ''' <summary>
    ''' Declared only, so it stays Nothing until something assigns a Form1 instance to it.
    ''' </summary>
    Private form1 As Form1

    ' handle errors
    Public Abort As Integer
    ''' <summary>
    ''' These status values are Integer and String, so a cleared state reads 0 and Nothing until
    ''' set.
    ''' </summary>
    Public ErStat As Integer
    Public ErMsg As String
    Public EOFile As Integer
    Public Eoc As Integer
    Public temp_selfil_line As String
    Public temp_chain_selfil_line As String

    ''' <summary>
    ''' In a multi-name declaration the trailing As applies to each name, so both counters are
    ''' Integer and start at 0.
    ''' </summary>
    Public b_max_base_rcds, b_processed_count As Integer

    Public record_not_found, user_abort As Boolean

    ' registers for some part programs
    Public u011_key_nr, u011_find_nr As Short
    Public u011_low_value, u011_high_value As String
    Public u011_sample_rate As Short
    Public u011_current_selfil As Short
    Public u011_chain_selfil As Short
    Public u011_sales_ratio_report As Short
    Public op_code As Short

    Public b_series_card_present As Boolean
    Public b_which_card As Integer

    Public listbox_index As Integer
    Public which_card As Short
    Public which_factor As Integer
    Public num_series_card As Integer

    Private start_abort As Boolean

    Private PPNItem, MaxSubCardItem, MaxLandCardItem As Integer
    Private MaxResBldgCardItem, MaxResObyCardItem As Integer
    Private MaxComBldgCardItem, MaxComObyCardItem As Integer
    Private ParcelIDItem As Integer
    Private RoutingItem As Integer
    Private MapBlockLotItem As Integer
    Private SortPropLocItem As Integer
    Private PropLocItem As Integer

    Private LCIItem As Integer
    Private CurrBldgValueItem As Integer
    ''' <summary>
    ''' Long is 64-bit, so PPN values above Integer's limit of 2,147,483,647 still fit.
    ''' </summary>
    Private LastPPNUsed, MaxPPN As Long

    Private temp_export_field As String
    Private ResParcel, ComParcel As Long ' running count of residential and commercial/ parcels

    ''' <summary>
    ''' Arrays declared with empty parentheses are Nothing until ReDim gives them a size, so reading
    ''' Files_Missing(0) before that throws.
    ''' </summary>
    Private Files_Missing() As Long

    Private Parcel As Long
    Private StartPPN, EndPPN As Long
    Private DbCorrupt, MaxSubCardErr, LCIErr As Integer
    Private AbortFlag, LastSeriesCard As Integer

    Private MaxSubCard As Integer
    Private MaxLandCard As Integer

    Private MaxResBldgCard As Integer
    Private MaxResObyCard As Integer
    Private MaxComBldgCard As Integer
    Private MaxComObyCard As Integer
    Private CardxPPN As Long
    Private ProcessCard As Integer
    Private SeriesCardNr As Integer
    Private LCI As String
    Private ExitParcelFlag As Integer
    Private PPN As String
    Private Card1PPN As String
    Private Card1PPN_Double As Double
    Private ParcelKeyValue As String
    ''' <summary>
    ''' Both names are Object, so each can hold a number or a string alike.
    ''' </summary>
    Private ParcelKeyNum, SetNbr As Object
    Private FactorPosition As Integer
    Private how_many_cycled As Integer
    Private AllImproved As Integer

    Private ParcelID As String
    Private Routing As String
    Private MapBlockLot As String
    Private SortPropertyLocation As String
    Private PropertyLocation As String
    Private CurrBldgValue As Double

    Private PPNPart As String
    Private SeriesCardPart As String

    Private CardNum As Integer
    Private SeriesCardNum As Integer

    ''' <summary>
    ''' Each writer is Nothing until a stream is opened into it.
    ''' </summary>
    Private sw1 As StreamWriter
    Private sw2 As StreamWriter
    Private sw3 As StreamWriter
    Private sw4 As StreamWriter
    Private sw5 As StreamWriter

    Private Q As String

    ''' <summary>
    ''' Like Files_Missing, these counters have no bounds until ReDim sizes them.
    ''' </summary>
    Private UpdatedSubCardCount() As Long
    Private Missing() As Long
    Private Deleted() As Long

    Private update_live_data_text As String
    Private do_an_update As Boolean

    Private HighestSeriesCard As Object
    Private BFileEnd() As Integer

    Private Doing_Delete As Boolean

    Private PPN_Delete() As Long
    Private SeriesCard() As Long
    Private PPN_Key() As String

    ''' <summary>
    ''' Byte holds only 0 to 255, so a series card number of 256 or more cannot be stored here.
    ''' </summary>
    Private temp_series_card As Byte

    Private LBuf() As String

    Private RecordCount() As Long
    Private PPN2Count() As Long
    Private SeriesCardCount() As Long
    Private SeqNoCount() As Long

    ''' <summary>
    ''' Object arrays let each element hold a value of any type, and each array needs ReDim before
    ''' its first element can be set.
    ''' </summary>
    Private PPN2Item() As Object
    Private PPN2Pos() As Object
    Private SeriesCardItem() As Object
    Private SeriesCardPos() As Object
    Private SeqNoItem As Object
    Private SeqNoPos As Object

    Private DataChange As Integer
    Private ChgSerCrd As Integer
    Private ChgSeqNo As Integer
    Private ChgPPN2 As Integer
    Private OldPPN2 As Long
    Private NewPPN2 As Long
    Private OldSerCrd As Integer
    Private NewSerCrd As Integer
    Private OldSeqNo As Integer
    Private NewSeqNo As Integer
    Private OldValue As Integer
    Private NewValue As Integer
    Private CardxSeriesCard As Integer
    Private max_cycle As Integer

    Private temp_stat As Integer

    ' -------------------- Dynamic File Handling Stuff ---------------------'

    Private sw As StreamWriter

    ' used to print the messages to the text box located near bottom of the screen in the card display section.
    Private print_msg As String

    ' various errors encountered during above routine
    Private uscc_error, cmc_error, dg_error, odbc_error As Integer

    ' used to store the current ppn on various error msgs
    Private uscc_ppn As Object

    ' used to store collections of pfields and print them to the odbc logs
    Private ODBC_PrintLine() As Object

    ' used to indent a single message line
    Private indent As Integer

    ' did we get a fatal error which prevents a program from running?
    Private fatal_error_msg As Boolean
    ''' <summary>
    ''' Starts False like every Boolean field until code sets it.
    ''' </summary>
    Private SectionBusy As Boolean

End Class
