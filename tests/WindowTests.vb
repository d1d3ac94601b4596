''' <summary>
''' Checks that shrinking the main form hides the open About window and restoring it shows the
''' window again. Closing the form closes the serial port and the About window.
''' </summary>
Public Class WindowTests
    <Fact>
    Public Sub MinimisingHidesChildWindowsAndClosingClosesPorts()
        Using V As New Viewer({1})
            V.Click("HelpAbout")
            V.Form.Height = 40
            Assert.False(CType(V("AboutWin"), Form).Visible)
            V.Form.Height = 470
            Assert.True(CType(V("AboutWin"), Form).Visible)
            Assert.True(V("m_ComPort.IsOpened"))
            V.Form.Close()
            Assert.False(V("m_ComPort.IsOpened"))
            Assert.False(CType(V("AboutWin"), Form).Visible)
        End Using
    End Sub
End Class
