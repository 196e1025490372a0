Imports Ixrolia.Univers
Imports System.IO
Imports System.Threading
Imports System.Text

''' <summary>
''' Reads one selection record at a time on a background thread. Each R or C record with sketch
''' data is sketched, totalled, and written back under a PPN lock.
''' </summary>
Public Class AreaRecalc
	' Run Area Recalc System
	' This class pair performs the actual processing on the Res and Com BLDG data
	' SketchImage: interprets vector text data into a 2D array of integers with
	'	area sizes per vector code and also holds the size info for each area
	' AreaRecalc: see comments below..
       ' Custom IPO calculation based on the STORY_PCT values in the system ini file.

       Private uv As Routines
	Private win As AreaRecalcForm
	Private sel As Selfil
	Private sketch As SketchImage
	Private ErrorLOG As StreamWriter

       Private startTime As DateTime
	Private endTime As DateTime

       ' card-type counters and other counters
	Private MaxRecs As Integer
       Private ReadCount As Integer
       Private ResCount As Integer
       Private ResSketches As Integer
       Private ResUpdated As Integer
       Private ComCount As Integer
       Private ComSketches As Integer
       Private ComUpdated As Integer
	Private sketchErrs As Integer
       Private UnknownCount As Integer
	' card-ptr store for quick reset of file pos between cards
	Private card1 As Integer = 0
	Private card3 As Integer
	Private card6 As Integer
	' skip-processing flags
	Private ResUnable As Boolean
	Private ComUnable As Boolean

	' fields to sketch image to vbl file
	Private vectorData As String
       Private additions(15) As String
       Private additioncodes(15) As String
	Private ParcelID As String
	Private SeriesCard As String

	' flag value for Residential area calculations IF (E) system 
	Private versionIndicator As String
       Private Calc_A0_Codes As String
       Private Code_5_Raised_Slab As Boolean

	' INTERMEDIATE STORAGE AREAS
	' res card 1 integers: detail area sizes
	Private ResAreas(38) As Int16	'6.26.08 increase size for Autopaint Heights
	' com card 3 integers: area sizes
	Private ComAreas(15) As Int32

	' Level 2 ONLY -- Real and True TLA fields to update-
	' (Only updated if Level 2 > 0)
	Private RealTLA As Int16
	Private TrueTLA As Int16
	Private TrueGFA As Int16

	' Run Area Recalc routine and inform user
       Private Const successMessage As String = "Global Area Recalculation completed."
       Private completionStatus As String = successMessage
       Private Const ErrorLogFile As String = "AreaRecalcErrorLog.txt"
       Private Const UpdateStatusFile As String = "GlobalAreaRecalcStatus.txt"

       ' Processing Status Reporting objects
       Protected bgThread As Thread    ' background processing thread
       ' async delegate object for status updates provided by text form
       Public Delegate Sub showStatsHandler()
       ''' <summary>
       ''' BeginInvoke on this delegate runs setStatus on a thread-pool thread, not on the thread
       ''' that owns the form.
       ''' </summary>
       Private updateStats As showStatsHandler = AddressOf setStatus
       Private statResults As IAsyncResult ' async updateStats call handle 

	Public Sub New(ByVal WinForm As AreaRecalcForm)
		win = WinForm
		uv = win.uv
		sel = win.selected_selfil
	End Sub

	' 1) reset processing statistics
	' 2) resume reading from where last terminated
	' 3) once at least 100 readings have accumulated process the result set:
	'   a) run the sketch image on the vectorData
	'   b) calc residential/commercial area arrays
	'   c) update selfil cards
	' 4) repeat as needed until all cards are processed
	Public Sub Start()
		' Processing runs off the UI thread, and IsBackground lets the process exit without
		' waiting for it.
		bgThread = New Thread(AddressOf AreaRecalcRoutine)
		bgThread.SetApartmentState(ApartmentState.MTA)
		bgThread.IsBackground = True
		bgThread.Start()
	End Sub

	Public Sub Cancel()
		' Valid only after Start has created the thread.
		bgThread.Abort()
	End Sub

	Private Sub AreaRecalcRoutine()
		Dim done As Boolean
		Dim CardType As String
		Dim ThisPPN As String
		Dim parID As Integer
		Dim IsValidRecord As Boolean	'7.1.04 bid ahead to clear selected_selfil record if bad height (item 64)
		Dim lockNo As Integer
		Try
			initRoutine()	' initialize processing counters and other global values

			'1'   start processing
			startTime = Now		' ok to start updating UI
			win.clearStats()	' reset win ui and link
			win.writeStatusLine("Global Area Recalculation underway at: " & Format(startTime, "G"))

			'2'   work through the card-type 1 file keeping track of how far processing has gone
			done = sel.Read(ReadCount, MaxRecs)
			win.Max = MaxRecs
			Do While Not done

				win.Pos = ReadCount					' update progress
				ParcelID = sel.getTextField(1, 2)	' readCount is 1-based
				ThisPPN = Left$(sel.DBuf(1), 3)
				CardType = sel.getTextField(1, 117)
				' The three PPN characters are passed in reverse order with a trailing null
				' character, so "ABC" is converted as "CBA" followed by vbNullChar.
				parID = Routines.Convert_String_to_True_Integer(Right(ThisPPN, 1) & Mid(ThisPPN, 2, 1) & Left(ThisPPN, 1) & vbNullChar)
				IsValidRecord = True ' ready for EmptyEllipse command to determine it's validity

				' 3'   once a qualifying number of card-1 readings have been made, process the collection
				Select Case CardType
					Case "R"	' residential bldg sketch processing
						ResCount += 1
						' only do something if there are Rx areas present
						If sel.card3 > 0 Then
							getResBldgData()	' update values to work with
							'7.1.04 check for invalid empty Ellipse command
							If vectorData.Length = 0 Then
								' An empty vector string skips the record without logging an
								' error or counting it as a sketch.
								IsValidRecord = False
							Else
								'9.27.07 A0 ADD Code
								If Calc_A0_Codes = "YES" And win.CalcAreas Then determine_A0_codes()
								ResSketches += 1
								'pass list of (string)additions for use with Brick Cover Code
								sketch = New SketchImage(uv, "R", vectorData, additions)
							End If
						Else
							' Without RBLD data in the selection, every residential record is
							' skipped and the status reports this.
							ResUnable = True
							IsValidRecord = False
						End If
					Case "C"	' commercial bldg sketch processing
						ComCount += 1
						If sel.card6 > 0 Then
							getComBldgData()
							If vectorData.Length = 0 Then
								IsValidRecord = False
							Else
								ComSketches += 1
								sketch = New SketchImage(uv, "C", vectorData, additioncodes)
							End If
						Else
							ComUnable = True
							IsValidRecord = False
						End If
					Case Else	' unrecognized or unhandled card type - skip
						UnknownCount += 1
						IsValidRecord = False
				End Select

				' OK be aware that Sketch messages CAN contain multiple \n separated lines
				If IsValidRecord = True Then
					If sketch.errorMessage.Length = 0 Then
						If win.CalcAreas Then
							' 1) PPN lock
							uv.PPNLock(ThisPPN, lockNo)
							Try
							' 2) process the sketch image into area results
							If CardType = "R" Then
								If calcResAreas() Then	' returns TRUE if values were calculated				
									' 4) update selfil cards w/ results
									updateResBldg()
									ResUpdated += 1
								End If
							Else
								If calcComAreas() Then
									' 4) update selfil cards w/ results
									updateComBldg()
									ComUpdated += 1
								End If
							End If
							Finally
							' 5) PPN unlock
							uv.PPNUnlock()
							End Try
						End If
						If win.SketchJpegs Then
							' save image (if selected by user)
							Dim key As String = parID.ToString("000000") & SeriesCard
							sketch.writeSketchJPG(uv.z_data_path & "SKETCH\", key)
						End If
					Else	' write sketch error detail and keep a tally on the window
						writeError(sketch.errorMessage)
					End If
				End If		'IsValidRecord
				' Status is refreshed on every 100th record read.
				If ReadCount Mod 100 = 0 Then	' update display with current subtotals
					showStats()
				End If
				done = sel.Read(ReadCount, MaxRecs)
				
			Loop		' done with getting all card-1 records 

			' 5.  when nothing's left to read write the STATUS file and tell the window we're done
		Catch ex As Threading.ThreadAbortException
			' ThreadAbortException is raised again at the end of this Catch, so Finally still
			' runs but nothing after the Try does.
			MessageBox.Show("Global Area Recacluation processing has been stopped by user request.", _
				"Processing Stopped", MessageBoxButtons.OK, MessageBoxIcon.Stop)
			completionStatus = "Processing stopped prior to completion."
		Catch ex As Exception
			MessageBox.Show(ex.Message, "Caught Exception", MessageBoxButtons.OK, MessageBoxIcon.Warning)
               completionStatus = "Exception processing parcel: " & ParcelID & vbNewLine & ex.ToString() & vbNewLine & vbNewLine & "Update processing aborted due to unexpected exception."
           Finally
			endTime = Now
			win.Pos = win.Max	' progress bar fill
			' The log must be closed before it is read back below.
			ErrorLOG.Close()

               ' let current async process finish so it doesn't throw..
               If statResults IsNot Nothing Then
                   ' This waits for a pending status update so the final setStatus does not run
                   ' alongside it.
                   Do While (Not statResults.IsCompleted)
                       Threading.Thread.Sleep(1)
                   Loop
               End If

               ' final update for ui 
               setStatus()

               win.writeStatusLine(Environment.NewLine & completionStatus)

			If sketchErrs > 0 Then
                   ' dump the error log to the window...
                   win.writeStatusLine(vbNewLine & "Sketch Error Listing")
                   win.writeStatusLine("--------------------")
                   ' The error log is listed and deleted only when at least one sketch error was
                   ' counted.
                   Dim errorPath As String = CurDir() & "\" & ErrorLogFile
                   Dim er As New StreamReader(errorPath)
                   win.writeStatusLine(er.ReadToEnd())

                   ' cleanup error log
                   er.Close()
                   File.Delete(errorPath)
               End If

               ' final update of status file for network monitors
               Dim ws As New StreamWriter(uv.z_data_path & UpdateStatusFile)
               ws.Write(win.getStatus())
               ws.Close()

               ' tell form we're done
               win.resetWindowUI(completionStatus.Equals(successMessage))
           End Try
       End Sub

       ' start background thread process to update status on ui thread
       ' async call gives us an opportunity to dispose winform elements on ui thread in the future if needed
       Private Sub showStats()
           ' Only one status update is in flight at a time, and a request made while the previous
           ' one is still running is dropped. EndInvoke collects the finished call before the
           ' next one starts.
           If statResults Is Nothing Then
               statResults = updateStats.BeginInvoke(Nothing, Nothing)
           ElseIf statResults.IsCompleted Then
               updateStats.EndInvoke(statResults)
               statResults = updateStats.BeginInvoke(Nothing, Nothing)
           End If
       End Sub

       ' update globalAreaRecalc processing stats:
       ' - read count
       ' - tally of houses by type and associated sketch counts
       ' - failed sketch counts
       Private Sub setStatus()
           Dim updateTime As DateTime = Date.Now
           Dim elapsedTime As TimeSpan = updateTime - startTime
           win.clearStats()
           win.writeStatusLine(String.Format("Update status as of: {0}", updateTime))
           win.writeStatusLine(String.Format("Elapsed time: {0}:{1}:{2}" & vbNewLine, elapsedTime.Hours.ToString("00"), elapsedTime.Minutes.ToString("00"), elapsedTime.Seconds.ToString("00")))
           win.writeStatusLine("   Card Type     Records     Sketches     Updates")
           win.writeStatusLine(" -----------   ---------   ----------   ---------")
           win.writeStatusLine(String.Format(" Residential {0,11:n0} {1,12:n0} {2,11:n0}", ResCount, ResSketches, ResUpdated))
           win.writeStatusLine(String.Format("  Commercial {0,11:n0} {1,12:n0} {2,11:n0}", ComCount, ComSketches, ComUpdated))
           If UnknownCount > 0 Then win.writeStatusLine(String.Format("     Unknown {0,11:n0}", UnknownCount))
           win.writeStatusLine("")

           If ResUnable Then win.writeStatusLine("Selfil contains no RBLD records, residential sketches not processed.")
           If ComUnable Then win.writeStatusLine("Selfil contains no COBY records, commercial sketches not processed.")
           If sketchErrs > 0 Then win.writeStatusLine("Sketches with errors: " & sketchErrs)
       End Sub

	Private Sub initRoutine()
           MaxRecs = 0
           ReadCount = 0
           ResCount = 0
           ResSketches = 0
           ResUpdated = 0
           ComCount = 0
           ComSketches = 0
           ComUpdated = 0
           sketchErrs = 0
           UnknownCount = 0
           card3 = sel.card3
           card6 = sel.card6
           ResUnable = False
		ComUnable = False
		Code_5_Raised_Slab = False ' Need to initialize value

		' The setting is upper-cased, so any casing of YES matches.
		Calc_A0_Codes = uv.GetIniFileParm(uv.system_ini_path, "SYSTEM", "CALC_A0_CODES")   '9-27-07 A0 add'
		If Calc_A0_Codes = Nothing Then Calc_A0_Codes = "NO"
		Calc_A0_Codes = Calc_A0_Codes.ToUpper
		' "YES5RS" turns on A0 codes and also treats an item3_8 value of 5 as a raised slab,
		' giving it a blank first code.
		If Calc_A0_Codes = "YES5RS" Then        ' Don't want to break existing ini file functionality
			Calc_A0_Codes = "YES"
			Code_5_Raised_Slab = True
		End If
		' Use custom IPO percentages (STORY_PCT)
		Dim str As String

		' Each story percentage keeps its default when the ini key is absent. Val returns 0
		' for text that does not start with a number.
		str = uv.GetIniFileParm(uv.system_ini_path, "STORY_PCT", "1")
		If str IsNot Nothing Then sh1_pct = Val(str)
		str = uv.GetIniFileParm(uv.system_ini_path, "STORY_PCT", "2")
		If str IsNot Nothing Then sh2_pct = Val(str)
		str = uv.GetIniFileParm(uv.system_ini_path, "STORY_PCT", "3")
		If str IsNot Nothing Then sh3_pct = Val(str)
		str = uv.GetIniFileParm(uv.system_ini_path, "STORY_PCT", "4")
		If str IsNot Nothing Then sh4_pct = Val(str)
		str = uv.GetIniFileParm(uv.system_ini_path, "STORY_PCT", "5")
		If str IsNot Nothing Then sh5_pct = Val(str)
           str = uv.GetIniFileParm(uv.system_ini_path, "STORY_PCT", "6")
           If str IsNot Nothing Then sh6_pct = Val(str)
           str = uv.GetIniFileParm(uv.system_ini_path, "STORY_PCT", "7")
           If str IsNot Nothing Then sh7_pct = Val(str)

		'3.22.01 remember if AreaRecalc is for Version E
		versionIndicator = Right(uv.z_rpt_version, 1)

		ErrorLOG = New StreamWriter(CurDir() & "\" & ErrorLogFile)
	End Sub

	Private Sub writeError(ByVal errorMsg As String)
		sketchErrs += 1	' on the main window
		' The parcel ID is right-aligned in 30 columns before the message.
		ErrorLOG.WriteLine(String.Format("{0,30} {1}", ParcelID, errorMsg))
       End Sub

#Region "Residential Update"
       ' carve out RBLD data needed for area processing
       Private item3_5, item3_7, item3_8, item3_20, item3_22, item3_23, item3_54 As Byte
       Private item3_6, item3_55, item3_64 As Single
       Private item3_15 As Short
       Private item3_198 As Byte
       '9-12-97 custom IPO
       Dim sh1_pct As Single = 0.25
       Dim sh2_pct As Single = 0.4
       Dim sh3_pct As Single = 0.55
       Dim sh4_pct As Single = 0.75
       Dim sh5_pct As Single = 0.9
       Dim sh6_pct As Single = 0.4
       Dim sh7_pct As Single = 0.53

       ' loads RES detail and addition data into working storage
       Private Sub getResBldgData()
		Dim n As Integer
		' The series card is formatted to two digits for the image name, so 3 becomes "03".
		SeriesCard = sel.getIntField(3, 188).ToString("00")
		' 1) get vector data
		Dim vec As New Text.StringBuilder
		For n = 73 To 87
			vec.Append(sel.getTextField(3, n).Trim)
		Next
		vectorData = vec.ToString
		' 2) get additions
           For m As Integer = 0 To 14
               additions(m) = sel.getTextField(3, m + 88)
           Next
           ' 3) get IPO stuff
           item3_5 = sel.getByteField(3, 5)
           item3_6 = sel.getSingleField(3, 6)
           item3_7 = sel.getByteField(3, 7)
           item3_8 = sel.getByteField(3, 8)
           If versionIndicator = "E" Then item3_15 = sel.getIntField(3, 15)
           item3_20 = sel.getByteField(3, 20)
           item3_22 = sel.getByteField(3, 22)
           item3_23 = sel.getByteField(3, 23)
           item3_54 = sel.getByteField(3, 54)
           item3_55 = sel.getSingleField(3, 55)
           item3_64 = sel.getSingleField(3, 64)
           If versionIndicator = "E" And sel.max_factors(2) > 197 Then
               item3_198 = sel.getByteField(3, 198)
               ' The percentage is floored at 50 and replaces sh4_pct, so 75 gives 0.75 and 30
               ' gives 0.5. The new value carries over to later records that do not meet this
               ' condition.
               If item3_198 < 50 Then item3_198 = 50
			sh4_pct = item3_198 / 100
		End If

       End Sub

       Private Sub determine_A0_codes()
           Dim sA, sB As String
           Select Case item3_8
               Case 0 To 2
                   sB = Space(2)
               Case 5
                   If Code_5_Raised_Slab Then
                       sB = Space(2)
                   Else
                       sB = "50"
                   End If
               Case Else
                   sB = "50"
           End Select
           Select Case item3_5
               Case 2, 7
                   sA = "20"
               Case Else
                   sA = "10"
           End Select
           Dim sC As String = Space(2)
           ' Later assignments override earlier ones, so the order of these lines decides the
           ' code. Exact Single comparison works here because 1, 1.5, 1.75, 2, 2.5, 2.75 and 3
           ' are exact in binary.
           If item3_6 = 1 And item3_7 = 1 Then sC = Space(2)
           If item3_6 = 1 And item3_7 = 2 Then sC = "18"
           If item3_6 = 1 And item3_7 > 2 Then sC = "19"
           If item3_6 = 1.5 And (item3_5 = 2 Or item3_5 = 7) Then sC = "27"
           If item3_6 = 1.5 And item3_5 <> 2 And item3_5 <> 7 Then sC = "17"
           If item3_6 = 1.75 And (item3_5 = 2 Or item3_5 = 7) Then sC = "20"
           If item3_6 = 1.75 And item3_5 <> 2 And item3_5 <> 7 Then sC = "10"
           If item3_6 = 2.75 And (item3_5 = 2 Or item3_5 = 7) Then sC = "20"
           If item3_6 = 2.75 And item3_5 <> 2 And item3_5 <> 7 Then sC = "10"
           If (item3_6 = 2 Or item3_6 = 2.5 Or item3_6 = 3) And (item3_5 = 2 Or item3_5 = 7) Then sC = "20"
           If (item3_6 = 2 Or item3_6 = 2.5 Or item3_6 = 3) And item3_5 <> 2 And item3_5 <> 7 Then sC = "10"
           Dim sD As String = Space(2)
           If item3_6 = 2 And item3_7 = 1 Then sD = Space(2)
           If (item3_6 = 2 Or item3_6 = 1.5) And item3_7 = 2 Then sD = "18"
           If (item3_6 = 2 Or item3_6 = 1.5) And item3_7 > 2 Then sD = "19"
           If (item3_6 = 2.5) And (item3_5 = 2 Or item3_5 = 7) Then sD = "27"
           If ((item3_6 = 2.5) And (Not item3_5 = 2)) And (Not item3_5 = 7) Then sD = "17"
           If (item3_6 = 2.75) And (item3_5 = 2 Or item3_5 = 7) Then sD = "20"
           If ((item3_6 = 2.75) And (Not item3_5 = 2)) And (Not item3_5 = 7) Then sD = "10"
           If (item3_6 = 3) And (item3_5 = 2 Or item3_5 = 7) Then sD = "20"
           If ((item3_6 = 3) And (Not item3_5 = 2)) And (Not item3_5 = 7) Then sD = "10"
           ' The four codes fill columns 1 to 8 of the first addition. These are the upper, mid1,
           ' mid2 and lower slots that calcResAreas reads.
           Mid(additions(0), 1, 2) = sB
           Mid(additions(0), 3, 2) = sA
           Mid(additions(0), 5, 2) = sC
           Mid(additions(0), 7, 2) = sD
       End Sub


#Region "Area Calcs"
       ' calculate and store area components for current residential record
       Private Function calcResAreas() As Boolean

           Dim area_size As Integer
           TrueGFA = 0
		Dim total_pct As Single		'6.27.08
		Dim temp2 As Single

           ' reset array for recalc
		Array.Clear(ResAreas, 0, 39)	'6.27.08 increase size for RBLD changes 

		For ii As Integer = 0 To sketch.areasizes.Count - 1
               ' extract values
               If ii < 15 Then
                   area_size = sketch.areasizes(ii)
				If area_size > 0 Then
					Dim upper, mid1, mid2, lower As String
                       upper = Mid(additions(ii), 1, 2)
                       mid1 = Mid(additions(ii), 3, 2)
                       mid2 = Mid(additions(ii), 5, 2)
                       lower = Mid(additions(ii), 7, 2)
                       'keep track of detail fields
					Mid(additions(ii), 13, 5) = String.Format("{0,5:d}", area_size)

                       ' The size was just written right-aligned in five columns from column 13,
                       ' so 742 becomes "  742". Each of the four two-character code slots is
                       ' then tested on its own. One area can therefore add to several buckets,
                       ' or to the same bucket more than once.
                       If upper = "99" Then ResAreas(0) += area_size
                       If mid1 = "99" Then ResAreas(0) += area_size
                       If mid2 = "99" Then ResAreas(0) += area_size
                       If lower = "99" Then ResAreas(0) += area_size
                       If upper = "50" Then ResAreas(1) += area_size

                       ' Upper and mid1 codes feed the first bucket of each pair, and mid2 and
                       ' lower codes feed the second.
                       If upper = "10" Then ResAreas(2) += area_size
                       If mid1 = "10" Then ResAreas(2) += area_size
                       ' On the first area, a code 10 or 20 is left out of the second-floor
                       ' bucket when the story count is 1.75 (third slot) or 2.75 (fourth slot).
                       ' That half story is added instead as sh5_pct times the first area size
                       ' near the end.
                       If mid2 = "10" AndAlso Not (item3_6 = 1.75 And ii = 0) Then ResAreas(3) += area_size
                       If lower = "10" AndAlso Not (item3_6 = 2.75 And ii = 0) Then ResAreas(3) += area_size
                       If upper = "20" Then ResAreas(4) += area_size
                       If mid1 = "20" Then ResAreas(4) += area_size
                       If mid2 = "20" AndAlso Not (item3_6 = 1.75 And ii = 0) Then ResAreas(5) += area_size
                       If lower = "20" AndAlso Not (item3_6 = 2.75 And ii = 0) Then ResAreas(5) += area_size

                       If upper = "11" Or upper = "39" Then ResAreas(6) += area_size
                       If mid1 = "11" Or mid1 = "39" Then ResAreas(6) += area_size
                       If mid2 = "11" Or mid2 = "39" Then ResAreas(7) += area_size
                       If lower = "11" Or lower = "39" Then ResAreas(7) += area_size
                       If upper = "21" Then ResAreas(8) += area_size
                       If mid1 = "21" Then ResAreas(8) += area_size
                       If mid2 = "21" Then ResAreas(9) += area_size
                       If lower = "21" Then ResAreas(9) += area_size
                       If upper = "12" Then ResAreas(10) += area_size
                       If mid1 = "12" Then ResAreas(10) += area_size
                       If mid2 = "12" Then ResAreas(11) += area_size
                       If lower = "12" Then ResAreas(11) += area_size
                       If upper = "22" Then ResAreas(12) += area_size
                       If mid1 = "22" Then ResAreas(12) += area_size
                       If mid2 = "22" Then ResAreas(13) += area_size
                       If lower = "22" Then ResAreas(13) += area_size
                       If upper = "14" Then ResAreas(14) += area_size
                       If mid1 = "14" Then ResAreas(14) += area_size
                       If mid2 = "14" Then ResAreas(14) += area_size
                       If lower = "14" Then ResAreas(14) += area_size
                       If upper = "24" Then ResAreas(15) += area_size
                       If mid1 = "24" Then ResAreas(15) += area_size
                       If mid2 = "24" Then ResAreas(15) += area_size
                       If lower = "24" Then ResAreas(15) += area_size
                       If upper = "15" Or upper = "16" Then ResAreas(16) += area_size
                       If mid1 = "15" Or mid1 = "16" Then ResAreas(16) += area_size
                       If mid2 = "15" Or mid2 = "16" Then ResAreas(17) += area_size
                       If lower = "15" Or lower = "16" Then ResAreas(17) += area_size
                       If upper = "25" Or upper = "26" Then ResAreas(18) += area_size
                       If mid1 = "25" Or mid1 = "26" Then ResAreas(18) += area_size
                       If mid2 = "25" Or mid2 = "26" Then ResAreas(19) += area_size
                       If lower = "25" Or lower = "26" Then ResAreas(19) += area_size
                       If upper = "30" Then ResAreas(20) += area_size
                       If mid1 = "30" Then ResAreas(20) += area_size
                       If mid2 = "30" Then ResAreas(20) += area_size
                       If lower = "30" Then ResAreas(20) += area_size
                       If upper = "33" Then ResAreas(21) += area_size
                       If mid1 = "33" Then ResAreas(21) += area_size
                       If mid2 = "33" Then ResAreas(21) += area_size
                       If lower = "33" Then ResAreas(21) += area_size
                       If upper = "31" Or upper = "41" Or upper = "42" Or upper = "43" Or upper = "44" Or upper = "45" Then ResAreas(22) += area_size
                       If mid1 = "31" Or mid1 = "41" Or mid1 = "42" Or mid1 = "43" Or mid1 = "44" Or mid1 = "45" Then ResAreas(22) += area_size
                       If mid2 = "31" Or mid2 = "41" Or mid2 = "42" Or mid2 = "43" Or mid2 = "44" Or mid2 = "45" Then ResAreas(23) += area_size
                       If lower = "31" Or lower = "41" Or lower = "42" Or lower = "43" Or lower = "44" Or lower = "45" Then ResAreas(23) += area_size
                       If upper = "34" Then ResAreas(24) += area_size
                       If mid1 = "34" Then ResAreas(24) += area_size
                       If mid2 = "34" Then ResAreas(24) += area_size
                       If lower = "34" Then ResAreas(24) += area_size
                       If upper = "32" Then ResAreas(25) += area_size
                       If mid1 = "32" Then ResAreas(25) += area_size
                       If mid2 = "32" Then ResAreas(25) += area_size
                       If lower = "32" Then ResAreas(25) += area_size
                       If upper = "35" Then ResAreas(26) += area_size
                       If mid1 = "35" Then ResAreas(26) += area_size
                       If mid2 = "35" Then ResAreas(26) += area_size
                       If lower = "35" Then ResAreas(26) += area_size

                       If mid2 = "17" Then ResAreas(27) += area_size
                       If lower = "17" Then ResAreas(27) += area_size
                       If mid2 = "27" Then ResAreas(28) += area_size
                       If lower = "27" Then ResAreas(28) += area_size
                       If mid2 = "18" Or mid2 = "40" Then ResAreas(29) += area_size
                       If lower = "18" Or lower = "40" Then ResAreas(29) += area_size
                       'do not count high story cards on the first area
                       If mid2 = "19" And ii > 0 Then ResAreas(30) += area_size
                       If lower = "19" And ii > 0 Then ResAreas(30) += area_size

                       If upper = "36" Then ResAreas(31) += area_size
                       If mid1 = "36" Then ResAreas(31) += area_size
                       '7.26.07 Code 36 Enclosed Patio
                       If mid2 = "36" Then ResAreas(32) += area_size
                       If lower = "36" Then ResAreas(32) += area_size

                       If upper = "13" Or upper = "37" Then ResAreas(33) += area_size
                       If mid1 = "13" Or mid1 = "37" Then ResAreas(33) += area_size
                       If mid2 = "13" Or mid2 = "37" Then ResAreas(33) += area_size
                       If lower = "13" Or lower = "37" Then ResAreas(33) += area_size
                       If upper = "23" Or upper = "38" Then ResAreas(34) += area_size
                       If mid1 = "23" Or mid1 = "38" Then ResAreas(34) += area_size
                       If mid2 = "23" Or mid2 = "38" Then ResAreas(34) += area_size
                       If lower = "23" Or lower = "38" Then ResAreas(34) += area_size

                       ' multi-purpose code 28 (v82 and later)
                       If mid2 = "28" Then
                           ' Together with the block after it, each code-28 slot is counted in
                           ' two passes. On non-E layouts with more than 197 and more than 198
                           ' factors it goes into buckets 36 and 37. Otherwise it goes into
                           ' bucket 29 once per pass.
                           If versionIndicator <> "E" And sel.max_factors(2) > 197 Then
                               ResAreas(36) += area_size
                           Else
                               ResAreas(29) += area_size
                           End If
                       End If
                       If lower = "28" Then
                           If versionIndicator <> "E" And sel.max_factors(2) > 197 Then
                               ResAreas(36) += area_size
                           Else
                               ResAreas(29) += area_size
                           End If
                       End If
                       If mid2 = "28" Then
                           If versionIndicator <> "E" And sel.max_factors(2) > 198 Then
                               ResAreas(37) += area_size
                           Else
                               ResAreas(29) += area_size
                           End If
                       End If
                       If lower = "28" Then
                           If versionIndicator <> "E" And sel.max_factors(2) > 198 Then
                               ResAreas(37) += area_size
                           Else
                               ResAreas(29) += area_size
                           End If
                       End If

                       ' Code 51 Basement less 1/2 height
                       If upper = "51" Then
                           ' Code 51 gets its own bucket only on non-E layouts with more than 199
                           ' factors; otherwise it is counted with code 50 in bucket 1.
                           If versionIndicator <> "E" And sel.max_factors(2) > 199 Then
                               ResAreas(38) += area_size
                           Else
                               ResAreas(1) += area_size
                           End If
                       End If

                       ' The first area's size becomes the base for every story percentage added
                       ' below. It is also written back to field 64.
                       If ii = 0 Then item3_64 = area_size
                       ' A mid1 code of 10, 15, 16, 20, 25 or 26 adds the area to TrueGFA.
                       If InStr("10 15 16 20 25 26", mid1) > 0 Then
                           TrueGFA += area_size
                       End If

                   End If      ' area exists

               Else
                   ' more than 15 areas
                   writeError("More than 15 areas in residential sketch.")
                   ' A sketch with more than 15 areas is logged and returns False. The caller
                   ' then writes nothing for this record and does not count it as updated.
                   Return False
               End If          ' areapointer

           Next                ' end of area sizes loop

           ' build all totals here
           ' For Area calculations see RBLD conversion Pac_RBLD.cbl
           Dim one_Story2, one_Story As Single
           ' Codes 17 and 27 are scaled by sh4_pct and code 19 by sh6_pct, so with defaults 400
           ' of code 17 becomes 300. The buckets keep the rounded value, while total_pct uses the
           ' unrounded one.
           one_Story = sh4_pct * ResAreas(27)
           one_Story2 = sh4_pct * ResAreas(28)
           Dim six_Story As Single = sh6_pct * ResAreas(30)
           ' Math.Round rounds halves to the even neighbour, so 2.5 becomes 2 and 3.5 becomes 4.
           ResAreas(27) = CShort(Math.Round(one_Story))
           ResAreas(28) = CShort(Math.Round(one_Story2))
           ResAreas(30) = CShort(Math.Round(six_Story))
           ' Despite its name, total_pct holds a summed area, not a percentage. It is rounded
           ' into RealTLA.
           total_pct = ResAreas(2) + ResAreas(3) + ResAreas(4) + ResAreas(5)
           total_pct += ResAreas(16) + ResAreas(17) + ResAreas(18) + ResAreas(19)
           total_pct += one_Story + one_Story2 + six_Story
           If versionIndicator = "E" Then
               'now do the alternate stuff from the conversion
               If item3_7 = 3 Then total_pct = total_pct + item3_15
               ' override figure for custom IPO
               If item3_7 = 4 Then
                   ' For item3_7 4 on E layouts, 0.4 times 1000 gives 400. That value is added to
                   ' the total and kept in item3_15, so updateResBldg writes it to field 15.
                   temp2 = Math.Round(sh2_pct * item3_64)
                   'add the front half to the back half
                   total_pct = total_pct + temp2
                   'update new back half value to 3.15 in memory
                   item3_15 = temp2
               End If
               ' On E layouts, items 22 and 23 are subtracted from the total.
               total_pct = total_pct - item3_22
               total_pct = total_pct - item3_23
           End If

           ' Non-E layouts pick the percentage by item3_7: 3 uses sh1_pct, 4 sh2_pct, 5 sh3_pct
           ' and 6 sh7_pct. A first area of 1000 with item3_7 5 adds 550.
           If versionIndicator <> "E" Then
               'only if not equal to version E
               If item3_7 = 3 Then total_pct = total_pct + sh1_pct * item3_64
               If item3_7 = 4 Then total_pct = total_pct + sh2_pct * item3_64
               If item3_7 = 5 Then total_pct = total_pct + sh3_pct * item3_64
               If item3_7 = 6 Then total_pct = total_pct + sh7_pct * item3_64
           End If

           ' This pairs with the first-area exclusions in the slot loop. With sh5_pct 0.9 and a
           ' first area of 1000, it adds 900.
           If item3_6 = 1.75 Or item3_6 = 2.75 Then total_pct = total_pct + sh5_pct * item3_64

           ' CShort throws OverflowException above 32,767, and so do additions into the Int16
           ' buckets. The exception reaches the outer Catch and ends the whole run.
           RealTLA = CShort(Math.Round(total_pct))
           ' let's always update for real and true TLA
           ResAreas(35) = RealTLA
           ' calculate TrueTLA: Item 54 (BMT %) and item 55 (BMT height)
           If versionIndicator <> "E" Then
               Dim bmt As Byte					'6.27.08
               Dim bmth As Single				'6.27.08
               bmt = item3_54					'6.27.08
               ' A zero percent or height is replaced by 1, so a product of exactly 1 is dropped
               ' to 0. A record whose two values are both really 1 is dropped the same way. For
               ' example, 50 percent at height 8 gives 400.
               If bmt = 0 Then bmt = 1			'6.27.08
               bmth = item3_55
               If bmth = 0 Then bmth = 1
               TrueTLA = CShort(bmt * bmth)
               If TrueTLA = 1 Then TrueTLA = 0
           Else
               TrueTLA = CShort(item3_55)
           End If
           TrueTLA = TrueTLA + RealTLA
           Return True

       End Function

       ' update residential selfil record
       Private Sub updateResBldg()
           ' 1) items we need to set in selected_selfil area...
           If versionIndicator = "E" Then sel.putIntField(item3_15, 3, 15)
           sel.putSingleField(item3_64, 3, 64)

           ' 2) push additions
           For ii As Integer = 0 To 14
               sel.putTextField(additions(ii), 3, ii + 88)
           Next

           ' 3) update building detail areas here
           ' Push array into the detail fields
		Dim k As Byte
		Dim area_size As Short
		k = sel.getByteField(1, 39)	' # of residential areas recorded in CardImage

		' Fields 103 to 138 receive ResAreas(0) to ResAreas(35) in order, so RealTLA, stored
		' at index 35, lands in field 138.
		For jj As Integer = 103 To 138
			area_size = ResAreas(jj - 103)
			If Not k = 9 And jj = 183 Then area_size = RealTLA
			sel.putIntField(area_size, 3, jj)
		Next

		' Update detail True GFA and TLA values here
		sel.putSingleField(TrueGFA, 3, 178)
		sel.putSingleField(TrueTLA, 3, 179)
		' Field 198 is written only on E layouts that have that field and some code 17 or 27
		' area.
		If versionIndicator = "E" And sel.max_factors(2) > 197 _
		And ((ResAreas(27) + ResAreas(28)) > 0) Then
			sel.putByteField(item3_198, 3, 198)
		End If
		If versionIndicator <> "E" And sel.max_factors(2) > 199 Then
			For jj As Integer = 198 To 200
				' jj - 162 maps fields 198 to 200 onto ResAreas(36) to ResAreas(38), the code
				' 28 and code 51 buckets.
				sel.putIntField(ResAreas(jj - 103 - 59), 3, jj)
			Next
		End If
		' 4) push just the true(er) [Btrieve] buffer to the RBLD record

		Dim BFunc As Short = 3						' FIXED update operation flag
		Dim keylen As Short = sel.rec_lengths(2)	' selected_selfil record length
		Dim key As String = Left(sel.DBuf(3), 6)	' first six chars of the selected_selfil buffer as key value
		Dim kNo As Short = 0						' primary key

		' Btrieve operation 3 is Update, rewriting the current record from the data buffer
		' whose length is passed as keylen. A nonzero status throws and ends the run through
		' the outer Catch.
		Dim stat As Short = sel.DB(3).BtrvCall(BFunc, sel.DBuf(3), keylen, key, kNo)
		If stat <> 0 Then Throw New ApplicationException("Btrieve update of RBLD failed: " & CStr(stat))

       End Sub
#End Region
#End Region

#Region "Commercial Update"
       ' loads COM block and codes into appropriate fields
       ' seems kind of redundant given we already populated selected_selfil w/ the COBY record...
       Private Sub getComBldgData()
           SeriesCard = sel.getIntField(6, 133).ToString("00")
           Dim vec As New StringBuilder
           For i As Integer = 96 To 110
               vec.Append(sel.getTextField(6, i).Trim)
           Next
           vectorData = vec.ToString

           Dim n As Integer
           ' Codes from fields 66 to 80 go to SketchImage; the area texts from fields 81 to 95
           ' are rewritten after calculation.
           For n = 66 To 80	' pass nom-qualifying areas from last time to sketch image
               additioncodes(n - 66) = sel.getTextField(6, n)
           Next
           For n = 81 To 95
               additions(n - 81) = sel.getTextField(6, n)
           Next
           For n = 117 To 131
               ' The implicit Double to Int32 conversion rounds halves to even and throws
               ' OverflowException when the value is out of range.
               ComAreas(n - 117) = sel.getDoubleField(6, n)
           Next
       End Sub

       ' 1) assign each area a type from the given code text
       ' map it to the appropriate ComAreas bucket
       ' Replace Com Areas with Areas plus addition codes
       Private Function calcComAreas() As Boolean
           Dim area_size As Integer
           For ii As Integer = 0 To sketch.areasizes.Count - 1
               If ii < 15 Then
                   area_size = sketch.areasizes(ii)
				If area_size > 0 Then
                       ComAreas(ii) = area_size
                       ' The area size goes right-aligned into seven columns from column 16.
                       ' Areas of zero keep the values loaded from the record.
                       Mid(additions(ii), 16, 7) = String.Format("{0,7:d}", area_size)
                   End If

               Else
                   ' more than 15 areas
                   writeError("More than 15 areas in commercial sketch.")
                   Return False
               End If

           Next
           Return True
       End Function

       Private Sub updateComBldg()
           Dim ii As Integer
           ' push Area + codes to Com BLDG record
           For ii = 0 To 14
               sel.putTextField(additions(ii), 6, ii + 81)
           Next
           For ii = 0 To 14
               sel.putDoubleField(ComAreas(ii), 6, ii + 117)
           Next

           ' update the com bldg record with new area values
           Dim BFunc As Short = 3						' FIXED update operation flag
           ' rec_lengths is indexed one below DB and DBuf for the same card: 2 with 3 for RBLD,
           ' and 5 with 6 for COBY.
           Dim keylen As Short = sel.rec_lengths(5)	' selected_selfil record length
           Dim key As String = Left(sel.DBuf(6), 6)	' first six chars of the selected_selfil buffer as key value
           Dim kNo As Short = 0						' primary key

           Dim stat As Short = sel.DB(6).BtrvCall(BFunc, sel.DBuf(6), keylen, key, kNo)
           If stat <> 0 Then Throw New ApplicationException("Btrieve update of COBY failed: " & CStr(stat))

       End Sub
#End Region

   End Class
