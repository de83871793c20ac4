''' <summary>
''' Stand-in for the two-input, two-output I/O device with two counters that Form1 drives over
''' TCP. It is not the device: it keeps the device's state in memory and answers Form1's
''' messages, one client at a time, on 127.0.0.1.
''' </summary>
Public Class Device
    Public ReadOnly Port As Integer
    Public Inputs As UInt16
    Public Outputs As UInt16
    Public Counters(1) As UInt32

    Private listener As TcpListener
    Private client As Socket

    Public Sub New(ByVal port As Integer)
        listener = New TcpListener(IPAddress.Loopback, port)
        listener.Start()
        Me.Port = CType(listener.LocalEndpoint, IPEndPoint).Port
        Dim server As New Thread(AddressOf Serve)
        server.IsBackground = True
        server.Start()
    End Sub

    ''' <summary>
    ''' Sets the input register; each input that goes from off to on adds 1 to its counter.
    ''' </summary>
    Public Sub SetInputs(ByVal value As UInt16)
        SyncLock Me
            For index As Integer = 0 To 1
                If (value And Not Inputs And (1 << index)) <> 0 Then Counters(index) += 1UI
            Next
            Inputs = value
        End SyncLock
    End Sub

    ''' <summary>
    ''' Stops listening and closes the connection to the client, as a device that goes away.
    ''' </summary>
    Public Sub Close()
        listener.Stop()
        If client IsNot Nothing Then client.Close()
    End Sub

    Private Sub Serve()
        Try
            Do
                client = listener.AcceptSocket()
                Try
                    Do
                        ' Every message is the 8-byte header followed by StructLength - 8 bytes.
                        Dim header As Byte() = Receive(8)
                        If header Is Nothing Then Exit Do
                        Dim body As Byte() = Receive(BitConverter.ToUInt16(header, 6) - 8)
                        If body Is Nothing Then Exit Do
                        Dim reply As Byte() = Answer(BitConverter.ToUInt16(header, 4), body)
                        If reply IsNot Nothing Then
                            client.Send(reply)
                            Console.WriteLine("inputs " & Inputs & ", outputs " & Outputs & ", counters " & Counters(0) & " " & Counters(1))
                        End If
                    Loop
                Catch ex As SocketException
                End Try
                client.Close()
            Loop
        Catch ex As Exception
            ' The listener or the client was closed by Close.
        End Try
    End Sub

    Private Function Receive(ByVal count As Integer) As Byte()
        Dim buffer(count - 1) As Byte
        Dim done As Integer
        While done < count
            Dim read As Integer = client.Receive(buffer, done, count - done, SocketFlags.None)
            If read = 0 Then Return Nothing
            done += read
        End While
        Return buffer
    End Function

    Private Function Answer(ByVal type As UInt16, ByVal body As Byte()) As Byte()
        SyncLock Me
            Select Case type
                Case &H1F0, &H9, &H21 'Options, SetBit, ReadRegisterStatus
                    If type = &H9 Then
                        Dim mask As UInt16 = BitConverter.ToUInt16(body, 0)
                        Outputs = (Outputs And Not mask) Or (BitConverter.ToUInt16(body, 2) And mask)
                    End If
                    Return Message(&H31, 0US, Inputs, Outputs)
                Case &H1 'Read inputs
                    Return Message(&H8, 2US, Inputs)
                Case &HB0, &HC0 'ReadCounter, ClearCounter
                    Dim index As UInt16 = BitConverter.ToUInt16(body, 0)
                    If type = &HC0 Then Counters(index) = 0
                    Return Message(&HB4, index, Counters(index))
                Case &HB1, &HC1 'ReadAllCounter, ClearAllCounter
                    If type = &HC1 Then Counters = New UInt32(1) {}
                    Return Message(&HB5, 2US, Counters(0), Counters(1))
            End Select
            Return Nothing
        End SyncLock
    End Function

    ''' <summary>
    ''' Builds a message: the header (StructLength counts the whole message) and the fields,
    ''' each written little-endian at its own width.
    ''' </summary>
    Private Function Message(ByVal type As UInt16, ByVal ParamArray fields() As Object) As Byte()
        Dim stream As New MemoryStream
        Dim writer As New BinaryWriter(stream)
        writer.Write(0US)
        writer.Write(0US)
        writer.Write(type)
        writer.Write(0US)
        For Each field As Object In fields
            writer.Write(field)
        Next
        Dim bytes As Byte() = stream.ToArray()
        BitConverter.GetBytes(CUShort(bytes.Length)).CopyTo(bytes, 6)
        Return bytes
    End Function
End Class
