Public Class StartTests
    <Fact>
    Public Sub OpensAndWaitsForTheCharger()
        Using V As New Viewer()
            V.Tick(5)
            Assert.Equal("No Data from 4S Charger", V.Text("Status"))
            Assert.Equal("&File", V.Form.Menu.MenuItems(0).Text)
        End Using
    End Sub
End Class
