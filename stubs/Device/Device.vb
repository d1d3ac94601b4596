' Stand-in for the devices on the viewer's serial ports: the charger, the digital meter and the
' thermometer. It opens the device end of a pseudo-terminal pair that socat made, replays a file of
' messages one a second, from the top again at its end, and prints what the viewer sends back
' (the charger's discharge command). Charger messages are text frames, sent as they stand; with
' "hex" the file holds binary packets (meter, thermometer) as hex byte pairs.
'   mono Device.exe DEVICE FILE [hex]
Imports System.Collections.Generic
Imports System.IO
Imports System.Text
Imports System.Threading

Module Device
    Function Main(ByVal Args() As String) As Integer
        If Args.Length < 2 Then
            Console.Error.WriteLine("usage: Device.exe DEVICE FILE [hex]")
            Return 2
        End If
        Dim Messages As New List(Of Byte())
        For Each Line As String In File.ReadAllLines(Args(1))
            If Line.Trim() = "" Then Continue For
            If Args.Length > 2 AndAlso Args(2) = "hex" Then
                Dim Pairs() As String = Line.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
                Messages.Add(Array.ConvertAll(Pairs, Function(P) Convert.ToByte(P, 16)))
            Else
                Messages.Add(Encoding.ASCII.GetBytes(Line.Trim()))
            End If
        Next
        Dim Output As New FileStream(Args(0), FileMode.Open, FileAccess.Write, FileShare.ReadWrite, 1)
        Dim Input As New FileStream(Args(0), FileMode.Open, FileAccess.Read, FileShare.ReadWrite, 1)
        Dim Reader As New Thread(Sub() Echo(Input))
        Reader.IsBackground = True
        Reader.Start()
        Do
            For Each Message As Byte() In Messages
                Output.Write(Message, 0, Message.Length)
                Output.Flush()
                Thread.Sleep(1000)
            Next
        Loop
    End Function

    Private Sub Echo(ByVal Input As Stream)
        Dim Chunk(255) As Byte
        Do
            Dim Count As Integer = Input.Read(Chunk, 0, Chunk.Length)
            If Count <= 0 Then Return
            Console.WriteLine("received: " & Encoding.ASCII.GetString(Chunk, 0, Count))
        Loop
    End Sub
End Module
