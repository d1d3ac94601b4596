Imports System.IO
Imports System.Text

' The live jobs, with the charger, meter and thermometer played on socat pseudo terminals or, where
' only the parsing is at stake, with frames handed on as ComTimer_Tick hands them.
Public Class LiveTests
    ''' <summary>
    ''' Writes the text as ASCII to the device end and flushes it, so the bytes are waiting on the
    ''' pseudo terminal when the viewer polls.
    ''' </summary>
    Private Shared Sub Send(ByVal Dev As Stream, ByVal Text As String)
        Dim Data() As Byte = Encoding.ASCII.GetBytes(Text)
        Dev.Write(Data, 0, Data.Length)
        Dev.Flush()
    End Sub

    <Fact>
    Public Sub ChargerFramesShowAndBadFramesAreDropped()
        Using V As New Viewer({1}), Dev As Stream = V.Device(1)
            ' Three frames between S markers, the middle one missing its first character: the two
            ' whole frames count as good and the short one as bad.
            Send(Dev, "S" & Charging & "S" & Charging.Substring(1) & "S" & Charging & "S")
            ' Polls ComTimer_Tick for up to two seconds until both good frames have been taken.
            V.Read(Function() CInt(V("GoodFrames")) = 2)
            Assert.Equal(1, V("BadFrames"))
            Assert.Equal("Fast Charging", V.Text("Status"))
            ' Cell 1's 850 counts show as 3.790 V and cell 3's 848 counts as 3.781 V, about 4.46
            ' mV a count.
            Assert.Equal("3.790 V", V.Text("Battery1OUT"))
            Assert.Equal("3.781 V", V.Text("Battery3OUT"))
            ' With the cells field at 3, the fourth cell's label is hidden.
            Assert.False(CType(V("Battery4OUT"), Control).Visible)
            ' 3.790 + 3.799 + 3.781 = 11.37 V, where cell 2's 852 counts give 3.799 V.
            Assert.Equal("11.37 V", V.Text("PackSumOUT"))
            Assert.Equal("0.100 Ah", V.Text("AmpHoursOUT"))
            ' CSET 328 and AvgAmps 320 show as 2.00 A set and 1.95 A average, since 2.00 * 320 /
            ' 328 = 1.95.
            Assert.Equal("2.00A / 1.95A", V.Text("CurrentOUT"))
            Assert.Equal("A123 Chemistry 3.6V", V.Text("ChemOUT"))
            ' A fuel field of 725 fills the bar to 725, while the label shows 72 %.
            Assert.Equal("72 %", V.Text("FuelOUT"))
            Assert.Equal(725, CType(V("FuelBar"), ProgressBar).Value)
            ' Eight hex digits, the first of them 8 to F.
            Assert.Equal(&H8000012CL, Conversions("valhex8", "8000012C"))
        End Using
    End Sub

    <Fact>
    Public Sub FrameRulesSetErrorsWarningsAndTimer()
        Using V As New Viewer()
            ' Mode 99 with error code 9 shows Overcurrent, and ModeOUT shows the mode with the
            ' code; these two flag bits make both temperature warnings visible.
            V.Receive(Frame(Mode, 2, 99, ErrorCode, 2, 9, Flags1, 2, &H10, Flags2, 2, &H80))
            Assert.Equal("ERROR: Overcurrent", V.Text("Status"))
            Assert.Equal("99 Er(9)", V.Text("ModeOUT"))
            Assert.True(CType(V("ColdWeatherOUT"), Control).Visible)
            Assert.True(CType(V("HighTempOUT"), Control).Visible)
            ' This one-cell frame raises BadFrames2 to 1, and its flags, all 0, clear the
            ' high-temperature warning.
            V.Receive(Frame(Mode, 2, 6, Cells, 2, 1, B1, 4, 850, PWM, 4, 3000))
            Assert.Equal(1, V("BadFrames2"))
            Assert.False(CType(V("HighTempOUT"), Control).Visible)
            V.Tick(3)
            ' An older firmware version, 203, with the EEPROM word at 130 set to 82 (the
            ' calibration listing names that word CSET) gives the Auto1.4C current label, with
            ' 0.00 A measured.
            V.Receive(Frame(Mode, 2, 6, Cells, 2, 1, B1, 4, 850, Version, 4, 203, FlashAddr, 4, 4096 + 130, FlashData, 4, 82))
            ' Three ticks after the first charging frame, the charge timer reads 00:02.
            Assert.Equal("00:02", V.Text("TimerOUT"))
            Assert.Equal("Auto1.4C / 0.00A", V.Text("CurrentOUT"))
        End Using
    End Sub

    <Fact>
    Public Sub AutoScanFindsTheChargerAndAChosenPortIsKept()
        Using V As New Viewer({2}), Dev As Stream = V.Device(2)
            V.Tick(8)
            ' Port 2 is the only pseudo terminal made, and after eight silent ticks the scan has
            ' reached it.
            Assert.Equal("Checking Com2 for data.", V.Text("Status"))
            Send(Dev, "S" & Charging & "S")
            V.Read(Function() CInt(V("GoodFrames")) = 1)
            ' The first good frame saves port 2 as the last good port.
            Assert.Equal("2", GetSetting("CHG4S Viewer", "config", "LastGoodPort"))
            ' Eight more frames and ticks leave the scan on port 2.
            For K As Integer = 1 To 8
                V.Receive(Charging)
                V.Tick()
            Next
            Assert.Equal(2, V("m_ComPort.PortID"))
            ' Typing 1 into CommNum saves it as the viewer's port and moves the port object at
            ' once, with no tick.
            CType(V("CommNum"), ComboBox).Text = "1"
            Assert.Equal("1", GetSetting("CHG4S Viewer", "config", "Viewer Serial Port"))
            Assert.Equal(1, V("m_ComPort.PortID"))
        End Using
    End Sub

    <Fact>
    Public Sub DataLossIsReportedOnce()
        Using V As New Viewer()
            V("DataFound") = True
            V("BadFrames") = 21
            ' Once data has been seen, one tick with 21 bad frames shows exactly one box, which
            ' reports the count.
            Dim Shown = Viewer.Answer("OK", Sub() V.Tick())
            Assert.Single(Shown)
            Assert.Contains("Bad Frames = 21", Shown(0))
            ' With NoDataCNT at 3, the next tick shows no box, so the loss is not reported again.
            V("NoDataCNT") = 3
            Assert.Empty(Viewer.Answer("OK", Sub() V.Tick()))
        End Using
    End Sub

    <Fact>
    Public Sub DataLogGetsHeaderThenALineEveryTenSeconds()
        Using V As New Viewer()
            V.Receive(Charging)
            V.Tick(9)
            ' Nine ticks write nothing; the tenth writes the header and the first line, and ten
            ' more add the third line.
            Assert.False(File.Exists(V.DataFile))
            V.Tick()
            V.Receive(Charging)
            V.Tick(10)
            Dim Lines() As String = File.ReadAllLines(V.DataFile)
            Assert.Equal(3, Lines.Length)
            Assert.StartsWith("TimeString; DateString; Charge#; VoltsIN", Lines(0))
            ' Fields split on ';' keep their leading space: field 15 is the status and field 5 is
            ' cell 1's volts.
            Assert.Equal(" Fast Charging", Lines(2).Split(";"c)(15))
            Assert.Equal(" 3.790", Lines(2).Split(";"c)(5))
            ' With neither the data file nor the fallback writable, the line is dropped.
            Dim Here As String = Environment.CurrentDirectory
            Environment.CurrentDirectory = V.Folder
            ' On Unix, a backslash is an ordinary character, so this creates a folder of that name
            ' in the current directory, and a file of that name cannot be written.
            Directory.CreateDirectory("C:\Charger Data.TXT")
            V("DFile") = Path.Combine(V.Folder, "none", "data.TXT")
            Try
                V.Receive(Charging)
                V.Tick(10)
            Finally
                Environment.CurrentDirectory = Here
            End Try
            ' DFile still switches to the fallback name even though the line could not be written
            ' there.
            Assert.Equal("C:\Charger Data.TXT", V("DFile"))
        End Using
    End Sub

    <Fact>
    Public Sub DataLogRatesFollowTheMode()
        Using V As New Viewer("Technical Password", "monolisa8")
            Dim Waiting As String = Frame(Mode, 2, 4)
            V.Receive(Waiting)
            V.Tick(10)
            V.Receive(Waiting)
            V.Tick(100)
            ' In mode 4, 110 ticks give only the header and one line.
            Assert.Equal(2, File.ReadAllLines(V.DataFile).Length)
            ' With OutputLineCNT past 3600, the next tick writes another mode 4 line.
            V("OutputLineCNT") = 3610
            V.Tick()
            Assert.Equal(3, File.ReadAllLines(V.DataFile).Length)
            ' In mode 9 with meter amps set, each tick writes a line. With the technical password,
            ' the header ends with Amps, AmpHr and Fuel, and a line has 29 fields.
            V("MeterAmps") = 2
            V.Receive(Frame(Mode, 2, 9, Cells, 2, 1, B1, 4, 850))
            V.Tick()
            V.Receive(Frame(Mode, 2, 9, Cells, 2, 1, B1, 4, 850))
            V.Tick()
            Dim Lines() As String = File.ReadAllLines(V.DataFile)
            Assert.Equal(5, Lines.Length)
            Assert.EndsWith("; Amps; AmpHr; Fuel", Lines(0))
            Assert.Equal(29, Lines(4).Split(";"c).Length)
        End Using
    End Sub

    ' Meter and thermometer packets are parsed when the next one starts after an idle gap, so each
    ' is sent after the port has been idle, and followed by another.
    Private Shared Sub SendPacket(ByVal V As Viewer, ByVal Dev As Stream, ByVal Port As String, ByVal Data() As Byte)
        ' Waits until the port has been idle for more than ten ComTimer polls, so the packet
        ' starts after a gap.
        V.Read(Function() CInt(V(Port & "NoDataCNT")) > 10)
        Dev.Write(Data, 0, Data.Length)
        Dev.Flush()
        ' A count of 10 or less shows that the bytes have arrived.
        V.Read(Function() CInt(V(Port & "NoDataCNT")) <= 10)
        ' Leaves the port idle again, so the next packet's arrival parses this one.
        V.Read(Function() CInt(V(Port & "NoDataCNT")) > 10)
    End Sub

    <Fact>
    Public Sub DigitalMeterReadsAmpsAndAddsUpTheDischarge()
        Using V As New Viewer({2}, "Meter Serial Port", "2"), Dev As Stream = V.Device(2)
            ' The digits go least significant first, so this packet reads 2.000 A.
            Dim TwoAmps() As Byte = Packet(1, 1, Digit(0), Digit(0), Digit(0) + 8, Digit(2), 1)
            SendPacket(V, Dev, "Meter", TwoAmps)
            SendPacket(V, Dev, "Meter", TwoAmps)
            Assert.Equal("2.000A", V.Text("MeterOUT"))
            ' A correction of 1.5 turns the 2 A reading into 3.000 A.
            V("MeterCorrection.Text") = "1.5"
            SendPacket(V, Dev, "Meter", TwoAmps)
            Assert.Equal("3.000A", V.Text("MeterOUT"))
            ' Text that is not a number turns the correction box red on the next tick.
            V("MeterCorrection.Text") = "x"
            V.Tick()
            Assert.Equal(Color.Red, CType(V("MeterCorrection"), Control).BackColor)
            V("MeterCorrection.Text") = "1"
            SendPacket(V, Dev, "Meter", TwoAmps)
            ' Batt 1023 gives 1023 * 24.15 / 1023 = 24.15 V, and 24.15 V * 2 A = 48.30 W. In 36
            ' ticks, 2 * 36 / 3600 = 0.02 Ah, which is 20 mAh, and 48.3 * 36 / 3600 = 0.48 Wh.
            V.Receive(Frame(Mode, 2, 9, Cells, 2, 1, B1, 4, 850, Batt, 4, 1023))
            V.Tick(36)
            Assert.Equal("48.30 W", V.Text("WattsOUT"))
            Assert.Equal("20 mAh", V.Text("AmpHrOUT"))
            Assert.Equal("0.48 Wh", V.Text("WattHrOUT"))
        End Using
    End Sub

    <Fact>
    Public Sub ThermometerTracksMinMaxAndRiseInDischarge()
        Using V As New Viewer({3}, "Temp Serial Port", "3"), Dev As Stream = V.Device(3)
            Dim Reading = Function(Tens As Integer, Units As Integer) Packet(1, Digit(0), Digit(0) + 8, Digit(Units), Digit(Tens), 1)
            V("StartResetCNT") = 0
            SendPacket(V, Dev, "Temp", Reading(2, 3))
            SendPacket(V, Dev, "Temp", Reading(2, 5))
            ' The 25-degree packet is still waiting, since it is parsed only when the next one
            ' arrives.
            Assert.Equal("23.0", V.Text("MeterTempOUT"))
            V("Mode") = 9
            SendPacket(V, Dev, "Temp", Reading(2, 3))
            Assert.Equal("25.0", V.Text("MeterTempOUT"))
            ' In mode 9, readings of 23 and then 25 give a minimum of 23, a maximum of 25 and a
            ' rise of 25 - 23 = 2.0.
            Assert.Equal("23 / 25", V.Text("MinMaxOUT"))
            Assert.Equal("2.0", V.Text("RiseOUT"))
        End Using
    End Sub

    <Fact>
    Public Sub DischargeCommandGoesToTheCharger()
        Using V As New Viewer({1}, "Technical Password", "METER"), Dev As Stream = V.Device(1)
            ' The tick lets the password take effect; the script window then supplies the load
            ' that a mode 9 frame sends.
            V.Tick()
            V.Click("ViewScript")
            V.Receive(Frame(Mode, 2, 9, Cells, 2, 1, B1, 4, 850))
            V.Tick()
            ' 0.8 A from the script's first line: 4096 * 0.8 / 204 = 16, sent as "S", 30, 10, 00, then
            ' its characters 2 to 5 twice more.
            Assert.Equal("S301030103010", ReadCommand(Dev))
            ' With ChgLoad checked, a mode 6 frame sends the charge load instead.
            V("ScriptWin.ChgLoad.Checked") = True
            V.Receive(Frame(Mode, 2, 6, Cells, 2, 1, B1, 4, 850))
            V.Tick()
            ' With no meter the charge load is 1 A: 4096 / 204 = 20, hex 14.
            Assert.Equal("S301430143014", ReadCommand(Dev))
        End Using
    End Sub

    ''' <summary>
    ''' Reads exactly 13 bytes and blocks until all of them arrive, looping because one read may
    ''' return fewer.
    ''' </summary>
    Private Shared Function ReadCommand(ByVal Dev As Stream) As String
        Dim Data(12) As Byte
        Dim Count As Integer = 0
        While Count < 13
            Count += Dev.Read(Data, Count, 13 - Count)
        End While
        Return Encoding.ASCII.GetString(Data)
    End Function

    <Fact>
    Public Sub CalibrationListingMirrorsTheEeprom()
        Using V As New Viewer("Technical Password", "METER")
            V.Tick()
            V.Click("ViewCalibration")
            ' Flash addresses carry 4096 on top of the EEPROM address; &HFFFF at 134 is listed as
            ' -1, a signed 16-bit value.
            V.Receive(Frame(FlashAddr, 4, 4096 + 6, FlashData, 4, 101))
            V.Receive(Frame(FlashAddr, 4, 4096 + 130, FlashData, 4, 41))
            V.Receive(Frame(FlashAddr, 4, 4096 + 134, FlashData, 4, &HFFFF))
            Dim List As String = V.Text("CalibrationWin.List")
            Assert.Contains("DB" & vbTab & "101     ;CELL 1 First 4.20 CAL", List)
            Assert.Contains("CSET = 41", List)
            Assert.Contains("EEPROM Writes = -1", List)
        End Using
    End Sub

    <Fact>
    Public Sub TechnicalPanelShowsTheChargerInternals()
        Using V As New Viewer("Technical Password", "monolisa8")
            V.Tick()
            ' With the technical password saved, one tick makes the ViewTechnical item visible.
            Assert.True(CType(V("ViewTechnical"), MenuItem).Visible)
            V.Click("ViewTechnical")
            Assert.True(CType(V("TechPanel"), Control).Visible)
            ' The EEPROM word at 4 set to 300 is shown in FirmCheckOUT.
            V.Receive(Frame(FlashAddr, 4, 4096 + 4, FlashData, 4, 300))
            V.Receive(Frame(Mode, 2, 6, Cells, 2, 4, LCells, 2, 4, Debug, 2, 5, B1, 4, 850, B2, 4, 850, B3, 4, 850, B4, 4, 850,
                BP1, 2, 16, PWM, 4, 900, AmpsADC, 4, 328, CSET, 4, 330, HVin, 4, 510, ChargeSec, 4, 75,
                CellAvg, 4, 850, Fuel, 4, 725, StartFuel, 4, 200, AH32L, 4, 36000))
            Assert.Equal("6", V.Text("ModeOUT"))
            Assert.Equal("900", V.Text("PWMOUT"))
            Assert.Equal("328 / 330", V.Text("AmpsADCOUT"))
            Assert.Equal("75", V.Text("FinalSecOUT"))
            Assert.Equal("0.24 V", V.Text("LVinOUT"))
            Assert.Equal("300", V.Text("FirmCheckOUT"))
            Assert.Equal("200 / 725", V.Text("Fuel16OUT"))
            Assert.Equal("3.790V", V.Text("CellAVGOUT"))
            ' LCells and Cells are both 4 here, shown side by side.
            Assert.Equal("4 4", V.Text("Debug1OUT"))
            Assert.Equal("5", V.Text("DebugOUT"))
            Assert.Equal("36000", V.Text("AH32OUT"))
            ' With the technical panel open, cell 1 also shows its charge, 50% at 3.790 V.
            Assert.Equal("3.790 V  50%", V.Text("Battery1OUT"))
        End Using
    End Sub
End Class
