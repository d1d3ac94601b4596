' Declares the fields of MainForm, a Windows Forms window: the designer-built controls, a set of
' fixed constants, and the mutable state the form keeps between events. Because the class is
' Partial, every other Partial MainForm declaration compiles into this same class and reads and
' writes these fields directly, so they serve as shared state for all of its handlers. No field
' here has an initialiser, so each starts at its type's default: zero for numbers, False for
' Booleans, and Nothing for strings, streams and the Graphics object.
Imports System.IO
Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "
    ''' <summary>
    ''' WithEvents lets a method subscribe with a Handles clause, and assigning a new control to the
    ''' field moves those subscriptions to the new object. Friend makes each control reachable from
    ''' anywhere in the assembly, not only from this form.
    ''' </summary>
    Friend WithEvents ViewNotes As System.Windows.Forms.MenuItem
    Friend WithEvents BatteryNotes As System.Windows.Forms.TextBox
    Friend WithEvents MeterCorrection As System.Windows.Forms.TextBox
    Friend WithEvents WattHrOUT As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents WattsOUT As System.Windows.Forms.Label
    Friend WithEvents MeterOUT As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Battery3OUT As System.Windows.Forms.Label
    Friend WithEvents Battery4OUT As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents PackOUT As System.Windows.Forms.Label
    Friend WithEvents PackSumOUT As System.Windows.Forms.Label
    Friend WithEvents Label34 As System.Windows.Forms.Label
    ''' <summary>
    ''' The port selectors use two kinds of control: NumericUpDown.Value is a Decimal, while the
    ''' ComboBox CommNum yields text or an index, so each needs its own conversion before it is used
    ''' as a number.
    ''' </summary>
    Friend WithEvents Comm2Num As System.Windows.Forms.NumericUpDown
    Friend WithEvents Debug1OUT As System.Windows.Forms.Label
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents SDCheck As System.Windows.Forms.CheckBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents FirmCheckOUT As System.Windows.Forms.Label
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents MeterPanel As System.Windows.Forms.Panel
    Friend WithEvents FileDelete As System.Windows.Forms.MenuItem
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents ViewTechnical As System.Windows.Forms.MenuItem
    Friend WithEvents ViewMeter As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents HelpAbout As System.Windows.Forms.MenuItem
    Friend WithEvents ViewCalibration As System.Windows.Forms.MenuItem
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents AmpHrOUT As System.Windows.Forms.Label
    Friend WithEvents Data2Found As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents LVinOUT As System.Windows.Forms.Label
    Friend WithEvents FileNew As System.Windows.Forms.MenuItem
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents ModeOUT As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    ''' <summary>
    ''' Both file dialogs are reused for every open or save, so any filter or initial directory set
    ''' on them carries over to the next time they are shown.
    ''' </summary>
    Friend WithEvents OpenDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents FinalSecOUT As System.Windows.Forms.Label
    Friend WithEvents Status As System.Windows.Forms.Label
    Friend WithEvents Battery1OUT As System.Windows.Forms.Label
    Friend WithEvents Battery2OUT As System.Windows.Forms.Label
    Friend WithEvents TempOUT As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents PWMOUT As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents TempLabel As System.Windows.Forms.Label
    Friend WithEvents AmpsADCOUT As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents CurrentOUT As System.Windows.Forms.Label
    Friend WithEvents HelpInstructions As System.Windows.Forms.MenuItem
    Friend WithEvents SupplyOUT As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents HelpGraphing As System.Windows.Forms.MenuItem
    Friend WithEvents Label1 As System.Windows.Forms.Label
    ''' <summary>
    ''' A Windows Forms Timer raises Tick on the UI thread, so its handlers never run at the same
    ''' time as a control event and can change these fields without locking. A Tick that runs long
    ''' delays every other UI event.
    ''' </summary>
    Friend WithEvents ComTimer As System.Windows.Forms.Timer
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Batt4Label As System.Windows.Forms.Label
    Friend WithEvents Batt3Label As System.Windows.Forms.Label
    Friend WithEvents Batt2Label As System.Windows.Forms.Label
    Friend WithEvents Batt1Label As System.Windows.Forms.Label
    Friend WithEvents PackLabel As System.Windows.Forms.Label
    Friend WithEvents CommNum As System.Windows.Forms.ComboBox
    Friend WithEvents FileSaveAs As System.Windows.Forms.MenuItem
    Friend WithEvents SaveDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents DebugOUT As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ChemOUT As System.Windows.Forms.Label
    Friend WithEvents FilePrint As System.Windows.Forms.MenuItem
    Friend WithEvents ViewScript As System.Windows.Forms.MenuItem
    Friend WithEvents ViewGraphs As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents TimerOUT As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents HelpUpdate As System.Windows.Forms.MenuItem
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents CellAVGOUT As System.Windows.Forms.Label
    Friend WithEvents HighTempOUT As System.Windows.Forms.Label
    Friend WithEvents ColdWeatherOUT As System.Windows.Forms.Label
    Friend WithEvents AhLabel As System.Windows.Forms.Label
    ''' <summary>
    ''' MainMenu and MenuItem are the older Windows Forms menu classes, so items are handled through
    ''' MenuItem.Click rather than the ToolStrip events.
    ''' </summary>
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents AmpHoursOUT As System.Windows.Forms.Label
    Friend WithEvents Fuel16OUT As System.Windows.Forms.Label
    Friend WithEvents TempPanel As System.Windows.Forms.Panel
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents FuelOUT As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Data3Found As System.Windows.Forms.Label
    ''' <summary>
    ''' ProgressBar.Value must stay between Minimum and Maximum; setting it outside that range
    ''' throws ArgumentOutOfRangeException, so values must be clamped before they are assigned.
    ''' </summary>
    Friend WithEvents FuelBar As System.Windows.Forms.ProgressBar
    Friend WithEvents AH32OUT As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents TechPanel As System.Windows.Forms.Panel
    Friend WithEvents TextEdit As System.Windows.Forms.Button
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Comm3Num As System.Windows.Forms.NumericUpDown
    Friend WithEvents RiseOUT As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents MinMaxOUT As System.Windows.Forms.Label
    Friend WithEvents MeterTempOUT As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents ViewTemp As System.Windows.Forms.MenuItem
    Friend WithEvents CalAmps As System.Windows.Forms.MenuItem
    Friend WithEvents Label20 As System.Windows.Forms.Label

    ''' <summary>
    ''' In the standard designer pattern, non-visual components such as the timers and the tooltip
    ''' are added to this container, so disposing it also disposes them.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

