Option Strict Off
Option Explicit On 
Imports System
Imports System.IO
Partial Public Class MainForm
	Inherits System.Windows.Forms.Form

	Private Sub MainForm_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load


		' StartupDone stays False until every setting, port and counter below is initialised.
		StartupDone = False

		ShowTechnical = False
		ShowInstructions = False
		DschAmpsShown = False
		InterfaceWarning = False
		LastCommPort = -1 'assume no last comm port

		' DFile must be read before CheckFileSize, which uses it.
		DFile = GetSetting("CHG4S Viewer", "config", "Data File", "c:\Charger Data.TXT")
		CheckFileSize() 'check data file size & create new if necessary

		GraphsWin.FileName = ShortFileNamewEXT(DFile)
		CommNum.Text = GetSetting("CHG4S Viewer", "config", "Viewer Serial Port", "Auto")
		Comm2Num.Value = Val(GetSetting("CHG4S Viewer", "config", "Meter Serial Port", "0"))
		Comm3Num.Value = Val(GetSetting("CHG4S Viewer", "config", "Temp Serial Port", "0"))
		' "Blank" is only a default marker. The first run stores "None" so later reads return a
		' stored value.
		If GetSetting("CHG4S Viewer", "config", "Technical Password", "Blank") = "Blank" Then
			SaveSetting("CHG4S Viewer", "config", "Technical Password", "None")
		End If
		If GetSetting("CHG4S Viewer", "config", "View Notes", "False") = "True" Then
			ViewNotes.Checked = True
		End If
		BatteryNotes.Visible = ViewNotes.Checked
		TextEdit.Visible = ViewNotes.Checked
		Dim packrating As Single = Val(GetSetting("CHG4S Viewer", "config", "Pack Rating", "2.00"))

		SkipLineCNT = 0 'don't skip lines at first
		GoodFrames = 0
		BadFrames = 0
		BadFrames2 = 0
		' Auto port selection starts from the last port that delivered a valid frame.
		ScanPort = CShort(GetSetting("CHG4S Viewer", "config", "LastGoodPort", "1"))
		ScanDelay = 0
		NoDataCNT = 3
		SavingFile = False

		GraphsWin.GetLast = True
		GraphsWin.GetPrevious = False
		GraphBusy = False
		ShowGraphsWin = False
		ShowAboutWin = False
		ShowCalibrateAmpsWin = False
		ShowCalibrationWin = False
		ShowScriptWin = False

		NotesSavedCNT = 3
		ValidData = False
		DataFound = False
		ChgLoadAmps = 0.25

		ClearData()
		openport()
		openport2()
		openport3()
		MeterPosition = 0
		TempPosition = 0
		MeterAmps = 0.0
		ScriptWin.SetAmps = 0.0
		MeterTemp = 0.0
		TempNoDataCNT = 0
		MeterNoDataCNT = 0
		MinTemp = 0.0
		MaxTemp = 0.0
		RiseTemp = 0.0
		MeterFound = False
		TempFound = False

		' Counts down in TempMeterConvert, so min and max are reset on the first 10 valid
		' temperature readings.
		StartResetCNT = 10

		OutputLineNoteCNT = 0
		OutputLineCNT = 0
		GraphRefreshCNT = 0

		StartupDone = True
	End Sub

	Private Sub CheckFileSize()
		Dim MyError As Exception
		If File.Exists(DFile) Then 'check for file to see if this is the first time running the viewer for this data file
			Try
				' FS may not be open yet. The failing Close is swallowed so the size check still
				' runs.
				FS.Close()
			Catch MyError
			End Try
			Try
				' Opening for append is used only to read the length. The warning appears above
				' 5,000,000 bytes and shows the size in millions, e.g. 6,200,000 bytes shows as
				' "6.20MB". Errors opening the file are ignored.
				FS = New FileStream(DFile, FileMode.Append, FileAccess.Write, FileShare.Write) 'Instantiate FileStream object, passing it the file name
				If FS.Length > 5000000 Then
					MsgBox("The data file '" & ShortFileNamewEXT(DFile) & "' is " & Format(FS.Length / 1000000, "0.00") & "MB long." & vbCrLf & "The viewer may run very slow." & vbCrLf & "Please create a new data file.", MsgBoxStyle.Information, "Charger 4S")
				End If
				FS.Close()
			Catch MyError
			End Try
		End If
	End Sub

	Private Sub ClearData()
		SetAmps = 0
		Amps = 0
		PotADC = 0
		Dim K As Short
		For K = 0 To 256
			EEPROM(K) = 0
		Next K
		B1Volts = 0
		B2Volts = 0
		B3Volts = 0
		B4Volts = 0
		B5Volts = 0
		B6Volts = 0
		BP1PWM = 0
		BP2PWM = 0
		BP3PWM = 0
		BP4PWM = 0
		BP5PWM = 0
		BP6PWM = 0
		VoltsIN = 0
		VoltsBatt = 0
		VoltsSum = 0
		ChargeCycles = 0
		Fuel16 = 0
		StartFuel16 = 0
		AmpHoursIN = 0
		ChargeTimer = 0
	End Sub

	Private Sub openport()
		Dim MyError As Exception
		' Attempt to open com port
		m_ComPort.Close() 'close port if it is already open (needed when changing the viewer's serial port number)
		Try
			If CommNum.Text = "Auto" Then
				' In Auto mode the port tried is ScanPort, first loaded from the LastGoodPort
				' setting.
				m_ComPort.PortID = ScanPort
			Else
				m_ComPort.PortID = Val(CommNum.Text)
			End If
			' Open failures are swallowed, and success is judged by LastError afterwards.
			' LastCommPort stays -1 when no port opened.
			m_ComPort.Open()
		Catch MyError ' Catch handles the errors
		End Try

		' Check for errors while attempting to open port
		If m_ComPort.LastError = 0 Then 'change port settings when open
			LastCommPort = m_ComPort.PortID
			' The charger link runs at 19200 baud, 8 data bits, 1 stop bit. UpdateCom applies
			' these settings to the open port.
			m_ComPort.BaudRate = 19200
			m_ComPort.Parity = 0
			m_ComPort.StopBits = 1
			m_ComPort.DataBits = 8
			m_ComPort.UpdateCom()
			m_ComPort.ComTimeout = 0
			m_ComPort.RaiseDTR(-1) 'need to add RS232 interface to run this!
			m_ComPort.RaiseRTS(0)

		Else
		End If
	End Sub

	Private Sub openport2()
		Dim MyError As Exception
		' A port number of 0, the stored default, leaves the meter port unopened.
		If ComboVal(Comm2Num.Text) > 0 Then

			' Attempt to open com port
			m_ComPort2.Close() 'close port if it is already open (needed when changing the viewer's serial port number)
			Try
				m_ComPort2.PortID = ComboVal(Comm2Num.Text)
				m_ComPort2.Open()
			Catch MyError ' Catch handles the errors
			End Try

			' Check for errors while attempting to open port
			If m_ComPort2.LastError = 0 Then 'change port settings when open
				' Both meter ports run at 4800 baud.
				m_ComPort2.BaudRate = 4800
				m_ComPort2.Parity = 0
				m_ComPort2.StopBits = 1
				m_ComPort2.DataBits = 8
				m_ComPort2.UpdateCom()
				m_ComPort2.ComTimeout = 0
				m_ComPort2.RaiseDTR(-1) 'need to add RS232 interface to run this!
				m_ComPort2.RaiseRTS(0)

			Else
			End If
		End If
	End Sub
	Private Sub openport3()
		Dim MyError As Exception
		' A port number of 0 leaves the temperature port unopened.
		If ComboVal(Comm3Num.Text) > 0 Then

			' Attempt to open com port
			m_ComPort3.Close() 'close port if it is already open (needed when changing the viewer's serial port number)
			Try
				m_ComPort3.PortID = ComboVal(Comm3Num.Text)
				m_ComPort3.Open()
			Catch MyError ' Catch handles the errors
			End Try

			' Check for errors while attempting to open port
			If m_ComPort3.LastError = 0 Then 'change port settings when open
				m_ComPort3.BaudRate = 4800
				m_ComPort3.Parity = 0
				m_ComPort3.StopBits = 1
				m_ComPort3.DataBits = 8
				m_ComPort3.UpdateCom()
				m_ComPort3.ComTimeout = 0
				m_ComPort3.RaiseDTR(-1) 'need to add RS232 interface to run this!
				m_ComPort3.RaiseRTS(0)

			Else
			End If
		End If
	End Sub

	Private Sub MainForm_Closed(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Closed
		Dim MyError As Exception
		Try
			m_ComPort.Close()
		Catch MyError
		End Try
		Try
			m_ComPort2.Close()
		Catch MyError
		End Try
		Try
			m_ComPort3.Close()
		Catch MyError
		End Try
	End Sub

	''' <summary>
	''' Each Close sits in its own Try so one failure does not stop the others.
	''' </summary>
	Private Sub MainForm_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
		Dim MyError As Exception
		Try
			GraphsWin.Close()
		Catch MyError
		End Try
		Try
			AboutWin.Close()
		Catch MyError
		End Try
		Try
			CalibrateAmpsWin.Close()
		Catch MyError
		End Try
	End Sub

	Private Sub MainForm_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
		' A height under 50, or the Minimized state (Mono keeps the height), is treated as minimised.
		' Each child window's visibility is remembered, and only windows that were visible are shown
		' again when the form is restored.
		If Me.Height < 50 Or Me.WindowState = FormWindowState.Minimized Then
			ShowGraphsWin = GraphsWin.Visible
			GraphsWin.Hide()
		Else
			If ShowGraphsWin Then
				GraphsWin.Show()
			End If
		End If
		If Me.Height < 50 Or Me.WindowState = FormWindowState.Minimized Then
			ShowAboutWin = AboutWin.Visible
			AboutWin.Hide()
		Else
			If ShowAboutWin Then
				AboutWin.Show()
			End If
		End If
		If Me.Height < 50 Or Me.WindowState = FormWindowState.Minimized Then
			ShowCalibrateAmpsWin = CalibrateAmpsWin.Visible
			CalibrateAmpsWin.Hide()
		Else
			If ShowCalibrateAmpsWin Then
				CalibrateAmpsWin.Show()
			End If
		End If
		If Me.Height < 50 Or Me.WindowState = FormWindowState.Minimized Then
			ShowCalibrationWin = CalibrationWin.Visible
			CalibrationWin.Hide()
		Else
			If ShowCalibrationWin Then
				CalibrationWin.Show()
			End If
		End If
		If Me.Height < 50 Or Me.WindowState = FormWindowState.Minimized Then
			ShowScriptWin = ScriptWin.Visible
			ScriptWin.Hide()
		Else
			If ShowScriptWin Then
				ScriptWin.Show()
			End If
		End If
	End Sub

	Private Sub ComTimer_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ComTimer.Tick
		Dim rec2 As Short
		Dim J As Short
		Dim BothFR As Boolean
		' Up to 10 reads per tick let the buffer catch up when more data arrived than one read
		' returns.
		For J = 1 To 10 'catch up if incoming data rate is slower than the timer rate

			instream = instream & m_ComPort.ReadString
			' Parsing waits for at least 11 buffered characters. A frame with only its first "S"
			' stays buffered until a later read.
			If Len(instream) > 10 Then 'got enough of a frame
				Dim inbuff2 As String
				Dim St As Integer
				Dim St2 As Integer
				St = 0
				St2 = 0
				' CompareMethod.Text also accepts a lowercase "s" as a delimiter.
				St = InStr(1, instream, "S", CompareMethod.Text) 'frame start
				If St > 0 Then 'have used up and discarded everything up to the start of the frame
					St2 = InStr(St + 1, instream, "S", CompareMethod.Text) 'frame end
				End If
				If St > 0 And St2 > 0 Then 'entire frame received
					inbuff2 = Mid(instream, St + 1, St2 - St - 1) 'grab the entire frame
					' The closing "S" stays in the buffer and becomes the opening "S" of the next
					' frame. Anything before the first "S" is dropped only when a whole frame is
					' taken.
					instream = Mid(instream, St2) 'use up 'instream' data up to & including the end 'S'
					' The count is raised before it is tested, so only a negative value skips a
					' frame. From 0, every frame is processed.
					SkipLineCNT = SkipLineCNT + 1 'ignore the 1st line (it is sometimes bad)
					If SkipLineCNT > 0 Then
						SkipLineCNT = 0 'reset it
						If ValidLine(inbuff2) Then 'only process good data frames
							GoodFrames = GoodFrames + 1
							'if last good port is wrong then save the good port
							If Not (GetSetting("CHG4S Viewer", "config", "LastGoodPort", "1") = Format(m_ComPort.PortID, "0")) And m_ComPort.PortID > 0 Then
								SaveSetting("CHG4S Viewer", "config", "LastGoodPort", Format(m_ComPort.PortID, "0"))
							End If
							ConvertData(inbuff2, BothFR)
							UpdateViewer()
						Else
							BadFrames = BadFrames + 1
						End If
					End If
				End If
			End If

		Next J

		'Receive data from meter port
		For J = 1 To 10 'catch up if incoming data rate is slower than the timer rate
			rec2 = m_ComPort2.ReadByte
			' Folds negative results into 0..255, e.g. -1 becomes 255.
			If rec2 < 0 Then
				rec2 = rec2 + 256
			End If
			' A zero from ReadByte counts as no data, so a real zero byte is dropped and adds to
			' the idle count.
			If rec2 = 0 Then
				If MeterNoDataCNT < 1000 Then
					MeterNoDataCNT = MeterNoDataCNT + 1
				End If
			Else
				' A byte arriving after more than 10 empty reads starts a new message. The message
				' buffered so far is parsed now, and storing restarts at position 1.
				If MeterNoDataCNT > 10 Then 'first time data comes in from the meter port
					MeterPosition = 1
					Call MeterConvert()
					MeterData(1) = 0
					MeterData(2) = 0
					MeterData(3) = 0
					MeterData(4) = 0
					MeterData(5) = 0
					MeterData(6) = 0
					MeterData(7) = 0
					MeterData(8) = 0
					MeterData(9) = 0
					MeterData(10) = 0
					MeterFound = True
					Data2Found.Visible = True
				End If
				MeterNoDataCNT = 0
				MeterData(MeterPosition) = rec2
				' The index stops at 20, so any further bytes of an over-long message all
				' overwrite slot 20.
				If MeterPosition < 20 Then
					MeterPosition = MeterPosition + 1
				End If
			End If
		Next

		'Receive data from temp port
		For J = 1 To 10 'catch up if incoming data rate is slower than the timer rate
			rec2 = m_ComPort3.ReadByte
			If rec2 < 0 Then
				rec2 = rec2 + 256
			End If
			If rec2 = 0 Then
				If TempNoDataCNT < 1000 Then
					TempNoDataCNT = TempNoDataCNT + 1
				End If
			Else
				' This uses the same idle-gap framing as the meter port. The buffered temperature
				' message is parsed when the next one starts.
				If TempNoDataCNT > 10 Then 'first time data comes in from the temp port
					TempPosition = 1
					Call TempMeterConvert()
					TempData(1) = 0
					TempData(2) = 0
					TempData(3) = 0
					TempData(4) = 0
					TempData(5) = 0
					TempData(6) = 0
					TempData(7) = 0
					TempData(8) = 0
					TempData(9) = 0
					TempData(10) = 0
					TempFound = True
					Data3Found.Visible = True
				End If
				TempNoDataCNT = 0
				TempData(TempPosition) = rec2
				If TempPosition < 20 Then
					TempPosition = TempPosition + 1
				End If
			End If
		Next
	End Sub

	Private Sub MeterConvert() 'Protek Meter parsing E.g. !243152<CR>
		Dim BT(7) As Boolean
		Dim K As Short
		Dim Dig1 As Short
		Dim Dig2 As Short
		Dim Dig3 As Short
		Dim Dig4 As Short
		Dim D1 As Boolean
		Dim D2 As Boolean
		Dim D3 As Boolean
		Dim D4 As Boolean
		Dim Cksum As Short
		' Checksum rule: 57 plus bytes 1..7, wrapped into 0..255, must equal byte 8. Otherwise the
		' display keeps its previous value.
		Cksum = 57
		For K = 1 To 7
			Cksum = Cksum + MeterData(K)
			If Cksum > 255 Then
				Cksum = Cksum - 256
			End If
		Next K
		If Cksum = MeterData(8) Then
			Dig1 = MeterDigit(MeterData(3), D1)
			Dig2 = MeterDigit(MeterData(4), D2)
			Dig3 = MeterDigit(MeterData(5), D3)
			Dig4 = MeterDigit(MeterData(6), D4)
			Dim Temp As Boolean
			Temp = True
			' Temp is always True, so each "Temp = x" test is just a test of x. Any unreadable
			' digit (999) leaves MeterAmps unchanged.
			If Temp = ((Dig1 = 999) Or (Dig2 = 999) Or (Dig3 = 999) Or (Dig4 = 999)) Then  'there was an error in reading the digits, so don't update Data
			Else
				' Byte 6 gives the leading digit, and the point flag decides the scale. For digits
				' 1,2,3,4 (Dig4..Dig1): D3 gives 1.234, D2 gives 12.34, D1 gives 123.4. With no
				' flag set, MeterAmps keeps its old value.
				If Temp = D3 Then 'no decimal point
					MeterAmps = CSng(Dig4 + Dig3 / 10# + Dig2 / 100# + Dig1 / 1000#)
					' Val of non-numeric correction text is 0, which makes the reading 0 A. A
					' correction of "1" leaves it unchanged.
					MeterAmps = MeterAmps * Val(MeterCorrection.Text)
				ElseIf Temp = D2 Then
					MeterAmps = CSng(Dig4 * 10 + Dig3 + Dig2 / 10# + Dig1 / 100#)
					MeterAmps = MeterAmps * Val(MeterCorrection.Text)
				ElseIf Temp = D1 Then
					MeterAmps = CSng(Dig4 * 100 + Dig3 * 10 + Dig2 + Dig1 / 10#)
					MeterAmps = MeterAmps * Val(MeterCorrection.Text)
				End If
			End If
			' A ScriptWin.SetAmps above 50 replaces the meter reading, even when the digits could
			' not be read.
			If ScriptWin.SetAmps > 50 Then
				MeterAmps = ScriptWin.SetAmps
			End If
			MeterOUT.Text = Format(MeterAmps, "0.000") & "A"
		End If
	End Sub

	Private Sub TempMeterConvert() 'Protek Meter parsing E.g. !243M152<CR>
		Dim BT(7) As Boolean
		Dim K As Short
		Dim Dig1 As Short
		Dim Dig2 As Short
		Dim Dig3 As Short
		Dim Dig4 As Short
		Dim D1 As Boolean
		Dim D2 As Boolean
		Dim D3 As Boolean
		Dim D4 As Boolean
		Dim Cksum As Short
		' The rule here is bytes 1..6 checked against byte 7. Digits come from bytes 2..5, and bit
		' 3 of byte 6 marks a negative reading.
		Cksum = 57
		For K = 1 To 6
			Cksum = Cksum + TempData(K)
			If Cksum > 255 Then
				Cksum = Cksum - 256
			End If
		Next K
		If Cksum = TempData(7) Then
			Dig1 = MeterDigit(TempData(2), D1)
			Dig2 = MeterDigit(TempData(3), D2)
			Dig3 = MeterDigit(TempData(4), D3)
			Dig4 = MeterDigit(TempData(5), D4)
			BT = Dectobin(TempData(6))
			Dim Temp As Boolean
			Temp = True
			If Temp = ((Dig1 = 999) Or (Dig2 = 999) Or (Dig3 = 999) Or (Dig4 = 999)) Then  'there was an error in reading the digits, so don't update Data
			Else
				If Temp = D3 Then 'no decimal point
					MeterTemp = CSng(Dig4 + Dig3 / 10# + Dig2 / 100# + Dig1 / 1000#)
					If BT(3) Then
						MeterTemp = -MeterTemp
					End If
				ElseIf Temp = D2 Then
					MeterTemp = CSng(Dig4 * 10 + Dig3 + Dig2 / 10# + Dig1 / 100#)
					If BT(3) Then
						MeterTemp = -MeterTemp
					End If
				ElseIf Temp = D1 Then
					MeterTemp = CSng(Dig4 * 100 + Dig3 * 10 + Dig2 + Dig1 / 10#)
					If BT(3) Then
						MeterTemp = -MeterTemp
					End If
				End If
			End If
			MeterTempOUT.Text = Format(MeterTemp, "0.0")
			' For the first 10 valid readings after startup, min and max are both set to the
			' current temperature.
			If StartResetCNT > 0 Then 'hold reset of min/max temps
				StartResetCNT = StartResetCNT - 1
				MinTemp = MeterTemp
				MaxTemp = MeterTemp
			End If
			' Outside Mode 9, min and max follow the current temperature, so tracking starts from
			' the temperature at entry to Mode 9. RiseTemp is recalculated only in Mode 9 and
			' otherwise keeps its last value.
			If Mode = 9 Then
				If MeterTemp < MinTemp Then
					MinTemp = MeterTemp
				End If
				If MeterTemp > MaxTemp Then
					MaxTemp = MeterTemp
				End If
				RiseTemp = MaxTemp - MinTemp
			Else 'First time into 16 min cooldown (Mode 9), so hang current temp for min & max
				MinTemp = MeterTemp
				MaxTemp = MeterTemp
			End If
			MinMaxOUT.Text = Format(MinTemp, "0") & " / " & Format(MaxTemp, "0")
			RiseOUT.Text = Format(RiseTemp, "0.0")
		End If
	End Sub

	''' <summary>
	''' Maps a display byte to a digit 0-9 by fixed bit patterns that ignore bit 3. Bit 3 is
	''' returned in Pt and is used by callers as the decimal-point flag.
	''' </summary>
	Public Function MeterDigit(ByVal D As Short, ByRef Pt As Boolean) As Short 'used for both Protek & Temp meters
		Dim BT(7) As Boolean
		BT = Dectobin(D)
		Pt = BT(3)
		Dim Temp As Boolean
		Temp = True
		If Temp = (BT(0) And BT(1) And BT(2) And BT(4) And Not BT(5) And BT(6) And BT(7)) Then
			MeterDigit = 0
		ElseIf Temp = (Not BT(0) And Not BT(1) And Not BT(2) And BT(4) And Not BT(5) And BT(6) And Not BT(7)) Then
			MeterDigit = 1
		ElseIf Temp = (BT(0) And Not BT(1) And BT(2) And BT(4) And BT(5) And Not BT(6) And BT(7)) Then
			MeterDigit = 2
		ElseIf Temp = (BT(0) And Not BT(1) And Not BT(2) And BT(4) And BT(5) And BT(6) And BT(7)) Then
			MeterDigit = 3
		ElseIf Temp = (Not BT(0) And BT(1) And Not BT(2) And BT(4) And BT(5) And BT(6) And Not BT(7)) Then
			MeterDigit = 4
		ElseIf Temp = (BT(0) And BT(1) And Not BT(2) And Not BT(4) And BT(5) And BT(6) And BT(7)) Then
			MeterDigit = 5
		ElseIf Temp = (BT(0) And BT(1) And BT(2) And Not BT(4) And BT(5) And BT(6) And BT(7)) Then
			MeterDigit = 6
		ElseIf Temp = (BT(0) And Not BT(1) And Not BT(2) And BT(4) And Not BT(5) And BT(6) And Not BT(7)) Then
			MeterDigit = 7
		ElseIf Temp = (BT(0) And BT(1) And BT(2) And BT(4) And BT(5) And BT(6) And BT(7)) Then
			MeterDigit = 8
		ElseIf Temp = (BT(0) And BT(1) And Not BT(2) And BT(4) And BT(5) And BT(6) And BT(7)) Then
			MeterDigit = 9
		ElseIf Temp = (Not BT(0) And Not BT(1) And Not BT(2) And Not BT(4) And BT(5) And Not BT(6) And Not BT(7)) Then 'clear screen (means change was in notes, not meter)
			MeterDigit = 0
		ElseIf Temp Then
			MeterDigit = 999
		End If
	End Function

	Private Function ValidLine(ByVal inbuff2 As String) As Boolean
		Dim K As Short
		Dim Y As Char
		Dim Good As Boolean
		Good = True
		For K = 1 To Len(inbuff2)
			Y = Microsoft.VisualBasic.GetChar(inbuff2, K)
			If Y < "0" Or Y > "F" Or (Y > "9" And Y < "A") Then
				Good = False
				' Setting K to the length ends the For loop after this pass.
				K = Len(inbuff2) 'end for loop now
			End If
		Next K
		' A frame is valid only if it is exactly 116 characters, all 0-9 or uppercase A-F. E.g. a
		' frame containing "a", or one of 115 characters, is rejected.
		If Len(inbuff2) <> 116 Then
			Good = False
		End If
		ValidLine = Good
	End Function

End Class
