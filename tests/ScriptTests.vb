' The discharge script's own rules, typed into the Script window and stepped a second at a time by
' Timer1 while the charger reports mode 9.
Public Class ScriptTests
    ''' <summary>
    ''' Sends one frame with the given charger mode, ticks Timer1 once and returns the amps the
    ''' script window chose for that second.
    ''' </summary>
    Private Shared Function Second(ByVal V As Viewer, ByVal Mode As Integer) As Single
        V.Receive(Frame(Frames.Mode, 2, Mode, Cells, 2, 1, B1, 4, 850))
        V.Tick()
        Return CSng(V("ScriptWin.SetAmps"))
    End Function

    <Fact>
    Public Sub ScriptStepsCyclesAndEnds()
        Using V As New Viewer()
            V.Click("ViewScript")
            V("ScriptWin.ST.Text") = String.Join(vbCrLf, {"1.5;2", "2.5;1", "ENDCYCLE", "3;1", "ENDTEST"})
            ' Each step holds its amps for its seconds plus one tick. "1.5;2" gives three seconds
            ' of 1.5 and "2.5;1" gives two seconds of 2.5. Reaching ENDCYCLE while still in mode 9
            ' returns to the first line, which gives 1.5 again.
            Assert.Equal({1.5F, 1.5F, 1.5F, 2.5F, 2.5F, 1.5F}, {Second(V, 9), Second(V, 9), Second(V, 9), Second(V, 9), Second(V, 9), Second(V, 9)})
            ' Leaving mode 9 moves on past the ENDCYCLE, to the next cycle.
            Assert.Equal(0, Second(V, 6))
            Assert.Equal(3, Second(V, 9))
            Assert.Equal(3, Second(V, 9))
            ' ENDTEST shows a "Discharge Script Completed." box and sets EndofTest. After that
            ' every second gives 0 amps until a reset.
            Assert.Equal({"Discharge Script Completed."}, Viewer.Answer("OK", Sub() Second(V, 9)))
            Assert.True(V("ScriptWin.EndofTest"))
            Assert.Equal(0, Second(V, 9))
            ' ResetTest asks first; answering Yes clears EndofTest and starts again from the first
            ' line.
            Viewer.Answer("Yes", Sub() V.Click("ScriptWin.ResetTest"))
            Assert.False(V("ScriptWin.EndofTest"))
            Assert.Equal(1.5, Second(V, 9))
            ' Seconds above 32767 are allowed, up to 999999.
            V("ScriptWin.ST.Text") = "2;40000"
            Viewer.Answer("Yes", Sub() V.Click("ScriptWin.ResetTest"))
            Assert.Equal(2, Second(V, 9))
            ' With the counter already at 32767, the 40000-second step still holds 2 amps, so the
            ' seconds are not limited to a 16-bit count.
            V("ScriptWin.SecCNT") = 32767
            Assert.Equal(2, Second(V, 9))
            Assert.Equal(40000, V("ScriptWin.SetSec"))
            ' Closed, the window hides and shows again.
            V.Click("ViewScript")
            ' ViewScript toggles the script window between hidden and shown.
            Assert.False(CType(V("ScriptWin"), Form).Visible)
            V.Click("ViewScript")
            Assert.True(CType(V("ScriptWin"), Form).Visible)
        End Using
    End Sub

    <Fact>
    Public Sub ScriptTypedWithLineFeedsSteps()
        Using V As New Viewer()
            V.Click("ViewScript")
            ' Mono's TextBox ends a typed line with LF alone.
            V("ScriptWin.ST.Text") = String.Join(vbLf, {"2.5;3", "1;2", "ENDTEST"})
            ' Trace with LF line ends: "2.5;3" gives four seconds of 2.5 and "1;2" gives three
            ' seconds of 1.0.
            Assert.Equal({2.5F, 2.5F, 2.5F, 2.5F, 1.0F, 1.0F, 1.0F}, {Second(V, 9), Second(V, 9), Second(V, 9), Second(V, 9), Second(V, 9), Second(V, 9), Second(V, 9)})
            Assert.Equal({"Discharge Script Completed."}, Viewer.Answer("OK", Sub() Second(V, 9)))
        End Using
    End Sub

    <Fact>
    Public Sub ScriptErrorsShowUntilCleared()
        Using V As New Viewer()
            V.Click("ViewScript")
            ' Each pair is a bad first line and the text ErrorOUT must show for it. Nine blank
            ' lines before "1;5" count as too many.
            For Each Line As String() In {({"abc", "ERROR: Line 1 missing a ;"}), ({"-1;5", "ERROR: Line 1 negative amps"}),
                    ({"201;5", "ERROR: Line 1 amps > 200"}), ({"1;-5", "ERROR: Line 1 negative sec"}),
                    ({"1;0", "ERROR: Line 1 zero sec"}), ({"1;1000000", "ERROR: Line 1 sec > 99,9999"}),
                    ({"ENDCYCLE", "ERROR:  Infinite ENDCYCLE"}),
                    ({Replace(Space(9), " ", vbCrLf), "ERROR: Too many blank lines"})}
                V("ScriptWin.ST.Text") = Line(0) & vbCrLf & "1;5"
                ' Resetting LineNum and SetSec makes the next tick parse from the first line
                ' again.
                V("ScriptWin.LineNum") = 0
                V("ScriptWin.SetSec") = 0
                Second(V, 9)
                Assert.Equal(Line(1), V.Text("ScriptWin.ErrorOUT"))
                ' An error enables ClearBut; clicking it empties ErrorOUT and disables the button
                ' again.
                Assert.True(CType(V("ScriptWin.ClearBut"), Control).Enabled)
                V.Click("ScriptWin.ClearBut")
                Assert.Equal("", V.Text("ScriptWin.ErrorOUT"))
                Assert.False(CType(V("ScriptWin.ClearBut"), Control).Enabled)
            Next
        End Using
    End Sub
End Class
