Imports System.IO

Public Class FileTests
    <Fact>
    Public Sub DataFileIsOpenedRenamedDeletedAndPrintExplained()
        Using V As New Viewer()
            Dim Other As String = Path.Combine(V.Folder, "other.TXT")
            ' The helper types the path into the dialog and clicks Open, so FileNew takes it as
            ' the data file and saves it in the settings.
            Viewer.Answer("Open", Sub() V.Click("FileNew"), Other)
            Assert.Equal(Other, V("DFile"))
            Assert.Equal(Other, GetSetting("CHG4S Viewer", "config", "Data File"))
            File.WriteAllText(Other, "log")
            Dim Renamed As String = Path.Combine(V.Folder, "renamed.TXT")
            ' Save As moves the file: the old name is gone and its contents are under the new one.
            Viewer.Answer("Save", Sub() V.Click("FileSaveAs"), Renamed)
            Assert.False(File.Exists(Other))
            Assert.Equal("log", File.ReadAllText(Renamed))
            Assert.Equal(Renamed, GetSetting("CHG4S Viewer", "config", "Data File"))
            V.Tick()
            ' The caption takes only the file name, and it changes after a tick.
            Assert.Equal("renamed.TXT", V.Form.Text)
            Viewer.Answer("No", Sub() V.Click("FileDelete"))
            Assert.True(File.Exists(Renamed))
            Viewer.Answer("Yes", Sub() V.Click("FileDelete"))
            Assert.False(File.Exists(Renamed))
            ' Deleting again, with the file already gone, shows a message box instead of a
            ' question.
            Assert.Contains("does not exist", Viewer.Answer("OK", Sub() V.Click("FileDelete"))(0))
            Assert.StartsWith("There are 2 ways to print.", Viewer.Answer("OK", Sub() V.Click("FilePrint"))(0))
        End Using
    End Sub
End Class
