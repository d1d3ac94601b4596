' Test helpers: the viewer as MainForm.Main builds it, reached by reflection where its members are
' private, with settings and the data file in a folder of the test's own.
Imports System.Collections.Generic
Imports System.Diagnostics
Imports System.IO
Imports System.Reflection
Imports CHG4S

Friend Class Viewer
    Implements IDisposable
    Private Const Flags As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public
    Public ReadOnly Form As MainForm
    Public ReadOnly Folder As String

    Private ReadOnly Pairs As New List(Of Process)

    Public Sub New(ParamArray Settings() As String)
        Me.New(New Integer() {}, Settings)
    End Sub

    ''' <summary>Clears the viewer's settings, points the data file and the serial ports into a new
    ''' folder, makes a socat pseudo-terminal pair for each of Ports, saves Settings (name, value
    ''' pairs), then creates and shows MainForm as Main does. Its timers are stopped: Tick and
    ''' Read run them.</summary>
    Public Sub New(ByVal Ports() As Integer, ParamArray Settings() As String)
        Folder = Path.Combine(Path.GetTempPath(), "chg4s-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Folder)
        Environment.SetEnvironmentVariable("CHG4S_COMPORTS", Path.Combine(Folder, "COM{0}"))
        For Each N As Integer In Ports
            Pairs.Add(Process.Start("socat", String.Format("pty,raw,echo=0,link={0}/COM{1} pty,raw,echo=0,link={0}/dev{1}", Folder, N)))
            For K As Integer = 1 To 50
                If File.Exists(Path.Combine(Folder, "COM" & N)) AndAlso File.Exists(Path.Combine(Folder, "dev" & N)) Then Exit For
                Threading.Thread.Sleep(100)
            Next
        Next
        Try
            DeleteSetting("CHG4S Viewer")
        Catch ex As Exception
        End Try
        SaveSetting("CHG4S Viewer", "config", "Data File", DataFile)
        For K As Integer = 0 To Settings.Length - 2 Step 2
            SaveSetting("CHG4S Viewer", "config", Settings(K), Settings(K + 1))
        Next
        Form = New MainForm
        Form.Show()
        Item("Timer1.Enabled") = False
        Item("ComTimer.Enabled") = False
        Pump()
    End Sub

    ''' <summary>The device end of port N's pair, where the test writes what the device sends and
    ''' reads what the viewer sends back.</summary>
    Public Function Device(ByVal N As Integer) As FileStream
        Return New FileStream(Path.Combine(Folder, "dev" & N), FileMode.Open, FileAccess.ReadWrite, FileShare.ReadWrite, 1)
    End Function

    ''' <summary>Runs ComTimer_Tick, as its timer would, until Done or two seconds pass.</summary>
    Public Sub Read(ByVal Done As Func(Of Boolean))
        Dim Limit As Date = Now.AddSeconds(2)
        Do
            [Call]("ComTimer_Tick", Form, EventArgs.Empty)
            If Done() Then Return
            Threading.Thread.Sleep(20)
        Loop While Now < Limit
    End Sub

    Public ReadOnly Property DataFile As String
        Get
            Return Path.Combine(Folder, "data.TXT")
        End Get
    End Property

    ''' <summary>A field or property of the form, or of an object reached from it by a dotted
    ''' name such as "ScriptWin.ErrorOUT".</summary>
    Default Public Property Item(ByVal Name As String) As Object
        Get
            Dim Target As Object = Form
            For Each Part As String In Name.Split("."c)
                Target = GetMember(Target, Part)
            Next
            Return Target
        End Get
        Set(ByVal Value As Object)
            Dim Dot As Integer = Name.LastIndexOf("."c)
            Dim Target As Object = If(Dot < 0, Form, Item(Name.Substring(0, Dot)))
            Dim Member As String = Name.Substring(Dot + 1)
            Dim F As FieldInfo = Target.GetType().GetField(Member, Flags)
            If F IsNot Nothing Then
                F.SetValue(Target, Convert.ChangeType(Value, F.FieldType))
            Else
                Dim P As PropertyInfo = Target.GetType().GetProperty(Member, Flags)
                P.SetValue(Target, Convert.ChangeType(Value, P.PropertyType), Nothing)
            End If
        End Set
    End Property

    Private Shared Function GetMember(ByVal Target As Object, ByVal Name As String) As Object
        Dim F As FieldInfo = Target.GetType().GetField(Name, Flags)
        If F IsNot Nothing Then Return F.GetValue(Target)
        Return Target.GetType().GetProperty(Name, Flags).GetValue(Target, Nothing)
    End Function

    ''' <summary>Calls a method of the form, private or not.</summary>
    Public Function [Call](ByVal Name As String, ParamArray Args() As Object) As Object
        Return GetType(MainForm).GetMethod(Name, Flags).Invoke(Form, Args)
    End Function

    ''' <summary>One second of the viewer's clock: Timer1_Tick, as its timer would run it.</summary>
    Public Sub Tick(Optional ByVal Count As Integer = 1)
        For K As Integer = 1 To Count
            [Call]("Timer1_Tick", Form, EventArgs.Empty)
        Next
    End Sub

    ''' <summary>A frame as ComTimer_Tick hands on a valid one: ConvertData, then UpdateViewer.</summary>
    Public Sub Receive(ByVal Data As String)
        [Call]("ConvertData", Data, False)
        [Call]("UpdateViewer")
    End Sub

    Public Sub Click(ByVal Name As String)
        Dim Target As Object = Item(Name)
        If TypeOf Target Is MenuItem Then CType(Target, MenuItem).PerformClick() Else CType(Target, Button).PerformClick()
        Pump()
    End Sub

    Public Function Text(ByVal Name As String) As String
        Return CType(Item(Name), Control).Text
    End Function

    ''' <summary>Runs Action and answers the modal boxes it opens from a timer, as a user would:
    ''' types FileName into a file dialog's name box, then clicks the button labelled Button.
    ''' Returns the texts of the message boxes answered.</summary>
    Public Shared Function Answer(ByVal Button As String, ByVal Action As Action, Optional ByVal FileName As String = Nothing) As List(Of String)
        Dim Seen As New List(Of String)
        Dim T As New Timer With {.Interval = 50}
        AddHandler T.Tick,
            Sub()
                For Each Box As Form In New ArrayList(Application.OpenForms)
                    If Not Box.Modal Then Continue For
                    Dim Message As FieldInfo = Box.GetType().GetField("msgbox_text", Flags)
                    If Message IsNot Nothing Then Seen.Add(CStr(Message.GetValue(Box)))
                    For Each C As Control In Box.Controls
                        If FileName IsNot Nothing AndAlso TypeOf C Is ComboBox AndAlso CType(C, ComboBox).DropDownStyle = ComboBoxStyle.DropDown Then C.Text = FileName
                    Next
                    For Each C As Control In Box.Controls
                        If TypeOf C Is Button AndAlso C.Text.Replace("&", "") = Button Then CType(C, Button).PerformClick()
                    Next
                Next
            End Sub
        T.Start()
        Try
            Action()
        Finally
            T.Stop()
        End Try
        Return Seen
    End Function

    Public Shared Sub Pump()
        For K As Integer = 1 To 5
            Application.DoEvents()
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Form.Close()
        Pump()
        For Each Pair As Process In Pairs
            Pair.Kill()
        Next
        Try
            Directory.Delete(Folder, True)
        Catch ex As Exception
        End Try
    End Sub
End Class

Friend Module Frames
    ''' <summary>Calls a function of the viewer's Conversions module, which its forms share.</summary>
    Public Function Conversions(ByVal Name As String, ByVal ParamArray Args() As Object) As Object
        Return GetType(MainForm).Assembly.GetType("CHG4S.Conversions").GetMethod(Name).Invoke(Nothing, Args)
    End Function

    ''' <summary>A charger frame of 116 hex characters as ConvertData reads it: each field is a
    ''' (1-based position, width, value) triple; unnamed fields are 0, except a firmware version of
    ''' 300 and a supply of 11.8 V on both inputs, so the frame validates.</summary>
    Public Function Frame(ByVal ParamArray Fields() As Integer) As String
        Dim Text As New System.Text.StringBuilder(New String("0"c, 116))
        For Each List() As Integer In {New Integer() {1, 4, 300, 57, 4, 500, 61, 4, 500}, Fields}
            For K As Integer = 0 To List.Length - 3 Step 3
                Text.Remove(List(K) - 1, List(K + 1)).Insert(List(K) - 1, List(K + 2).ToString("X" & List(K + 1)))
            Next
        Next
        Return Text.ToString()
    End Function

    ' Field positions, from ConvertData.
    Public Const Version As Integer = 1, B1 As Integer = 5, B2 As Integer = 9, B3 As Integer = 13, B4 As Integer = 17
    Public Const LCells As Integer = 21, Debug As Integer = 23, Batt As Integer = 25, BP1 As Integer = 31
    Public Const AmpsADC As Integer = 37, PWM As Integer = 41, Mode As Integer = 45, Cells As Integer = 47
    Public Const ErrorCode As Integer = 51, CSET As Integer = 53, HVin As Integer = 61
    Public Const ShuntTemp As Integer = 65, ChargeSec As Integer = 69, AH32L As Integer = 81, CellAvg As Integer = 89
    Public Const Fuel As Integer = 93, StartFuel As Integer = 97, AvgAmps As Integer = 101
    Public Const FlashAddr As Integer = 105, FlashData As Integer = 109, Flags1 As Integer = 113, Flags2 As Integer = 115

    ' Three cells fast charging.
    Public ReadOnly Charging As String = Frame(Mode, 2, 6, Cells, 2, 3, B1, 4, 850, B2, 4, 852, B3, 4, 848,
        CSET, 4, 328, AvgAmps, 4, 320, AH32L, 4, 36000, Fuel, 4, 725)

    ' Display bytes of the digits 0 to 9 as MeterDigit decodes them; adding 8 sets the point.
    Public ReadOnly Digit() As Integer = {&HD7, &H50, &HB5, &HF1, &H72, &HE3, &HE7, &H51, &HF7, &HF3}

    ''' <summary>A meter or thermometer packet: the bytes, then 57 plus their sum, modulo 256.</summary>
    Public Function Packet(ByVal ParamArray Bytes() As Integer) As Byte()
        Dim Sum As Integer = 57
        For Each B As Integer In Bytes
            Sum += B
        Next
        Dim Result As New List(Of Byte)(Array.ConvertAll(Bytes, Function(B) CByte(B)))
        Result.Add(CByte(Sum Mod 256))
        Return Result.ToArray()
    End Function
End Module
