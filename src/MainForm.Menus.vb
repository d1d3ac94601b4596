' Menu and help event handlers for the main window; most of them toggle a secondary window, so a
' click fills or prepares it, shows it, restores it from minimized and brings it forward if
' hidden, and closes it if already visible. AboutWin is shared by the About, instructions and
' graphing texts, so whichever handler ran last decides its caption and contents. DFile holds the
' data file path, and both File New and Save As store it with SaveSetting under "CHG4S Viewer",
' "config", "Data File". The graphs are refreshed in a fixed order: load charge data if that view
' is checked, load discharge data if that one is checked, then call ShowGraphs.
Imports System
Imports System.IO
Imports System.IO.file
Imports System.Data.OleDb
Imports System.Windows.Forms
Imports Microsoft.Win32
Imports System.Math

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    '------------------------------------
    '------------------------------------
    'Process the Event Handles
    '------------------------------------
    '------------------------------------
    Private Sub UpdateAbout()
        ' Fills AboutWin with the About text but never shows it, so the caller decides when the
        ' window appears.
        AboutWin.Text = "About"
        AboutWin.Data.TextAlign = HorizontalAlignment.Center
        ' Chr(13) & Chr(10) is a carriage return plus line feed, the Windows line break; the two
        ' leading breaks push the title down from the top edge.
        Dim mystring As String = Chr(13) & Chr(10) & Chr(13) & Chr(10)
        mystring += "Charger 4S Viewer Software"
        mystring += Chr(13) & Chr(10) & "Version " & Format(ViewerVersion, "0.00")
        mystring += Chr(13) & Chr(10)
        mystring += Chr(13) & Chr(10) & "Charger 4S Firmware"
        ' Version holds the firmware version times 100, so 215 shows as "2.15"; zero is taken to
        ' mean no firmware reply.
        If Version <> 0 Then
            mystring += Chr(13) & Chr(10) & "Version " & Format(Version / 100, "0.00")
        Else
            mystring += Chr(13) & Chr(10) & "Not Detected"
        End If
        ' The voltage sum line appears only when VoltsSum and VoltsBatt differ by less than 1.0 V,
        ' NoDataCNT is below 3 and Mode is 6, 7, 8 or 10; for example 16.80 against 16.75 gives
        ' 0.05 * 1000, shown as "50mV". VB's And evaluates every operand, so all terms are
        ' computed each time.
        If (Abs(VoltsSum - VoltsBatt) < 1.0 And NoDataCNT < 3 And (Mode = 6 Or Mode = 7 Or Mode = 8 Or Mode = 10)) Then
            mystring += Chr(13) & Chr(10) & "Voltage Sum = " & Format(Abs(VoltsSum - VoltsBatt) * 1000, "0") & "mV"
        Else
            mystring += Chr(13) & Chr(10) & "Voltage Sum = None"
        End If
        mystring += Chr(13) & Chr(10)
        mystring += Chr(13) & Chr(10) & "Copyright 2006"
        mystring += Chr(13) & Chr(10)
        mystring += Chr(13) & Chr(10) & "Example Chargers Ltd."
        mystring += Chr(13) & Chr(10) & "100 Example Street"
        mystring += Chr(13) & Chr(10) & "Springfield ST, 00000"
        mystring += Chr(13) & Chr(10) & Chr(13) & Chr(10) & Chr(13) & Chr(10) + "www.charger.example"
        AboutWin.Data.Text = mystring
        ' Moves the caret to index 1 with zero length so the new text is not shown highlighted.
        AboutWin.Data.Select(1, 0)
    End Sub
    Private Sub HelpInstructions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpInstructions.Click
        ' The same menu item both opens and closes the window; the text is rebuilt only on the
        ' opening branch.
        If AboutWin.Visible = False Then
            AboutWin.Text = "Instructions"
            AboutWin.Data.TextAlign = HorizontalAlignment.Left
            Dim mystring As String = "                       4S CHARGER INSRUCTIONS"
            mystring += Chr(13) & Chr(10) & Chr(13) & Chr(10) & "1)  Turn on the 4S charger."
            mystring += Chr(13) & Chr(10) & "2)  Connect the PC Interface to an RS-232 serial cable."
            mystring += Chr(13) & Chr(10) & "3)  The black wire goes to the outside (left)"
            mystring += Chr(13) & Chr(10) & "4)  USB will need a USB to RS-232 adapter from the computer store."
            mystring += Chr(13) & Chr(10) & "5)  Change the comm port until the viewer shows data."
            mystring += Chr(13) & Chr(10) & "6)  Click File then New to create a file for a specific battery pack."
            ' The meter section is appended only when ShowInstructions is True, after the six
            ' basic steps.
            If ShowInstructions = True Then
                mystring += Chr(13) & Chr(10) & Chr(13) & Chr(10) & "    Digital Meters"
                mystring += Chr(13) & Chr(10) & "1)  The Digital Meter is Radio Shack Model # 22-812  It must be set to A and the RS232 must be lit."
                mystring += Chr(13) & Chr(10) & "2)  The Digital Thermometer is Radio Shack Model # 22-812  It must be set to mV and have a thermometer module input."
            End If
            AboutWin.Data.Text = mystring
            AboutWin.Data.Select(1, 0)
            AboutWin.Show()
            ' Setting Normal after Show restores the window if it was left minimized, and
            ' BringToFront lifts it above the main form.
            AboutWin.WindowState = FormWindowState.Normal
            AboutWin.BringToFront()
        Else
            AboutWin.Close()
        End If
    End Sub
    Private Sub HelpGraphing_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpGraphing.Click
        If AboutWin.Visible = False Then
            AboutWin.Text = "Instructions"
            AboutWin.Data.TextAlign = HorizontalAlignment.Left
            Dim mystring As String = "                             GRAPHING INSRUCTIONS"
            mystring += Chr(13) & Chr(10) & Chr(13) & Chr(10) & "This viewer records charge data from the charger and stores it to a file.  There may be many charges in the same file.  The graph only shows the last charge in the file."
            mystring += Chr(13) & Chr(10) & Chr(13) & Chr(10) & "The charge graph is updated every 10 seconds.  It shows very important information, such as the heath of individual cells in the pack."
            mystring += "  If one cell is weaker that the others, it will top out at 4.20 volts quicker.  The charge graph will show when it is time to replace a cell in the pack."
            mystring += Chr(13) & Chr(10) & Chr(13) & Chr(10) & "More information on charge and discharge graphs are in the technical section of the www.charger.example website."
            AboutWin.Data.Text = mystring
            AboutWin.Data.Select(1, 0)
            AboutWin.Show()
            AboutWin.WindowState = FormWindowState.Normal
            AboutWin.BringToFront()
        Else
            AboutWin.Close()
        End If
    End Sub
    ''' <summary>
    ''' Shows CalibrationWin as it is; this handler loads nothing into it.
    ''' </summary>
    Private Sub ViewCalibration_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ViewCalibration.Click
        If CalibrationWin.Visible = False Then
            CalibrationWin.List.Select(1, 0)
            CalibrationWin.Show()
            CalibrationWin.WindowState = FormWindowState.Normal
            CalibrationWin.BringToFront()
        Else
            CalibrationWin.Close()
        End If
    End Sub
    Private Sub FileNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FileNew.Click
        ' The dialog picks the file that becomes the current data file, which is then checked with
        ' CheckFileSize before the path is saved, so the same file is used on the next start.
        If OpenDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            DFile = OpenDialog.FileName
            GraphsWin.FileName = ShortFileNamewEXT(DFile)
            CheckFileSize()
            SaveSetting("CHG4S Viewer", "config", "Data File", DFile)
            ' Charge and discharge data are loaded only for the views that are checked, and
            ' ShowGraphs runs afterwards so it draws freshly loaded data.
            If GraphsWin.ViewChgVoltage.Checked = True Then GetChargeData()
            If GraphsWin.ViewDschVoltage.Checked = True Then GetDischargeData()
            GraphsWin.ShowGraphs()
        End If
    End Sub
    Private Sub FileSaveAs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FileSaveAs.Click
        Dim result As Integer
        Dim f As Boolean = False
        ' SavingFile stays True while the dialog is open and is set back to False at the end
        ' whatever the dialog result.
        SaveDialog.FileName = DFile
        SavingFile = True
        result = SaveDialog.ShowDialog()
        If result = Windows.Forms.DialogResult.OK Then
            ' Save As moves the existing file with Rename instead of copying it; choosing the same
            ' name does nothing.
            If DFile <> SaveDialog.FileName Then
                Try
                    ' If Rename throws, for example because the target exists or the file is open,
                    ' DFile and the stored setting are left unchanged, since they are assigned
                    ' only after Rename succeeds.
                    Rename(DFile, SaveDialog.FileName)
                    DFile = SaveDialog.FileName
                    GraphsWin.FileName = ShortFileNamewEXT(DFile)
                    SaveSetting("CHG4S Viewer", "config", "Data File", DFile)
                    If GraphsWin.ViewChgVoltage.Checked = True Then GetChargeData()
                    If GraphsWin.ViewDschVoltage.Checked = True Then GetDischargeData()
                    GraphsWin.ShowGraphs()
                Catch er As Exception
                    MsgBox("Error saving file " & SaveDialog.FileName & Chr(13) + Chr(10) & "The file may be in use.", MsgBoxStyle.Critical, "Charger 4S")
                End Try
            End If
        End If
        SavingFile = False
    End Sub
    Private Sub ViewGraphs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ViewGraphs.Click
        ' Data is loaded before the window is shown, and ShowGraphs runs last, once the window is
        ' visible and sized.
        If GraphsWin.Visible = False Then
            If GraphsWin.ViewChgVoltage.Checked = True Then GetChargeData()
            If GraphsWin.ViewDschVoltage.Checked = True Then GetDischargeData()
            GraphsWin.Show()
            GraphsWin.WindowState = FormWindowState.Normal
            GraphsWin.BringToFront()
            GraphsWin.ShowGraphs()
        Else
            GraphsWin.Close()
        End If
    End Sub
    Private Sub CalAmps_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CalAmps.Click
        ' There is no toggle here: every click shows and raises the window, then puts the caret at
        ' index 1 of TextBox1.
        CalibrateAmpsWin.Show()
        CalibrateAmpsWin.WindowState = FormWindowState.Normal
        CalibrateAmpsWin.BringToFront()
        CalibrateAmpsWin.TextBox1.Select(1, 0)
    End Sub
    Private Sub TextEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextEdit.Click
        NotesSavedCNT = 0
    End Sub
    Private Sub HelpUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpUpdate.Click
        ' OK asks the shell to open the installer address, and Cancel does nothing.
        Select Case MsgBox("When the File Open Window appears, click the Open button to run the installer." + Chr(13) + Chr(10) + Chr(13) + Chr(10) + "If the installer prompts to repair, you have the current software version.  Exit from the installer.", MsgBoxStyle.OkCancel Or MsgBoxStyle.Information, "Charger 4S")
            Case vbOK
                Try
                    System.Diagnostics.Process.Start("https://www.charger.example/support_docs/item_1208.msi")
                Catch er As Exception
                End Try
                ' The main form closes after OK even if Process.Start failed, because the empty
                ' Catch swallows the error.
                Me.Close()
            Case vbCancel
        End Select
    End Sub
    Private Sub ViewScript_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ViewScript.Click
        ' DschAmpsShown is set only on the opening branch and is not cleared when the window is
        ' closed here.
        If ScriptWin.Visible = False Then
            ScriptWin.ST.Select(1, 0)
            ScriptWin.Show()
            ScriptWin.WindowState = FormWindowState.Normal
            ScriptWin.BringToFront()
            DschAmpsShown = True
        Else
            ScriptWin.Close()
        End If
    End Sub
    Private Sub FilePrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FilePrint.Click
        ' Only shows a message about how to print; nothing is sent to a printer from this handler.
        Dim mystring As String = "There are 2 ways to print."
        mystring += Chr(13) & Chr(10)
        mystring += Chr(13) & Chr(10) & "1)  Select View/Graphs and then File/Print"
        mystring += Chr(13) & Chr(10) & "2)  Hold the Alt Key and press the Prt SC key."
        mystring += Chr(13) & Chr(10) & "     Then go to a program such as Word and"
        mystring += Chr(13) & Chr(10) & "     select Edit/Paste."
        MsgBox(mystring, MsgBoxStyle.Information, "Charger 4S")
    End Sub
End Class
