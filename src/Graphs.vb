' Holds per-cell voltage samples for one charge and one discharge in public arrays, and draws them
' as line graphs on the form and on a printed landscape page. Paint calls ShowGraphs, which picks
' the charge or discharge graph from the two checked menu items, draws it only while the form is
' visible and Busy is False, and titles the window from ChargeStart or ChargeStartPosition. The
' screen drawers and the print handler share one layout: a 4.5 V to 2.3 V scale, a ten-tick time
' axis scaled from ChgSeconds or DschSeconds, and one colored curve per cell from CellBrush and
' CellPen. Menu handlers only set check marks and the ReadData, GetPrevious and GetLast flags.
' Closing hides the form instead of disposing it, so the arrays keep their data.
Partial Public Class Graphs

    ''' <summary>
    ''' Indexed (cell, sample): the graphs read cells 1 to 6 and samples 0 to 1000, and spread all
    ''' 1001 samples across the plot width whatever ChgSeconds is; row 0 is never drawn.
    ''' </summary>
    Public ChgVolts(6, 1000) As Single  ' pack voltages
    Public ChgAmps(1000) As Single      ' graphed every second
    ''' <summary>
    ''' Upper bound of the charge graph's cell loop; CellBrush and CellPen only give colors for 1 to
    ''' 6, and the arrays' first dimension ends at 6.
    ''' </summary>
    Public ChgCells As Short            ' number of cells to show
    Public DschCells As Short           ' number of cells to show
    ''' <summary>
    ''' When zero, titles show ChargeStartPosition instead; the same number titles both the charge
    ''' and the discharge graph.
    ''' </summary>
    Public ChargeStart As Integer
    Public ChargeStartPosition As Integer
    ''' <summary>
    ''' Used only for the time axis labels: under 10 shows 'No Charge Data', under 300 labels
    ''' seconds, under 3600 minutes, otherwise hours.
    ''' </summary>
    Public ChgSeconds As Integer
    Public DschSeconds As Integer
    ''' <summary>
    ''' Same (cell, sample) layout and 0 to 1000 sample range as ChgVolts, read by the discharge
    ''' graph.
    ''' </summary>
    Public DschVolts(6, 1000) As Single  ' pack voltages
    ''' <summary>
    ''' Appears only in the printed page title.
    ''' </summary>
    Public FileName As String
    Public DschCurrent(1000) As Single
    Public DschCapacity(1000) As Single
    ''' <summary>
    ''' Set True by the view, cycle and average handlers below; no code in this class sets it back
    ''' to False.
    ''' </summary>
    Public ReadData As Boolean
    ''' <summary>
    ''' True while a graph is being drawn; ShowGraphs skips drawing while it is set.
    ''' </summary>
    Public Busy As Boolean
    ''' <summary>
    ''' PreviousCycle and LastCycle set GetPrevious and GetLast opposite to each other, so after
    ''' either click only one of them is True.
    ''' </summary>
    Public GetPrevious As Boolean
    Public GetLast As Boolean

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Landscape is set both on the document's default page and on its printer's default page;
    ''' PrintPage sizes the graph from DefaultPageSettings.Bounds, so its width is the page's long
    ''' side.
    ''' </summary>
    Private Sub Graphs_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '  Printing setup
        PrintDocument1.DefaultPageSettings.Landscape = True
        PrintDocument1.PrinterSettings.DefaultPageSettings.Landscape = True
    End Sub
    ''' <summary>
    ''' Vertical mapping shared by grid and curves: y = 17 + (4.5 - volts) * (Height - 110) / 2.2,
    ''' so 4.5 V sits at y 17 and 2.3 V at Height - 93; with Height 510, 3.4 V lands at 17 + 1.1 *
    ''' 400 / 2.2 = 217.
    ''' </summary>
    Public Sub ShowChgVoltsGraph()
        Busy = True  ' stop display routine
        Dim Cell As Short
        Dim Grid As Short
        Dim gr As Graphics
        ' The font is sized in pixels, so the 9 px labels keep the same size in device pixels.
        Dim ft As New Font("Microsoft Sans Serif", 9, FontStyle.Regular, GraphicsUnit.Pixel)
        Dim penLightGray As New Pen(Color.Gray, 1)
        Dim penGray As New Pen(Color.Gray, 2)
        Dim Y1 As Integer
        Dim Sec As Single
        Dim SecGrid As Single
        Dim Volts As Single = 4.5
        Dim VoltPos As Single = 10
        ' Drawing goes straight to the form through CreateGraphics, so nothing is retained and the
        ' next Paint must redraw it through ShowGraphs.
        gr = CreateGraphics()
        gr.Clear(SystemColors.Window)

        ' display the voltage scale
        For Grid = 5 To 27
            If Grid / 5 = Int(Grid / 5) Then
                gr.DrawString(Format(Volts, "0.00"), ft, Brushes.Black, 5, VoltPos)
                gr.DrawLine(penGray, 30, VoltPos + 7, Me.Width - 30, VoltPos + 7)
            Else
                gr.DrawLine(penLightGray, 30, VoltPos + 7, Me.Width - 30, VoltPos + 7)
            End If
            Volts = Volts - 0.1
            ' Each pass drops 0.1 V and moves (Height - 110) / 22 px, so 22 steps cover exactly
            ' the Height - 110 px that the curve formula spreads 2.2 V over, and the line drawn 7
            ' px below each label starts at y 17.
            VoltPos = VoltPos + (Me.Height - 110) / 22
        Next
        ' In every unit the ten ticks run from x 30 to Width - 30 in (Width - 60) / 9 steps while
        ' the label value grows by ChgSeconds / 9, so the last tick reads the full charge time.
        Select Case True
            ' Below 10 seconds no ticks are drawn, but the cell curves below are still drawn from
            ' whatever the array holds.
            Case ChgSeconds < 10
                gr.DrawString("No Charge Data", ft, Brushes.Black, Me.Width / 2 - 38, Me.Height - 80)
            ' Seconds are labelled as whole numbers; e.g. ChgSeconds 180 gives 0, 20, 40 ... 180.
            Case ChgSeconds < 300
                gr.DrawString("Charge Seconds", ft, Brushes.Black, Me.Width / 2 - 35, Me.Height - 71)
                SecGrid = 30
                Sec = 0
                For Grid = 1 To 10
                    gr.DrawLine(penGray, SecGrid, Me.Height - 95, SecGrid, Me.Height - 89)
                    Select Case True
                        ' Labels shift left 3, 6 or 9 px for one, two or three digits; the 9.5 and
                        ' 99.5 bounds are where Format "0" rounds up to one more digit, e.g. 9.6
                        ' prints as 10.
                        Case Sec < 9.5
                            gr.DrawString(Format(Sec, "0"), ft, Brushes.Black, SecGrid - 3, Me.Height - 85)
                        Case Sec < 99.5
                            gr.DrawString(Format(Sec, "0"), ft, Brushes.Black, SecGrid - 6, Me.Height - 85)
                        Case True
                            gr.DrawString(Format(Sec, "0"), ft, Brushes.Black, SecGrid - 9, Me.Height - 85)
                    End Select
                    SecGrid = SecGrid + (Me.Width - 60) / 9
                    Sec = Sec + (ChgSeconds / 9)
                Next
            ' From 300 s up to 3599 s the axis is in minutes.
            Case ChgSeconds < 3600
                gr.DrawString("Charge Minutes", ft, Brushes.Black, Me.Width / 2 - 35, Me.Height - 71)
                SecGrid = 30
                Sec = 0
                For Grid = 1 To 10
                    gr.DrawLine(penGray, SecGrid, Me.Height - 95, SecGrid, Me.Height - 89)
                    Select Case True
                        ' Under 10 minutes one decimal, then whole minutes; e.g. ChgSeconds 1800
                        ' steps 200 s and labels 0.0, 3.3, 6.7, 10, 13, 17, 20, 23, 27, 30.
                        Case Sec < 600
                            gr.DrawString(Format(Sec / 60, "0.0"), ft, Brushes.Black, SecGrid - 7, Me.Height - 85)
                        Case True
                            gr.DrawString(Format(Sec / 60, "0"), ft, Brushes.Black, SecGrid - 6, Me.Height - 85)
                    End Select
                    SecGrid = SecGrid + (Me.Width - 60) / 9
                    Sec = Sec + (ChgSeconds / 9)
                Next
            ' 3600 s and above are labelled in hours.
            Case Else
                gr.DrawString("Charge Hours", ft, Brushes.Black, Me.Width / 2 - 29, Me.Height - 71)
                SecGrid = 30
                Sec = 0
                For Grid = 1 To 10
                    gr.DrawLine(penGray, SecGrid, Me.Height - 95, SecGrid, Me.Height - 89)
                    Select Case True
                        ' Under 10 hours (36000 s) one decimal; e.g. ChgSeconds 7200 steps 800 s
                        ' and labels 0.0, 0.2, 0.4, 0.7 ... 2.0.
                        Case Sec < 36000
                            gr.DrawString(Format(Sec / 3600, "0.0"), ft, Brushes.Black, SecGrid - 7, Me.Height - 85)
                        Case Else
                            gr.DrawString(Format(Sec / 3600, "0"), ft, Brushes.Black, SecGrid - 6, Me.Height - 85)
                    End Select
                    SecGrid = SecGrid + (Me.Width - 60) / 9
                    Sec = Sec + (ChgSeconds / 9)
                Next
        End Select

        ' now go through each cell and graph the voltage

        For Cell = 1 To ChgCells
            ' Legend names run along the top 45 px apart from x 50 (cell 6 at x 275), in the same
            ' color as that cell's curve.
            gr.DrawString("Cell " & Format(Cell, "0"), ft, CellBrush(Cell), 50 + (Cell - 1) * 45, 1)
            Sec = 0
            ' Sec is a Single used as the sample index, so it is rounded to the nearest Integer,
            ' ties to even, each time it indexes the array.
            Y1 = 17 + ((4.5 - ChgVolts(Cell, Sec)) * (Me.Height - 110)) / 2.2
            For X As Integer = 31 To Me.Width - 30
                ' The index steps 1000 / (Width - 60) samples per pixel, so sample 1000 is reached
                ' at the right edge whatever ChgSeconds is; e.g. Width 560 steps 2 per pixel and
                ' reads samples 2, 4 ... 1000 over 500 pixels.
                Sec = Sec + (1000 / (Me.Width - 60))
                Dim Y2 As Integer = 17 + ((4.5 - ChgVolts(Cell, Sec)) * (Me.Height - 110)) / 2.2
                Using CellLine As Pen = CellPen(Cell)
                    gr.DrawLine(CellLine, X - 1, Y1, X, Y2)
                End Using
                ' The end of each one-pixel segment becomes the start of the next, joining them
                ' into one continuous curve.
                Y1 = Y2
            Next

        Next
        ' Only objects created in this method are disposed; the brush from CellBrush is a shared
        ' Brushes instance and is left alone.
        gr.Dispose()
        ft.Dispose()
        penLightGray.Dispose()
        penGray.Dispose()
        Busy = False   ' done interrupting the display
    End Sub
    ''' <summary>
    ''' Same layout, scale and formulas as ShowChgVoltsGraph, driven by DschVolts, DschSeconds and
    ''' DschCells; Y1, Y2 and X are Short here, so coordinates must stay within 32767.
    ''' </summary>
    Public Sub ShowDschVoltsGraph()
        Busy = True  ' stop display routine
        Dim Cell As Short
        Dim Grid As Short
        Dim gr As Graphics
        Dim ft As New Font("Microsoft Sans Serif", 9, FontStyle.Regular, GraphicsUnit.Pixel)
        Dim penLightGray As New Pen(Color.Gray, 1)
        Dim penGray As New Pen(Color.Gray, 2)
        Dim Y1 As Short
        Dim Sec As Single
        Dim SecGrid As Single
        Dim Volts As Single = 4.5
        Dim VoltPos As Single = 10
        gr = CreateGraphics()
        gr.Clear(SystemColors.Window)

        ' display the voltage scale
        For Grid = 5 To 27
            If Grid / 5 = Int(Grid / 5) Then
                gr.DrawString(Format(Volts, "0.00"), ft, Brushes.Black, 5, VoltPos)
                gr.DrawLine(penGray, 30, VoltPos + 7, Me.Width - 30, VoltPos + 7)
            Else
                gr.DrawLine(penLightGray, 30, VoltPos + 7, Me.Width - 30, VoltPos + 7)
            End If
            Volts = Volts - 0.1
            VoltPos = VoltPos + (Me.Height - 110) / 22
        Next
        Select Case True
            ' Under 10 discharge seconds only the 'No Discharge Data' note is drawn on the time
            ' axis, and the curves are still drawn.
            Case DschSeconds < 10
                gr.DrawString("No Discharge Data", ft, Brushes.Black, Me.Width / 2 - 43, Me.Height - 80)
            Case DschSeconds < 300
                gr.DrawString("Discharge Seconds", ft, Brushes.Black, Me.Width / 2 - 39, Me.Height - 71)
                SecGrid = 30
                Sec = 0
                For Grid = 1 To 10
                    gr.DrawLine(penGray, SecGrid, Me.Height - 95, SecGrid, Me.Height - 89)
                    Select Case True
                        Case Sec < 9.5
                            gr.DrawString(Format(Sec, "0"), ft, Brushes.Black, SecGrid - 3, Me.Height - 85)
                        Case Sec < 99.5
                            gr.DrawString(Format(Sec, "0"), ft, Brushes.Black, SecGrid - 6, Me.Height - 85)
                        Case True
                            gr.DrawString(Format(Sec, "0"), ft, Brushes.Black, SecGrid - 9, Me.Height - 85)
                    End Select
                    SecGrid = SecGrid + (Me.Width - 60) / 9
                    Sec = Sec + (DschSeconds / 9)
                Next
            Case DschSeconds < 3600
                gr.DrawString("Discharge Minutes", ft, Brushes.Black, Me.Width / 2 - 39, Me.Height - 71)
                SecGrid = 30
                Sec = 0
                For Grid = 1 To 10
                    gr.DrawLine(penGray, SecGrid, Me.Height - 95, SecGrid, Me.Height - 89)
                    Select Case True
                        Case Sec < 600
                            gr.DrawString(Format(Sec / 60, "0.0"), ft, Brushes.Black, SecGrid - 7, Me.Height - 85)
                        Case True
                            gr.DrawString(Format(Sec / 60, "0"), ft, Brushes.Black, SecGrid - 6, Me.Height - 85)
                    End Select
                    SecGrid = SecGrid + (Me.Width - 60) / 9
                    Sec = Sec + (DschSeconds / 9)
                Next
            Case Else
                gr.DrawString("Discharge Hours", ft, Brushes.Black, Me.Width / 2 - 33, Me.Height - 71)
                SecGrid = 30
                Sec = 0
                For Grid = 1 To 10
                    gr.DrawLine(penGray, SecGrid, Me.Height - 95, SecGrid, Me.Height - 89)
                    Select Case True
                        Case Sec < 36000
                            gr.DrawString(Format(Sec / 3600, "0.0"), ft, Brushes.Black, SecGrid - 7, Me.Height - 85)
                        Case Else
                            gr.DrawString(Format(Sec / 3600, "0"), ft, Brushes.Black, SecGrid - 6, Me.Height - 85)
                    End Select
                    SecGrid = SecGrid + (Me.Width - 60) / 9
                    Sec = Sec + (DschSeconds / 9)
                Next
        End Select

        ' now go through each cell and graph the voltage

        For Cell = 1 To DschCells
            ' Legend placement matches the charge graph, so cell colors read the same in both
            ' views.
            gr.DrawString("Cell " & Format(Cell, "0"), ft, CellBrush(Cell), 50 + (Cell - 1) * 45, 1)
            Sec = 0
            Y1 = 17 + ((4.5 - DschVolts(Cell, Sec)) * (Me.Height - 110)) / 2.2
            ' As in the charge graph, all 1001 samples are spread across the plot width at 1000 /
            ' (Width - 60) samples per pixel.
            For X As Short = 31 To Me.Width - 30
                Sec = Sec + (1000 / (Me.Width - 60))
                Dim Y2 As Short = 17 + ((4.5 - DschVolts(Cell, Sec)) * (Me.Height - 110)) / 2.2
                Using CellLine As Pen = CellPen(Cell)
                    gr.DrawLine(CellLine, X - 1, Y1, X, Y2)
                End Using
                Y1 = Y2
            Next

        Next
        gr.Dispose()
        ft.Dispose()
        penLightGray.Dispose()
        penGray.Dispose()
        Busy = False   ' done interrupting the display
    End Sub
    ''' <summary>
    ''' Colors match CellPen for each cell: 1 blue, 2 black, 3 red, 4 green, 5 orange, 6 coral; any
    ''' other cell leaves the result Nothing.
    ''' </summary>
    Private Function CellBrush(ByVal Cell As Short) As Brush
        Select Case True
            Case Cell = 1
                CellBrush = Brushes.Blue
            Case Cell = 2
                CellBrush = Brushes.Black
            Case Cell = 3
                CellBrush = Brushes.Red
            Case Cell = 4
                CellBrush = Brushes.Green
            Case Cell = 5
                CellBrush = Brushes.Orange
            Case Cell = 6
                CellBrush = Brushes.Coral
        End Select
        ' The returned brush is a shared Brushes instance, so callers must not dispose it.
        Return CellBrush
    End Function
    ''' <summary>
    ''' A new 2 px pen is created on each call, and the graphs call this for every pixel segment of
    ''' every curve. Each caller disposes it. Returns Nothing for a cell outside 1 to 6.
    ''' </summary>
    Private Function CellPen(ByVal Cell As Short) As Pen
        ' Colors are kept the same as CellBrush so each curve matches its legend text.
        Select Case True
            Case Cell = 1
                CellPen = New Pen(Color.Blue, 2)
            Case Cell = 2
                CellPen = New Pen(Color.Black, 2)
            Case Cell = 3
                CellPen = New Pen(Color.Red, 2)
            Case Cell = 4
                CellPen = New Pen(Color.Green, 2)
            Case Cell = 5
                CellPen = New Pen(Color.Orange, 2)
            Case Cell = 6
                CellPen = New Pen(Color.Coral, 2)
        End Select
        Return CellPen
    End Function
    ''' <summary>
    ''' Cancelling the close and hiding keeps this instance and its arrays alive, so the same form
    ''' can be shown again with its data.
    ''' </summary>
    Private Sub Graphs_Closing(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Me.Hide()
        e.Cancel = True
    End Sub
    Public Sub UpdateList()
    End Sub

    ''' <summary>
    ''' Checks are tested charge first, so if both were set only the charge graph is drawn; with
    ''' neither set, as ViewDschCapacity_Click leaves it, nothing is drawn and the title is left
    ''' unchanged.
    ''' </summary>
    Public Sub ShowGraphs()
        Select Case True
            Case ViewChgVoltage.Checked
                ' Drawing is skipped while hidden or Busy, but the title below is still updated.
                If (Me.Visible And Not Busy) Then
                    ShowChgVoltsGraph()
                End If
                ' ChargeStart 0 makes the title fall back to the position; e.g. ChargeStart 0 and
                ' ChargeStartPosition 12 gives 'Graph - Charge Position 12'.
                If ChargeStart = 0 Then
                    Me.Text = "Graph - Charge Position " & Format(ChargeStartPosition, "0")
                Else
                    Me.Text = "Graph - Charge " & Format(ChargeStart, "0")
                End If
            Case ViewDschVoltage.Checked
                If (Me.Visible And Not Busy) Then
                    ShowDschVoltsGraph()
                End If
                If ChargeStart = 0 Then
                    Me.Text = "Graph - Discharge Position " & Format(ChargeStartPosition, "0")
                Else
                    Me.Text = "Graph - Discharge " & Format(ChargeStart, "0")
                End If
        End Select

    End Sub


    ''' <summary>
    ''' Handlers only switch the check marks and set ReadData; none of them redraws the form.
    ''' </summary>
    Private Sub ViewChgVoltage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ViewChgVoltage.Click
        ViewChgVoltage.Checked = True
        ViewDschVoltage.Checked = False
        ReadData = True
    End Sub

    Private Sub ViewDschVoltage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ViewDschVoltage.Click
        ViewChgVoltage.Checked = False
        ViewDschVoltage.Checked = True
        ReadData = True
    End Sub

    ''' <summary>
    ''' Clears both view checks, which leaves ShowGraphs with no case to draw.
    ''' </summary>
    Private Sub ViewDschCapacity_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ViewChgVoltage.Checked = False
        ViewDschVoltage.Checked = False
        ReadData = True
    End Sub

    ''' <summary>
    ''' Every repaint goes through ShowGraphs, which draws on its own Graphics from CreateGraphics
    ''' rather than on e.Graphics.
    ''' </summary>
    Private Sub Graphs_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        ShowGraphs()
    End Sub


    ''' <summary>
    ''' Shows the app-starting cursor and sets ReadData with GetPrevious, clearing GetLast.
    ''' </summary>
    Private Sub PreviousCycle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PreviousCycle.Click
        Me.Cursor = Cursors.AppStarting
        GetPrevious = True
        GetLast = False
        ReadData = True
    End Sub

    ''' <summary>
    ''' Mirror of PreviousCycle_Click: GetLast is set and GetPrevious cleared.
    ''' </summary>
    Private Sub LastCycle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LastCycle.Click
        Me.Cursor = Cursors.AppStarting
        GetLast = True
        GetPrevious = False
        ReadData = True
    End Sub
    ''' <summary>
    ''' Flips the average check and sets ReadData; nothing is redrawn here.
    ''' </summary>
    Private Sub ViewAverage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ViewAverage.Click
        ViewAverage.Checked = Not ViewAverage.Checked
        ReadData = True
    End Sub

    Private Sub FilePrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FilePrint.Click

        ' The dialog edits the document's own PrinterSettings object, so the printer chosen there
        ' is the one Print uses.
        PrintDialog1.PrinterSettings = PrintDocument1.PrinterSettings
        If PrintDialog1.ShowDialog() = DialogResult.OK Then
            Try
                PrintDocument1.Print()
            Catch ex As Exception
                ' Any exception from Print shows a message box with style 16, the critical icon,
                ' instead of reaching the caller.
                MsgBox("Error Printing File.  Try selecting the printer first in Print Setup.", 16, "Print ERROR")
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Redraws the checked graph on the page with the screen layout moved down 50 px to make room
    ''' for a title naming FileName; page height and width less 50 take the place of the form's
    ''' size.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Dim bfont As New Font("Microsoft Sans Serif", 16, FontStyle.Regular, GraphicsUnit.Pixel)
        Dim ft As Font
        Dim ftn As Font
        Dim penLightGray As Pen
        Dim penGray As Pen
        Dim Y1 As Integer
        Dim Y2 As Integer
        Dim Volts As Single
        Dim YPos As Single
        Dim H As Integer
        Dim W As Integer
        Dim Grid As Short
        Dim Cell As Short
        Dim Sec As Single
        Dim SecGrid As Single

        ' With YPos starting at 60 the top grid line and 4.5 V sit at y 67, and after 22 steps the
        ' bottom line lands at H - 43, just above the ticks at H - 45 to H - 39.
        H = PrintDocument1.DefaultPageSettings.Bounds.Height - 50
        W = PrintDocument1.DefaultPageSettings.Bounds.Width - 50
        ' Each block sets Busy while drawing so ShowGraphs skips the screen during printing; if
        ' both checks were set both blocks would run, the second clearing the page first.
        If ViewChgVoltage.Checked Then

            Busy = True  ' stop display routine
            penLightGray = New Pen(Color.Gray, 1)
            penGray = New Pen(Color.Gray, 2)
            e.Graphics.Clear(SystemColors.Window)
            ft = New Font("Microsoft Sans Serif", 9, FontStyle.Regular, GraphicsUnit.Pixel)
            ftn = New Font("Microsoft Sans Serif", 16, FontStyle.Bold, GraphicsUnit.Pixel)
            Volts = 4.5
            YPos = 60
            If ChargeStart = 0 Then
                ' A ChargeStart of 0 titles the page by position; the offsets 150 and 110 roughly
                ' center the longer and shorter titles at 16 px bold.
                e.Graphics.DrawString("File '" & FileName & "'  Charge Position " & Format(ChargeStartPosition, "0"), ftn, Brushes.Black, W / 2 - 150, 20)
            Else
                e.Graphics.DrawString("File '" & FileName & "'  Charge " & Format(ChargeStart, "0"), ftn, Brushes.Black, W / 2 - 110, 20)
            End If

            ' display the voltage scale
            For Grid = 5 To 27
                If Grid / 5 = Int(Grid / 5) Then
                    e.Graphics.DrawString(Format(Volts, "0.00"), ft, Brushes.Black, 5, YPos)
                    e.Graphics.DrawLine(penGray, 30, YPos + 7, W - 30, YPos + 7)
                Else
                    e.Graphics.DrawLine(penLightGray, 30, YPos + 7, W - 30, YPos + 7)
                End If
                Volts = Volts - 0.1
                YPos = YPos + (H - 110) / 22
            Next
            ' Same time-axis rules as on screen, using W for the width and labels at H - 35.
            Select Case True
                Case ChgSeconds < 10
                    e.Graphics.DrawString("No Charge Data", ft, Brushes.Black, W / 2 - 38, H - 30)
                Case ChgSeconds < 300
                    e.Graphics.DrawString("Charge Seconds", ft, Brushes.Black, W / 2 - 35, H - 21)
                    SecGrid = 30
                    Sec = 0
                    For Grid = 1 To 10
                        e.Graphics.DrawLine(penGray, SecGrid, H - 45, SecGrid, H - 39)
                        Select Case True
                            Case Sec < 9.5
                                e.Graphics.DrawString(Format(Sec, "0"), ft, Brushes.Black, SecGrid - 3, H - 35)
                            Case Sec < 99.5
                                e.Graphics.DrawString(Format(Sec, "0"), ft, Brushes.Black, SecGrid - 6, H - 35)
                            Case True
                                e.Graphics.DrawString(Format(Sec, "0"), ft, Brushes.Black, SecGrid - 9, H - 35)
                        End Select
                        SecGrid = SecGrid + (W - 60) / 9
                        Sec = Sec + (ChgSeconds / 9)
                    Next
                Case ChgSeconds < 3600
                    e.Graphics.DrawString("Charge Minutes", ft, Brushes.Black, W / 2 - 35, H - 21)
                    SecGrid = 30
                    Sec = 0
                    For Grid = 1 To 10
                        e.Graphics.DrawLine(penGray, SecGrid, H - 45, SecGrid, H - 39)
                        Select Case True
                            Case Sec < 600
                                e.Graphics.DrawString(Format(Sec / 60, "0.0"), ft, Brushes.Black, SecGrid - 7, H - 35)
                            Case True
                                e.Graphics.DrawString(Format(Sec / 60, "0"), ft, Brushes.Black, SecGrid - 6, H - 35)
                        End Select
                        SecGrid = SecGrid + (W - 60) / 9
                        Sec = Sec + (ChgSeconds / 9)
                    Next
                Case Else
                    e.Graphics.DrawString("Charge Hours", ft, Brushes.Black, W / 2 - 29, H - 21)
                    SecGrid = 30
                    Sec = 0
                    For Grid = 1 To 10
                        e.Graphics.DrawLine(penGray, SecGrid, H - 45, SecGrid, H - 39)
                        Select Case True
                            Case Sec < 36000
                                e.Graphics.DrawString(Format(Sec / 3600, "0.0"), ft, Brushes.Black, SecGrid - 7, H - 35)
                            Case Else
                                e.Graphics.DrawString(Format(Sec / 3600, "0"), ft, Brushes.Black, SecGrid - 6, H - 35)
                        End Select
                        SecGrid = SecGrid + (W - 60) / 9
                        Sec = Sec + (ChgSeconds / 9)
                    Next
            End Select

            ' now go through each cell and graph the voltage

            For Cell = 1 To ChgCells
                ' Legend names go at y 51, below the page title and above the top grid line.
                e.Graphics.DrawString("Cell " & Format(Cell, "0"), ft, CellBrush(Cell), 50 + (Cell - 1) * 45, 51)
                Sec = 0
                ' Same mapping as on screen but based at 67: y = 67 + (4.5 - volts) * (H - 110) /
                ' 2.2; e.g. H 800 puts 3.4 V at 67 + 1.1 * 690 / 2.2 = 412.
                Y1 = 67 + ((4.5 - ChgVolts(Cell, Sec)) * (H - 110)) / 2.2
                For X As Integer = 31 To W - 30
                    ' 1000 / (W - 60) samples per page pixel, so the whole array spans the page
                    ' width just as it spans the form.
                    Sec = Sec + (1000 / (W - 60))
                    Y2 = 67 + ((4.5 - ChgVolts(Cell, Sec)) * (H - 110)) / 2.2
                    Using CellLine As Pen = CellPen(Cell)
                        e.Graphics.DrawLine(CellLine, X - 1, Y1, X, Y2)
                    End Using
                    Y1 = Y2

                Next

            Next
            Busy = False   ' done interrupting the display
        End If

        ' Discharge copy of the block above, using DschVolts, DschSeconds, DschCells and
        ' 'Discharge' titles offset 10 px further left for the longer word.
        If ViewDschVoltage.Checked Then   '  discharge graph
            Busy = True  ' stop display routine
            penLightGray = New Pen(Color.Gray, 1)
            penGray = New Pen(Color.Gray, 2)
            e.Graphics.Clear(SystemColors.Window)
            ft = New Font("Microsoft Sans Serif", 9, FontStyle.Regular, GraphicsUnit.Pixel)
            ftn = New Font("Microsoft Sans Serif", 16, FontStyle.Bold, GraphicsUnit.Pixel)
            Volts = 4.5
            YPos = 60
            If ChargeStart = 0 Then
                e.Graphics.DrawString("File '" & FileName & "'  Discharge Position " & Format(ChargeStartPosition, "0"), ftn, Brushes.Black, W / 2 - 160, 20)
            Else
                e.Graphics.DrawString("File '" & FileName & "'  Discharge " & Format(ChargeStart, "0"), ftn, Brushes.Black, W / 2 - 120, 20)
            End If

            ' display the voltage scale
            For Grid = 5 To 27
                If Grid / 5 = Int(Grid / 5) Then
                    e.Graphics.DrawString(Format(Volts, "0.00"), ft, Brushes.Black, 5, YPos)
                    e.Graphics.DrawLine(penGray, 30, YPos + 7, W - 30, YPos + 7)
                Else
                    e.Graphics.DrawLine(penLightGray, 30, YPos + 7, W - 30, YPos + 7)
                End If
                Volts = Volts - 0.1
                YPos = YPos + (H - 110) / 22
            Next
            Select Case True
                Case DschSeconds < 10
                    e.Graphics.DrawString("No Discharge Data", ft, Brushes.Black, W / 2 - 43, H - 30)
                Case DschSeconds < 300
                    e.Graphics.DrawString("Discharge Seconds", ft, Brushes.Black, W / 2 - 39, H - 21)
                    SecGrid = 30
                    Sec = 0
                    For Grid = 1 To 10
                        e.Graphics.DrawLine(penGray, SecGrid, H - 45, SecGrid, H - 39)
                        Select Case True
                            Case Sec < 9.5
                                e.Graphics.DrawString(Format(Sec, "0"), ft, Brushes.Black, SecGrid - 3, H - 35)
                            Case Sec < 99.5
                                e.Graphics.DrawString(Format(Sec, "0"), ft, Brushes.Black, SecGrid - 6, H - 35)
                            Case True
                                e.Graphics.DrawString(Format(Sec, "0"), ft, Brushes.Black, SecGrid - 9, H - 35)
                        End Select
                        SecGrid = SecGrid + (W - 60) / 9
                        Sec = Sec + (DschSeconds / 9)
                    Next
                Case DschSeconds < 3600
                    e.Graphics.DrawString("Discharge Minutes", ft, Brushes.Black, W / 2 - 39, H - 21)
                    SecGrid = 30
                    Sec = 0
                    For Grid = 1 To 10
                        e.Graphics.DrawLine(penGray, SecGrid, H - 45, SecGrid, H - 39)
                        Select Case True
                            Case Sec < 600
                                e.Graphics.DrawString(Format(Sec / 60, "0.0"), ft, Brushes.Black, SecGrid - 7, H - 35)
                            Case True
                                e.Graphics.DrawString(Format(Sec / 60, "0"), ft, Brushes.Black, SecGrid - 6, H - 35)
                        End Select
                        SecGrid = SecGrid + (W - 60) / 9
                        Sec = Sec + (DschSeconds / 9)
                    Next
                Case Else
                    e.Graphics.DrawString("Discharge Hours", ft, Brushes.Black, W / 2 - 33, H - 21)
                    SecGrid = 30
                    Sec = 0
                    For Grid = 1 To 10
                        e.Graphics.DrawLine(penGray, SecGrid, H - 45, SecGrid, H - 39)
                        Select Case True
                            Case Sec < 36000
                                e.Graphics.DrawString(Format(Sec / 3600, "0.0"), ft, Brushes.Black, SecGrid - 7, H - 35)
                            Case Else
                                e.Graphics.DrawString(Format(Sec / 3600, "0"), ft, Brushes.Black, SecGrid - 6, H - 35)
                        End Select
                        SecGrid = SecGrid + (W - 60) / 9
                        Sec = Sec + (DschSeconds / 9)
                    Next
            End Select

            ' now go through each cell and graph the voltage

            For Cell = 1 To DschCells
                e.Graphics.DrawString("Cell " & Format(Cell, "0"), ft, CellBrush(Cell), 50 + (Cell - 1) * 45, 51)
                Sec = 0
                ' The discharge curve uses the same base of 67 as the charge page, so both printed
                ' graphs share one scale.
                Y1 = 67 + ((4.5 - DschVolts(Cell, Sec)) * (H - 110)) / 2.2
                For X As Integer = 31 To W - 30
                    Sec = Sec + (1000 / (W - 60))
                    Y2 = 67 + ((4.5 - DschVolts(Cell, Sec)) * (H - 110)) / 2.2
                    Using CellLine As Pen = CellPen(Cell)
                        e.Graphics.DrawLine(CellLine, X - 1, Y1, X, Y2)
                    End Using
                    Y1 = Y2

                Next

            Next
            Busy = False   ' done interrupting the display

        End If
    End Sub

    ''' <summary>
    ''' Toggles only the check mark; no flag is set and nothing is redrawn.
    ''' </summary>
    Private Sub ViewOneSecond_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ViewOneSecond.Click
        ViewOneSecond.Checked = Not ViewOneSecond.Checked

    End Sub
End Class
