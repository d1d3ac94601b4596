''' <summary>
''' Checks start-up: the form title, the status shown after five ticks with no charger data and the
''' three top menus. It also starts the form with preset settings and checks that the serial port
''' and notes choices are applied and that an oversized data file brings an OK message.
''' </summary>
Public Class StartTests
    <Fact>
    Public Sub OpensAndWaitsForTheCharger()
        Using V As New Viewer()
            Assert.Equal("Charger 4S", V.Form.Text)
            V.Tick(5)
            Assert.Equal("No Data from 4S Charger", V.Text("Status"))
            Assert.Equal({"&File", "&View", "&Help"}, Array.ConvertAll(V.Form.Menu.MenuItems.Cast(Of MenuItem).ToArray(), Function(M) M.Text))
        End Using
    End Sub

    <Fact>
    Public Sub StartReadsTheSettingsAndWarnsOfALargeDataFile()
        Dim Big As String = IO.Path.GetTempFileName()
        Using Data As New IO.FileStream(Big, IO.FileMode.Open)
            ' The warning shows 5,000,001 bytes as "5.00MB", that is millions of bytes to two
            ' decimal places.
            Data.SetLength(5000001)
        End Using
        Dim V As Viewer = Nothing
        Dim Shown = Viewer.Answer("OK", Sub() V = New Viewer("Data File", Big, "View Notes", "True", "Viewer Serial Port", "3"))
        Using V
            Assert.Contains("is 5.00MB long.", Shown(0))
            Assert.Equal("3", V.Text("CommNum"))
            Assert.True(CType(V("BatteryNotes"), Control).Visible)
            ' No password was given, so start-up saves "None" for it.
            Assert.Equal("None", GetSetting("CHG4S Viewer", "config", "Technical Password"))
        End Using
        IO.File.Delete(Big)
    End Sub
End Class
