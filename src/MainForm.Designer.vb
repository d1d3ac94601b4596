Option Strict Off
Option Explicit On

Imports System.Threading
Imports System.IO.IsolatedStorage
Imports System.IO
Imports System.Drawing.Printing
Imports System.Math


Partial Public Class MainForm
    Inherits System.Windows.Forms.Form
#Region " Windows Form Designer generated code "

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(MainForm))
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.ComTimer = New System.Windows.Forms.Timer(Me.components)
        Me.Label1 = New System.Windows.Forms.Label
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Comm2Num = New System.Windows.Forms.NumericUpDown
        Me.Label30 = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.SDCheck = New System.Windows.Forms.CheckBox
        Me.AmpHoursOUT = New System.Windows.Forms.Label
        Me.AhLabel = New System.Windows.Forms.Label
        Me.PackSumOUT = New System.Windows.Forms.Label
        Me.Label34 = New System.Windows.Forms.Label
        Me.PackOUT = New System.Windows.Forms.Label
        Me.PackLabel = New System.Windows.Forms.Label
        Me.Battery4OUT = New System.Windows.Forms.Label
        Me.Batt4Label = New System.Windows.Forms.Label
        Me.Battery3OUT = New System.Windows.Forms.Label
        Me.Batt3Label = New System.Windows.Forms.Label
        Me.WattsOUT = New System.Windows.Forms.Label
        Me.Label28 = New System.Windows.Forms.Label
        Me.WattHrOUT = New System.Windows.Forms.Label
        Me.Label26 = New System.Windows.Forms.Label
        Me.AmpHrOUT = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.Battery2OUT = New System.Windows.Forms.Label
        Me.Batt2Label = New System.Windows.Forms.Label
        Me.CurrentOUT = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Battery1OUT = New System.Windows.Forms.Label
        Me.Batt1Label = New System.Windows.Forms.Label
        Me.SupplyOUT = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.LVinOUT = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.ModeOUT = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.PWMOUT = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.AmpsADCOUT = New System.Windows.Forms.Label
        Me.FinalSecOUT = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.FirmCheckOUT = New System.Windows.Forms.Label
        Me.Label50 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Status = New System.Windows.Forms.Label
        Me.MeterCorrection = New System.Windows.Forms.TextBox
        Me.MeterOUT = New System.Windows.Forms.Label
        Me.BatteryNotes = New System.Windows.Forms.TextBox
        Me.Data2Found = New System.Windows.Forms.Label
        Me.TempOUT = New System.Windows.Forms.Label
        Me.TempLabel = New System.Windows.Forms.Label
        Me.CommNum = New System.Windows.Forms.ComboBox
        Me.Data3Found = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.MeterTempOUT = New System.Windows.Forms.Label
        Me.Comm3Num = New System.Windows.Forms.NumericUpDown
        Me.Label19 = New System.Windows.Forms.Label
        Me.MinMaxOUT = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.RiseOUT = New System.Windows.Forms.Label
        Me.Label23 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.AH32OUT = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.FuelOUT = New System.Windows.Forms.Label
        Me.Fuel16OUT = New System.Windows.Forms.Label
        Me.Label37 = New System.Windows.Forms.Label
        Me.FuelBar = New System.Windows.Forms.ProgressBar
        Me.ColdWeatherOUT = New System.Windows.Forms.Label
        Me.HighTempOUT = New System.Windows.Forms.Label
        Me.CellAVGOUT = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.TimerOUT = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.ChemOUT = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.DebugOUT = New System.Windows.Forms.Label
        Me.Label47 = New System.Windows.Forms.Label
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.MainMenu1 = New System.Windows.Forms.MainMenu
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.FileDelete = New System.Windows.Forms.MenuItem
        Me.FileNew = New System.Windows.Forms.MenuItem
        Me.FileSaveAs = New System.Windows.Forms.MenuItem
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.ViewNotes = New System.Windows.Forms.MenuItem
        Me.ViewCalibration = New System.Windows.Forms.MenuItem
        Me.ViewMeter = New System.Windows.Forms.MenuItem
        Me.ViewScript = New System.Windows.Forms.MenuItem
        Me.ViewGraphs = New System.Windows.Forms.MenuItem
        Me.ViewTechnical = New System.Windows.Forms.MenuItem
        Me.ViewTemp = New System.Windows.Forms.MenuItem
        Me.CalAmps = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.HelpAbout = New System.Windows.Forms.MenuItem
        Me.HelpGraphing = New System.Windows.Forms.MenuItem
        Me.HelpInstructions = New System.Windows.Forms.MenuItem
        Me.MenuItem5 = New System.Windows.Forms.MenuItem
        Me.HelpUpdate = New System.Windows.Forms.MenuItem
        Me.Label21 = New System.Windows.Forms.Label
        Me.MeterPanel = New System.Windows.Forms.Panel
        Me.Label29 = New System.Windows.Forms.Label
        Me.TechPanel = New System.Windows.Forms.Panel
        Me.Debug1OUT = New System.Windows.Forms.Label
        Me.OpenDialog = New System.Windows.Forms.OpenFileDialog
        Me.SaveDialog = New System.Windows.Forms.SaveFileDialog
        Me.TempPanel = New System.Windows.Forms.Panel
        Me.Label20 = New System.Windows.Forms.Label
        Me.TextEdit = New System.Windows.Forms.Button
        Me.FilePrint = New System.Windows.Forms.MenuItem
        CType(Me.Comm2Num, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Comm3Num, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.MeterPanel.SuspendLayout()
        Me.TechPanel.SuspendLayout()
        Me.TempPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 1000
        '
        'ComTimer
        '
        Me.ComTimer.Enabled = True
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(274, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(38, 16)
        Me.Label1.TabIndex = 54
        Me.Label1.Text = "Comm:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip1.SetToolTip(Me.Label1, "Serial port for data input")
        '
        'Comm2Num
        '
        Me.Comm2Num.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.Comm2Num.Location = New System.Drawing.Point(54, 21)
        Me.Comm2Num.Maximum = New Decimal(New Integer() {8, 0, 0, 0})
        Me.Comm2Num.Name = "Comm2Num"
        Me.Comm2Num.Size = New System.Drawing.Size(40, 19)
        Me.Comm2Num.TabIndex = 79
        Me.ToolTip1.SetToolTip(Me.Comm2Num, "Serial port for data input")
        '
        'Label30
        '
        Me.Label30.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.Label30.Location = New System.Drawing.Point(6, 21)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(48, 16)
        Me.Label30.TabIndex = 78
        Me.Label30.Text = "Comm:"
        Me.ToolTip1.SetToolTip(Me.Label30, "Serial port for data input")
        '
        'Label22
        '
        Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(1, 40)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(88, 16)
        Me.Label22.TabIndex = 82
        Me.Label22.Text = "Correction Factor:"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.Label22, "Meter Correction Factor (1.000 = 100%)")
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.SystemColors.Window
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label13.Location = New System.Drawing.Point(5, 116)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(62, 16)
        Me.Label13.TabIndex = 57
        Me.Label13.Text = "AmpsADC ="
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip1.SetToolTip(Me.Label13, "Current Reading / Current Set Point")
        '
        'SDCheck
        '
        Me.SDCheck.Checked = True
        Me.SDCheck.CheckState = System.Windows.Forms.CheckState.Checked
        Me.SDCheck.Location = New System.Drawing.Point(170, 7)
        Me.SDCheck.Name = "SDCheck"
        Me.SDCheck.TabIndex = 89
        Me.SDCheck.Text = "4SD"
        Me.ToolTip1.SetToolTip(Me.SDCheck, "Show 3 Decimal Places")
        '
        'AmpHoursOUT
        '
        Me.AmpHoursOUT.BackColor = System.Drawing.SystemColors.Window
        Me.AmpHoursOUT.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.AmpHoursOUT.ForeColor = System.Drawing.SystemColors.WindowText
        Me.AmpHoursOUT.Location = New System.Drawing.Point(83, 157)
        Me.AmpHoursOUT.Name = "AmpHoursOUT"
        Me.AmpHoursOUT.Size = New System.Drawing.Size(124, 22)
        Me.AmpHoursOUT.TabIndex = 88
        Me.AmpHoursOUT.Text = "0.000 Ah"
        Me.ToolTip1.SetToolTip(Me.AmpHoursOUT, "Amp Hours put into Battery")
        '
        'AhLabel
        '
        Me.AhLabel.BackColor = System.Drawing.SystemColors.Window
        Me.AhLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.AhLabel.ForeColor = System.Drawing.SystemColors.WindowText
        Me.AhLabel.Location = New System.Drawing.Point(8, 157)
        Me.AhLabel.Name = "AhLabel"
        Me.AhLabel.Size = New System.Drawing.Size(69, 22)
        Me.AhLabel.TabIndex = 87
        Me.AhLabel.Text = "Ahrs In ="
        Me.AhLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip1.SetToolTip(Me.AhLabel, "Amp Hours put into Battery")
        '
        'PackSumOUT
        '
        Me.PackSumOUT.BackColor = System.Drawing.SystemColors.Window
        Me.PackSumOUT.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.PackSumOUT.ForeColor = System.Drawing.SystemColors.WindowText
        Me.PackSumOUT.Location = New System.Drawing.Point(83, 113)
        Me.PackSumOUT.Name = "PackSumOUT"
        Me.PackSumOUT.Size = New System.Drawing.Size(124, 22)
        Me.PackSumOUT.TabIndex = 86
        Me.PackSumOUT.Text = "0.00 V"
        Me.ToolTip1.SetToolTip(Me.PackSumOUT, "Total of all Cells")
        '
        'Label34
        '
        Me.Label34.BackColor = System.Drawing.SystemColors.Window
        Me.Label34.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.Label34.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label34.Location = New System.Drawing.Point(7, 113)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(69, 22)
        Me.Label34.TabIndex = 85
        Me.Label34.Text = "Total ="
        Me.Label34.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip1.SetToolTip(Me.Label34, "Total of all Cells")
        '
        'PackOUT
        '
        Me.PackOUT.BackColor = System.Drawing.SystemColors.Window
        Me.PackOUT.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.PackOUT.ForeColor = System.Drawing.SystemColors.WindowText
        Me.PackOUT.Location = New System.Drawing.Point(83, 135)
        Me.PackOUT.Name = "PackOUT"
        Me.PackOUT.Size = New System.Drawing.Size(124, 22)
        Me.PackOUT.TabIndex = 84
        Me.PackOUT.Text = "0.00 V"
        Me.ToolTip1.SetToolTip(Me.PackOUT, "Direct Reading of Pack Total")
        Me.PackOUT.Visible = False
        '
        'PackLabel
        '
        Me.PackLabel.BackColor = System.Drawing.SystemColors.Window
        Me.PackLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.PackLabel.ForeColor = System.Drawing.SystemColors.WindowText
        Me.PackLabel.Location = New System.Drawing.Point(8, 135)
        Me.PackLabel.Name = "PackLabel"
        Me.PackLabel.Size = New System.Drawing.Size(69, 22)
        Me.PackLabel.TabIndex = 83
        Me.PackLabel.Text = "Pack ="
        Me.PackLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip1.SetToolTip(Me.PackLabel, "Direct Reading of Pack Total")
        Me.PackLabel.Visible = False
        '
        'Battery4OUT
        '
        Me.Battery4OUT.BackColor = System.Drawing.SystemColors.Window
        Me.Battery4OUT.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.Battery4OUT.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Battery4OUT.Location = New System.Drawing.Point(83, 92)
        Me.Battery4OUT.Name = "Battery4OUT"
        Me.Battery4OUT.Size = New System.Drawing.Size(124, 22)
        Me.Battery4OUT.TabIndex = 78
        Me.Battery4OUT.Text = "0.00 V"
        Me.ToolTip1.SetToolTip(Me.Battery4OUT, "Cell Voltage")
        '
        'Batt4Label
        '
        Me.Batt4Label.BackColor = System.Drawing.SystemColors.Window
        Me.Batt4Label.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.Batt4Label.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Batt4Label.Location = New System.Drawing.Point(8, 92)
        Me.Batt4Label.Name = "Batt4Label"
        Me.Batt4Label.Size = New System.Drawing.Size(69, 22)
        Me.Batt4Label.TabIndex = 77
        Me.Batt4Label.Text = "Cell 4 ="
        Me.Batt4Label.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip1.SetToolTip(Me.Batt4Label, "Cell Voltage")
        '
        'Battery3OUT
        '
        Me.Battery3OUT.BackColor = System.Drawing.SystemColors.Window
        Me.Battery3OUT.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.Battery3OUT.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Battery3OUT.Location = New System.Drawing.Point(83, 71)
        Me.Battery3OUT.Name = "Battery3OUT"
        Me.Battery3OUT.Size = New System.Drawing.Size(124, 22)
        Me.Battery3OUT.TabIndex = 76
        Me.Battery3OUT.Text = "0.00 V"
        Me.ToolTip1.SetToolTip(Me.Battery3OUT, "Cell Voltage")
        '
        'Batt3Label
        '
        Me.Batt3Label.BackColor = System.Drawing.SystemColors.Window
        Me.Batt3Label.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.Batt3Label.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Batt3Label.Location = New System.Drawing.Point(8, 71)
        Me.Batt3Label.Name = "Batt3Label"
        Me.Batt3Label.Size = New System.Drawing.Size(69, 22)
        Me.Batt3Label.TabIndex = 75
        Me.Batt3Label.Text = "Cell 3 ="
        Me.Batt3Label.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip1.SetToolTip(Me.Batt3Label, "Cell Voltage")
        '
        'WattsOUT
        '
        Me.WattsOUT.BackColor = System.Drawing.SystemColors.Window
        Me.WattsOUT.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.WattsOUT.ForeColor = System.Drawing.SystemColors.WindowText
        Me.WattsOUT.Location = New System.Drawing.Point(66, 94)
        Me.WattsOUT.Name = "WattsOUT"
        Me.WattsOUT.Size = New System.Drawing.Size(60, 16)
        Me.WattsOUT.TabIndex = 74
        Me.WattsOUT.Text = "0 W"
        Me.ToolTip1.SetToolTip(Me.WattsOUT, "Discharge Watts (Requires External Digital Meter)")
        '
        'Label28
        '
        Me.Label28.BackColor = System.Drawing.SystemColors.Window
        Me.Label28.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.Label28.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label28.Location = New System.Drawing.Point(13, 93)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(50, 16)
        Me.Label28.TabIndex = 73
        Me.Label28.Text = "Watts ="
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip1.SetToolTip(Me.Label28, "Discharge Watts (Requires External Digital Meter)")
        '
        'WattHrOUT
        '
        Me.WattHrOUT.BackColor = System.Drawing.SystemColors.Window
        Me.WattHrOUT.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.WattHrOUT.ForeColor = System.Drawing.SystemColors.WindowText
        Me.WattHrOUT.Location = New System.Drawing.Point(66, 110)
        Me.WattHrOUT.Name = "WattHrOUT"
        Me.WattHrOUT.Size = New System.Drawing.Size(60, 16)
        Me.WattHrOUT.TabIndex = 72
        Me.WattHrOUT.Text = "0 W-hrs"
        Me.ToolTip1.SetToolTip(Me.WattHrOUT, "Discharge Watt-Hrs (Requires External Digital Meter)")
        '
        'Label26
        '
        Me.Label26.BackColor = System.Drawing.SystemColors.Window
        Me.Label26.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.Label26.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label26.Location = New System.Drawing.Point(13, 109)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(50, 16)
        Me.Label26.TabIndex = 71
        Me.Label26.Text = "Watt-hrs ="
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip1.SetToolTip(Me.Label26, "Discharge Watt-Hrs (Requires External Digital Meter)")
        '
        'AmpHrOUT
        '
        Me.AmpHrOUT.BackColor = System.Drawing.SystemColors.Window
        Me.AmpHrOUT.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.AmpHrOUT.ForeColor = System.Drawing.SystemColors.WindowText
        Me.AmpHrOUT.Location = New System.Drawing.Point(66, 78)
        Me.AmpHrOUT.Name = "AmpHrOUT"
        Me.AmpHrOUT.Size = New System.Drawing.Size(60, 16)
        Me.AmpHrOUT.TabIndex = 70
        Me.AmpHrOUT.Text = "0 Ah"
        Me.ToolTip1.SetToolTip(Me.AmpHrOUT, "Discharge Amp Hours (Requires External Digital Meter)")
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.SystemColors.Window
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label16.Location = New System.Drawing.Point(13, 77)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(50, 16)
        Me.Label16.TabIndex = 69
        Me.Label16.Text = "A-hrs ="
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip1.SetToolTip(Me.Label16, "Discharge Amp Hours (Requires External Digital Meter)")
        '
        'Battery2OUT
        '
        Me.Battery2OUT.BackColor = System.Drawing.SystemColors.Window
        Me.Battery2OUT.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.Battery2OUT.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Battery2OUT.Location = New System.Drawing.Point(83, 50)
        Me.Battery2OUT.Name = "Battery2OUT"
        Me.Battery2OUT.Size = New System.Drawing.Size(124, 22)
        Me.Battery2OUT.TabIndex = 64
        Me.Battery2OUT.Text = "0.00 V"
        Me.ToolTip1.SetToolTip(Me.Battery2OUT, "Cell Voltage")
        '
        'Batt2Label
        '
        Me.Batt2Label.BackColor = System.Drawing.SystemColors.Window
        Me.Batt2Label.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.Batt2Label.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Batt2Label.Location = New System.Drawing.Point(8, 50)
        Me.Batt2Label.Name = "Batt2Label"
        Me.Batt2Label.Size = New System.Drawing.Size(69, 22)
        Me.Batt2Label.TabIndex = 63
        Me.Batt2Label.Text = "Cell 2 ="
        Me.Batt2Label.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip1.SetToolTip(Me.Batt2Label, "Cell Voltage")
        '
        'CurrentOUT
        '
        Me.CurrentOUT.BackColor = System.Drawing.SystemColors.Window
        Me.CurrentOUT.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.CurrentOUT.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CurrentOUT.Location = New System.Drawing.Point(83, 179)
        Me.CurrentOUT.Name = "CurrentOUT"
        Me.CurrentOUT.Size = New System.Drawing.Size(126, 22)
        Me.CurrentOUT.TabIndex = 62
        Me.CurrentOUT.Text = "0.00A / 0.00A"
        Me.ToolTip1.SetToolTip(Me.CurrentOUT, "Set Current / Charge Current")
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.SystemColors.Window
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label6.Location = New System.Drawing.Point(-10, 179)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(86, 22)
        Me.Label6.TabIndex = 61
        Me.Label6.Text = "Current ="
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip1.SetToolTip(Me.Label6, "Set Current / Charge Current")
        '
        'Battery1OUT
        '
        Me.Battery1OUT.BackColor = System.Drawing.SystemColors.Window
        Me.Battery1OUT.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.Battery1OUT.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Battery1OUT.Location = New System.Drawing.Point(83, 29)
        Me.Battery1OUT.Name = "Battery1OUT"
        Me.Battery1OUT.Size = New System.Drawing.Size(124, 22)
        Me.Battery1OUT.TabIndex = 60
        Me.Battery1OUT.Text = "0.00 V"
        Me.ToolTip1.SetToolTip(Me.Battery1OUT, "Cell Voltage")
        '
        'Batt1Label
        '
        Me.Batt1Label.BackColor = System.Drawing.SystemColors.Window
        Me.Batt1Label.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.Batt1Label.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Batt1Label.Location = New System.Drawing.Point(8, 29)
        Me.Batt1Label.Name = "Batt1Label"
        Me.Batt1Label.Size = New System.Drawing.Size(69, 22)
        Me.Batt1Label.TabIndex = 59
        Me.Batt1Label.Text = "Cell 1 ="
        Me.Batt1Label.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip1.SetToolTip(Me.Batt1Label, "Cell Voltage")
        '
        'SupplyOUT
        '
        Me.SupplyOUT.BackColor = System.Drawing.SystemColors.Window
        Me.SupplyOUT.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.SupplyOUT.ForeColor = System.Drawing.SystemColors.WindowText
        Me.SupplyOUT.Location = New System.Drawing.Point(83, 6)
        Me.SupplyOUT.Name = "SupplyOUT"
        Me.SupplyOUT.Size = New System.Drawing.Size(71, 22)
        Me.SupplyOUT.TabIndex = 58
        Me.SupplyOUT.Text = "0.0 V"
        Me.ToolTip1.SetToolTip(Me.SupplyOUT, "Supply Voltage")
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.SystemColors.Window
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label8.Location = New System.Drawing.Point(8, 6)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(69, 22)
        Me.Label8.TabIndex = 57
        Me.Label8.Text = "Supply ="
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip1.SetToolTip(Me.Label8, "Supply Voltage")
        '
        'LVinOUT
        '
        Me.LVinOUT.BackColor = System.Drawing.SystemColors.Window
        Me.LVinOUT.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.LVinOUT.ForeColor = System.Drawing.SystemColors.WindowText
        Me.LVinOUT.Location = New System.Drawing.Point(69, 52)
        Me.LVinOUT.Name = "LVinOUT"
        Me.LVinOUT.Size = New System.Drawing.Size(43, 16)
        Me.LVinOUT.TabIndex = 72
        Me.LVinOUT.Text = "0"
        Me.ToolTip1.SetToolTip(Me.LVinOUT, "Power Supply Noise Voltage")
        '
        'Label18
        '
        Me.Label18.BackColor = System.Drawing.SystemColors.Window
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.Label18.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label18.Location = New System.Drawing.Point(3, 52)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(64, 16)
        Me.Label18.TabIndex = 71
        Me.Label18.Text = "Sply Noise ="
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip1.SetToolTip(Me.Label18, "Power Supply Noise Voltage")
        '
        'ModeOUT
        '
        Me.ModeOUT.BackColor = System.Drawing.SystemColors.Window
        Me.ModeOUT.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.ModeOUT.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ModeOUT.Location = New System.Drawing.Point(69, 36)
        Me.ModeOUT.Name = "ModeOUT"
        Me.ModeOUT.Size = New System.Drawing.Size(54, 16)
        Me.ModeOUT.TabIndex = 70
        Me.ModeOUT.Text = "0"
        Me.ToolTip1.SetToolTip(Me.ModeOUT, "Charger Run Mode")
        '
        'Label17
        '
        Me.Label17.BackColor = System.Drawing.SystemColors.Window
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label17.Location = New System.Drawing.Point(28, 36)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(39, 16)
        Me.Label17.TabIndex = 69
        Me.Label17.Text = "Mode ="
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip1.SetToolTip(Me.Label17, "Charger Run Mode")
        '
        'PWMOUT
        '
        Me.PWMOUT.BackColor = System.Drawing.SystemColors.Window
        Me.PWMOUT.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.PWMOUT.ForeColor = System.Drawing.SystemColors.WindowText
        Me.PWMOUT.Location = New System.Drawing.Point(69, 132)
        Me.PWMOUT.Name = "PWMOUT"
        Me.PWMOUT.Size = New System.Drawing.Size(59, 16)
        Me.PWMOUT.TabIndex = 60
        Me.PWMOUT.Text = "0"
        Me.ToolTip1.SetToolTip(Me.PWMOUT, "Buck Boost PWM")
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.SystemColors.Window
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label9.Location = New System.Drawing.Point(14, 132)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(53, 16)
        Me.Label9.TabIndex = 59
        Me.Label9.Text = "PWM ="
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip1.SetToolTip(Me.Label9, "Buck Boost PWM")
        '
        'AmpsADCOUT
        '
        Me.AmpsADCOUT.BackColor = System.Drawing.SystemColors.Window
        Me.AmpsADCOUT.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.AmpsADCOUT.ForeColor = System.Drawing.SystemColors.WindowText
        Me.AmpsADCOUT.Location = New System.Drawing.Point(69, 116)
        Me.AmpsADCOUT.Name = "AmpsADCOUT"
        Me.AmpsADCOUT.Size = New System.Drawing.Size(65, 16)
        Me.AmpsADCOUT.TabIndex = 58
        Me.AmpsADCOUT.Text = "0 / 0"
        Me.ToolTip1.SetToolTip(Me.AmpsADCOUT, "Current Reading / Current Set Point")
        '
        'FinalSecOUT
        '
        Me.FinalSecOUT.BackColor = System.Drawing.SystemColors.Window
        Me.FinalSecOUT.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.FinalSecOUT.Location = New System.Drawing.Point(69, 180)
        Me.FinalSecOUT.Name = "FinalSecOUT"
        Me.FinalSecOUT.Size = New System.Drawing.Size(43, 16)
        Me.FinalSecOUT.TabIndex = 68
        Me.FinalSecOUT.Text = "0"
        Me.ToolTip1.SetToolTip(Me.FinalSecOUT, "Timer for Charge Mode")
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.SystemColors.Window
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(-4, 180)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(70, 16)
        Me.Label11.TabIndex = 67
        Me.Label11.Text = "Mode Timer ="
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip1.SetToolTip(Me.Label11, "Timer for Charge Mode")
        '
        'FirmCheckOUT
        '
        Me.FirmCheckOUT.BackColor = System.Drawing.SystemColors.Window
        Me.FirmCheckOUT.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.FirmCheckOUT.ForeColor = System.Drawing.SystemColors.WindowText
        Me.FirmCheckOUT.Location = New System.Drawing.Point(69, 68)
        Me.FirmCheckOUT.Name = "FirmCheckOUT"
        Me.FirmCheckOUT.Size = New System.Drawing.Size(43, 16)
        Me.FirmCheckOUT.TabIndex = 96
        Me.FirmCheckOUT.Text = "0"
        Me.ToolTip1.SetToolTip(Me.FirmCheckOUT, "Firmware Checksum")
        '
        'Label50
        '
        Me.Label50.BackColor = System.Drawing.SystemColors.Window
        Me.Label50.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.Label50.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label50.Location = New System.Drawing.Point(10, 68)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(57, 16)
        Me.Label50.TabIndex = 95
        Me.Label50.Text = "Firmware ="
        Me.Label50.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip1.SetToolTip(Me.Label50, "Firmware Checksum")
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.SystemColors.Window
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label10.Location = New System.Drawing.Point(13, 61)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(50, 16)
        Me.Label10.TabIndex = 83
        Me.Label10.Text = "Current ="
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip1.SetToolTip(Me.Label10, "Discharge Ams (Requires External Digital Meter)")
        '
        'Status
        '
        Me.Status.BackColor = System.Drawing.SystemColors.Control
        Me.Status.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.Status.Location = New System.Drawing.Point(4, 5)
        Me.Status.Name = "Status"
        Me.Status.Size = New System.Drawing.Size(274, 18)
        Me.Status.TabIndex = 62
        Me.Status.Text = "No Data from 4S Charger"
        Me.Status.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.Status, "Charger Status")
        '
        'MeterCorrection
        '
        Me.MeterCorrection.BackColor = System.Drawing.Color.Red
        Me.MeterCorrection.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.MeterCorrection.ForeColor = System.Drawing.SystemColors.WindowText
        Me.MeterCorrection.Location = New System.Drawing.Point(92, 40)
        Me.MeterCorrection.Name = "MeterCorrection"
        Me.MeterCorrection.Size = New System.Drawing.Size(36, 19)
        Me.MeterCorrection.TabIndex = 81
        Me.MeterCorrection.Text = "1.000"
        Me.MeterCorrection.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.MeterCorrection, "Meter Correction Factor (1.000 = 100%)")
        '
        'MeterOUT
        '
        Me.MeterOUT.BackColor = System.Drawing.SystemColors.Window
        Me.MeterOUT.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.MeterOUT.ForeColor = System.Drawing.SystemColors.WindowText
        Me.MeterOUT.Location = New System.Drawing.Point(66, 62)
        Me.MeterOUT.Name = "MeterOUT"
        Me.MeterOUT.Size = New System.Drawing.Size(60, 16)
        Me.MeterOUT.TabIndex = 80
        Me.MeterOUT.Text = "0 A"
        Me.ToolTip1.SetToolTip(Me.MeterOUT, "Discharge Ams (Requires External Digital Meter)")
        '
        'BatteryNotes
        '
        Me.BatteryNotes.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.BatteryNotes.Location = New System.Drawing.Point(6, 315)
        Me.BatteryNotes.Multiline = True
        Me.BatteryNotes.Name = "BatteryNotes"
        Me.BatteryNotes.ReadOnly = True
        Me.BatteryNotes.Size = New System.Drawing.Size(243, 85)
        Me.BatteryNotes.TabIndex = 71
        Me.BatteryNotes.Text = "Enter Notes Here"
        Me.ToolTip1.SetToolTip(Me.BatteryNotes, "Notes are added to the data file")
        Me.BatteryNotes.Visible = False
        '
        'Data2Found
        '
        Me.Data2Found.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.Data2Found.ForeColor = System.Drawing.Color.ForestGreen
        Me.Data2Found.Location = New System.Drawing.Point(95, 24)
        Me.Data2Found.Name = "Data2Found"
        Me.Data2Found.Size = New System.Drawing.Size(37, 16)
        Me.Data2Found.TabIndex = 84
        Me.Data2Found.Text = "Data.."
        Me.ToolTip1.SetToolTip(Me.Data2Found, "Meter Serial Data Found")
        Me.Data2Found.Visible = False
        '
        'TempOUT
        '
        Me.TempOUT.BackColor = System.Drawing.SystemColors.Window
        Me.TempOUT.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.TempOUT.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TempOUT.Location = New System.Drawing.Point(69, 84)
        Me.TempOUT.Name = "TempOUT"
        Me.TempOUT.Size = New System.Drawing.Size(54, 16)
        Me.TempOUT.TabIndex = 98
        Me.TempOUT.Text = "0"
        Me.ToolTip1.SetToolTip(Me.TempOUT, "Charger Temp")
        '
        'TempLabel
        '
        Me.TempLabel.BackColor = System.Drawing.SystemColors.Window
        Me.TempLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.TempLabel.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TempLabel.Location = New System.Drawing.Point(28, 84)
        Me.TempLabel.Name = "TempLabel"
        Me.TempLabel.Size = New System.Drawing.Size(39, 16)
        Me.TempLabel.TabIndex = 97
        Me.TempLabel.Text = "Temp ="
        Me.TempLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip1.SetToolTip(Me.TempLabel, "Charger Temp")
        '
        'CommNum
        '
        Me.CommNum.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.CommNum.Items.AddRange(New Object() {"Auto", "1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16"})
        Me.CommNum.Location = New System.Drawing.Point(310, 6)
        Me.CommNum.Name = "CommNum"
        Me.CommNum.Size = New System.Drawing.Size(46, 21)
        Me.CommNum.TabIndex = 94
        Me.CommNum.Text = "Auto"
        Me.ToolTip1.SetToolTip(Me.CommNum, "Serial port for data input")
        '
        'Data3Found
        '
        Me.Data3Found.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.Data3Found.ForeColor = System.Drawing.Color.ForestGreen
        Me.Data3Found.Location = New System.Drawing.Point(90, 26)
        Me.Data3Found.Name = "Data3Found"
        Me.Data3Found.Size = New System.Drawing.Size(31, 16)
        Me.Data3Found.TabIndex = 84
        Me.Data3Found.Text = "Data.."
        Me.ToolTip1.SetToolTip(Me.Data3Found, "Meter Serial Data Found")
        Me.Data3Found.Visible = False
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.SystemColors.Window
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label12.Location = New System.Drawing.Point(16, 45)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(50, 16)
        Me.Label12.TabIndex = 83
        Me.Label12.Text = "Temp ="
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip1.SetToolTip(Me.Label12, "Pack Temperature")
        '
        'MeterTempOUT
        '
        Me.MeterTempOUT.BackColor = System.Drawing.SystemColors.Window
        Me.MeterTempOUT.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.MeterTempOUT.ForeColor = System.Drawing.SystemColors.WindowText
        Me.MeterTempOUT.Location = New System.Drawing.Point(68, 45)
        Me.MeterTempOUT.Name = "MeterTempOUT"
        Me.MeterTempOUT.Size = New System.Drawing.Size(50, 16)
        Me.MeterTempOUT.TabIndex = 80
        Me.MeterTempOUT.Text = "0"
        Me.ToolTip1.SetToolTip(Me.MeterTempOUT, "Pack Temperature")
        '
        'Comm3Num
        '
        Me.Comm3Num.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.Comm3Num.Location = New System.Drawing.Point(49, 24)
        Me.Comm3Num.Maximum = New Decimal(New Integer() {8, 0, 0, 0})
        Me.Comm3Num.Name = "Comm3Num"
        Me.Comm3Num.Size = New System.Drawing.Size(35, 19)
        Me.Comm3Num.TabIndex = 79
        Me.ToolTip1.SetToolTip(Me.Comm3Num, "Serial port for data input")
        '
        'Label19
        '
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(9, 24)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(37, 16)
        Me.Label19.TabIndex = 78
        Me.Label19.Text = "Comm:"
        Me.ToolTip1.SetToolTip(Me.Label19, "Serial port for data input")
        '
        'MinMaxOUT
        '
        Me.MinMaxOUT.BackColor = System.Drawing.SystemColors.Window
        Me.MinMaxOUT.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.MinMaxOUT.ForeColor = System.Drawing.SystemColors.WindowText
        Me.MinMaxOUT.Location = New System.Drawing.Point(68, 61)
        Me.MinMaxOUT.Name = "MinMaxOUT"
        Me.MinMaxOUT.Size = New System.Drawing.Size(59, 16)
        Me.MinMaxOUT.TabIndex = 98
        Me.MinMaxOUT.Text = "0 / 0"
        Me.ToolTip1.SetToolTip(Me.MinMaxOUT, "Minimum and Maximum pack temperature")
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.SystemColors.Window
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label14.Location = New System.Drawing.Point(7, 61)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(59, 16)
        Me.Label14.TabIndex = 97
        Me.Label14.Text = "Min / Max ="
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip1.SetToolTip(Me.Label14, "Minimum and Maximum pack temperature")
        '
        'RiseOUT
        '
        Me.RiseOUT.BackColor = System.Drawing.SystemColors.Window
        Me.RiseOUT.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.RiseOUT.ForeColor = System.Drawing.SystemColors.WindowText
        Me.RiseOUT.Location = New System.Drawing.Point(68, 77)
        Me.RiseOUT.Name = "RiseOUT"
        Me.RiseOUT.Size = New System.Drawing.Size(50, 16)
        Me.RiseOUT.TabIndex = 100
        Me.RiseOUT.Text = "0"
        Me.ToolTip1.SetToolTip(Me.RiseOUT, "Temperature Rise")
        '
        'Label23
        '
        Me.Label23.BackColor = System.Drawing.SystemColors.Window
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.Label23.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label23.Location = New System.Drawing.Point(1, 77)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(65, 16)
        Me.Label23.TabIndex = 99
        Me.Label23.Text = "Temp Rise ="
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip1.SetToolTip(Me.Label23, "Temperature Rise")
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.SystemColors.Window
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label7.Location = New System.Drawing.Point(15, 148)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(52, 16)
        Me.Label7.TabIndex = 103
        Me.Label7.Text = "AH32 ="
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip1.SetToolTip(Me.Label7, "Amp Hour Sum (x100)")
        '
        'AH32OUT
        '
        Me.AH32OUT.BackColor = System.Drawing.SystemColors.Window
        Me.AH32OUT.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.AH32OUT.ForeColor = System.Drawing.SystemColors.WindowText
        Me.AH32OUT.Location = New System.Drawing.Point(69, 148)
        Me.AH32OUT.Name = "AH32OUT"
        Me.AH32OUT.Size = New System.Drawing.Size(69, 16)
        Me.AH32OUT.TabIndex = 104
        Me.AH32OUT.Text = "0"
        Me.ToolTip1.SetToolTip(Me.AH32OUT, "Amp Hour Sum (x100)")
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label3.Location = New System.Drawing.Point(11, 270)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(52, 22)
        Me.Label3.TabIndex = 99
        Me.Label3.Text = "Fuel ="
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip1.SetToolTip(Me.Label3, "Fuel Level in Pack")
        '
        'FuelOUT
        '
        Me.FuelOUT.BackColor = System.Drawing.SystemColors.Control
        Me.FuelOUT.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.FuelOUT.ForeColor = System.Drawing.SystemColors.WindowText
        Me.FuelOUT.Location = New System.Drawing.Point(66, 270)
        Me.FuelOUT.Name = "FuelOUT"
        Me.FuelOUT.Size = New System.Drawing.Size(53, 22)
        Me.FuelOUT.TabIndex = 100
        Me.FuelOUT.Text = "0 %"
        Me.ToolTip1.SetToolTip(Me.FuelOUT, "Fuel Level in Pack")
        '
        'Fuel16OUT
        '
        Me.Fuel16OUT.BackColor = System.Drawing.SystemColors.Window
        Me.Fuel16OUT.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.Fuel16OUT.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Fuel16OUT.Location = New System.Drawing.Point(69, 100)
        Me.Fuel16OUT.Name = "Fuel16OUT"
        Me.Fuel16OUT.Size = New System.Drawing.Size(61, 16)
        Me.Fuel16OUT.TabIndex = 106
        Me.Fuel16OUT.Text = "0"
        Me.ToolTip1.SetToolTip(Me.Fuel16OUT, "Fuel Reading Start/Now (0 - 1000)")
        '
        'Label37
        '
        Me.Label37.BackColor = System.Drawing.SystemColors.Window
        Me.Label37.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.Label37.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label37.Location = New System.Drawing.Point(30, 100)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(37, 16)
        Me.Label37.TabIndex = 105
        Me.Label37.Text = "Fuel ="
        Me.Label37.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip1.SetToolTip(Me.Label37, "Fuel Reading Start/Now (0 - 1000)")
        '
        'FuelBar
        '
        Me.FuelBar.Location = New System.Drawing.Point(6, 241)
        Me.FuelBar.Maximum = 1000
        Me.FuelBar.Name = "FuelBar"
        Me.FuelBar.Size = New System.Drawing.Size(349, 23)
        Me.FuelBar.TabIndex = 98
        Me.ToolTip1.SetToolTip(Me.FuelBar, "Fuel Level in Pack")
        '
        'ColdWeatherOUT
        '
        Me.ColdWeatherOUT.BackColor = System.Drawing.SystemColors.Control
        Me.ColdWeatherOUT.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.ColdWeatherOUT.ForeColor = System.Drawing.Color.RoyalBlue
        Me.ColdWeatherOUT.Location = New System.Drawing.Point(43, 294)
        Me.ColdWeatherOUT.Name = "ColdWeatherOUT"
        Me.ColdWeatherOUT.Size = New System.Drawing.Size(111, 19)
        Me.ColdWeatherOUT.TabIndex = 101
        Me.ColdWeatherOUT.Text = "Cold Weather"
        Me.ColdWeatherOUT.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.ColdWeatherOUT, "Charger detected cold weather and reduced voltage")
        Me.ColdWeatherOUT.Visible = False
        '
        'HighTempOUT
        '
        Me.HighTempOUT.BackColor = System.Drawing.SystemColors.Control
        Me.HighTempOUT.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.HighTempOUT.ForeColor = System.Drawing.Color.Red
        Me.HighTempOUT.Location = New System.Drawing.Point(150, 294)
        Me.HighTempOUT.Name = "HighTempOUT"
        Me.HighTempOUT.Size = New System.Drawing.Size(86, 19)
        Me.HighTempOUT.TabIndex = 102
        Me.HighTempOUT.Text = "High Temp"
        Me.HighTempOUT.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.HighTempOUT, "Charger is above 130 deg F.  Amps are reduced.")
        Me.HighTempOUT.Visible = False
        '
        'CellAVGOUT
        '
        Me.CellAVGOUT.BackColor = System.Drawing.SystemColors.Window
        Me.CellAVGOUT.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.CellAVGOUT.Location = New System.Drawing.Point(69, 196)
        Me.CellAVGOUT.Name = "CellAVGOUT"
        Me.CellAVGOUT.Size = New System.Drawing.Size(43, 16)
        Me.CellAVGOUT.TabIndex = 108
        Me.CellAVGOUT.Text = "0 V"
        Me.ToolTip1.SetToolTip(Me.CellAVGOUT, "Average Voltage")
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.SystemColors.Window
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(-4, 196)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(70, 16)
        Me.Label4.TabIndex = 107
        Me.Label4.Text = "CELLAVG ="
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip1.SetToolTip(Me.Label4, "Average Voltage")
        '
        'TimerOUT
        '
        Me.TimerOUT.BackColor = System.Drawing.SystemColors.Control
        Me.TimerOUT.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.TimerOUT.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TimerOUT.Location = New System.Drawing.Point(300, 270)
        Me.TimerOUT.Name = "TimerOUT"
        Me.TimerOUT.Size = New System.Drawing.Size(70, 22)
        Me.TimerOUT.TabIndex = 103
        Me.TimerOUT.Text = "00:00"
        Me.ToolTip1.SetToolTip(Me.TimerOUT, "Charge Time")
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.SystemColors.Control
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label5.Location = New System.Drawing.Point(245, 270)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(52, 22)
        Me.Label5.TabIndex = 104
        Me.Label5.Text = "Time ="
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip1.SetToolTip(Me.Label5, "Charge Time")
        '
        'ChemOUT
        '
        Me.ChemOUT.BackColor = System.Drawing.SystemColors.Control
        Me.ChemOUT.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.ChemOUT.ForeColor = System.Drawing.Color.ForestGreen
        Me.ChemOUT.Location = New System.Drawing.Point(118, 272)
        Me.ChemOUT.Name = "ChemOUT"
        Me.ChemOUT.Size = New System.Drawing.Size(110, 15)
        Me.ChemOUT.TabIndex = 105
        Me.ChemOUT.Text = "LiPo Chemistry 4.2V"
        Me.ChemOUT.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.ChemOUT, "Pack Chemistry")
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Window
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label2.Location = New System.Drawing.Point(-4, 164)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(71, 16)
        Me.Label2.TabIndex = 109
        Me.Label2.Text = "Debug_8 ="
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip1.SetToolTip(Me.Label2, "Amp Hour Sum (x100)")
        '
        'DebugOUT
        '
        Me.DebugOUT.BackColor = System.Drawing.SystemColors.Window
        Me.DebugOUT.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.DebugOUT.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DebugOUT.Location = New System.Drawing.Point(69, 164)
        Me.DebugOUT.Name = "DebugOUT"
        Me.DebugOUT.Size = New System.Drawing.Size(69, 16)
        Me.DebugOUT.TabIndex = 110
        Me.DebugOUT.Text = "0"
        Me.ToolTip1.SetToolTip(Me.DebugOUT, "Amp Hour Sum (x100)")
        '
        'Label47
        '
        Me.Label47.BackColor = System.Drawing.SystemColors.Window
        Me.Label47.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.Label47.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label47.Location = New System.Drawing.Point(-11, 20)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(78, 16)
        Me.Label47.TabIndex = 57
        Me.Label47.Text = "Cells/LCells ="
        Me.Label47.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.SystemColors.Window
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel2.Controls.AddRange(New System.Windows.Forms.Control() {Me.SDCheck, Me.AmpHoursOUT, Me.AhLabel, Me.PackSumOUT, Me.Label34, Me.PackOUT, Me.PackLabel, Me.Battery4OUT, Me.Batt4Label, Me.Battery3OUT, Me.Batt3Label, Me.Battery2OUT, Me.Batt2Label, Me.CurrentOUT, Me.Label6, Me.Battery1OUT, Me.Batt1Label, Me.SupplyOUT, Me.Label8})
        Me.Panel2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Panel2.Location = New System.Drawing.Point(6, 28)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(216, 204)
        Me.Panel2.TabIndex = 60
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem2, Me.MenuItem1, Me.MenuItem3})
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 0
        Me.MenuItem2.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.FileDelete, Me.FileNew, Me.FilePrint, Me.FileSaveAs})
        Me.MenuItem2.Text = "&File"
        '
        'FileDelete
        '
        Me.FileDelete.Index = 0
        Me.FileDelete.Text = "&Delete"
        '
        'FileNew
        '
        Me.FileNew.Index = 1
        Me.FileNew.Text = "&Open/New"
        '
        'FileSaveAs
        '
        Me.FileSaveAs.Index = 3
        Me.FileSaveAs.Text = "&Save As"
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 1
        Me.MenuItem1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.ViewNotes, Me.ViewCalibration, Me.ViewMeter, Me.ViewScript, Me.ViewGraphs, Me.ViewTechnical, Me.ViewTemp, Me.CalAmps})
        Me.MenuItem1.Text = "&View"
        '
        'ViewNotes
        '
        Me.ViewNotes.Index = 0
        Me.ViewNotes.Text = "&Battery Notes"
        '
        'ViewCalibration
        '
        Me.ViewCalibration.Index = 1
        Me.ViewCalibration.Text = "&Calibration Set"
        Me.ViewCalibration.Visible = False
        '
        'ViewMeter
        '
        Me.ViewMeter.Index = 2
        Me.ViewMeter.Text = "&Digital Meter"
        Me.ViewMeter.Visible = False
        '
        'ViewScript
        '
        Me.ViewScript.Index = 3
        Me.ViewScript.Text = "Discharge &Script"
        Me.ViewScript.Visible = False
        '
        'ViewGraphs
        '
        Me.ViewGraphs.Index = 4
        Me.ViewGraphs.Text = "&Graphs"
        '
        'ViewTechnical
        '
        Me.ViewTechnical.Index = 5
        Me.ViewTechnical.Text = "&Technical"
        Me.ViewTechnical.Visible = False
        '
        'ViewTemp
        '
        Me.ViewTemp.Index = 6
        Me.ViewTemp.Text = "T&emperature Meter"
        Me.ViewTemp.Visible = False
        '
        'CalAmps
        '
        Me.CalAmps.Index = 7
        Me.CalAmps.Text = "C&apacity Calibration"
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 2
        Me.MenuItem3.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.HelpAbout, Me.HelpGraphing, Me.HelpInstructions, Me.MenuItem5, Me.HelpUpdate})
        Me.MenuItem3.Text = "&Help"
        '
        'HelpAbout
        '
        Me.HelpAbout.Index = 0
        Me.HelpAbout.Text = "&About"
        '
        'HelpGraphing
        '
        Me.HelpGraphing.Index = 1
        Me.HelpGraphing.Text = "&Graphing"
        '
        'HelpInstructions
        '
        Me.HelpInstructions.Index = 2
        Me.HelpInstructions.Text = "&Instructions"
        '
        'MenuItem5
        '
        Me.MenuItem5.Index = 3
        Me.MenuItem5.Text = "-"
        '
        'HelpUpdate
        '
        Me.HelpUpdate.Index = 4
        Me.HelpUpdate.Text = "&Update Software"
        '
        'Label21
        '
        Me.Label21.BackColor = System.Drawing.SystemColors.Window
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.Label21.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label21.Location = New System.Drawing.Point(9, 1)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(103, 16)
        Me.Label21.TabIndex = 73
        Me.Label21.Text = "Technical"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'MeterPanel
        '
        Me.MeterPanel.BackColor = System.Drawing.SystemColors.Window
        Me.MeterPanel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.MeterPanel.Controls.AddRange(New System.Windows.Forms.Control() {Me.Data2Found, Me.Label10, Me.Label22, Me.MeterCorrection, Me.MeterOUT, Me.Comm2Num, Me.Label30, Me.Label29, Me.Label26, Me.WattsOUT, Me.Label16, Me.WattHrOUT, Me.Label28, Me.AmpHrOUT})
        Me.MeterPanel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.MeterPanel.ForeColor = System.Drawing.SystemColors.WindowText
        Me.MeterPanel.Location = New System.Drawing.Point(219, 270)
        Me.MeterPanel.Name = "MeterPanel"
        Me.MeterPanel.Size = New System.Drawing.Size(136, 134)
        Me.MeterPanel.TabIndex = 70
        Me.MeterPanel.Visible = False
        '
        'Label29
        '
        Me.Label29.BackColor = System.Drawing.SystemColors.Window
        Me.Label29.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.Label29.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label29.Location = New System.Drawing.Point(-4, 1)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(138, 18)
        Me.Label29.TabIndex = 73
        Me.Label29.Text = "Digital Meter"
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'TechPanel
        '
        Me.TechPanel.BackColor = System.Drawing.SystemColors.Window
        Me.TechPanel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.TechPanel.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label2, Me.DebugOUT, Me.CellAVGOUT, Me.Label4, Me.Fuel16OUT, Me.Label37, Me.Label7, Me.AH32OUT, Me.TempOUT, Me.TempLabel, Me.FirmCheckOUT, Me.Label50, Me.Debug1OUT, Me.Label47, Me.Label21, Me.FinalSecOUT, Me.Label11, Me.Label9, Me.AmpsADCOUT, Me.LVinOUT, Me.Label18, Me.ModeOUT, Me.Label17, Me.Label13, Me.PWMOUT})
        Me.TechPanel.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TechPanel.Location = New System.Drawing.Point(230, 28)
        Me.TechPanel.Name = "TechPanel"
        Me.TechPanel.Size = New System.Drawing.Size(125, 214)
        Me.TechPanel.TabIndex = 72
        Me.TechPanel.Visible = False
        '
        'Debug1OUT
        '
        Me.Debug1OUT.BackColor = System.Drawing.SystemColors.Window
        Me.Debug1OUT.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.Debug1OUT.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Debug1OUT.Location = New System.Drawing.Point(69, 20)
        Me.Debug1OUT.Name = "Debug1OUT"
        Me.Debug1OUT.Size = New System.Drawing.Size(56, 16)
        Me.Debug1OUT.TabIndex = 58
        Me.Debug1OUT.Text = "0"
        '
        'OpenDialog
        '
        Me.OpenDialog.CheckFileExists = False
        Me.OpenDialog.DefaultExt = "TXT"
        Me.OpenDialog.Filter = "Text (*.TXT)|*.TXT"
        Me.OpenDialog.Title = "Open/New Data File"
        '
        'SaveDialog
        '
        Me.SaveDialog.Filter = "Text (*.TXT)|*.TXT"
        Me.SaveDialog.OverwritePrompt = False
        Me.SaveDialog.Title = "Save Data File"
        '
        'TempPanel
        '
        Me.TempPanel.BackColor = System.Drawing.SystemColors.Window
        Me.TempPanel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.TempPanel.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label20, Me.RiseOUT, Me.Label23, Me.MinMaxOUT, Me.Label14, Me.Data3Found, Me.Label12, Me.MeterTempOUT, Me.Comm3Num, Me.Label19})
        Me.TempPanel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.TempPanel.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TempPanel.Location = New System.Drawing.Point(8, 297)
        Me.TempPanel.Name = "TempPanel"
        Me.TempPanel.Size = New System.Drawing.Size(126, 99)
        Me.TempPanel.TabIndex = 95
        Me.TempPanel.Visible = False
        '
        'Label20
        '
        Me.Label20.BackColor = System.Drawing.SystemColors.Window
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.Label20.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label20.Location = New System.Drawing.Point(14, 2)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(101, 18)
        Me.Label20.TabIndex = 73
        Me.Label20.Text = "Thermometer"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'TextEdit
        '
        Me.TextEdit.Enabled = False
        Me.TextEdit.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.TextEdit.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.TextEdit.Location = New System.Drawing.Point(6, 294)
        Me.TextEdit.Name = "TextEdit"
        Me.TextEdit.Size = New System.Drawing.Size(33, 21)
        Me.TextEdit.TabIndex = 97
        Me.TextEdit.Text = "Edit"
        Me.TextEdit.Visible = False
        '
        'FilePrint
        '
        Me.FilePrint.Index = 2
        Me.FilePrint.Text = "&Print"
        '
        'MainForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(4, 10)
        Me.ClientSize = New System.Drawing.Size(362, 411)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label5, Me.TimerOUT, Me.TechPanel, Me.FuelOUT, Me.Label3, Me.FuelBar, Me.TextEdit, Me.CommNum, Me.Panel2, Me.Status, Me.Label1, Me.TempPanel, Me.ColdWeatherOUT, Me.MeterPanel, Me.BatteryNotes, Me.ChemOUT, Me.HighTempOUT})
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Menu = Me.MainMenu1
        Me.Name = "MainForm"
        Me.Text = "Charger 4S"
        CType(Me.Comm2Num, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Comm3Num, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.MeterPanel.ResumeLayout(False)
        Me.TechPanel.ResumeLayout(False)
        Me.TempPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
