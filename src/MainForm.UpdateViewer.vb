' Refreshes every readout on the main form from values held outside this method: the charge timer,
' supply and per-cell voltages, fuel gauge, firmware Version, the EEPROM byte array, Mode,
' ErrorCode and temperature readings. It runs as one pass with no return value and writes only to
' controls, plus the VoltsSum total. The pass goes in a fixed order: edit permissions, timer and
' voltages, current and chemistry labels picked by firmware version, temperature and warnings, the
' status text, the calibration listing and finally which cell rows are visible. Branches that skip
' a control leave its previous text or visibility in place, so what is shown can depend on earlier
' calls.
Imports System.IO
Imports System.ComponentModel
Imports CHG4S.MainForm
Imports ACOMPORTLib

Partial Public Class MainForm
	Inherits Form
	
	Private Sub UpdateViewer()
		Dim CELL12 As Single
		Dim hh, mm As Int16
		Dim ss As Integer
        Dim FET2tempC, TempF, TempC As Single

'Determine if last data file is open and allow data edit

		If NoDataCNT > 3 Then
			TextEdit.Enabled = False
			BatteryNotes.ReadOnly = True
		ElseIf GraphsWin.GetLast Then
			TextEdit.Enabled = True
			If NotesSavedCNT <= 2 Then
				BatteryNotes.ReadOnly = False
			Else
				BatteryNotes.ReadOnly = True
			End If
		Else
			TextEdit.Enabled = False
			BatteryNotes.ReadOnly = True
		End If

        If ShowTechnical = True Then
            PackLabel.Visible = True : PackOUT.Visible = True
        Else
            PackLabel.Visible = False : PackOUT.Visible = False
        End If
        ' Splits the seconds count into hours, minutes and seconds. "/" is floating division and
        ' Int floors it. For example, 3725 gives hh = 1, leaving 125, then mm = 2 and ss = 5,
        ' shown as "1:02:05". Under an hour, 125 shows as "02:05" with no hour field.
        ss = ChargeTimer
        hh = Int(ss / 3600)
        ss = ss - hh * 3600
        mm = Int(ss / 60)
        ss = ss - mm * 60
        If hh > 0 Then
            TimerOUT.Text = Format(hh, "0") + ":" + Format(mm, "00") + ":" + Format(ss, "00")
        Else
            TimerOUT.Text = Format(mm, "00") + ":" + Format(ss, "00")
        End If
        SupplyOUT.Text = Format(VoltsIN, "0.00") + " V"

		Dim SDTemp As String
		' The SDCheck box switches the per-cell voltage readouts between three and two decimals;
		' the pack figures below always use two.
		If SDCheck.Checked = True Then
			SDTemp = ("0.000")
		Else
			SDTemp = ("0.00")
		End If

		' The PWM values are shown as a share of 32, so 16 gives 16 × 100 / 32 = 50 and shows
		' "50%". Format "0" rounds rather than truncates, so 5 gives 15.625 and shows "16%".
		If ShowTechnical = True Then
			Battery1OUT.Text = (Format(B1Volts, SDTemp) + " V  " + Format(((BP1PWM * 100) / 32), "0") + "%")
			Battery2OUT.Text = (Format(B2Volts, SDTemp) + " V  " + Format(((BP2PWM * 100) / 32), "0") + "%")
			Battery3OUT.Text = (Format(B3Volts, SDTemp) + " V  " + Format(((BP3PWM * 100) / 32), "0") + "%")
			Battery4OUT.Text = (Format(B4Volts, SDTemp) + " V  " + Format(((BP4PWM * 100) / 32), "0") + "%")
		Else
			Battery1OUT.Text = Format(B1Volts, SDTemp) + " V"
			Battery2OUT.Text = Format(B2Volts, SDTemp) + " V"
			Battery3OUT.Text = Format(B3Volts, SDTemp) + " V"
			Battery4OUT.Text = Format(B4Volts, SDTemp) + " V"
		End If
        DebugOUT.Text = Format(Debug1, "0")
        ' Fuel16 is read in tenths of a percent: 875 gives Int(87.5) = 87 and shows "87 %".
        ' FuelBar.Value takes the raw value, so Fuel16 must lie within the bar's Minimum and
        ' Maximum or the ProgressBar assignment throws.
        FuelOUT.Text = (Format(Int((Fuel16) / 10), "0") + " %")
        FuelBar.Value = Fuel16
        Fuel16OUT.Text = (Format(StartFuel16, "0") + " / " + Format(Fuel16, "0"))
        ' The sum includes B5Volts and B6Volts even though only four cell rows exist on this form.
        ' VoltsSum is not declared locally, so the total outlives this call.
        VoltsSum = (B1Volts + B2Volts + B3Volts + B4Volts + B5Volts + B6Volts)
        PackSumOUT.Text = (Format(VoltsSum, "0.00") + " V")
        PackOUT.Text = (Format(VoltsBatt, "0.00") + " V (" + Format(CELLS, "0") + "S)")
        AmpHoursOUT.Text = (Format(AmpHoursIN, "0.000") + " Ah")
        CellAVGOUT.Text = Format(VoltsCellAVG, "0.000") + "V"
        AmpsADCOUT.Text = (Format(AmpsADC, "0") + " / " + Format(CSET, "0"))

		' Select Case True runs the first case whose expression is true, so the order of cases
		' matters. The version bands are: below 109, exactly 109, exactly 110, 111 to 202, 203 to
		' 299 and 300 to 399. Each band reads a different EEPROM byte and gives its values a
		' different meaning. Below 109 the sign of EEPROM(67) picks the auto mode, 109 and 110 use
		' EEPROM(66), and later versions match exact codes in EEPROM(65).
		SELECT CASE True
			
			Case Version < 109
				SELECT CASE True
					
					Case EEPROM(67) < 0
                        CurrentOUT.Text = ("Auto1.4C / " + Format(Amps, "0.00") + "A")
                        ChemOUT.Text = ("LiPo Chemistry 4.2V")
					Case EEPROM(67) = 0
                        CurrentOUT.Text = ("Auto1.0C / " + Format(Amps, "0.00") + "A")
                        ChemOUT.Text = ("LiPo Chemistry 4.2V")
					Case True = True
                        CurrentOUT.Text = (Format(SetAmps, "0.00") + "A / " + Format(Amps, "0.00") + "A")
                        ChemOUT.Text = ("LiPo Chemistry 4.2V")
				End Select
				
			Case Version = 109
				SELECT CASE True
					
					Case EEPROM(66) < 0
                        CurrentOUT.Text = ("Auto1.4C / " + Format(Amps, "0.00") + "A")
                        ChemOUT.Text = ("LiPo Chemistry 4.2V")
					Case EEPROM(66) = 0
                        CurrentOUT.Text = ("Auto1.0C / " + Format(Amps, "0.00") + "A")
                        ChemOUT.Text = ("LiPo Chemistry 4.2V")
					Case True = True
                        CurrentOUT.Text = (Format(SetAmps, "0.00") + "A / " + Format(Amps, "0.00") + "A")
                        ChemOUT.Text = ("LiPo Chemistry 4.2V")
				End Select
				
			Case Version = 110
				SELECT CASE True
					
					' From version 110 on, ReduceAmps is tested first, so the "Safety A" label
					' overrides whatever the EEPROM byte says.
					Case ReduceAmps = True
                        CurrentOUT.Text = ("Safety A / " + Format(Amps, "0.00") + "A")
                        ChemOUT.Text = ("LiPo Chemistry 4.2V")
					Case EEPROM(66) < 0
                        CurrentOUT.Text = ("Auto1.4C / " + Format(Amps, "0.00") + "A")
                        ChemOUT.Text = ("LiPo Chemistry 4.2V")
					Case EEPROM(66) = 0
                        CurrentOUT.Text = ("Auto1.0C / " + Format(Amps, "0.00") + "A")
                        ChemOUT.Text = ("LiPo Chemistry 4.2V")
					Case True = True
                        CurrentOUT.Text = (Format(SetAmps, "0.00") + "A / " + Format(Amps, "0.00") + "A")
                        ChemOUT.Text = ("LiPo Chemistry 4.2V")
				End Select
				
			Case Version <= 202
				SELECT CASE True
					
					Case ReduceAmps = True
                        CurrentOUT.Text = ("Safety A / " + Format(Amps, "0.00") + "A")
						' In the 111 to 202 band, code 123 means A123 chemistry. From 203 on the
						' same byte reads code 0 as A123 instead, and code 123 there means
						' "Store".
						If EEPROM(65) = 123 Then
                            ChemOUT.Text = ("A123 Chemistry 3.6V")
						Else
                            ChemOUT.Text = ("LiPo Chemistry 4.2V")
						End If
					Case EEPROM(65) = 0
                        CurrentOUT.Text = ("Auto1.0C / " + Format(Amps, "0.00") + "A")
                        ChemOUT.Text = ("LiPo Chemistry 4.2V")
					Case EEPROM(65) = 41
                        CurrentOUT.Text = ("Auto1.4C / " + Format(Amps, "0.00") + "A")
                        ChemOUT.Text = ("LiPo Chemistry 4.2V")
					Case EEPROM(65) = 82
                        CurrentOUT.Text = ("Store / " + Format(Amps, "0.00") + "A")
                        ChemOUT.Text = ("LiPo Chemistry 4.2V")
					Case EEPROM(65) = 123
                        CurrentOUT.Text = (Format(SetAmps, "0.00") + "A / " + Format(Amps, "0.00") + "A")
                        ChemOUT.Text = ("A123 Chemistry 3.6V")
					Case True = True
                        CurrentOUT.Text = (Format(SetAmps, "0.00") + "A / " + Format(Amps, "0.00") + "A")
                        ChemOUT.Text = ("LiPo Chemistry 4.2V")
				End Select
				
			' The same byte value maps to different labels in each band. For example, 82 shows
			' "Auto1.4C" for 111 to 202, "Auto1.4C" for 203 to 299 and "Auto2.0C" for 300 to 399.
			' Code 41 shows "Auto1.4C" for 111 to 202 but "Auto1.0C" from 203 on.
			Case Version >= 203 And Version < 300
				SELECT CASE True
					
					Case ReduceAmps = True
                        CurrentOUT.Text = ("Safety A / " + Format(Amps, "0.00") + "A")
						If EEPROM(65) = 0 Then
                            ChemOUT.Text = ("A123 Chemistry 3.6V")
						Else
                            ChemOUT.Text = ("LiPo Chemistry 4.2V")
						End If
					Case EEPROM(65) = 0
                        CurrentOUT.Text = (Format(SetAmps, "0.00") + "A / " + Format(Amps, "0.00") + "A")
                        ChemOUT.Text = ("A123 Chemistry 3.6V")
					Case EEPROM(65) = 41
                        CurrentOUT.Text = ("Auto1.0C / " + Format(Amps, "0.00") + "A")
                        ChemOUT.Text = ("LiPo Chemistry 4.2V")
					Case EEPROM(65) = 82
                        CurrentOUT.Text = ("Auto1.4C / " + Format(Amps, "0.00") + "A")
                        ChemOUT.Text = ("LiPo Chemistry 4.2V")
					Case EEPROM(65) = 123
                        CurrentOUT.Text = ("Store / " + Format(Amps, "0.00") + "A")
                        ChemOUT.Text = ("LiPo Chemistry 4.2V")
					Case True = True
                        CurrentOUT.Text = (Format(SetAmps, "0.00") + "A / " + Format(Amps, "0.00") + "A")
                        ChemOUT.Text = ("LiPo Chemistry 4.2V")
				End Select
				
			' Only the 300 band knows code 164 ("Store") and the 2.0C and 3.0C auto modes. Any
			' code not listed falls back to showing SetAmps against Amps with LiPo chemistry.
			Case Version >= 300 And Version < 400
				SELECT CASE True
					
					Case ReduceAmps = True
                        CurrentOUT.Text = ("Safety A / " + Format(Amps, "0.00") + "A")
						If EEPROM(65) = 0 Then
                            ChemOUT.Text = ("A123 Chemistry 3.6V")
						Else
                            ChemOUT.Text = ("LiPo Chemistry 4.2V")
						End If
					Case EEPROM(65) = 0
                        CurrentOUT.Text = (Format(SetAmps, "0.00") + "A / " + Format(Amps, "0.00") + "A")
                        ChemOUT.Text = ("A123 Chemistry 3.6V")
					Case EEPROM(65) = 41
                        CurrentOUT.Text = ("Auto1.0C / " + Format(Amps, "0.00") + "A")
                        ChemOUT.Text = ("LiPo Chemistry 4.2V")
					Case EEPROM(65) = 82
                        CurrentOUT.Text = ("Auto2.0C / " + Format(Amps, "0.00") + "A")
                        ChemOUT.Text = ("LiPo Chemistry 4.2V")
					Case EEPROM(65) = 123
                        CurrentOUT.Text = ("Auto3.0C / " + Format(Amps, "0.00") + "A")
                        ChemOUT.Text = ("LiPo Chemistry 4.2V")
					Case EEPROM(65) = 164
                        CurrentOUT.Text = ("Store / " + Format(Amps, "0.00") + "A")
                        ChemOUT.Text = ("LiPo Chemistry 4.2V")
					Case True = True
                        CurrentOUT.Text = (Format(SetAmps, "0.00") + "A / " + Format(Amps, "0.00") + "A")
                        ChemOUT.Text = ("LiPo Chemistry 4.2V")
				End Select
				
			' All lower versions are covered above, so only Version 400 or more reaches this case,
			' and it blanks both labels.
			Case True = True
                CurrentOUT.Text = ("")
                ChemOUT.Text = ("")
				
		End SELECT
		
        PWMOUT.Text = Format(PWM, "0")
        FinalSecOUT.Text = Format(ChargeSEC, "0")
        CELL12 = HVoltsIN - LVoltsIN


		' The high-minus-low difference is shown only when its size is under 6 V, for example 8.40
		' − 4.20 = 4.2 V shows "4.20 V". Otherwise the label keeps whatever text it had before.
		If Math.Abs(CELL12) < 6 Then
            LVinOUT.Text = Format((HVoltsIN - LVoltsIN), "0.00") + " V"
		End If

        ' Joins two 16-bit halves into one count: AH32_H = 1 and AH32_L = 500 give 65536 + 500 =
        ' 66036.
        AH32OUT.Text = Format((AH32_H * 65536) + AH32_L, "0")

        FirmCheckOUT.Text = Format(EEPROM(2), "0")


		' Turns the shunt ADC reading into a value for TempConvert. For example, 512 gives 512 ×
		' 59000 / (1636.8 − 512) ≈ 26856. Readings of 1023 or more use the fixed value 1000000
		' instead. Only TempF is displayed afterwards.
		If ShuntTempADC < 1023 Then
			FET2tempC = ((ShuntTempADC * 59000) / (1636.8 - ShuntTempADC))
		Else
			FET2tempC = 1000000
		End If
		TempConvert(FET2tempC, TempF, TempC)

        TempOUT.Text = (Format(TempF, "0") + "°F")

        Debug1OUT.Text = (Format(CELLS, "0") + " " + Format(LCELLS, "0"))
        ' The over-temperature banner shows for firmware below 300 whatever the supply, but from
        ' 300 on only while VoltsIN is above 11.5 V. The warning branch changes only the colour
        ' and font, while the normal branch also resets the label text to "Temp =". A new Font
        ' object is built on every call in both branches.
        If (HighTemp = True And Version < 300) Or (HighTemp = True And VoltsIN > 11.5) Then
            HighTempOUT.Visible = True
            HighTempOUT.BringToFront()
            TempLabel.ForeColor = Color.Red
            TempLabel.Font = New Font("Microsoft Sans Serif", 10, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
        Else
            HighTempOUT.Visible = False
            TempLabel.Text = "Temp ="
            TempLabel.ForeColor = SystemColors.WindowText
            TempLabel.Font = New Font("Microsoft Sans Serif", 10, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        End If

        If ColdWeather = True Then
            ColdWeatherOUT.Visible = True
            ColdWeatherOUT.BringToFront()
        Else
            ColdWeatherOUT.Visible = False
        End If

		' Maps Mode to a status phrase. Gaps in the numbering (16 to 29, 39 to 98 and anything
		' above 99) fall to the last case and show "UNKNOWN MODE n". Mode 99 takes its text from
		' ErrorTXT indexed by ErrorCode, so ErrorCode must be a valid index there.
		SELECT CASE True
			
			Case Mode = 0
                Status.Text = "Startup"
			Case Mode = 1
                Status.Text = "Discharging CAP"
			Case Mode = 2
                Status.Text = "Count Cells"
			Case Mode = 3
                Status.Text = "Not Used"
			Case Mode = 4
                Status.Text = "Waiting for Pack"
			Case Mode = 5
                Status.Text = "Checking Pack"
			Case Mode = 6
                Status.Text = "Fast Charging"
			Case Mode = 7
                Status.Text = "Charging with Balancing"
			Case Mode = 8
                Status.Text = "Charging Top Off"
			Case Mode = 9
                Status.Text = "Charge Complete"
			Case Mode = 10
                Status.Text = "Restoring Battery"
			Case Mode = 11
                Status.Text = "Bypass Discharging"
			Case Mode = 12
                Status.Text = "Lamp Discharging"
			Case Mode = 13
                Status.Text = "Cool 15 Min"
			Case Mode = 14
                Status.Text = "Battery Cond Charging"
			Case Mode = 15
                Status.Text = "Battery Cond Discharging"
			Case Mode = 30
                Status.Text = "Factory Cal 1 Cell"
			Case Mode = 31
                Status.Text = "Factory Cal 2 Cells"
			Case Mode = 32
                Status.Text = "Factory Cal 3 Cells"
			Case Mode = 33
                Status.Text = "Factory Cal 4 Cells"
			Case Mode = 34
                Status.Text = "Factory Cal Supply/Batt"
			Case Mode = 35
                Status.Text = "Factory Cal Amps"
			Case Mode = 36
                Status.Text = "Factory Cal Wait 2 sec"
			Case Mode = 37
                Status.Text = "Factory Cal Boost Test"
			Case Mode = 38
                Status.Text = "Factory Cal Done"
			Case Mode = 99
                Status.Text = ErrorTXT(ErrorCode)
			Case True = True
                Status.Text = ("UNKNOWN MODE " + Format(Mode, "0"))
		End SELECT
        ModeOUT.Text = (Format(Mode, "0"))
        ' For the error mode, the code is appended to the number, so Mode 99 with ErrorCode 4
        ' shows "99 Er(4)".
        If Mode = 99 Then
            ModeOUT.Text = ModeOUT.Text + " Er(" + Format(ErrorCode, "0") + ")"
        End If

		' The listing is rebuilt only while the calibration window is visible. It is laid out as
		' assembler-style DB lines, each with a value padded to three digits (7 shows "007"). Each
		' ADDR label is twice the EEPROM index, from index 3 at ADDR 6 up to index 15 at ADDR 30.
		If CalibrationWin.Visible = True Then
			Dim ListString As String = ""
			ListString = ListString + vbCrLf + "      DB" + vbTab + Format(EEPROM(3), "000") + "     ;CELL 1 First 4.20 CAL   (Mult)    ADDR = 6"
			ListString = ListString + vbCrLf + "      DB" + vbTab + Format(EEPROM(4), "000") + "     ;CELL 1 Last  4.20 CAL   (Mult)    ADDR = 8"
			ListString = ListString + vbCrLf
			ListString = ListString + vbCrLf + "      DB" + vbTab + Format(EEPROM(5), "000") + "     ;CELL 2 First 4.20 CAL   (Mult)    ADDR = 10"
			ListString = ListString + vbCrLf + "      DB" + vbTab + Format(EEPROM(6), "000") + "     ;CELL 2 Last  4.20 CAL   (Mult)    ADDR = 12"
			ListString = ListString + vbCrLf
			ListString = ListString + vbCrLf + "      DB" + vbTab + Format(EEPROM(7), "000") + "     ;CELL 3 First 4.20 CAL   (Mult)    ADDR = 14"
			ListString = ListString + vbCrLf + "      DB" + vbTab + Format(EEPROM(8), "000") + "     ;CELL 3 Last  4.20 CAL   (Mult)    ADDR = 16"
			ListString = ListString + vbCrLf
			ListString = ListString + vbCrLf + "      DB" + vbTab + Format(EEPROM(9), "000") + "     ;CELL 4 First 4.20 CAL   (Mult)    ADDR = 18"
			ListString = ListString + vbCrLf + "      DB" + vbTab + Format(EEPROM(10), "000") + "     ;CELL 4 Last  4.20 CAL   (Mult)    ADDR = 20"
            ListString = ListString + vbCrLf
			ListString = ListString + vbCrLf + "      DB" + vbTab + Format(EEPROM(11), "000") + "     ;ZERO AMPS      (Additive)         ADDR = 22"
            ListString = ListString + vbCrLf
			ListString = ListString + vbCrLf + "      DB" + vbTab + Format(EEPROM(12), "000") + "     ;BATTERY CALIBRATION     (Mult)    ADDR = 24"
            ListString = ListString + vbCrLf + "      DB" + vbTab + Format(EEPROM(13), "000") + "     ;CURRENT CALIBRATION     (Mult)    ADDR = 26"
            ListString = ListString + vbCrLf
			ListString = ListString + vbCrLf + "      DB" + vbTab + Format(EEPROM(14), "000") + "     ;CALIBRATION CHECKSUM              ADDR = 28"
            ListString = ListString + vbCrLf
            ListString = ListString + vbCrLf + "      DB" + vbTab + Format(EEPROM(15), "000") + "     ;CALIBRATION PASSWORD              ADDR = 30"
            ListString = ListString + vbCrLf
			ListString = ListString + vbCrLf + "          LastCells = " + Format(EEPROM(64), "0")
			ListString = ListString + vbCrLf + "               CSET = " + Format(EEPROM(65), "0")
            ' Converts the stored setting to amps. For example, 1024 with MaxAMPSDEC = 624 gives
            ' 1024 × 624 / 102400 = 6.24 A.
            ListString = ListString + vbCrLf + "          Last CSET = " + Format(EEPROM(66), "0") + "   " + Format(((EEPROM(66) * MaxAMPSDEC) / 102400), "0.00") + "A"
			ListString = ListString + vbCrLf + "      EEPROM Writes = " + Format(EEPROM(67), "0")

			CalibrationWin.List.Text = ListString
		End If

        ' CELLS from 1 to 4 shows that many label and value rows and hides the rest. Any other
        ' count matches no case, so all eight controls keep the visibility set by the previous
        ' call.
        Select Case CELLS
            Case 1
                Batt1Label.Visible = True
                Batt2Label.Visible = False
                Batt3Label.Visible = False
                Batt4Label.Visible = False
                Battery1OUT.Visible = True
                Battery2OUT.Visible = False
                Battery3OUT.Visible = False
                Battery4OUT.Visible = False
            Case 2
                Batt1Label.Visible = True
                Batt2Label.Visible = True
                Batt3Label.Visible = False
                Batt4Label.Visible = False
                Battery1OUT.Visible = True
                Battery2OUT.Visible = True
                Battery3OUT.Visible = False
                Battery4OUT.Visible = False
            Case 3
                Batt1Label.Visible = True
                Batt2Label.Visible = True
                Batt3Label.Visible = True
                Batt4Label.Visible = False
                Battery1OUT.Visible = True
                Battery2OUT.Visible = True
                Battery3OUT.Visible = True
                Battery4OUT.Visible = False
            Case 4
                Batt1Label.Visible = True
                Batt2Label.Visible = True
                Batt3Label.Visible = True
                Batt4Label.Visible = True
                Battery1OUT.Visible = True
                Battery2OUT.Visible = True
                Battery3OUT.Visible = True
                Battery4OUT.Visible = True
        End Select
	End Sub
End Class
