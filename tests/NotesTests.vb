Imports System.IO

Public Class NotesTests
    <Fact>
    Public Sub NotesAreEditedLoggedAndReadBack()
        Using V As New Viewer()
            V.Click("ViewNotes")
            ' Clicking ViewNotes stores the choice in the "View Notes" registry setting as the
            ' text "True", and the second click at the end sets it back to "False".
            Assert.Equal("True", GetSetting("CHG4S Viewer", "config", "View Notes"))
            V.Receive(Charging)
            Assert.True(CType(V("TextEdit"), Control).Enabled)
            Assert.True(CType(V("BatteryNotes"), TextBox).ReadOnly)
            ' TextEdit only unlocks the notes box once the next charging frame arrives; before
            ' that the box stays read-only even though the button is enabled.
            V.Click("TextEdit")
            V.Receive(Charging)
            Assert.False(CType(V("BatteryNotes"), TextBox).ReadOnly)
            V("BatteryNotes.Text") = "Pack A; 2200mAh"
            V("OutputLineNoteCNT") = 9
            V.Tick(10)
            V.Receive(Charging)
            V.Tick(10)
            Dim Lines() As String = File.ReadAllLines(V.DataFile)
            Assert.Equal(" ", Lines(1).Split(";"c)(16))
            ' The ";" typed in the note is changed to a space so the note cannot split the
            ' ";"-separated record, and the field starts with a space: "Pack A; 2200mAh" becomes "
            ' Pack A  2200mAh".
            Assert.Equal(" Pack A  2200mAh", Lines(2).Split(";"c)(16))
            V.Click("ViewNotes")
            Assert.Equal("False", GetSetting("CHG4S Viewer", "config", "View Notes"))
        End Using
        Using V As New Viewer()
            ' A fresh viewer reads the last note back from the existing log and shows the notes
            ' box.
            GraphTests.WriteLog(V.DataFile, "Pack C", "Fast Charging", 20, 3.5, "Charge Complete", 6, 4.2)
            V.Tick(10)
            Assert.Equal("Pack C", V.Text("BatteryNotes"))
            Assert.True(CType(V("BatteryNotes"), Control).Visible)
        End Using
    End Sub
End Class
