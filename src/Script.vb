Public Class Script
    Public LineNum As Short
    ''' <summary>
    ''' Counts SecLoop calls since the current setting was read, and is reset to 0 on each read.
    ''' </summary>
    Public SecCNT As Integer
    Public SetSec As Integer
    Public SetAmps As Single
    ''' <summary>
    ''' Keeps the last nonzero SetAmps for the LineOUT display.
    ''' </summary>
    Public LastSetAmps As Single
    Public EndofTest As Boolean

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Only the settings are zeroed here, while LineNum and SecCNT keep their values.
    ''' </summary>
    Private Sub Script_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SetSec = 0
        SetAmps = 0
        LastSetAmps = 0
        EndofTest = False
    End Sub

    Public Sub NextCycle()
        Dim SaveLine As Short
        Dim LC As Short
        Dim i As Single
        Dim Sret As Short
        Dim sec As Integer

        If EndofTest Then GoTo NextCycleEND

        SetAmps = 0
        LastSetAmps = 0
        SetSec = 0

        ' With SetSec at 0, the next SecLoop fails its hold test and reads a line at once.
        SecCNT = 1

        SaveLine = LineNum
        ' Reads into the locals i and sec, so SetAmps stays zero. On ENDCYCLE, LC becomes 102 (103
        ' after Next), which leaves LineNum on that line so the next SecLoop reads the line after
        ' it.
        For LC = 1 To 100
            LineNum = LineNum + 1
            Sret = ReadLine(i, sec)
            If Sret = 3 Then
                LC = 102
            End If
        Next
        ' LC is 101 only when 100 lines pass with no ENDCYCLE, and then the starting line is
        ' restored.
        If LC = 101 Then LineNum = SaveLine

NextCycleEND:

        ClearBut.Enabled = ErrorOUT.Text <> ""
        AmpsOUT.Text = Format$(SetAmps, "0.000") & "A"
        OneSecond.Checked = (sec <> 9999)
        SecOUT.Text = Format$(SecCNT, "0") & " Sec"
        LineOUT.Text = "Line = " & Format$(LineNum, "0") & " (" & Format$(LastSetAmps, "0.0") & "A)"

    End Sub

    Public Sub SecLoop()
        Dim LC As Short
        Dim LD As Short
        Dim Sret As Short

        If EndofTest Then
            SetAmps = 0
            LastSetAmps = 0
            SetSec = 0
            GoTo SecLoopEnd
        End If

        SecCNT = SecCNT + 1

        'if halfway through a setting
        If SecCNT <= SetSec And SetSec >= 1 Then
            GoTo SecLoopEnd
        End If
        SecCNT = 0

        ' Blank lines (0) and bad lines (99) let the loop read on. A setting or ENDTEST ends it by
        ' setting LC to 12.
        For LC = 1 To 10
            LineNum = LineNum + 1
            Select Case ReadLine(SetAmps, SetSec)
                Case 1
                    LineNum = 0
                Case 2 'normal amps and time
                    LC = 12
                Case 3 'endcycle
                    If LineNum = 1 Then
                        ErrorOUT.Text = "ERROR:  Infinite ENDCYCLE"
                        LC = 12
                    Else
                        For LD = 1 To 30
                            LineNum = LineNum - 1
                            Sret = ReadLine(SetAmps, SetSec)
                            If Sret = 3 Or LineNum = 1 Then
                                If LineNum = 1 Then LineNum = 0
                                LD = 32
                            End If
                        Next LD
                    End If
                Case 4 'end of test
                    LC = 12 'Leave LineNum alone so they have to reset when finished
                    EndofTest = True
                    MsgBox("Discharge Script Completed.", MsgBoxStyle.OKOnly + MsgBoxStyle.Information, "Charger 6S")
                Case 99 'error
                    SetAmps = 0
                    LastSetAmps = 0
                    SetSec = 0
            End Select
            ' LC is 10 only on the tenth pass that did not end the loop.
            If LC = 10 Then
                ErrorOUT.Text = "ERROR: Too many blank lines"
            End If
        Next LC

SecLoopEnd:

        ClearBut.Enabled = ErrorOUT.Text <> ""
        AmpsOUT.Text = Format$(SetAmps, "0.000") & "A"
        SecOUT.Text = Format$(SecCNT, "0") & " Sec"
        OneSecond.Checked = (SetSec <> 9999)
        If SetAmps > 0 Then LastSetAmps = SetAmps
        LineOUT.Text = "Line = " & Format$(LineNum, "0") & " (" & Format$(LastSetAmps, "0.0") & "A)"
    End Sub

    ''' <summary>
    ''' Amps and Sec are written only for a parsed setting line, and they are written even when the
    ''' range check then returns 99.
    ''' </summary>
    Public Function ReadLine(ByRef Amps As Single, ByRef Sec As Integer) As Short
        Dim LC As Short
        Dim [char] As Char
        Dim NextLine As Short
        Dim NextLineLong As Short
        Dim Command As String
        Dim CHGCollumn As Short
        Dim ErrorCode As Short
        ' Mono's TextBox ends a typed line with LF alone: read a copy whose lines all end in CR LF.
        Dim STText As String = Replace(Replace(ST.Text, vbCrLf, vbLf), vbLf, vbCrLf)

        NextLine = 1
        NextLineLong = 1 'next long form line
        ErrorCode = 0
        If LineNum > 1 Then
            For LC = 1 To Len(STText)
                [char] = Mid$(STText, LC, 1)
                If [char] = Chr(13) Then NextLine = NextLine + 1
                If NextLine = LineNum Then
                    ' The +2 skips the CR and the LF, which relies on the CR LF copy made above.
                    NextLineLong = LC + 2
                    LC = Len(STText) + 1
                End If
                If LC = Len(STText) Then
                    ErrorCode = 1
                End If
            Next LC
            ' This case covers empty text, where the search loop never runs.
            If NextLineLong = 1 Then ErrorCode = 1
        End If

        If ErrorCode = 0 Then
            Command = ""
            CHGCollumn = 0
            ' CHGCollumn ends as the column of the last ';' in the line, counted from the line's
            ' start.
            For LC = NextLineLong To Len(STText)
                [char] = Mid$(STText, LC, 1)
                If [char] = ";" Then CHGCollumn = LC - NextLineLong + 1
                If [char] <> Chr(13) And LC <> Len(STText) Then
                Else
                    ' A line ended by CR excludes it, while a final line with no CR keeps its last
                    ' character.
                    If [char] = Chr(13) Then LC = LC - 1
                    Command = UCase(Mid$(STText, NextLineLong, LC - NextLineLong + 1))
                    LC = Len(STText) + 1
                End If
            Next LC

Select Case True
    Case Trim(Command) = "" 'Blank line
        ErrorCode = 0

    Case Trim(Command) = "ENDCYCLE"
        ErrorCode = 3

    Case Trim(Command) = "ENDTEST"
        ErrorCode = 4

    ' A line with no ';' gives column 0, and a line with ';' in column 1 has no amps.
    Case CHGCollumn < 2
        ErrorCode = 99
        ErrorOUT.Text = "ERROR: Line " & Format$(LineNum, "0") & " missing a ;"

    Case ErrorCode = 0
        ' Example "1.5;60": CHGCollumn is 4, Amps is Val("1.5")=1.5, and Sec is Val("60")=60.
        Amps = Val(Mid$(Command, 1, CHGCollumn - 1))
        Sec = Val(Mid$(Command, CHGCollumn + 1))

        ErrorCode = 2

        ' Accepted ranges are amps 0 to 200 and seconds 1 to 999999.
        Select Case True
            Case Amps < 0
                ErrorCode = 99
                ErrorOUT.Text = "ERROR: Line " & Format$(LineNum, "0") & " negative amps"

            Case Amps > 200
                ErrorCode = 99
                ErrorOUT.Text = "ERROR: Line " & Format$(LineNum, "0") & " amps > 200"

            Case Sec < 0
                ErrorCode = 99
                ErrorOUT.Text = "ERROR: Line " & Format$(LineNum, "0") & " negative sec"

            Case Sec = 0
                ErrorCode = 99
                ErrorOUT.Text = "ERROR: Line " & Format$(LineNum, "0") & " zero sec"

            Case Sec > 999999
                ErrorCode = 99
                ErrorOUT.Text = "ERROR: Line " & Format$(LineNum, "0") & " sec > 99,9999"
        End Select


End Select
End If

        ReadLine = ErrorCode

    End Function

    ''' <summary>
    ''' Hiding instead of closing keeps the form and its script position for reuse.
    ''' </summary>
    Private Sub Script_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Me.Hide()
        e.Cancel = True
    End Sub

    Private Sub ClearBut_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ClearBut.Click
        ErrorOUT.Text = ""
        ClearBut.Enabled = False
    End Sub

    Private Sub ResetTest_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ResetTest.Click
        If MsgBox("Reset Script to Line 1?", MsgBoxStyle.YesNo, "Charger 6S") = MsgBoxResult.Yes Then
            LineNum = 0
            SetAmps = 0
            LastSetAmps = 0
            SetSec = 0
            SecCNT = 0
            ErrorOUT.Text = ""
            EndofTest = False
            ClearBut.Enabled = ErrorOUT.Text <> ""
            AmpsOUT.Text = Format$(SetAmps, "0.000") & "A"
            SecOUT.Text = Format$(SecCNT, "0") & " Sec"
            LineOUT.Text = "Line = " & Format$(LineNum, "0") & " (" & Format$(LastSetAmps, "0.0") & "A)"
        End If
    End Sub


End Class
