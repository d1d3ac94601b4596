' Stand-in for ACOMPORTLib.ComPort, the COM serial-port component the viewer was written against,
' which cannot be had here. It has only the members the viewer calls and hands them on to
' System.IO.Ports.SerialPort. Port N is the device named by the environment setting
' CHG4S_COMPORTS, a pattern such as /tmp/chg4s/COM{0} (default COM{0}). Where SerialPort cannot
' open a device that exists (Mono's cannot set DTR on a pseudo terminal), the device is read and
' written as a plain stream, a background reader filling the buffer that ReadString and ReadByte
' drain.
Imports System.Collections.Generic
Imports System.IO
Imports System.IO.Ports
Imports System.Text
Imports System.Threading

Public Class ComPort
    Public PortID As Integer
    Public LastError As Integer
    Public BaudRate As Integer = 9600
    Public Parity As Integer
    Public StopBits As Integer = 1
    Public DataBits As Integer = 8
    Public ComTimeout As Integer

    Private Port As SerialPort
    Private InStream As FileStream
    Private OutStream As FileStream
    Private ReadOnly Buffer As New Queue(Of Byte)
    ' Devices held open by any port, for a COM port can be opened only once at a time.
    Private Shared ReadOnly Held As New HashSet(Of String)
    Private Device As String

    Public ReadOnly Property IsOpened As Boolean
        Get
            Return Port IsNot Nothing OrElse OutStream IsNot Nothing
        End Get
    End Property

    Private Function DeviceName() As String
        Dim Pattern As String = Environment.GetEnvironmentVariable("CHG4S_COMPORTS")
        If String.IsNullOrEmpty(Pattern) Then Pattern = "COM{0}"
        Return String.Format(Pattern, PortID)
    End Function

    Public Sub Open()
        Close()
        Dim Name As String = DeviceName()
        SyncLock Held
            If Not Held.Add(Name) Then
                LastError = 5
                Return
            End If
        End SyncLock
        Device = Name
        Try
            Port = New SerialPort(Name, BaudRate, CType(Parity, IO.Ports.Parity), DataBits, CType(StopBits, IO.Ports.StopBits))
            Port.Encoding = Encoding.GetEncoding(28591)
            Port.Open()
            LastError = 0
            Return
        Catch ex As Exception
            Port = Nothing
        End Try
        Try
            InStream = New FileStream(Name, FileMode.Open, FileAccess.Read, FileShare.ReadWrite, 1)
            OutStream = New FileStream(Name, FileMode.Open, FileAccess.Write, FileShare.ReadWrite, 1)
            Dim Reader As New Thread(AddressOf ReadLoop)
            Reader.IsBackground = True
            Reader.Start(InStream)
            LastError = 0
        Catch ex As Exception
            Close()
            LastError = 2
        End Try
    End Sub

    Private Sub ReadLoop(ByVal Source As Object)
        Dim Stream As FileStream = CType(Source, FileStream)
        Dim Chunk(255) As Byte
        Try
            Do
                Dim Count As Integer = Stream.Read(Chunk, 0, Chunk.Length)
                If Count <= 0 OrElse Stream IsNot InStream Then Exit Do
                SyncLock Buffer
                    For K As Integer = 0 To Count - 1
                        Buffer.Enqueue(Chunk(K))
                    Next
                End SyncLock
            Loop
        Catch ex As Exception
        End Try
    End Sub

    Public Sub Close()
        If Port IsNot Nothing Then Port.Close()
        If InStream IsNot Nothing Then InStream.Dispose()
        If OutStream IsNot Nothing Then OutStream.Dispose()
        Port = Nothing
        InStream = Nothing
        OutStream = Nothing
        SyncLock Held
            If Device IsNot Nothing Then Held.Remove(Device)
        End SyncLock
        Device = Nothing
        SyncLock Buffer
            Buffer.Clear()
        End SyncLock
    End Sub

    Public Sub UpdateCom()
        If Port Is Nothing Then Return
        Port.BaudRate = BaudRate
        Port.Parity = CType(Parity, IO.Ports.Parity)
        Port.StopBits = CType(StopBits, IO.Ports.StopBits)
        Port.DataBits = DataBits
    End Sub

    Public Sub RaiseDTR(ByVal Level As Integer)
        If Port IsNot Nothing Then Port.DtrEnable = (Level <> 0)
    End Sub

    Public Sub RaiseRTS(ByVal Level As Integer)
        If Port IsNot Nothing Then Port.RtsEnable = (Level <> 0)
    End Sub

    Public Function ReadString() As String
        If Port IsNot Nothing Then Return Port.ReadExisting()
        Dim Text As New StringBuilder
        SyncLock Buffer
            While Buffer.Count > 0
                Text.Append(ChrW(Buffer.Dequeue()))
            End While
        End SyncLock
        Return Text.ToString()
    End Function

    Public Function ReadByte() As Short
        If Port IsNot Nothing Then
            If Port.BytesToRead > 0 Then Return CShort(Port.ReadByte())
            Return 0
        End If
        SyncLock Buffer
            If Buffer.Count > 0 Then Return Buffer.Dequeue()
        End SyncLock
        Return 0
    End Function

    Public Sub WriteByte(ByVal Value As Short)
        Dim Data() As Byte = {CByte(Value And 255)}
        If Port IsNot Nothing Then
            Port.Write(Data, 0, 1)
        ElseIf OutStream IsNot Nothing Then
            OutStream.Write(Data, 0, 1)
            OutStream.Flush()
        End If
    End Sub

    Public Sub Sleep(ByVal Milliseconds As Integer)
        Thread.Sleep(Milliseconds)
    End Sub
End Class