#End Region

#Region " Global Constants "

    ''' <summary>
    ''' Const fields without an access modifier are Private, and their values are copied into each
    ''' place they are used at compile time, so changing one takes effect only after a rebuild.
    ''' </summary>
    Const ViewerVersion As Double = 4.1
    Const MaxAMPSDEC As Integer = 624 '(700 amps = 3.3V, 1023 = 5V) --> 521 = 3.3V/500amps, 625=600amps, (~1.2V = ~100amps?)
    Const HADC As Double = 24.15 '(12.5/14.1=Vout/Vin, Ohms Law - On 24V devices)
    ''' <summary>
    ''' Declared as Double, so any arithmetic that mixes it with Integer readings is done in Double.
    ''' </summary>
    Const BADCMult As Double = 4.561
#End Region

#Region " Global Variables "
    ''' <summary>
    ''' Raw readings are kept as Integer, separate from the Single fields further down that hold the
    ''' values derived from them.
    ''' </summary>
    Private PotADC As Integer
    Private BattADC As Integer
    Private LVinADC As Integer
    Private HVinADC As Integer
    Private B1ADC As Integer
    Private B2ADC As Integer
    Private B3ADC As Integer
    Private B4ADC As Integer
    Private B5ADC As Integer
    Private B6ADC As Integer
    Private AmpsADC As Integer '1 Second Amps (contains interupts)
    Private AvgAmpsADC As Integer
    Private PWM As Integer
    Private CSET As Integer
    Private ChargeCycles As Integer
    Private BP1PWM As Integer
    Private BP2PWM As Integer
    Private BP3PWM As Integer
    Private BP4PWM As Integer
    Private BP5PWM As Integer
    Private BP6PWM As Integer
    Private ChargeSEC As Integer
    Private Cell1CAPh As Integer
    Private Cell2CAPh As Integer
    Private Cell3CAPh As Integer
    Private Cell4CAPh As Integer
    Private Cell5CAPh As Integer
    Private Cell6CAPh As Integer
    Private Ref41ADC As Integer
    Private ShuntTempADC As Integer
    Private Fuel16 As Integer
    Private StartFuel16 As Integer
    ''' <summary>
    ''' These six are Long while the matching Cell1CAPh to Cell6CAPh are Integer, so copying one
    ''' into the other type needs an explicit conversion when Option Strict is on.
    ''' </summary>
    Private Cell1CAPl As Long
    Private Cell2CAPl As Long
    Private Cell3CAPl As Long
    Private Cell4CAPl As Long
    Private Cell5CAPl As Long
    Private Cell6CAPl As Long
    ''' <summary>
    ''' Boolean flags start False, so any test on them before they are first set takes the False
    ''' branch.
    ''' </summary>
    Private CHGEnable As Boolean
    Private ValidData As Boolean
    Private HighTemp As Boolean
    Private ColdWeather As Boolean
    Private ReduceAmps As Boolean
    ''' <summary>
    ''' Single keeps about seven significant digits, so values that are summed over time lose their
    ''' small fractions once the total grows large.
    ''' </summary>
    Private SetAmps As Single
    Private VoltsIN As Single
    Private VoltsBatt As Single
    Private VoltsSum As Single
    Private VoltsCellAVG As Single
    Private LVoltsIN As Single
    Private HVoltsIN As Single
    Private B1Volts As Single
    Private B2Volts As Single
    Private B3Volts As Single
    Private B4Volts As Single
    Private B5Volts As Single
    Private B6Volts As Single
    Private Amps As Single
    Private Watts As Single
    ''' <summary>
    ''' A Single counter counts exactly only up to 16,777,216; beyond that, adding 1 no longer
    ''' changes the stored value.
    ''' </summary>
    Private OutputLineCNT As Single
    Private GraphRefreshCNT As Single
    Private AmpHours As Single
    Private AmpHoursIN As Single
    Private WattHours As Single
    Private ChgLoadAmps As Single
    ''' <summary>
    ''' Short holds -32768 to 32767. Under VB's default integer overflow checking, incrementing one
    ''' of these counters past 32767 throws OverflowException instead of wrapping around.
    ''' </summary>
    Private Mode As Short
    Private LastMode As Short
    Private ErrorCode As Short
    Private CELLS As Short
    Private LCELLS As Short
    Private Debug4 As Short
    Private EEPromCNT As Short
    Private Debug1 As Integer
    Private Debug2 As Integer
    Private Debug3 As Integer
    Private CellAVG As Integer
    Private TFlashAddr As Integer
    Private TFlashData As Integer
    Private OutputLineNoteCNT As Short
    Private SkipLineCNT As Short
    Private Version As Short
    ''' <summary>
    ''' DFile defaults to Nothing, not an empty string, so checking it with String.IsNullOrEmpty
    ''' covers both cases before it is used as a path.
    ''' </summary>
    Private DFile As String
    Private StartupDone As Boolean
    Private ShowTechnical As Boolean
    Private ShowInstructions As Boolean
    ''' <summary>
    ''' GraphBusy, SavingFile and the Show flags below are ordinary fields with no locking, which is
    ''' consistent with their being set and read only on the UI thread.
    ''' </summary>
    Private GraphBusy As Boolean
    Private Cell1Ah As Single
    Private Cell2Ah As Single
    Private Cell3Ah As Single
    Private Cell4Ah As Single
    Private Cell5Ah As Single
    Private Cell6Ah As Single
    Private Cell1AhCal As Single
    Private Cell2AhCal As Single
    Private Cell3AhCal As Single
    Private Cell4AhCal As Single
    Private Cell5AhCal As Single
    Private Cell6AhCal As Single
    ''' <summary>
    ''' NoDataCNT, TempNoDataCNT and MeterNoDataCNT are Short as well, so the overflow limit above
    ''' applies to them if they are increased without bound.
    ''' </summary>
    Private NoDataCNT As Short
    Private NotChargeCNT As Short
    Private ScanPort As Short
    Private ScanDelay As Short
    Private NotesSavedCNT As Short
    Private DataFound As Boolean
    Private SavingFile As Boolean
    Private AH32_H As Integer
    Private AH32_L As Integer
    Private ChargeTimer As Integer
    Private DschAmpsShown As Boolean
    Private DischargeDone As Boolean
    Private InterfaceWarning As Boolean
    ''' <summary>
    ''' Dim at class level declares a Private field, the same as the Private declarations around it.
    ''' </summary>
    Dim LastCommPort As Short
    Dim GoodFrames As Integer
    Dim BadFrames As Integer
    Dim BadFrames2 As Integer
    'Current Calibration, (24v = 1%):  0.7%=0.9%=0.89:0.57%=0.7%=0.85:  0.9=1.08=1.06:  1.04:1.12=1.25:  OLD: SGL=0.71%:  DBL=1.40%  *** Adj Coeff = 1.00 ***
    Const BpAmps1of6 As Double = 0.85 '750X=.83, 4S=.97(pen .84)
    ''' <summary>
    ''' These ten constants are Private Double values, substituted at compile time like the other
    ''' constants.
    ''' </summary>
    Const BpAmps2of6 As Double = 0.89 '750X=.82, 4S=.87(pen .80)
    Const BpAmps3of6 As Double = 0.87 '750X=.80, 4S=.94(pen .74)
    Const BpAmps4of6 As Double = 1.04 '750X=1.03, 4S=1.20(pen - )
    Const BpAmps5of6 As Double = 1.12 '750X=1.12, 4S=1.25(pen 1.46/1.247)
    Const BpAmps6of6 As Double = 1.325 '750X=1.24, 4S=1.386(pen 1.473/1.33)
    Const BpAmps2of2 As Double = 0.5
    Const BpAmps3of3 As Double = 0.68 '(0.70/0.73)
    Const BpAmps4of4 As Double = 0.86 '(0.80/0.90/.905)
    Const BpAmps5of5 As Double = 1.06 '(0.95/1.03/.995)

    ''' <summary>
    ''' There are two separate sets of FileStream, StreamWriter and StreamReader fields (CFS/CSW/CSR
    ''' here and FS/SW/SR below). By default, closing a StreamWriter or StreamReader also closes the
    ''' FileStream beneath it, and a writer's buffered text reaches the file only when it is flushed
    ''' or closed.
    ''' </summary>
    Private CFS As FileStream
    Private CSW As StreamWriter
    Private CSR As StreamReader
    Private FileisOpen As Boolean
    ''' <summary>
    ''' Short position fields hold values from -32768 to 32767.
    ''' </summary>
    Private MeterPosition As Short
    Private TempPosition As Short
    Private MeterAmps As Single
    Private MeterTemp As Single
    Private MinTemp As Single
    Private MaxTemp As Single
    Private RiseTemp As Single
    Private MeterFound As Boolean
    Private TempFound As Boolean
    Private AmpsSumCleared As Boolean
    Private ChgTimerCleared As Boolean
    Private StartResetCNT As Short
    Private TempNoDataCNT As Short
    Private MeterNoDataCNT As Short
    ''' <summary>
    ''' Two Single accumulators sit side by side, so the precision limit noted above applies to both
    ''' as they grow.
    ''' </summary>
    Private AmpsxAmpsSum As Single
    Private AmpsSum As Single
    Private InternalResistance As Single
    Private AmpsSecCNT As Integer

    ''' <summary>
    ''' A Graphics object obtained from a control must be disposed after use, and what it draws is
    ''' lost when the control next repaints.
    ''' </summary>
    Private g As System.Drawing.Graphics
    ''' <summary>
    ''' String fields start as Nothing; string concatenation treats Nothing as empty text, but
    ''' calling a method such as Length on Nothing throws NullReferenceException.
    ''' </summary>
    Private instream As String
    Private instream2 As String
    Private lastbuff As String
    Private firstbuff As String
    Private oldfirstbuff As String
    ''' <summary>
    ''' Like CFS/CSW/CSR, these stream fields start as Nothing and must be checked before they are
    ''' closed or written to.
    ''' </summary>
    Private FS As FileStream
    Private SW As StreamWriter
    Private SR As StreamReader

    ''' <summary>
    ''' Each of these five Booleans is a separate flag starting False, one per named window.
    ''' </summary>
    Private ShowGraphsWin As Boolean
    Private ShowAboutWin As Boolean
    Private ShowCalibrateAmpsWin As Boolean
    Private ShowCalibrationWin As Boolean
    Private ShowScriptWin As Boolean

#End Region

End Class
