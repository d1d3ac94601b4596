' Runs the viewer's once-per-tick bookkeeping. Timer1_Tick first calls ScanPorts to watch for lost
' data and step through serial ports. It then drives the discharge script and load command through
' SetDschAmps, accumulates amp-hour, watt-hour and current sums according to Mode, and appends a
' semicolon-separated record to the data file on a schedule. Logging always runs OpenFile,
' OutputLine, CloseFile in that order: OpenFile writes the column header for a new file, and
' OutputLine writes only while FileisOpen is set. The divisions by 3600 treat each tick as one
' second, and most per-tick counters are capped at 1000 so their Short values cannot overflow.
Imports System.Runtime.InteropServices
Imports System.IO
Imports System.Threading
Imports System.Environment
Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sets each View menu check from whether its window or panel is visible, then reads the stored
    ''' technical setting to reveal extra menu items; nothing made visible here is hidden again by
    ''' this method.
    ''' </summary>
    Private Sub UpdateMenu()
        ViewGraphs.Checked = GraphsWin.Visible
        ViewMeter.Checked = MeterPanel.Visible
        ViewScript.Checked = ScriptWin.Visible
        ViewTemp.Checked = TempPanel.Visible
        ViewNotes.Checked = BatteryNotes.Visible
        ViewTechnical.Checked = TechPanel.Visible
        ViewCalibration.Checked = CalibrationWin.Visible
        ViewScript.Checked = ScriptWin.Visible
        FileDelete.Text = "&Delete " & DFile
        'CHANGE PASSWORD TO SHOW TECH STUFF
        If GetSetting("CHG4S Viewer", "config", "Technical Password", "Blank") = "monolisa8" Then
            ShowTechnical = True
            ViewTechnical.Visible = True
            GraphsWin.ViewDschVoltage.Visible = True
        Else
            ShowTechnical = False
        End If
        ' Unlike the check above, this one is case-insensitive through UCase. Technical mode also
        ' unlocks these meter, temperature, calibration and script items.
        If UCase(GetSetting("CHG4S Viewer", "config", "Technical Password", "Blank")) = "METER" Or ShowTechnical Then
            ShowInstructions = True
            ViewCalibration.Visible = True
            ViewMeter.Visible = True
            ViewTemp.Visible = True
            ViewScript.Visible = True
        End If
    End Sub
    ''' <summary>
    ''' Runs from Timer1_Tick only while NoDataCNT is below 3. In a charging mode it adds one second
    ''' of current per cell as LAmps/3600 Ah. Each cell's LAmps is the charger current minus the
    ''' share bypassed by that cell's balancing PWM. Example: Amps 2.0, BpAmps1of6 0.5 and BP1PWM 16
    ''' give 2.0 - 0.5*0.5 = 1.75 A, which adds 1.75/3600 ≈ 0.000486 Ah to Cell1Ah.
    ''' </summary>
    Private Sub UpdateAmpHours()
        Dim LAmps As Single
        If Mode = 6 Or Mode = 7 Or Mode = 8 Or Mode = 10 Or Mode = 14 Then 'CHARGING  or ESC
            'add a stop timer after not charging 2 seconds
            If NotChargeCNT > 2 Then ClearAmpHours()
            NotChargeCNT = 0

            ' BP1PWM/32 scales the bypass current by the duty fraction. Negative results are
            ' clamped to zero so a cell's total never decreases.
            LAmps = Amps - (BpAmps1of6 * (BP1PWM / 32)) ' BP1PWM represents percentage (0-32) of max volts
            If LAmps < 0 Then LAmps = 0
            Cell1Ah = Cell1Ah + LAmps / 3600 ' Ah used
            'add for 2 and 3 cells
            If CELLS = 2 Then
                LAmps = CSng(Amps - ((0.5) * (BP2PWM / 32)))
            Else
                LAmps = Amps - (BpAmps2of6 * (BP2PWM / 32))
            End If
            If LAmps < 0 Then LAmps = 0
            Cell2Ah = Cell2Ah + LAmps / 3600 ' Ah used
            If CELLS = 3 Then
                LAmps = Amps - (BpAmps3of3 * (BP3PWM / 32))
            Else
                LAmps = Amps - (BpAmps3of6 * (BP3PWM / 32))
            End If
            If LAmps < 0 Then LAmps = 0
            Cell3Ah = Cell3Ah + LAmps / 3600 ' Ah used
            If CELLS = 4 Then
                LAmps = Amps - (BpAmps4of4 * (BP4PWM / 32))
            Else
                LAmps = Amps - (BpAmps4of6 * (BP4PWM / 32))
            End If
            If LAmps < 0 Then LAmps = 0
            Cell4Ah = Cell4Ah + LAmps / 3600 ' Ah used
            If CELLS = 5 Then
                LAmps = Amps - (BpAmps5of5 * (BP5PWM / 32))
            Else
                LAmps = Amps - (BpAmps5of6 * (BP5PWM / 32))
            End If
            If LAmps < 0 Then LAmps = 0
            Cell5Ah = Cell5Ah + LAmps / 3600 ' Ah used
            ' Cell 6 has no cell-count case and always uses the "of6" constant.
            LAmps = Amps - (BpAmps6of6 * (BP6PWM / 32))
            If LAmps < 0 Then LAmps = 0
            Cell6Ah = Cell6Ah + LAmps / 3600 ' Ah used
        Else
            ' The non-charging call count is capped at 1000 so the Short cannot overflow over long
            ' idle periods.
            If NotChargeCNT < 1000 Then NotChargeCNT = CShort(NotChargeCNT + 1)
        End If
        Dim mult As Single
        ' The multiplier is reread from settings on every call, and the calibrated totals are
        ' rebuilt from the raw sums each time. For example, 0.5 Ah raw with a setting of 1.02
        ' gives 0.51 Ah.
        mult = CSng(Val(GetSetting("CHG4S Viewer", "config", "Current Calibration", "1")))
        Cell1AhCal = Cell1Ah * mult
        Cell2AhCal = Cell2Ah * mult
        Cell3AhCal = Cell3Ah * mult
        Cell4AhCal = Cell4Ah * mult
    End Sub
    ''' <summary>
    ''' Zeroes the raw and calibrated totals of all six cells. It is called when charging resumes
    ''' after a gap of more than two idle calls.
    ''' </summary>
    Private Sub ClearAmpHours()
        Cell1Ah = 0
        Cell2Ah = 0
        Cell3Ah = 0
        Cell4Ah = 0
        Cell5Ah = 0
        Cell6Ah = 0
        Cell1AhCal = 0
        Cell2AhCal = 0
        Cell3AhCal = 0
        Cell4AhCal = 0
        Cell5AhCal = 0
        Cell6AhCal = 0
    End Sub
    ''' <summary>
    ''' Maps a charger error code to its message text. Codes not listed, such as 10 to 12 or 19,
    ''' return an empty string.
    ''' </summary>
    Private Function ErrorTXT(ByVal Code As Short) As String
        Dim Tmp As String
        Tmp = ""
        Select Case Code
            Case 0
                Tmp = "ERROR: Factory Calibration"
            Case 1
                Tmp = "ERROR: Low Cell Voltage"
            Case 2
                Tmp = "ERROR: Supply Below 10 volts"
            Case 3
                Tmp = "ERROR: Supply Above 16 volts"
            Case 4
                Tmp = "ERROR: Supply Fluctuates"
            Case 5
                Tmp = "ERROR: Cell Overvoltage"
            Case 6
                Tmp = "ERROR: Cell removed too much"
            Case 7
                Tmp = "ERROR: Bad Mode Number"
            Case 8
                Tmp = "ERROR: Calibration Corruption"
            Case 9
                Tmp = "ERROR: Overcurrent"
            Case 13
                Tmp = "ERROR: OVERVOLTAGE Shutdown"
            Case 14
                Tmp = "ERROR: Bad EEPROM write"
            Case 15
                Tmp = "ERROR: System SOFTSTART"
            Case 16
                Tmp = "ERROR: Firmware Corruption"
            Case 17
                Tmp = "ERROR: Cells don't add up."
            Case 18
                Tmp = "ERROR: Cell Balancing 8 hr timeout."
            Case 20
                Tmp = "ERROR: Fast Charge 8 hr timeout."
            Case 21
                Tmp = "ERROR: Bad Cell Count."
            Case 22
                Tmp = "ERROR: Low amps in charge (< 50mA)"
            Case 23
                Tmp = "ERROR: Pack Detect has run 8 times"
            Case 24
                Tmp = "ERROR: Cell has low voltage."
            Case 28
                Tmp = "ERROR: Pack Detect Failed."
            Case 30
                Tmp = "ERROR: Bad/Shorted Cell."
        End Select
        Return Tmp
    End Function

    ''' <summary>
    ''' Called first on every tick. Select Case True runs only the first matching branch. That
    ''' branch is either a one-time diagnostic dialog when more than 20 bad frames have been
    ''' counted, automatic port scanning when Auto is selected and no data has come for over 3
    ''' ticks, or just a status message. ScanDelay advances on every call regardless of the branch.
    ''' </summary>
    Private Sub ScanPorts()
        Dim Tmp As String
        Dim loop1 As Short
        'DONT SCAN IF DATA IS BEING RECIEVED

        Select Case True
            Case DataFound And (BadFrames + BadFrames2) > 20
                ' The dialog appears at most once. InterfaceWarning latches True, and NoDataCNT is
                ' pushed past 3 so the equality test fails from then on.
                If (NoDataCNT = 3) And (InterfaceWarning = False) Then
                    InterfaceWarning = True
                    NoDataCNT = CShort(NoDataCNT + 1)
                    Status.Text = "No Data from 4S Charger"
                    Tmp = "Please copy this message box by pressing alt/(prt sc) keys together."
                    Tmp = Tmp & Chr(13) & Chr(10) & "Send the image to support@charger-vendor.example."
                    Tmp = Tmp & Chr(13) & Chr(10) & "Make sure the email is HTML type.  Select paste in insert the box."
                    Tmp = Tmp & Chr(13) & Chr(10)
                    Tmp = Tmp & Chr(13) & Chr(10) & "Data communication loss Message #1."
                    ' Gives bad frames as a percentage of good frames. For example, 25 bad to 1000
                    ' good gives 2.5, which is above 1 and adds the wiring hint.
                    If (((BadFrames + BadFrames2) * 100) / GoodFrames) > 1 Then
                        Tmp = Tmp & Chr(13) & Chr(10)
                        Tmp = Tmp & Chr(13) & Chr(10) & "The viewer is receiving a large number of bad Frames from the charger."
                        Tmp = Tmp & Chr(13) & Chr(10) & "Check the connection of the opto interface board."
                        Tmp = Tmp & Chr(13) & Chr(10)
                    End If
                    ' The rest of the message dumps the frame counters, the buffered input length
                    ' and the state of all three port objects, to support remote diagnosis.
                    Tmp = Tmp & Chr(13) & Chr(10) & "Bad Frames = " & Format(BadFrames, "0")
                    Tmp = Tmp & Chr(13) & Chr(10) & "Bad Frames2 = " & Format(BadFrames2, "0")
                    Tmp = Tmp & Chr(13) & Chr(10) & "Good Frames = " & Format(GoodFrames, "0")
                    Tmp = Tmp & Chr(13) & Chr(10) & "Len(instream) = " & Format(Len(instream), "0")
                    Tmp = Tmp & Chr(13) & Chr(10) & "Last Good Commport = " & Format(LastCommPort, "0")
                    Tmp = Tmp & Chr(13) & Chr(10) & "m_comport.IsOpened = " & Format(m_ComPort.IsOpened, "")
                    Tmp = Tmp & Chr(13) & Chr(10) & "m_ComPort.PortID = " & Format(m_ComPort.PortID, "0")
                    Tmp = Tmp & Chr(13) & Chr(10) & "m_ComPort.BaudRate = " & Format(m_ComPort.BaudRate, "0")
                    Tmp = Tmp & Chr(13) & Chr(10) & "m_ComPort.StopBits = " & Format(m_ComPort.StopBits, "0")
                    Tmp = Tmp & Chr(13) & Chr(10) & "m_ComPort.DataBits = " & Format(m_ComPort.DataBits, "0")
                    Tmp = Tmp & Chr(13) & Chr(10) & "m_ComPort.Parity = " & Format(m_ComPort.Parity, "0")
                    Tmp = Tmp & Chr(13) & Chr(10) & "m_ComPort2.IsOpened = " & Format(m_ComPort2.IsOpened, "")
                    Tmp = Tmp & Chr(13) & Chr(10) & "m_ComPort2.PortID = " & Format(m_ComPort2.PortID, "0")
                    Tmp = Tmp & Chr(13) & Chr(10) & "m_ComPort3.IsOpened = " & Format(m_ComPort3.IsOpened, "")
                    Tmp = Tmp & Chr(13) & Chr(10) & "m_ComPort3.PortID = " & Format(m_ComPort3.PortID, "0")
                    MsgBox(Tmp)
                End If
            Case (CommNum.Text = "Auto") And NoDataCNT > 3
                ' ScanDelay is reset to 1 and then incremented at the end, so scanning runs on
                ' every sixth call while no frame has arrived for more than 3 seconds.
                If ScanDelay > 6 Then
                    ScanDelay = 1
                    ' Up to four ports are tried per scan, with ScanPort wrapping through 1 to 16.
                    ' Starting from 15, the scan tries 16, 1, 2, 3.
                    For loop1 = 1 To 4
                        ScanPort = CShort(ScanPort + 1)
                        If ScanPort > 16 Then ScanPort = 1
                        openport()
                        ' A LastError of 0 after openport counts as a successful open.
                        If m_ComPort.LastError = 0 Then
                            Status.Text = "Checking Com" & Format(ScanPort, "0") & " for data."
                            ' Setting loop1 past 4 ends the For loop after the first port that
                            ' opened, so ScanPort stays on that port until the next scan.
                            loop1 = 16
                        End If
                    Next
                End If
            ' This branch is reached, for example, when a fixed port is selected. A silence of
            ' more than 3 ticks then only changes the status text.
            Case NoDataCNT > 3
                Status.Text = "No Data from 4S Charger"
        End Select

        ' Capped at 1000 so the Short cannot overflow.
        If ScanDelay < 1000 Then ScanDelay = CShort(ScanDelay + 1)
    End Sub

    ''' <summary>
    ''' Handles each timer tick in a fixed order: port check, discharge script step, mode timers,
    ''' data logging, amp-hour integration, graph refresh, menu sync. UpdateAmpHours and the Ah/Wh
    ''' sums assume one tick per second.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        'CHECK FOR MISSING REPLYS FROM DISCHARGE SCRIPT
        Call ScanPorts()
        Dim GraphLimit As Boolean
        ' When the discharge current is shown, every tick in Mode 9 calls SecLoop and marks the
        ' discharge done. The first tick after leaving Mode 9 calls NextCycle once and clears the
        ' flag, so it is not repeated. SetDschAmps then resends the load command on every tick.
        If DschAmpsShown = True Then
            If Mode = 9 Then  'if discharging then set script done
                DischargeDone = True
                ScriptWin.SecLoop()
            Else
                If DischargeDone = True Then
                    DischargeDone = False
                    ScriptWin.NextCycle()
                End If
            End If
            SetDschAmps()
        End If

        'INCREMENT TIMERS
        Select Case True
            Case Mode = 9 ' discharge
                ChgTimerCleared = False
                ' LastMode is updated later in this tick, so AmpHours and WattHours are zeroed
                ' only on the first discharge tick.
                If LastMode <> 9 Then
                    AmpHours = 0
                    WattHours = 0
                End If

                If MeterFound Then
                    ' Each tick is integrated as one second. For example, 2 A adds 2/3600 Ah,
                    ' about 0.56 mAh, before the display rounds it to whole mAh.
                    AmpHours = AmpHours + (MeterAmps / 3600)
                    WattHours = WattHours + (MeterAmps * VoltsBatt / 3600)
                End If
                AmpHrOUT.Text = Format(AmpHours * 1000, "0") & " mAh"
                WattHrOUT.Text = Format(WattHours, "0.00") & " Wh"
                ' The latch clears the sum of squares, the sum and the sample count once at the
                ' start of each discharge. Any other mode sets it False so the next discharge
                ' starts fresh.
                If AmpsSumCleared = False Then
                    AmpsSumCleared = True
                    AmpsxAmpsSum = 0
                    AmpsSum = 0
                    AmpsSecCNT = 0
                End If
                AmpsxAmpsSum = AmpsxAmpsSum + (MeterAmps ^ 2)
                AmpsSum = AmpsSum + MeterAmps
                AmpsSecCNT = AmpsSecCNT + 1
            Case Mode = 6 Or Mode = 7 Or Mode = 8 Or Mode = 10
                AmpsSumCleared = False
                ' ChargeTimer is incremented before the latch test. On the first charging tick it
                ' is therefore zeroed, and counting effectively starts at 0.
                ChargeTimer += 1
                If ChgTimerCleared = False Then
                    ChgTimerCleared = True
                    ChargeTimer = 0
                End If
            Case Else
                AmpsSumCleared = False
                ChgTimerCleared = False
        End Select
        Data2Found.Visible = False
        Data3Found.Visible = False
        LastMode = Mode
        If MeterFound Then
            ' Power uses the metered current when a meter is present, and otherwise the script's
            ' set current.
            Watts = MeterAmps * VoltsBatt
        Else
            Watts = ScriptWin.SetAmps * VoltsBatt
        End If
        WattsOUT.Text = Format(Watts, "0.00") & " W"
        OutputLineCNT += 1
        'check for output of main data
        Select Case True
            Case (ScriptWin.OneSecond.Checked And Mode = 9 And MeterAmps > 0.1)
                OutputLineCNT = 0
                ' A record is written only while ValidData is set and no save is running.
                ' ValidData is cleared even when the record is skipped at the end of a visible
                ' script test, so the same data is not written again on a later tick.
                If ValidData And Not SavingFile Then
                    If (Not (ScriptWin.Visible And ScriptWin.EndofTest)) Then
                        OpenFile()
                        OutputLine()
                        CloseFile()
                    End If
                    ValidData = False
                End If
            Case OutputLineCNT >= 10 And Mode <> 4
                OutputLineCNT = 0
                If ValidData And Not SavingFile Then
                    If (Not (ScriptWin.Visible And ScriptWin.EndofTest)) Then
                        OpenFile()
                        OutputLine()
                        CloseFile()
                    End If
                    ValidData = False
                End If
            ' In Mode 4 this case does not reset the count, so it keeps climbing toward the 3611
            ' case.
            Case OutputLineCNT = 10 And Mode = 4
                If ValidData And Not SavingFile Then
                    If (Not (ScriptWin.Visible And ScriptWin.EndofTest)) Then
                        OpenFile()
                        OutputLine()
                        CloseFile()
                    End If
                    ValidData = False
                End If
            Case OutputLineCNT >= 3611 And Mode = 4
                OutputLineCNT = 11
                If ValidData And Not SavingFile Then
                    If (Not (ScriptWin.Visible And ScriptWin.EndofTest)) Then
                        OpenFile()
                        OutputLine()
                        CloseFile()
                    End If
                    ValidData = False
                End If

        End Select
        If NoDataCNT < 1000 Then NoDataCNT = CShort(NoDataCNT + 1)
        ' NoDataCNT rises on every tick and is capped at 1000. Amp-hours are integrated only while
        ' it is still below 3 after this increment.
        If NoDataCNT < 3 Then UpdateAmpHours()
        'Update Graphs
        If GraphsWin.Busy = True Or GraphBusy = True Then
            'bypass updates
        Else
            ' The count pauses while either busy flag is set, so a slow redraw delays the next
            ' periodic refresh.
            GraphRefreshCNT += 1
        End If
        'charge graph updates every 10 seconds
        If GraphRefreshCNT >= 10 Then
            ' Every 10 counted ticks, the checked curves are reloaded and redrawn while GraphBusy
            ' is held, but only if the graph window is visible and GetLast is set.
            GraphRefreshCNT = 0
            GraphLimit = False
            If GraphsWin.Visible = True And GraphsWin.GetLast Then
                GraphBusy = True
                If GraphsWin.ViewChgVoltage.Checked Then
                    GraphLimit = True
                    GetChargeData()
                End If
                If GraphsWin.ViewDschVoltage.Checked Then
                    GraphLimit = True
                    GetDischargeData()
                End If
                GraphsWin.ShowGraphs()
                GraphBusy = False
            End If
            ' GraphLimit stays False when the window is hidden, GetLast is off or neither curve is
            ' checked. Charge data is then still fetched every 10 ticks.
            If Not GraphLimit Then GetChargeData()
        End If
        If GraphsWin.ReadData = True Then
            ' ReadData is cleared before the reload, so each request from the graph window is
            ' served exactly once.
            GraphsWin.ReadData = False
            If GraphsWin.Visible = True Then
                GraphBusy = True
                If GraphsWin.ViewChgVoltage.Checked Then GetChargeData()
                If GraphsWin.ViewDschVoltage.Checked Then GetDischargeData()
                GraphsWin.ShowGraphs()
                GraphBusy = False
            End If
        End If
        Call UpdateMenu()
        Me.Text = ShortFileNamewEXT(DFile)
        'bad meter correction factor
        If Val(MeterCorrection.Text) = 0 Then
            ' A correction value that Val reads as 0, such as empty or non-numeric text, is
            ' highlighted red.
            MeterCorrection.BackColor = Color.Red
        Else
            MeterCorrection.BackColor = SystemColors.Window
        End If
        ' The About window is refreshed only while its title is "About".
        If AboutWin.Visible = True And AboutWin.Text = "About" Then UpdateAbout()
    End Sub
    ''' <summary>
    ''' Builds one semicolon-separated record in the same column order as the header written by
    ''' OpenFile. The third field is always 0, and PWM is written as 0 unless technical mode is on.
    ''' </summary>
    Private Sub OutputLine()
        Dim Tmp As String
        Tmp = TimeString & "; " & DateString

        Tmp = Tmp & "; " & (0)
        Tmp = Tmp & "; " & Format(VoltsIN, "0.00")
        If ShowTechnical = True Then
            Tmp = Tmp & "; " & Format(PWM, "0")
        Else
            Tmp = Tmp & "; " & 0
        End If
        Tmp = Tmp & "; " & Format(B1Volts, "0.000")
        Tmp = Tmp & "; " & Format(B2Volts, "0.000")
        Tmp = Tmp & "; " & Format(B3Volts, "0.000")
        Tmp = Tmp & "; " & Format(B4Volts, "0.000")
        Tmp = Tmp & "; " & Format(B5Volts, "0.000")
        Tmp = Tmp & "; " & Format(B6Volts, "0.000")
        If MeterFound Then
            Tmp = Tmp & "; " & Format(MeterAmps, "0.000")
        Else
            Tmp = Tmp & "; " & Format(ScriptWin.SetAmps, "0.000")
        End If
        Tmp = Tmp & "; " & Format(AmpHoursIN, "0.000")
        Tmp = Tmp & "; " & Format(Watts, "0.000")
        Tmp = Tmp & "; " & Format(WattHours, "0.000")
        Tmp = Tmp & "; " & Status.Text
        If OutputLineNoteCNT < 1000 Then OutputLineNoteCNT = CShort(OutputLineNoteCNT + 1)
        ' The counter resets to 1 and counts back up to 11, so notes are added on every tenth
        ' record. Other records get an empty field, which keeps the column count the same.
        If OutputLineNoteCNT > 10 Then
            OutputLineNoteCNT = 1
            Tmp = Tmp & "; " & NoSemi(Trim(BatteryNotes.Text))
            If NotesSavedCNT < 1000 Then NotesSavedCNT = CShort(NotesSavedCNT + 1)
        Else
            Tmp = Tmp & "; "
        End If
        Tmp = Tmp & "; " & Format(MeterTemp, "0.0")
        Tmp = Tmp & "; " & Format(RiseTemp, "0.0")
        Tmp = Tmp & "; " & Format(AmpsxAmpsSum, "0")
        Tmp = Tmp & "; " & Format(InternalResistance, "0.0000")
        If ShowTechnical = True Then
            ' The bypass PWM values are written as fractions of 32; for example, 16 is written as
            ' 0.50. Error (V) is VoltsBatt minus VoltsSum.
            Tmp = Tmp & "; " & Format(BP1PWM / 32, "0.00")
            Tmp = Tmp & "; " & Format(BP2PWM / 32, "0.00")
            Tmp = Tmp & "; " & Format(BP3PWM / 32, "0.00")
            Tmp = Tmp & "; " & Format(BP4PWM / 32, "0.00")
            Tmp = Tmp & "; " & Format(VoltsBatt - VoltsSum, "0.00")
            Tmp = Tmp & "; " & Format(Amps, "0.00")
            Tmp = Tmp & "; " & Format(AmpHours, "0.000")
            Tmp = Tmp & "; " & Format(Fuel16 / 10, "0.0")
        End If
        'output format 2
        If FileisOpen Then
            ' CloseFile closes FS but not SW. This Flush is what pushes the buffered line into the
            ' file before the stream closes.
            SW.WriteLine(Tmp)
            SW.Flush()
        End If
    End Sub
    ''' <summary>
    ''' Computes a 12-bit load setpoint, encodes it into a five-character command and sends it on
    ''' the main port every tick. The discharge setpoint is used only in Mode 9 with fresh data.
    ''' Otherwise the script values are zeroed and the setpoint comes from the charge-load option,
    ''' the held test button, or 0.
    ''' </summary>
    Private Sub SetDschAmps()
        Dim DschAmps As Integer
        Dim AmpsMSB As Short
        Dim AmpsLSB As Short
        Dim OUTPUTa As String

        If Mode = 9 And NoDataCNT < 3 Then
            'SET DATA WITHOUT RESETTING
            DschAmps = CInt(4096 * (ScriptWin.SetAmps) / 204)
            If DschAmps > 4095 Then DschAmps = 4095
            ScriptWin.AmpsOUT.Text = Format(ScriptWin.SetAmps, "0.000") & "A"
        Else
            DschAmps = 0
            ScriptWin.SetAmps = 0
            ScriptWin.SetSec = 0
            Select Case True
                Case (ScriptWin.ChgLoad.Checked = True And (Mode = 6 Or Mode = 7 Or Mode = 8))
                    If MeterAmps < 0.25 Or MeterFound = False Then 'METER NOT CONNECTED
                        ChgLoadAmps = 1
                    Else 'USE CORRECTION VALUE
                        ' With a working meter, ChgLoadAmps is nudged by half the gap between the
                        ' charger's Amps and the meter current, then clamped to 1 to 7. For
                        ' example, a load of 3 with Amps 5 and meter 4 becomes 3.5.
                        ChgLoadAmps = ChgLoadAmps + ((Amps - MeterAmps) / 2)
                    End If
                    If ChgLoadAmps < 1 Then ChgLoadAmps = 1
                    If ChgLoadAmps > 7 Then ChgLoadAmps = 7
                    'SET DATA WITHOUT RESETTING
                    DschAmps = CInt(4096 * (ChgLoadAmps) / 204)
                    ScriptWin.AmpsOUT.Text = Format(ChgLoadAmps, "0.000") & "A"
                ' MouseButtons reads the live button state, so the test current applies only while
                ' the left button is held. The load drops to 0 on the first tick after release.
                Case MouseButtons = Windows.Forms.MouseButtons.Left
                    DschAmps = CInt((4096 * (ScriptWin.TestAmps.Value)) / 204)
                    ScriptWin.AmpsOUT.Text = Format(ScriptWin.TestAmps.Value, "0.000") & "A"
                Case Else
                    ScriptWin.AmpsOUT.Text = "0.000A"
            End Select
        End If
        ' Splits the setpoint into high and low bytes: 201 gives MSB 0 and LSB 201, and 4095 gives
        ' MSB 15 and LSB 255. The MSB is increased by 48 before it is converted with DectoHex.
        AmpsMSB = CShort(Int(DschAmps / 256))
        AmpsLSB = CShort(DschAmps - (AmpsMSB * 256))
        OUTPUTa = "S" & DectoHex(CShort((AmpsMSB + 32 + 16))) & DectoHex(AmpsLSB) & "00"
        ' Sends the leading S once, then characters 2 to 5 three times in a row, for 13 bytes in
        ' all, with m_ComPort.Sleep(10) between bytes.
        If (m_ComPort.IsOpened <> 0) Then
            'send discharge command
            m_ComPort.WriteByte(CShort(Asc(Mid(OUTPUTa, 1, 1))))
            m_ComPort.Sleep(10)
            m_ComPort.WriteByte(CShort(Asc(Mid(OUTPUTa, 2, 1))))
            m_ComPort.Sleep(10)
            m_ComPort.WriteByte(CShort(Asc(Mid(OUTPUTa, 3, 1))))
            m_ComPort.Sleep(10)
            m_ComPort.WriteByte(CShort(Asc(Mid(OUTPUTa, 4, 1))))
            m_ComPort.Sleep(10)
            m_ComPort.WriteByte(CShort(Asc(Mid(OUTPUTa, 5, 1))))
            m_ComPort.Sleep(10)
            m_ComPort.WriteByte(CShort(Asc(Mid(OUTPUTa, 2, 1))))
            m_ComPort.Sleep(10)
            m_ComPort.WriteByte(CShort(Asc(Mid(OUTPUTa, 3, 1))))
            m_ComPort.Sleep(10)
            m_ComPort.WriteByte(CShort(Asc(Mid(OUTPUTa, 4, 1))))
            m_ComPort.Sleep(10)
            m_ComPort.WriteByte(CShort(Asc(Mid(OUTPUTa, 5, 1))))
            m_ComPort.Sleep(10)
            m_ComPort.WriteByte(CShort(Asc(Mid(OUTPUTa, 2, 1))))
            m_ComPort.Sleep(10)
            m_ComPort.WriteByte(CShort(Asc(Mid(OUTPUTa, 3, 1))))
            m_ComPort.Sleep(10)
            m_ComPort.WriteByte(CShort(Asc(Mid(OUTPUTa, 4, 1))))
            m_ComPort.Sleep(10)
            m_ComPort.WriteByte(CShort(Asc(Mid(OUTPUTa, 5, 1))))
        End If
    End Sub
    ''' <summary>
    ''' Opens DFile for appending. If that fails it recreates the file, and if that also fails it
    ''' switches to a fixed path. A header is written when the file did not exist before, and
    ''' FileisOpen is set only once a stream exists.
    ''' </summary>
    Private Sub OpenFile()
        Dim FileExists As Boolean
        Dim Tmp As String
        Try
            ' Closes any previous stream first. Failures, including an FS that was never created,
            ' are ignored.
            FS.Close()
        Catch ex As Exception
        End Try
        FileExists = File.Exists(DFile)

        ' Passes the short file name to the graph window on every open.
        GraphsWin.FileName = ShortFileNamewEXT(DFile)
        Try
            FS = New FileStream(DFile, FileMode.Append, FileAccess.Write, FileShare.Write)

            SW = New StreamWriter(FS)
        Catch ex As Exception
            Try
                ' Create truncates an existing file, so the header is written again. The saved
                ' setting is rewritten only when one of these fallbacks was used.
                FileExists = False
                FS = New FileStream(DFile, FileMode.Create, FileAccess.Write, FileShare.Write)
                SW = New StreamWriter(FS)
            Catch ex2 As Exception
                ' The last fallback changes DFile itself, and the changed path is saved to
                ' settings below.
                DFile = "C:\Charger Data.TXT"
                Try
                    FS = New FileStream(DFile, FileMode.Create, FileAccess.Write, FileShare.Write)
                Catch ex3 As Exception
                    ' Nothing can be written: the file stays closed and the line is not logged.
                    Exit Sub
                End Try
                SW = New StreamWriter(FS)
                MsgBox("Data will be stored to 'C:\Charger Data.TXT'", MsgBoxStyle.Information, "Charger 4S")
            End Try
            SaveSetting("CHG4S Viewer", "config", "Data File", DFile)
        End Try
        ' Header names follow OutputLine's field order. The technical columns are included only if
        ' technical mode is on when the file is created.
        If FileExists = False Then
            'output format 2.0 time date version
            Tmp = "TimeString; DateString"
            Tmp = Tmp & "; Charge#"
            Tmp = Tmp & "; " & "VoltsIN"
            Tmp = Tmp & "; " & "PWM"
            Tmp = Tmp & "; " & "B1Volts"
            Tmp = Tmp & "; " & "B2Volts"
            Tmp = Tmp & "; " & "B3Volts"
            Tmp = Tmp & "; " & "B4Volts"
            Tmp = Tmp & "; " & "B5Volts"
            Tmp = Tmp & "; " & "B6Volts"
            Tmp = Tmp & "; " & "MeterAmps"
            Tmp = Tmp & "; " & "AmpHoursIN"
            Tmp = Tmp & "; " & "Watts"
            Tmp = Tmp & "; " & "WattHours"
            Tmp = Tmp & "; " & "Status.Text"
            Tmp = Tmp & "; " & "Battery Notes"
            Tmp = Tmp & "; " & "Temperature"
            Tmp = Tmp & "; " & "Rise Temperature"
            Tmp = Tmp & "; " & "Sum Amps^2"
            Tmp = Tmp & "; " & "Internal Resistance"
            If Me.ShowTechnical = True Then
                Tmp = Tmp & "; " & "BP1PWM"
                Tmp = Tmp & "; " & "BP2PWM"
                Tmp = Tmp & "; " & "BP3PWM"
                Tmp = Tmp & "; " & "BP4PWM"
                Tmp = Tmp & "; " & "Error (V)"
                Tmp = Tmp & "; " & "Amps"
                Tmp = Tmp & "; " & "AmpHr"
                Tmp = Tmp & "; " & "Fuel"
            End If
            SW.WriteLine(Tmp)
            SW.Flush()
        End If
        ' An early Exit Sub above leaves this flag False, so OutputLine skips writing.
        FileisOpen = True
    End Sub
    ''' <summary>
    ''' Clears FileisOpen before closing, so OutputLine stops writing even if Close fails. Close
    ''' errors are ignored.
    ''' </summary>
    Private Sub CloseFile()
        FileisOpen = False
        Try
            FS.Close()
        Catch ex As Exception

        End Try
    End Sub

End Class
