Imports System.IO
Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    'Global variables for battery voltage & current graphs

    ''' <summary>
    ''' Rebuilds the charge graph arrays from the log file: it scans back from the end for a
    ''' charging line, follows that run back to where it began, then reads forward and spreads the
    ''' readings over 1000 points. Nothing happens while SavingFile is set.
    ''' </summary>
    Private Sub GetChargeData() 'used when new graph needed so we can look at previous charge data
        If Not SavingFile Then
            GraphsWin.Cursor = Cursors.AppStarting
            GraphRefreshCNT = 0
            Dim NoData As Boolean
            Dim prevpoint As Single 'used for plotting from file
            Dim z As Int16
            Dim PlotPoint As Single 'position along the graph
            Dim NewVolts() As Single
            Dim OldAmp, OldVolts() As Single
            Dim LocalNotes, WholeNote As String 'string used to store the note
            Dim LastPosition As Integer 'file position of beginning of line we are looking at
            Dim SavePosition As Integer 'beginning of line we want to plot next time
            Dim ReadPosition As Integer 'file position where we start reading the charge data
            Dim period As Integer
            Dim MODESTR, OLDMODE, PREVMODE As String 'current battery mode
            Dim LocalState As Boolean 'used to see if graph should be plotted
            Dim ChargePosition As Integer
            Dim i, LastCellNumber As Int16

            LocalNotes = "Enter Notes Here"
            ReDim OldVolts(6)
            ReDim NewVolts(6)
            OldVolts(1) = 0 : OldVolts(2) = 0 : OldVolts(3) = 0 : OldVolts(4) = 0 : OldVolts(5) = 0 : OldVolts(6) = 0
            OldAmp = 0
            NoData = False
            ChargePosition = 0
            ' Points 1 to 1000 are cleared so a missing or short file leaves an empty graph.
            For z = 1 To 1000
                GraphsWin.ChgVolts(1, z) = 0
                GraphsWin.ChgVolts(2, z) = 0
                GraphsWin.ChgVolts(3, z) = 0
                GraphsWin.ChgVolts(4, z) = 0
                GraphsWin.ChgVolts(5, z) = 0
                GraphsWin.ChgVolts(6, z) = 0
                GraphsWin.ChgAmps(z) = 0
            Next
            GraphsWin.ChgCells = 0
            GraphsWin.ChgSeconds = 0
            Try
                ' CFS is Nothing before the first open and may already be closed; either exception
                ' is ignored.
                CFS.Close()
            Catch ex As Exception
            End Try
            Try
                ' FileShare.Read makes this open fail while another stream holds the file for
                ' writing; NoData then leaves the graphs zeroed.
                CFS = New FileStream(DFile, FileMode.Open, FileAccess.Read, FileShare.Read)
                CSR = New StreamReader(CFS)
            Catch ex As Exception
                NoData = True
            End Try
            If Not NoData Then
                'if the file still exists do the following otherwise the values are set to zero

                'position near the end of the file unless user has asked to view previous charge
                LastPosition = CFS.Length - 300
                MODESTR = ""
                LocalState = False
                ' When an earlier cycle is requested, the search starts 300 bytes before the start
                ' of the cycle last read, so it finds the cycle before it. ChargeStartPosition is
                ' shared with the discharge search.
                If GraphsWin.GetPrevious And GraphsWin.ChargeStartPosition > 1000 Then LastPosition = GraphsWin.ChargeStartPosition - 300
                Do Until LocalState Or LastPosition <= 0
                    ' This steps back by the text length of the last line read, which leaves out
                    ' the line terminator, so the next read can return the same line again. On the
                    ' first pass OLDMODE is Nothing, Len gives 0 and the position does not move.
                    LastPosition = LastPosition - Len(OLDMODE)
                    If LastPosition < 0 Then LastPosition = 0
                    CFS.Seek(LastPosition, SeekOrigin.Begin)
                    CSR.DiscardBufferedData()
                    Try
                        OLDMODE = CSR.ReadLine
                        ' The seek usually lands part way into a line, so the first ReadLine
                        ' throws away that partial line and the second returns a whole record. If
                        ' the seek lands exactly on a line start, that whole line is skipped
                        ' instead.
                        OLDMODE = CSR.ReadLine()
                    Catch ex As Exception
                        OLDMODE = " "
                    End Try
                    ' Empty or unreadable lines become a single space so Len is at least 1 and the
                    ' backward step always moves.
                    If Len(OLDMODE) = 0 Then OLDMODE = " "
                    MODESTR = ConfigUcaseText(OLDMODE, 15)
                    period = ConfigSingle(OLDMODE, 2) ' period used to test when we should start graphing
                    If Charging(MODESTR) Then LocalState = True
                Loop
                'if we found a charging time continue looking to find when the most recent period of charging started
                If LocalState Then
                    Do Until Not LocalState Or LastPosition <= 0
                        'only look at the mode when the line differs from the previous one
                        If Not (PREVMODE = OLDMODE) Then
                            If Charging(MODESTR) Then
                                'if we are charging, set localstate to keep looking
                                LocalState = True
                                ChargePosition = ChargePosition + 1 'record the number of times there have been charging cycles
                                ' This is left at the earliest distinct charging line found, so a
                                ' later request for the previous cycle can search back from here.
                                GraphsWin.ChargeStartPosition = LastPosition 'save the location of the last time there was a charge
                            Else
                                LocalState = False 'we found the beginning of charging
                            End If
                        End If
                        'save the position we found this time since if we are starting the charge process
                        'when we find a mode that is different we must then look at data from here on to get all the chargedatam
                        PREVMODE = OLDMODE
                        ' SavePosition keeps the seek position that produced the last charging
                        ' line, so when the older line turns out not to be charging, reading
                        ' resumes from the first line of the cycle.
                        SavePosition = LastPosition
                        'reduce by the length of a line to find the previous line of data in the file
                        LastPosition = LastPosition - Len(OLDMODE)
                        If LastPosition < 0 Then LastPosition = 0
                        CFS.Seek(LastPosition, SeekOrigin.Begin)
                        CSR.DiscardBufferedData()
                        Try
                            OLDMODE = CSR.ReadLine()
                            OLDMODE = CSR.ReadLine
                        Catch ex As Exception
                            OLDMODE = " "
                        End Try
                        If Len(OLDMODE) = 0 Then OLDMODE = " "
                        MODESTR = ConfigUcaseText(OLDMODE, 15)
                    Loop

                    'if the number of times we found a charge cycle is greater than 1
                    'read the data from the savedposition postion so we can plot from the beginning of the
                    'last charge.
                    '(the reason we save the savedposition is because of the lines above if localstate becomes true
                    'the savedposition is one position to far down the file once we sent bacl to get an older line of data
                    ' that changes localstate to false)
                    LastCellNumber = 0
                    ' With fewer than two distinct charging lines nothing is plotted and the
                    ' graphs stay zeroed.
                    If ChargePosition > 1 Then
                        'record how many seconds pass from the start of the charge
                        GraphsWin.ChgSeconds = ChargePosition * 10
                        'find the first lines of charge
                        'thsi is done to get a starting average value
                        'up to ten lines of data are used to get an average starting value
                        'for instance if a reading is 6.1870 but the continues as noise to go up and down
                        'the first line of data may be 6.171 while the 10th line could be 6.2182
                        'the moving average is used to plot real and not nois
                        ReadPosition = SavePosition - 20
                        If ReadPosition < 0 Then ReadPosition = 0
                        CFS.Seek(ReadPosition, SeekOrigin.Begin)
                        CSR.DiscardBufferedData()
                        Try
                            OLDMODE = CSR.ReadLine()
                        Catch ex As Exception
                            OLDMODE = ""
                        End Try
                        MODESTR = ""
                        z = 0
                        ' At most 10 lines are read, stopping at the first charging line, to seed
                        ' OldVolts with averaged starting voltages. The line that ends this loop
                        ' is already consumed, so plotting starts with the line after it.
                        Do Until Charging(MODESTR) Or z >= 10
                            OLDMODE = CSR.ReadLine()
                            MODESTR = ConfigUcaseText(OLDMODE, 15)
                            OldVolts(1) = MovingAverage(OldVolts(1), ConfigSingle(OLDMODE, 5))
                            OldVolts(2) = MovingAverage(OldVolts(2), ConfigSingle(OLDMODE, 6))
                            OldVolts(3) = MovingAverage(OldVolts(3), ConfigSingle(OLDMODE, 7))
                            OldVolts(4) = MovingAverage(OldVolts(4), ConfigSingle(OLDMODE, 8))
                            OldVolts(5) = MovingAverage(OldVolts(5), ConfigSingle(OLDMODE, 9))
                            OldVolts(6) = MovingAverage(OldVolts(6), ConfigSingle(OLDMODE, 10))
                            OldAmp = ConfigSingle(OLDMODE, 11)
                            z = z + 1
                        Loop 'this loop used to find the average value of the voltage at the beginning of the charge cycle
                        'if no charge data then we do not want to retrieve previous data

                        'we found the start of the charge cycle, now read through the time between when the charge started
                        'and spread the values over 1000 points of the graph
                        'from the point where we started charging
                        'SavingFile is set to true when we saved the data file.  If a save is taking place allow it to write the
                        'entire file without the pain of opening it to read
                        For PlotPoint = 1000 / (ChargePosition - 1) To 1000.1 Step 1000 / (ChargePosition - 1)
                            ' Assigning the Single to Int16 rounds to the nearest whole point,
                            ' e.g. 333.33 becomes 333 and 666.67 becomes 667.
                            z = PlotPoint 'get the time
                            OLDMODE = CSR.ReadLine()
                            MODESTR = ConfigUcaseText(OLDMODE, 15)
                            If Charging(MODESTR) Then
                                'if we are finally charging
                                GraphsWin.ChargeStart = ConfigSingle(OLDMODE, 2)
                                NewVolts(1) = OldVolts(1)
                                NewVolts(2) = OldVolts(2)
                                NewVolts(3) = OldVolts(3)
                                NewVolts(4) = OldVolts(4)
                                NewVolts(5) = OldVolts(5)
                                NewVolts(6) = OldVolts(6)
                                prevpoint = OldAmp
                                OldVolts(1) = MovingAverage(OldVolts(1), ConfigSingle(OLDMODE, 5))
                                OldVolts(2) = MovingAverage(OldVolts(2), ConfigSingle(OLDMODE, 6))
                                OldVolts(3) = MovingAverage(OldVolts(3), ConfigSingle(OLDMODE, 7))
                                OldVolts(4) = MovingAverage(OldVolts(4), ConfigSingle(OLDMODE, 8))
                                OldVolts(5) = MovingAverage(OldVolts(5), ConfigSingle(OLDMODE, 9))
                                OldVolts(6) = MovingAverage(OldVolts(6), ConfigSingle(OLDMODE, 10))
                                OldAmp = ConfigSingle(OLDMODE, 11)


                                WholeNote = ConfigText(OLDMODE, 16)
                                ' Only the latest note that is neither empty nor the default text
                                ' is kept for charge data.
                                If Not (WholeNote = "Enter Notes Here") And Not (WholeNote = "") Then
                                    LocalNotes = WholeNote
                                End If
                                'if we are just seting up the charge, set the number of cells and others
                                If GraphsWin.ChgCells = 0 Then
                                    If OldVolts(1) > 0 Then GraphsWin.ChgCells = 1
                                    If OldVolts(2) > 0 Then GraphsWin.ChgCells = 2
                                    If OldVolts(3) > 0 Then GraphsWin.ChgCells = 3
                                    If OldVolts(4) > 0 Then GraphsWin.ChgCells = 4
                                    If OldVolts(5) > 0 Then GraphsWin.ChgCells = 5
                                    If OldVolts(6) > 0 Then GraphsWin.ChgCells = 6
                                End If

                            End If
                            ' A reading under 0.5 V, including the zero left before the first
                            ' charging line, is replaced by the current reading so the span starts
                            ' flat instead of rising from zero.
                            If NewVolts(1) < 0.5 Then NewVolts(1) = OldVolts(1)
                            If NewVolts(2) < 0.5 Then NewVolts(2) = OldVolts(2)
                            If NewVolts(3) < 0.5 Then NewVolts(3) = OldVolts(3)
                            If NewVolts(4) < 0.5 Then NewVolts(4) = OldVolts(4)
                            If NewVolts(5) < 0.5 Then NewVolts(5) = OldVolts(5)
                            If NewVolts(6) < 0.5 Then NewVolts(6) = OldVolts(6)
                            ' The first span starts at index 0 because LastCellNumber starts at 0.
                            For i = LastCellNumber To z
                                If LastCellNumber = z Then
                                    GraphsWin.ChgVolts(1, i) = NewVolts(1)
                                    GraphsWin.ChgVolts(2, i) = NewVolts(2)
                                    GraphsWin.ChgVolts(3, i) = NewVolts(3)
                                    GraphsWin.ChgVolts(4, i) = NewVolts(4)
                                    GraphsWin.ChgVolts(5, i) = NewVolts(5)
                                    GraphsWin.ChgVolts(6, i) = NewVolts(6)
                                    GraphsWin.ChgAmps(i) = OldAmp
                                Else
                                    'if we need to add points to the data look to the previous point and add the difference
                                    Dim Ratio As Single = (i - LastCellNumber) / (z - LastCellNumber)
                                    GraphsWin.ChgVolts(1, i) = NewVolts(1) + (OldVolts(1) - NewVolts(1)) * Ratio
                                    GraphsWin.ChgVolts(2, i) = NewVolts(2) + (OldVolts(2) - NewVolts(2)) * Ratio
                                    GraphsWin.ChgVolts(3, i) = NewVolts(3) + (OldVolts(3) - NewVolts(3)) * Ratio
                                    GraphsWin.ChgVolts(4, i) = NewVolts(4) + (OldVolts(4) - NewVolts(4)) * Ratio
                                    GraphsWin.ChgVolts(5, i) = NewVolts(5) + (OldVolts(5) - NewVolts(5)) * Ratio
                                    GraphsWin.ChgVolts(6, i) = NewVolts(6) + (OldVolts(6) - NewVolts(6)) * Ratio
                                    GraphsWin.ChgAmps(i) = prevpoint + ((OldAmp - prevpoint) * (i - LastCellNumber) / (z - LastCellNumber))
                                End If
                            Next
                            LastCellNumber = z
                        Next
                    End If
                End If
                Try
                    CFS.Close()
                Catch ex As Exception
                End Try
            End If
            ' Cleared so the next refresh returns to the latest cycle.
            GraphsWin.GetPrevious = False
            ' Notes read from the log replace the text box only when NotesSavedCNT is above 2.
            If NotesSavedCNT > 2 Then
                BatteryNotes.Text = LocalNotes
                If LocalNotes <> "Enter Notes Here" Then
                    BatteryNotes.Visible = True
                    TextEdit.Visible = True
                End If
            End If
            GraphsWin.Cursor = Cursors.Default
        End If
    End Sub
    ''' <summary>
    ''' Same search and fill as GetChargeData but for discharge modes, and without MovingAverage, so
    ''' readings are plotted raw.
    ''' </summary>
    Private Sub GetDischargeData() 'used when new graph needed so we can look at previous discharge data
        If Not SavingFile Then
            GraphsWin.Cursor = Cursors.AppStarting
            GraphRefreshCNT = 0
            Dim NoData As Boolean
            Dim prevpoint As Single 'used for plotting from file
            Dim z As Int16
            Dim PlotPoint As Single 'position along the graph
            Dim NewVolts() As Single
            Dim OldAmp, OldVolts() As Single
            Dim LocalNotes, WholeNote As String 'string used to store the note
            Dim LastPosition As Integer 'file position of beginning of line we are looking at
            Dim SavePosition As Integer 'beginning of line we want to plot next time
            Dim ReadPosition As Integer 'file position where we start reading the discharge data
            Dim period As Integer
            Dim MODESTR, OLDMODE, PREVMODE As String 'current battery mode
            Dim LocalState As Boolean 'used to see if graph should be plotted
            Dim DischargePosition As Integer
            Dim i, LastCellNumber As Int16

            LocalNotes = "Enter Notes Here"
            ReDim OldVolts(6)
            ReDim NewVolts(6)
            OldVolts(1) = 0 : OldVolts(2) = 0 : OldVolts(3) = 0 : OldVolts(4) = 0 : OldVolts(5) = 0 : OldVolts(6) = 0
            OldAmp = 0
            NoData = False
            DischargePosition = 0
            For z = 1 To 1000
                GraphsWin.DschVolts(1, z) = 0
                GraphsWin.DschVolts(2, z) = 0
                GraphsWin.DschVolts(3, z) = 0
                GraphsWin.DschVolts(4, z) = 0
                GraphsWin.DschVolts(5, z) = 0
                GraphsWin.DschVolts(6, z) = 0
                GraphsWin.DschCurrent(z) = 0
                GraphsWin.DschCapacity(z) = 0
            Next
            GraphsWin.DschCells = 0
            GraphsWin.DschSeconds = 0
            Try
                CFS.Close()
            Catch ex As Exception
            End Try
            Try
                CFS = New FileStream(DFile, FileMode.Open, FileAccess.Read, FileShare.Read)
                CSR = New StreamReader(CFS)
            Catch ex As Exception
                NoData = True
            End Try
            If Not NoData Then
                'if the file still exists do the following otherwise the values are set to zero

                'position near the end of the file unless user has asked to view previous charge
                LastPosition = CFS.Length - 300
                MODESTR = ""
                LocalState = False
                If GraphsWin.GetPrevious And GraphsWin.ChargeStartPosition > 1000 Then LastPosition = GraphsWin.ChargeStartPosition - 300
                Do Until LocalState Or LastPosition <= 0
                    LastPosition = LastPosition - Len(OLDMODE)
                    If LastPosition < 0 Then LastPosition = 0
                    CFS.Seek(LastPosition, SeekOrigin.Begin)
                    CSR.DiscardBufferedData()
                    Try
                        OLDMODE = CSR.ReadLine
                        OLDMODE = CSR.ReadLine()
                    Catch ex As Exception
                        OLDMODE = " "
                    End Try
                    If Len(OLDMODE) = 0 Then OLDMODE = " "
                    MODESTR = ConfigUcaseText(OLDMODE, 15)
                    period = ConfigSingle(OLDMODE, 2) ' period used to test when we should start graphing
                    If Discharging(MODESTR) Then LocalState = True
                Loop
                'if we found a discharge point continue looking to find when the most recent period of discharge started
                If LocalState Then
                    Do Until Not LocalState Or LastPosition <= 0
                        'only look at the mode when the line differs from the previous one
                        If Not (PREVMODE = OLDMODE) Then
                            If Discharging(MODESTR) Then
                                'if we are discharging, set localstate to keep looking
                                LocalState = True
                                DischargePosition = DischargePosition + 1 'record the number of times there have been discharging cycles
                                ' Discharge starts are stored in the same ChargeStartPosition
                                ' field as charge starts, so a request for the previous cycle
                                ' searches from whichever was read last.
                                GraphsWin.ChargeStartPosition = LastPosition 'save the location of the last time there was a charge
                            Else
                                LocalState = False 'we found the beginning of discharing
                            End If
                        End If
                        'save the position we found this time since if we are starting the discharge process
                        'when we find a mode that is different we must then look at data from here on to get all the dischargedatam
                        PREVMODE = OLDMODE
                        SavePosition = LastPosition
                        'reduce by the length of a line to find the previous line of data in the file
                        LastPosition = LastPosition - Len(OLDMODE)
                        If LastPosition < 0 Then LastPosition = 0
                        CFS.Seek(LastPosition, SeekOrigin.Begin)
                        CSR.DiscardBufferedData()
                        Try
                            OLDMODE = CSR.ReadLine()
                            OLDMODE = CSR.ReadLine
                        Catch ex As Exception
                            OLDMODE = " "
                        End Try
                        If Len(OLDMODE) = 0 Then OLDMODE = " "
                        MODESTR = ConfigUcaseText(OLDMODE, 15)
                    Loop

                    'if the number of times we found a discharge cycle is greater than 1
                    'read the data from the savedposition postion so we can plot from the beginning of the
                    'last discharge.
                    '(the reason we save the savedposition is because of the lines above if localstate becomes true
                    'the savedposition is one position to far down the file once we sent bacl to get an older line of data
                    ' that changes localstate to false)
                    LastCellNumber = 0
                    If DischargePosition > 1 Then
                        'record how many seconds pass from the start of the discharge
                        GraphsWin.DschSeconds = DischargePosition * 10
                        'find the first lines of discharge
                        'thsi is done to get a starting value
                        ReadPosition = SavePosition - 20
                        If ReadPosition < 0 Then ReadPosition = 0
                        CFS.Seek(ReadPosition, SeekOrigin.Begin)
                        CSR.DiscardBufferedData()
                        Try
                            OLDMODE = CSR.ReadLine()
                        Catch ex As Exception
                            OLDMODE = ""
                        End Try
                        MODESTR = ""
                        z = 0
                        Do Until Discharging(MODESTR) Or z >= 10
                            OLDMODE = CSR.ReadLine()
                            MODESTR = ConfigUcaseText(OLDMODE, 15)
                            ' No averaging here, so the discharge starting values are the raw
                            ' readings of the last line read.
                            OldVolts(1) = ConfigSingle(OLDMODE, 5)
                            OldVolts(2) = ConfigSingle(OLDMODE, 6)
                            OldVolts(3) = ConfigSingle(OLDMODE, 7)
                            OldVolts(4) = ConfigSingle(OLDMODE, 8)
                            OldVolts(5) = ConfigSingle(OLDMODE, 9)
                            OldVolts(6) = ConfigSingle(OLDMODE, 10)
                            OldAmp = ConfigSingle(OLDMODE, 11)
                            z = z + 1
                        Loop 'this loop used to find the value of the voltage at the beginning of the discharge cycle
                        'if no discharge data then we do not want to retrieve previous data

                        'we found the start of the discharge cycle, now read through the time between when the discharge started
                        'and spread the values over 1000 points of the graph
                        'from the point where we started discharging
                        'SavingFile is set to true when we saved the data file.  If a save is taking place allow it to write the
                        'entire file without the pain of opening it to read
                        For PlotPoint = 1000 / (DischargePosition - 1) To 1000.1 Step 1000 / (DischargePosition - 1)
                            z = PlotPoint 'get the time
                            OLDMODE = CSR.ReadLine()
                            MODESTR = ConfigUcaseText(OLDMODE, 15)
                            If Discharging(MODESTR) Then
                                'if we are finally discharging
                                GraphsWin.ChargeStart = ConfigSingle(OLDMODE, 2)
                                NewVolts(1) = OldVolts(1)
                                NewVolts(2) = OldVolts(2)
                                NewVolts(3) = OldVolts(3)
                                NewVolts(4) = OldVolts(4)
                                NewVolts(5) = OldVolts(5)
                                NewVolts(6) = OldVolts(6)
                                prevpoint = OldAmp
                                OldVolts(1) = ConfigSingle(OLDMODE, 5)
                                OldVolts(2) = ConfigSingle(OLDMODE, 6)
                                OldVolts(3) = ConfigSingle(OLDMODE, 7)
                                OldVolts(4) = ConfigSingle(OLDMODE, 8)
                                OldVolts(5) = ConfigSingle(OLDMODE, 9)
                                OldVolts(6) = ConfigSingle(OLDMODE, 10)
                                OldAmp = ConfigSingle(OLDMODE, 11)
                                WholeNote = ConfigText(OLDMODE, 16)
                                If Not (WholeNote = "Enter Notes Here") And Not (WholeNote = "") Then
                                    ' Every note that is neither empty nor the default text is
                                    ' appended, separated by two spaces, rather than keeping only
                                    ' the latest.
                                    LocalNotes = LocalNotes & WholeNote & "  "
                                End If
                                'if we are just seting up the discharge, set the number of cells and others
                                If GraphsWin.DschCells = 0 Then
                                    If OldVolts(1) > 0 Then GraphsWin.DschCells = 1
                                    If OldVolts(2) > 0 Then GraphsWin.DschCells = 2
                                    If OldVolts(3) > 0 Then GraphsWin.DschCells = 3
                                    If OldVolts(4) > 0 Then GraphsWin.DschCells = 4
                                    If OldVolts(5) > 0 Then GraphsWin.DschCells = 5
                                    If OldVolts(6) > 0 Then GraphsWin.DschCells = 6
                                End If

                            End If
                            If NewVolts(1) < 0.5 Then NewVolts(1) = OldVolts(1)
                            If NewVolts(2) < 0.5 Then NewVolts(2) = OldVolts(2)
                            If NewVolts(3) < 0.5 Then NewVolts(3) = OldVolts(3)
                            If NewVolts(4) < 0.5 Then NewVolts(4) = OldVolts(4)
                            If NewVolts(5) < 0.5 Then NewVolts(5) = OldVolts(5)
                            If NewVolts(6) < 0.5 Then NewVolts(6) = OldVolts(6)
                            For i = LastCellNumber To z
                                If LastCellNumber = z Then
                                    GraphsWin.DschVolts(1, i) = NewVolts(1)
                                    GraphsWin.DschVolts(2, i) = NewVolts(2)
                                    GraphsWin.DschVolts(3, i) = NewVolts(3)
                                    GraphsWin.DschVolts(4, i) = NewVolts(4)
                                    GraphsWin.DschVolts(5, i) = NewVolts(5)
                                    GraphsWin.DschVolts(6, i) = NewVolts(6)
                                    GraphsWin.DschCurrent(i) = OldAmp
                                Else
                                    'if we need to add points to the data look to the previous point and add the difference
                                    Dim Ratio As Single = (i - LastCellNumber) / (z - LastCellNumber)
                                    GraphsWin.DschVolts(1, i) = NewVolts(1) + (OldVolts(1) - NewVolts(1)) * Ratio
                                    GraphsWin.DschVolts(2, i) = NewVolts(2) + (OldVolts(2) - NewVolts(2)) * Ratio
                                    GraphsWin.DschVolts(3, i) = NewVolts(3) + (OldVolts(3) - NewVolts(3)) * Ratio
                                    GraphsWin.DschVolts(4, i) = NewVolts(4) + (OldVolts(4) - NewVolts(4)) * Ratio
                                    GraphsWin.DschVolts(5, i) = NewVolts(5) + (OldVolts(5) - NewVolts(5)) * Ratio
                                    GraphsWin.DschVolts(6, i) = NewVolts(6) + (OldVolts(6) - NewVolts(6)) * Ratio
                                    GraphsWin.DschCurrent(i) = prevpoint + ((OldAmp - prevpoint) * (i - LastCellNumber) / (z - LastCellNumber))
                                End If
                            Next
                            LastCellNumber = z
                        Next
                    End If
                End If
                Try
                    CFS.Close()
                Catch ex As Exception
                End Try
            End If
            GraphsWin.GetPrevious = False
            If NotesSavedCNT > 2 Then
                BatteryNotes.Text = LocalNotes
                If LocalNotes <> "Enter Notes Here" Then
                    BatteryNotes.Visible = True
                    TextEdit.Visible = True
                End If
            End If
            GraphsWin.Cursor = Cursors.Default
        End If
    End Sub
    ''' <summary>
    ''' Smooths a reading toward the new value by gap size: over 0.1 it jumps to the new value, over
    ''' 0.05 it moves a fifth of the gap, otherwise a tenth. For example 6.171 then 6.2182 differ by
    ''' 0.0472, giving 6.171 + 0.00472 = 6.17572. Starting from 0, a first reading above 0.1 is
    ''' taken directly. With ViewAverage unchecked the raw new value is returned.
    ''' </summary>
    Private Function MovingAverage(ByVal OldData As Single, ByVal NewData As Single) As Single
        MovingAverage = OldData
        If NewData > OldData Then
            Select Case True
                Case NewData - OldData > 0.1
                    MovingAverage = NewData
                Case NewData - OldData > 0.05
                    MovingAverage = MovingAverage + ((NewData - OldData) / 5)
                Case Else
                    MovingAverage = MovingAverage + ((NewData - OldData) / 10)
            End Select
        Else
            Select Case True
                Case OldData - NewData > 0.1
                    MovingAverage = NewData
                Case OldData - NewData > 0.05
                    MovingAverage = MovingAverage - ((OldData - NewData) / 5)
                Case Else
                    MovingAverage = MovingAverage - ((OldData - NewData) / 10)
            End Select
        End If
        If Not GraphsWin.ViewAverage.Checked Then MovingAverage = NewData
    End Function
    ''' <summary>
    ''' MODESTR must match one of these texts exactly; any other text counts as not charging.
    ''' </summary>
    Private Function Charging(ByVal MODESTR As String) As Boolean
        Charging = MODESTR = "FAST CHARGING" Or _
                   MODESTR = "CHARGING WITH BALANCING" Or _
                   MODESTR = "CHARGING TOP OFF" Or _
                   MODESTR = "BATTERY COND CHARGING"
    End Function
    ''' <summary>
    ''' CHARGE COMPLETE counts as a discharge mode here, so those lines are found and plotted with
    ''' discharge data.
    ''' </summary>
    Private Function Discharging(ByVal MODESTR As String) As Boolean
        Discharging = MODESTR = "LAMP DISCHARGING" Or _
                      MODESTR = "BYPASS DISCHARGING" Or _
                      MODESTR = "BATTERY COND DISCHARGING" Or _
                      MODESTR = "CHARGE COMPLETE"
    End Function
    ''' <summary>
    ''' Returns the text after the last backslash or slash, e.g. "C:\logs\cell.txt" gives "cell.txt"
    ''' (Mono's file dialogs give "/" paths). Without either, or for an empty name, it returns "".
    ''' </summary>
    Public Function ShortFileNamewEXT(ByVal LongName As String) As String 'return the short file name and ext.
        Dim i, j, Start As Int16
        ShortFileNamewEXT = ""
        Start = 0
        j = Len(LongName)
        If j > 0 Then
            For i = j To 1 Step -1
                If (Mid(LongName, i, 1) = "\" Or Mid(LongName, i, 1) = "/") And Start = 0 Then Start = i
            Next
            If Start > 0 Then ShortFileNamewEXT = Mid(LongName, Start + 1, j - Start)
        End If
    End Function


    Private Sub ViewMeter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ViewMeter.Click
        If Not MeterPanel.Visible Then
            MeterPanel.Visible = True
            MeterPanel.BringToFront()
        Else
            MeterPanel.Visible = False
        End If
    End Sub

    Private Sub ViewTemp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ViewTemp.Click
        If Not TempPanel.Visible Then
            TempPanel.Visible = True
            TempPanel.BringToFront()
        Else
            TempPanel.Visible = False
        End If
    End Sub

    Private Sub CommNum_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommNum.TextChanged
        ' Nothing is saved or reopened until StartupDone is set, so changes made before then are
        ' ignored.
        If StartupDone Then
            CommNum.Cursor = Cursors.AppStarting
            ' Saved per user with SaveSetting under the "CHG4S Viewer" name so the choice persists
            ' across runs.
            SaveSetting("CHG4S Viewer", "config", "Viewer Serial Port", CommNum.Text)
            openport()
            CommNum.Cursor = Cursors.Default
        End If
    End Sub

    Private Sub Comm2Num_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Comm2Num.TextChanged
        If StartupDone Then
            Comm2Num.Cursor = Cursors.AppStarting
            ' Stored as a whole-number string.
            SaveSetting("CHG4S Viewer", "config", "Meter Serial Port", Format(ComboVal(Comm2Num.Text), "0"))
            openport2()
            Comm2Num.Cursor = Cursors.Default
        End If

    End Sub

    Private Sub Comm3Num_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Comm3Num.TextChanged
        If StartupDone Then
            Comm3Num.Cursor = Cursors.AppStarting
            SaveSetting("CHG4S Viewer", "config", "Temp Serial Port", Format(ComboVal(Comm3Num.Text), "0"))
            openport3()
            Comm3Num.Cursor = Cursors.Default
        End If

    End Sub

    Private Sub ViewNotes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ViewNotes.Click
        If Not BatteryNotes.Visible Then
            BatteryNotes.Visible = True
            TextEdit.Visible = True
            BatteryNotes.BringToFront()
            ' The notes visibility is saved so it persists between runs.
            SaveSetting("CHG4S Viewer", "config", "View Notes", "True")
        Else
            BatteryNotes.Visible = False
            TextEdit.Visible = False
            SaveSetting("CHG4S Viewer", "config", "View Notes", "False")
        End If
    End Sub

    Private Sub FileDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FileDelete.Click
        If System.IO.File.Exists(DFile) Then
            If MsgBox("Delete " & DFile, vbYesNo, "Charger 4S") = vbYes Then
                ' A failed delete is ignored; the reload below then shows whatever data remains,
                ' and an open that fails leaves the graphs zeroed.
                Try
                    System.IO.File.Delete(DFile)
                Catch ex As Exception
                End Try
                ' Only the graphs currently selected are rebuilt.
                If GraphsWin.ViewChgVoltage.Checked Then GetChargeData()
                If GraphsWin.ViewDschVoltage.Checked Then GetDischargeData()
                GraphsWin.ShowGraphs()
            End If
        Else
            MsgBox("File " & DFile & " does not exist", vbInformation, "Charger 4S")
        End If
    End Sub

    Private Sub ViewTechnical_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ViewTechnical.Click
        If Not TechPanel.Visible Then
            TechPanel.Visible = True
            TechPanel.BringToFront()
        Else
            TechPanel.Visible = False
        End If
    End Sub

    Private Sub HelpAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpAbout.Click
        ' Shows and raises the window when it is hidden, and closes it when it is visible.
        If Not AboutWin.Visible Then
            UpdateAbout()
            AboutWin.Show()
            AboutWin.WindowState = FormWindowState.Normal
            AboutWin.BringToFront()
        Else
            AboutWin.Close()
        End If
    End Sub

End Class
