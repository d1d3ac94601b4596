''' <summary>
''' Checks two calibration paths through the Viewer harness: a shunt-temperature reading shown in
''' Fahrenheit on the technical panel, and the current calibration window, whose up, down and reset
''' buttons step the saved factor that amp-hour totals are scaled by. Each test starts from cleared
''' settings, seeds its own, and then checks labels, form fields and the saved setting.
''' </summary>
Public Class CalibrationTests
    <Fact>
    Public Sub TechnicalPanelShowsShuntTemperatureInFahrenheit()
        Using V As New Viewer()
            ' 220 counts: 220 * 59000 / (1636.8 - 220) = 9161 ohms, 27.5 C between the 25 and 30 C
            ' entries of the thermistor table.
            V.Receive(Frame(ShuntTemp, 4, 220, Mode, 2, 6, Cells, 2, 4, B1, 4, 850, B2, 4, 850, B3, 4, 850, B4, 4, 850))
            Assert.Equal("81°F", V.Text("TempOUT"))
        End Using
    End Sub

    <Fact>
    Public Sub CapacityCalibrationStepsTheFactorThatAmpHoursUse()
        ' The factor starts at 1.19. Two steps up stop at 1.20, and from 0.80 a step down stays at
        ' 0.80, so the factor is held between these two values.
        Using V As New Viewer("Current Calibration", "1.19")
            V.Click("CalAmps")
            Assert.True(V("CalibrateAmpsWin.Visible"))
            V.Click("CalibrateAmpsWin.CalUP")
            V.Click("CalibrateAmpsWin.CalUP")
            Assert.Equal("1.20", GetSetting("CHG4S Viewer", "config", "Current Calibration"))
            V("Mode") = 6
            V("Amps") = 3.6
            V.Call("UpdateAmpHours")
            ' In mode 6 with 3.6 A, one update adds 3.6 * 1.20 / 3600 = 0.0012 Ah, so the stepped
            ' factor is the one applied.
            Assert.Equal(0.0012, CDbl(V("Cell1AhCal")), 6)
            ' Reset asks first; after OK the factor is 1.00, so one step down gives 0.99.
            Viewer.Answer("OK", Sub() V.Click("CalibrateAmpsWin.CalReset"))
            V.Click("CalibrateAmpsWin.CalDOWN")
            Assert.Equal("0.99", GetSetting("CHG4S Viewer", "config", "Current Calibration"))
            SaveSetting("CHG4S Viewer", "config", "Current Calibration", "0.80")
            V.Click("CalibrateAmpsWin.CalDOWN")
            Assert.Equal("0.80", GetSetting("CHG4S Viewer", "config", "Current Calibration"))
            ' Under a locale with a decimal comma the factor is still stored, and read, with a period.
            Dim Culture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
            ' Under de-DE a factor of 0.81 would be written 0,81, so reaching 0.82 from 0.80 shows
            ' that each step writes and reads the value with a period.
            Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
            Try
                V.Click("CalibrateAmpsWin.CalUP")
                V.Click("CalibrateAmpsWin.CalUP")
            Finally
                Threading.Thread.CurrentThread.CurrentCulture = Culture
            End Try
            Assert.Equal("0.82", GetSetting("CHG4S Viewer", "config", "Current Calibration"))
        End Using
    End Sub
End Class
