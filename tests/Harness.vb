' Test helpers: the viewer as MainForm.Main builds it, reached by reflection where its members are
' private, with settings and the data file in a folder of the test's own.
Imports System.IO
Imports System.Reflection
Imports CHG4S

Friend Class Viewer
    Implements IDisposable
    Private Const Flags As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public
    Public ReadOnly Form As MainForm
    Public ReadOnly Folder As String

    ''' <summary>Clears the viewer's settings, points the data file into a new folder, then
    ''' creates and shows MainForm. Settings given as name, value pairs are saved first.</summary>
    Public Sub New(ParamArray Settings() As String)
        Folder = Path.Combine(Path.GetTempPath(), "chg4s-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Folder)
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
        Pump()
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

    Public Function Text(ByVal Name As String) As String
        Return CType(Item(Name), Control).Text
    End Function

    Public Shared Sub Pump()
        For K As Integer = 1 To 5
            Application.DoEvents()
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Form.Close()
        Pump()
        Try
            Directory.Delete(Folder, True)
        Catch ex As Exception
        End Try
    End Sub
End Class
