Imports System.IO
Imports System.Collections.Generic

Public Class GraphTests
    ''' <summary>Writes a data file in the viewer's log format: for each (status, lines, first cell
    ''' 1 volts) segment, a line every 10 s with cell 1 rising 0.01 V and the current 0.1 A a line from
    ''' 2 A, cells 2 to 4 beside it, and Notes in the notes field of the segment's middle line.</summary>
    Friend Shared Sub WriteLog(ByVal FileName As String, ByVal Notes As String, ByVal ParamArray Segments() As Object)
        Dim Lines As New List(Of String) From {"TimeString; DateString; Charge#; VoltsIN; PWM; B1Volts; B2Volts; B3Volts; B4Volts; B5Volts; B6Volts; MeterAmps; AmpHoursIN; Watts; WattHours; Status.Text; Battery Notes; Temperature; Rise Temperature; Sum Amps^2; Internal Resistance"}
        Dim Seconds As Integer = 0
        For K As Integer = 0 To Segments.Length - 1 Step 3
            For L As Integer = 0 To CInt(Segments(K + 1)) - 1
                Dim Volts As Double = CDbl(Segments(K + 2)) + L * 0.01
                Seconds += 10
                Lines.Add(String.Format("{0:00}:{1:00}:{2:00}; 12-15-2026; 0; 12.00; 0; {3:0.000}; {4:0.000}; {3:0.000}; {3:0.000}; 0.000; 0.000; {7:0.000}; 0.100; 0.000; 0.000; {5}; {6}; 0.0; 0.0; 0; 0.0000",
                    Seconds \ 3600, (Seconds \ 60) Mod 60, Seconds Mod 60, Volts, Volts + 0.02, Segments(K), If(L = CInt(Segments(K + 1)) \ 2, Notes, ""), 2 + L * 0.1))
            Next
        Next
        File.WriteAllLines(FileName, Lines)
    End Sub

    <Fact>
    Public Sub ChargeGraphShowsTheLastOrPreviousCharge()
        Using V As New Viewer()
            WriteLog(V.DataFile, "", "Fast Charging", 20, 3.5, "Charge Complete", 5, 4.2, "Fast Charging", 30, 3.6, "Charge Complete", 6, 4.2)
            V.Click("ViewGraphs")
            Assert.Equal(4, V("GraphsWin.ChgCells"))
            Assert.Equal(300, V("GraphsWin.ChgSeconds"))
            Dim Volts(,) As Single = CType(V("GraphsWin.ChgVolts"), Single(,))
            Assert.Equal(3.6, Volts(1, 0), 3)
            Assert.Equal(3.745, Volts(1, 500), 3)
            Assert.Equal(3.91, Volts(2, 1000), 3)
            ' The current runs from one line's reading to the next: 2 + 29 * 0.1 A at the last line.
            Assert.Equal(4.9, CType(V("GraphsWin.ChgAmps"), Single())(1000), 3)
            Assert.StartsWith("Graph - Charge Position", V.Text("GraphsWin"))
            V.Click("GraphsWin.PreviousCycle")
            V.Tick()
            Assert.Equal(200, V("GraphsWin.ChgSeconds"))
            Assert.Equal(3.69, CType(V("GraphsWin.ChgVolts"), Single(,))(1, 1000), 3)
            V.Click("GraphsWin.LastCycle")
            V.Click("GraphsWin.ViewAverage")
            V.Tick()
            ' Averaged, each reading moves a tenth of the way to the next, so the end lags 3.89 V.
            Dim Last As Single = CType(V("GraphsWin.ChgVolts"), Single(,))(1, 1000)
            Assert.InRange(Last, 3.75, 3.85)
            ' Closed, the window is only hidden and shows again.
            V.Click("ViewGraphs")
            Assert.False(CType(V("GraphsWin"), Form).Visible)
            V.Click("ViewGraphs")
            Assert.True(CType(V("GraphsWin"), Form).Visible)
            ' A field that a last semicolon ends.
            Assert.Equal(2.5F, Conversions("ConfigSingle", "12.6; 2.5;", CShort(1)))
            Assert.Equal("Fast", Conversions("ConfigText", "12.6; Fast;", CShort(1)))
        End Using
    End Sub

    <Fact>
    Public Sub DischargeGraphReadsDischargeLinesAndPrints()
        Using V As New Viewer("Technical Password", "monolisa8")
            WriteLog(V.DataFile, "", "Fast Charging", 20, 3.5, "Lamp Discharging", 12, 3.2, "Waiting for Pack", 6, 3.3)
            V.Tick()
            V.Click("ViewGraphs")
            V.Click("GraphsWin.ViewDschVoltage")
            V.Tick()
            Assert.Equal(4, V("GraphsWin.DschCells"))
            Assert.Equal(120, V("GraphsWin.DschSeconds"))
            Assert.Equal(3.31, CType(V("GraphsWin.DschVolts"), Single(,))(1, 1000), 3)
            Assert.Equal(3.1, CType(V("GraphsWin.DschCurrent"), Single())(1000), 3)
            Assert.StartsWith("Graph - Discharge Position", V.Text("GraphsWin"))
            ' No printer is installed here, so the page handler draws on a bitmap as a printer's page.
            Using Page As New Bitmap(1100, 850), Canvas As Graphics = Graphics.FromImage(Page)
                Dim Args As New Drawing.Printing.PrintPageEventArgs(Canvas, New Rectangle(0, 0, 1100, 850), New Rectangle(0, 0, 1100, 850), New Drawing.Printing.PageSettings())
                GetType(CHG4S.Graphs).GetMethod("PrintDocument1_PrintPage", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(V("GraphsWin"), {Nothing, Args})
                Assert.NotEqual(Page.GetPixel(0, 0), Page.GetPixel(100, 67))
            End Using
        End Using
    End Sub
End Class
