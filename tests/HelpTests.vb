Imports System.IO

Public Class HelpTests
    <Fact>
    Public Sub HelpShowsAboutGraphingAndInstructions()
        Using V As New Viewer()
            V.Click("HelpAbout")
            ' Before any frame arrives, the firmware reads Not Detected and no voltage sum is
            ' shown.
            Assert.Contains("Version 4.10" & vbCrLf & vbCrLf & "Charger 4S Firmware" & vbCrLf & "Not Detected", V.Text("AboutWin.Data"))
            Assert.Contains("Voltage Sum = None", V.Text("AboutWin.Data"))
            ' Four cells of 3.7897 V against a pack of 642 * 24.15 / 1023 = 15.1557 V, while charging:
            ' the next tick refreshes the open About text.
            V.Receive(Frame(Mode, 2, 6, Cells, 2, 4, B1, 4, 850, B2, 4, 850, B3, 4, 850, B4, 4, 850, Batt, 4, 642))
            V.Tick()
            ' The frame's default version field of 300 is shown as 3.00.
            Assert.Contains("Firmware" & vbCrLf & "Version 3.00", V.Text("AboutWin.Data"))
            ' 4 * 3.7897 = 15.1588 V, less the pack's 15.1557 V, is about 3 mV, the difference
            ' shown.
            Assert.Contains("Voltage Sum = 3mV", V.Text("AboutWin.Data"))
            V.Click("HelpAbout")
            ' A second click on HelpAbout hides the window.
            Assert.False(CType(V("AboutWin"), Form).Visible)
            ' A tick leaves the help texts in place.
            V.Click("HelpGraphing")
            V.Tick()
            ' The graphing and instructions texts stay in the window after the tick, unlike the
            ' About text, which a tick rewrites.
            Assert.StartsWith("                             GRAPHING INSRUCTIONS", V.Text("AboutWin.Data"))
            V.Click("HelpGraphing")
            V.Click("HelpInstructions")
            V.Tick()
            Assert.StartsWith("                       4S CHARGER INSRUCTIONS", V.Text("AboutWin.Data"))
            ' With no technical password the instructions leave out the Digital Meters section;
            ' saving one and a tick before reopening brings it in.
            Assert.DoesNotContain("Digital Meters", V.Text("AboutWin.Data"))
            V.Click("HelpInstructions")
            SaveSetting("CHG4S Viewer", "config", "Technical Password", "meter")
            V.Tick()
            V.Click("HelpInstructions")
            Assert.Contains("Digital Meters", V.Text("AboutWin.Data"))
        End Using
    End Sub

    <Fact>
    Public Sub UpdateClosesTheViewerAfterOk()
        Using V As New Viewer()
            Viewer.Answer("Cancel", Sub() V.Click("HelpUpdate"))
            ' Cancel leaves the viewer open.
            Assert.True(V.Form.Visible)
            ' No program here may open the download page: PATH names only the test's own folder.
            Dim SavedPath As String = Environment.GetEnvironmentVariable("PATH")
            Environment.SetEnvironmentVariable("PATH", V.Folder)
            Try
                ' After OK the form closes, whether or not a program could open the page.
                Viewer.Answer("OK", Sub() V.Click("HelpUpdate"))
            Finally
                Environment.SetEnvironmentVariable("PATH", SavedPath)
            End Try
            Assert.False(V.Form.Visible)
        End Using
    End Sub
End Class
