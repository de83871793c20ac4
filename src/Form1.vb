' A Windows Forms client that exchanges fixed binary messages with a device over TCP. Each message
' starts with an 8-byte header whose StructLength gives the whole message size in bytes.
' Connecting starts an asynchronous connect; its callback enables the controls, starts the receive
' chain and sends an options message (type &H1F0) to begin data transfer. Buttons, the output
' checkboxes and a polling timer each build a request structure, marshal it to unmanaged memory
' and pass it to sendstructure, which sends StructLength bytes and frees the memory. Replies
' collect in receivebuffer, are split into messages by their headers, decoded into the shared
' IOState, and shown by form_update on the UI thread. Connect, send and receive failures go
' through closeconnections, which closes the socket and resets the form.
Imports System
Imports System.Runtime.InteropServices
Imports System.Net
Imports System.Net.Sockets

Public Class Form1

    ''' <summary>
    ''' Takes no arguments, so UI routines can be handed to Me.Invoke from socket callback threads.
    ''' </summary>
    Private Delegate Sub DelegateSub()

    ''' <summary>
    ''' Header at the start of every message in both directions: four UInt16 values, 8 bytes.
    ''' StructType selects the message kind. StructLength is the whole message size including these
    ''' 8 bytes, and the receive loop uses it to find where the next message starts. Start_1 and
    ''' Start_2 are always sent as 0 here.
    ''' </summary>
    Public Structure structEADriver
        Public Start_1 As UInt16
        Public Start_2 As UInt16
        Public StructType As UInt16
        Public StructLength As UInt16
    End Structure

    ''' <summary>
    ''' Explicit offsets fix the byte layout: header at 0 to 7, Version at 8 to 11, Options at 12 to
    ''' 15. That totals the 16 bytes given as StructLength in callback_connect.
    ''' </summary>
    <System.Runtime.InteropServices.StructLayoutAttribute(LayoutKind.Explicit)> _
    Public Structure structOptions
        <System.Runtime.InteropServices.FieldOffsetAttribute(0)> Public EADriver As structEADriver
        <System.Runtime.InteropServices.FieldOffsetAttribute(8)> Public Version As UInt32
        <System.Runtime.InteropServices.FieldOffsetAttribute(12)> Public Options As UInt32
    End Structure

    ''' <summary>
    ''' Decoded directly from received bytes: header, then DriverID at 8, InputValue at 10,
    ''' OutputValue at 12. Bits 0 and 1 of each value give the state of channel 0 and channel 1.
    ''' </summary>
    Public Structure structRegisterState
        Public EADriver As structEADriver
        Public DriverID As UInt16
        Public InputValue As UInt16
        Public OutputValue As UInt16
    End Structure

    ''' <summary>
    ''' On receive only Value is used; its bits 0 and 1 become the two input states.
    ''' </summary>
    Public Structure structWriteRegister
        Public EADriver As structEADriver
        Public Amount As UInt16
        Public Value As UInt16
    End Structure

    ''' <summary>
    ''' Outgoing 12-byte request. Mask picks which output bits change and Value gives their new
    ''' state. For example, Mask 2 with Value 2 turns output 1 on, and Mask 2 with Value 0 turns it
    ''' off.
    ''' </summary>
    Public Structure structSetBit
        Public EADriver As structEADriver
        Public Mask As UInt16
        Public Value As UInt16
    End Structure

    ''' <summary>
    ''' A 10-byte request that names one counter by index. The same layout serves both read
    ''' (&amp;HB0) and clear (&amp;HC0).
    ''' </summary>
    Public Structure structReadCounter
        Public EADriver As structEADriver
        Public CounterIndex As UInt16
    End Structure

    ''' <summary>
    ''' Explicit layout places the UInt32 CounterValue at offset 10, right after the index.
    ''' Sequential layout would align it to offset 12 and read the wrong bytes.
    ''' </summary>
    <System.Runtime.InteropServices.StructLayoutAttribute(LayoutKind.Explicit)> _
    Public Structure structCounter
        <System.Runtime.InteropServices.FieldOffsetAttribute(0)> Public EADriver As structEADriver
        <System.Runtime.InteropServices.FieldOffsetAttribute(8)> Public CounterIndex As UInt16
        <System.Runtime.InteropServices.FieldOffsetAttribute(10)> Public CounterValue As UInt32
    End Structure

    ''' <summary>
    ''' Same packing as structCounter: the two UInt32 counters sit at 10 and 14, with no padding
    ''' after CounterNoOf.
    ''' </summary>
    <System.Runtime.InteropServices.StructLayoutAttribute(LayoutKind.Explicit)> _
    Public Structure structAllCounter
        <System.Runtime.InteropServices.FieldOffsetAttribute(0)> Public EADriver As structEADriver
        <System.Runtime.InteropServices.FieldOffsetAttribute(8)> Public CounterNoOf As UInt16
        <System.Runtime.InteropServices.FieldOffsetAttribute(10)> Public CounterValue0 As UInt32
        <System.Runtime.InteropServices.FieldOffsetAttribute(14)> Public CounterValue1 As UInt32
    End Structure

    ''' <summary>
    ''' Latest known device state. callback_readdata writes it on a socket thread, and form_update
    ''' reads it on the UI thread. Counter values are widened from UInt32 to Int64.
    ''' </summary>
    Public Structure IO_State
        Public outputstate0 As Boolean
        Public outputstate1 As Boolean
        Public inputstate0 As Boolean
        Public inputstate1 As Boolean
        Public countervalue0 As Int64
        Public countervalue1 As Int64
    End Structure

    ''' <summary>
    ''' Created once and passed to Me.Invoke, because socket callbacks must not touch controls from
    ''' their own threads.
    ''' </summary>
    Dim connectenable As New DelegateSub(AddressOf connect_enable)
    Dim disconnectenable As New DelegateSub(AddressOf disconnect_enable)
    Dim formupdate As New DelegateSub(AddressOf form_update)

    ''' <summary>
    ''' A new socket is created on each connect click and closed in closeconnections.
    ''' </summary>
    Dim TCP_client As Socket
    Dim connection_ar As IAsyncResult
    ''' <summary>
    ''' 512-byte receive area. Messages are always parsed from byte 0, and unparsed bytes are moved
    ''' back to the front.
    ''' </summary>
    Dim receivebuffer(511) As Byte
    ' The number of bytes in receivebuffer that are not parsed yet.
    Dim received As Integer

    Dim IOState As IO_State

    ''' <summary>
    ''' Puts the form into connected state. The polling timer runs only between this call and
    ''' disconnect_enable.
    ''' </summary>
    Private Sub connect_enable()
        bt_connect.Enabled = False
        gb_io.Enabled = True
        bt_disconnect.Enabled = True
        Timer_polling.Enabled = True
        ToolStripStatusLabel1.Text = "Connected to " + tb_ip.Text + " : " + tb_port.Text
    End Sub

    Private Sub disconnect_enable()
        bt_connect.Enabled = True
        gb_io.Enabled = False
        bt_disconnect.Enabled = False
        Timer_polling.Enabled = False
        ToolStripStatusLabel1.Text = "No Connection"
    End Sub

    ''' <summary>
    ''' Copies IOState into the controls, so it must run on the UI thread through
    ''' Me.Invoke(formupdate). Setting Checked in code raises no MouseUp, so a refresh here does not
    ''' send a SetBit back to the device.
    ''' </summary>
    Private Sub form_update()
        If IOState.inputstate0 = True Then
            cb_input0.Checked = True
        Else
            cb_input0.Checked = False
        End If

        If IOState.inputstate1 = True Then
            cb_input1.Checked = True
        Else
            cb_input1.Checked = False
        End If

        If IOState.outputstate0 = True Then
            cb_output0.Checked = True
        Else
            cb_output0.Checked = False
        End If

        If IOState.outputstate1 = True Then
            cb_Output1.Checked = True
        Else
            cb_Output1.Checked = False
        End If

        tb_counter0.Text = IOState.countervalue0
        tb_counter1.Text = IOState.countervalue1

    End Sub

    'Handels click on the connect button
    Private Sub bt_connect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_connect.Click
        ' An empty address or port does nothing. Disabling the button before the asynchronous
        ' connect keeps a second socket from being opened while the first is pending.
        If tb_ip.Text <> "" And tb_port.Text <> "" Then
            TCP_client = New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)
            bt_connect.Enabled = False

            Try
                ' IPAddress.Parse accepts only a literal address, and Val takes the leading number
                ' of the port text. Text that cannot be used throws and lands in the Catch.
                Dim endpoint As New IPEndPoint(IPAddress.Parse(tb_ip.Text), Val(tb_port.Text))
                TCP_client.BeginConnect(endpoint, AddressOf callback_connect, TCP_client)
            Catch ex As Exception
                ' An address or port that is not valid, or a connect that cannot start, closes
                ' the socket and switches the form back.
                closeconnections()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Runs on a thread-pool thread once the connect attempt succeeds or fails.
    ''' </summary>
    Private Sub callback_connect(ByVal ar As IAsyncResult)

        ' The form switches to connected before EndConnect. If the connect failed, EndConnect
        ' throws and closeconnections switches the form back.
        Me.Invoke(connectenable)
        connection_ar = ar

        Try
            TCP_client.EndConnect(ar)
            ' A new connection starts with an empty buffer, so leftover bytes are never parsed.
            received = 0
            TCP_client.BeginReceive(receivebuffer, 0, 512, SocketFlags.None, AddressOf callback_readdata, TCP_client)

            'Put the options structure on the queue. So data transfer is started
            Dim pstruct As structOptions
            pstruct.EADriver.Start_1 = 0
            pstruct.EADriver.Start_2 = 0
            pstruct.EADriver.StructType = &H1F0 'Options
            pstruct.EADriver.StructLength = 16 '16 bytes

            pstruct.Version = 1
            pstruct.Options = 1

            ' This unmanaged block is freed inside sendstructure, not here.
            Dim options As IntPtr
            options = Marshal.AllocHGlobal(Marshal.SizeOf(pstruct))
            Marshal.StructureToPtr(pstruct, options, True)
            ' Only StructLength bytes, 16 here, go to the device.
            sendstructure(options, pstruct.EADriver.StructLength)
        Catch ex As Exception
            closeconnections()
        End Try
    End Sub

    ''' <summary>
    ''' Handles each completed receive: it parses every whole message, refreshes the form, then
    ''' starts the next receive. Only one receive is pending at a time.
    ''' </summary>
    Private Sub callback_readdata(ByVal ar As IAsyncResult)
        If TCP_client.Connected = True Then
            Dim count As Integer
            Try
                ' If EndReceive throws, count keeps its default of 0, and the connection is
                ' treated as closed.
                count = TCP_client.EndReceive(ar)
            Catch ex As Exception
            End Try
            ' A receive of 0 bytes means the peer closed the connection.
            If count = 0 Then
                closeconnections()
            Else
                received += count
                Dim handle As GCHandle
                ' The buffer is pinned so its address stays fixed while PtrToStructure reads
                ' it. Each complete message is parsed at byte 0 and then removed, so a receive
                ' may hold several messages, and the start of one waits there for its rest.
                handle = GCHandle.Alloc(receivebuffer, GCHandleType.Pinned)

                Dim sd As New structEADriver
                ' Parsing continues only while at least a full 8-byte header is buffered.
                Do While received >= 8
                    sd = CType(Marshal.PtrToStructure(handle.AddrOfPinnedObject(), sd.GetType()), structEADriver)
                    ' Stops on an incomplete message and waits for more bytes. A length below 8
                    ' also stops parsing, because removing that few bytes would never get past the
                    ' current header.
                    If sd.StructLength < 8 Or received < sd.StructLength Then Exit Do

                    'In this section we check all specific data
                    Select Case sd.StructType
                        ' Messages of any type not listed still get removed below, using their
                        ' StructLength.
                        Case &H8 'pstruct_Lan_WriteRegister
                            Dim structToRead As New structWriteRegister
                            structToRead = CType(Marshal.PtrToStructure(handle.AddrOfPinnedObject(), structToRead.GetType()), structWriteRegister)

                            If (structToRead.Value And 1) = 1 Then
                                IOState.inputstate0 = True
                            Else
                                IOState.inputstate0 = False
                            End If

                            If (structToRead.Value And 2) = 2 Then
                                IOState.inputstate1 = True
                            Else
                                IOState.inputstate1 = False
                            End If

                        Case &H31 'pstruct_Lan_ReadRegisterStatus
                            Dim structToRead As New structRegisterState
                            structToRead = CType(Marshal.PtrToStructure(handle.AddrOfPinnedObject(), structToRead.GetType()), structRegisterState)

                            If (structToRead.InputValue And 1) = 1 Then
                                IOState.inputstate0 = True
                            Else
                                IOState.inputstate0 = False
                            End If

                            If (structToRead.InputValue And 2) = 2 Then
                                IOState.inputstate1 = True
                            Else
                                IOState.inputstate1 = False
                            End If

                            If (structToRead.OutputValue And 1) = 1 Then
                                IOState.outputstate0 = True
                            Else
                                IOState.outputstate0 = False
                            End If

                            If (structToRead.OutputValue And 2) = 2 Then
                                IOState.outputstate1 = True
                            Else
                                IOState.outputstate1 = False
                            End If

                        ' Only indexes 0 and 1 are stored; a reply for any other index changes
                        ' nothing.
                        Case &HB4 ' pstruct_Lan_ReadCounter
                            Dim structToRead As New structCounter
                            structToRead = CType(Marshal.PtrToStructure(handle.AddrOfPinnedObject(), structToRead.GetType()), structCounter)

                            If structToRead.CounterIndex = 0 Then
                                IOState.countervalue0 = structToRead.CounterValue
                            End If

                            If structToRead.CounterIndex = 1 Then
                                IOState.countervalue1 = structToRead.CounterValue
                            End If

                        ' A single message updates both counters at once, which is why counter
                        ' polling uses it.
                        Case &HB5 'pstruct_Lan_ReadAllCounter
                            Dim structToRead As New structAllCounter
                            structToRead = CType(Marshal.PtrToStructure(handle.AddrOfPinnedObject(), structToRead.GetType()), structAllCounter)

                            IOState.countervalue0 = structToRead.CounterValue0
                            IOState.countervalue1 = structToRead.CounterValue1

                    End Select

                    ' Worked example: 20 bytes buffered and a first message of length 14. After
                    ' parsing, received becomes 6 and bytes 14 to 19 move to 0 to 5. The loop then
                    ' ends because 6 is less than 8.
                    received -= sd.StructLength
                    Array.Copy(receivebuffer, sd.StructLength, receivebuffer, 0, received)
                Loop
                ' The buffer is unpinned before the UI call, and before the next receive writes
                ' into it.
                handle.Free()

                'Update Form
                Me.Invoke(formupdate)

                ' The next receive starts after the bytes still kept, once parsing is done.
                Try
                    ' Continuing the example, the next read writes at offset 6 into the 506 free
                    ' bytes, so the partial message gets completed in place.
                    TCP_client.BeginReceive(receivebuffer, received, 512 - received, SocketFlags.None, AddressOf callback_readdata, TCP_client)
                Catch ex As Exception
                    closeconnections()
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' Takes ownership of BufPtr. It copies Bufsize bytes into a managed array, sends them
    ''' synchronously, then frees the unmanaged memory, even when the send fails. Callers must not
    ''' use the pointer afterward.
    ''' </summary>
    Private Sub sendstructure(ByVal BufPtr As IntPtr, ByVal Bufsize As Integer)
        Dim Buffer(Bufsize - 1) As Byte
        Marshal.Copy(BufPtr, Buffer, 0, Bufsize)
        Try
            TCP_client.Send(Buffer)
        Catch ex As Exception
            closeconnections()
        End Try
        Marshal.FreeHGlobal(BufPtr)
    End Sub

    ''' <summary>
    ''' Each step has its own Try, so one failing step does not skip the later ones. The form is
    ''' always reset at the end through Invoke, which works from both callback threads and the UI
    ''' thread.
    ''' </summary>
    Private Sub closeconnections()
        Try
            TCP_client.EndReceive(connection_ar)
        Catch ex As Exception
        End Try
        Try
            TCP_client.Shutdown(SocketShutdown.Both)
        Catch ex As Exception
        End Try
        Try
            TCP_client.Close()
        Catch ex As Exception
        End Try
        Me.Invoke(disconnectenable)
    End Sub

    ''' <summary>
    ''' MouseUp comes only from the user, so refreshes done by form_update do not echo back to the
    ''' device. Mask 1 limits the change to output 0.
    ''' </summary>
    Private Sub cb_output0_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cb_output0.MouseUp

        Dim pstruct As structSetBit
        pstruct.EADriver.Start_1 = 0
        pstruct.EADriver.Start_2 = 0
        pstruct.EADriver.StructType = &H9 'SetBit
        pstruct.EADriver.StructLength = 12
        pstruct.Mask = 1
        If cb_output0.Checked = True Then
            pstruct.Value = 1
        Else
            pstruct.Value = 0
        End If

        Dim str As IntPtr
        str = Marshal.AllocHGlobal(Marshal.SizeOf(pstruct))
        Marshal.StructureToPtr(pstruct, str, True)
        sendstructure(str, pstruct.EADriver.StructLength)
    End Sub

    ''' <summary>
    ''' Same as output 0 but on bit 1, so Mask and the on-Value are both 2.
    ''' </summary>
    Private Sub cb_Output1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cb_Output1.MouseUp

        Dim pstruct As structSetBit
        pstruct.EADriver.Start_1 = 0
        pstruct.EADriver.Start_2 = 0
        pstruct.EADriver.StructType = &H9 'SetBit
        pstruct.EADriver.StructLength = 12
        pstruct.Mask = 2
        If cb_Output1.Checked = True Then
            pstruct.Value = 2
        Else
            pstruct.Value = 0
        End If

        Dim str As IntPtr
        str = Marshal.AllocHGlobal(Marshal.SizeOf(pstruct))
        Marshal.StructureToPtr(pstruct, str, True)
        sendstructure(str, pstruct.EADriver.StructLength)
    End Sub

    ''' <summary>
    ''' Sends an 8-byte, header-only request. Any answer is handled later by callback_readdata, not
    ''' here.
    ''' </summary>
    Private Sub bt_outputs_read_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_outputs_read.Click
        Dim pstruct As structEADriver
        pstruct.Start_1 = 0
        pstruct.Start_2 = 0
        pstruct.StructType = &H21 'ReadRegisterStatus
        pstruct.StructLength = 8

        Dim str As IntPtr
        str = Marshal.AllocHGlobal(Marshal.SizeOf(pstruct))
        Marshal.StructureToPtr(pstruct, str, True)
        sendstructure(str, pstruct.StructLength)
    End Sub

    ''' <summary>
    ''' A header-only request of type &amp;H1. Any reply is decoded asynchronously like all others.
    ''' </summary>
    Private Sub bt_inputs_read_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_inputs_read.Click
        Dim pstruct As structEADriver
        pstruct.Start_1 = 0
        pstruct.Start_2 = 0
        pstruct.StructType = &H1
        pstruct.StructLength = 8

        Dim str As IntPtr
        str = Marshal.AllocHGlobal(Marshal.SizeOf(pstruct))
        Marshal.StructureToPtr(pstruct, str, True)
        sendstructure(str, pstruct.StructLength)
    End Sub

    ''' <summary>
    ''' Asks for counter 0 with a 10-byte request; the value returns as an &amp;HB4 message if the
    ''' device answers with that type.
    ''' </summary>
    Private Sub bt_counter_read0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_counter_read0.Click
        Dim pstruct As structReadCounter
        pstruct.EADriver.Start_1 = 0
        pstruct.EADriver.Start_2 = 0
        pstruct.EADriver.StructType = &HB0 'Readcounter
        pstruct.EADriver.StructLength = 10
        pstruct.CounterIndex = 0

        Dim str As IntPtr
        str = Marshal.AllocHGlobal(Marshal.SizeOf(pstruct))
        Marshal.StructureToPtr(pstruct, str, True)
        sendstructure(str, pstruct.EADriver.StructLength)
    End Sub

    Private Sub bt_counter_read1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_counter_read1.Click
        Dim pstruct As structReadCounter
        pstruct.EADriver.Start_1 = 0
        pstruct.EADriver.Start_2 = 0
        pstruct.EADriver.StructType = &HB0 'Readcounter
        pstruct.EADriver.StructLength = 10
        pstruct.CounterIndex = 1

        Dim str As IntPtr
        str = Marshal.AllocHGlobal(Marshal.SizeOf(pstruct))
        Marshal.StructureToPtr(pstruct, str, True)
        sendstructure(str, pstruct.EADriver.StructLength)
    End Sub

    ''' <summary>
    ''' One header-only request for both counters at once.
    ''' </summary>
    Private Sub bt_counter_readall_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_counter_readall.Click
        Dim pstruct As structEADriver
        pstruct.Start_1 = 0
        pstruct.Start_2 = 0
        pstruct.StructType = &HB1 'ReadAllcounter
        pstruct.StructLength = 8

        Dim str As IntPtr
        str = Marshal.AllocHGlobal(Marshal.SizeOf(pstruct))
        Marshal.StructureToPtr(pstruct, str, True)
        sendstructure(str, pstruct.StructLength)
    End Sub

    ''' <summary>
    ''' Reuses the read-counter layout, changing only the type to ClearCounter. The displayed value
    ''' changes only after a later read.
    ''' </summary>
    Private Sub bt_counter_clear0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_counter_clear0.Click
        Dim pstruct As structReadCounter
        pstruct.EADriver.Start_1 = 0
        pstruct.EADriver.Start_2 = 0
        pstruct.EADriver.StructType = &HC0 'ClearCounter
        pstruct.EADriver.StructLength = 10
        pstruct.CounterIndex = 0

        Dim str As IntPtr
        str = Marshal.AllocHGlobal(Marshal.SizeOf(pstruct))
        Marshal.StructureToPtr(pstruct, str, True)
        sendstructure(str, pstruct.EADriver.StructLength)
    End Sub

    Private Sub bt_counter_clear1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_counter_clear1.Click
        Dim pstruct As structReadCounter
        pstruct.EADriver.Start_1 = 0
        pstruct.EADriver.Start_2 = 0
        pstruct.EADriver.StructType = &HC0 'ClearCounter
        pstruct.EADriver.StructLength = 10
        pstruct.CounterIndex = 1

        Dim str As IntPtr
        str = Marshal.AllocHGlobal(Marshal.SizeOf(pstruct))
        Marshal.StructureToPtr(pstruct, str, True)
        sendstructure(str, pstruct.EADriver.StructLength)
    End Sub

    ''' <summary>
    ''' Clears both counters with one header-only request.
    ''' </summary>
    Private Sub bt_counter_clearall_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_counter_clearall.Click
        Dim pstruct As structEADriver
        pstruct.Start_1 = 0
        pstruct.Start_2 = 0
        pstruct.StructType = &HC1 'ClearAllcounter
        pstruct.StructLength = 8

        Dim str As IntPtr
        str = Marshal.AllocHGlobal(Marshal.SizeOf(pstruct))
        Marshal.StructureToPtr(pstruct, str, True)
        sendstructure(str, pstruct.StructLength)
    End Sub

    ''' <summary>
    ''' The timer is enabled only while connected. Each tick sends at most two requests, and input
    ''' and output polling share a single ReadRegisterStatus request.
    ''' </summary>
    Private Sub Timer_polling_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer_polling.Tick
        If (cb_input_polling.Checked Or cb_output_polling.Checked) And TCP_client.Connected = True Then
            Dim pstruct As structEADriver
            pstruct.Start_1 = 0
            pstruct.Start_2 = 0
            pstruct.StructType = &H21 'ReadRegisterStatus
            pstruct.StructLength = 8

            Dim str As IntPtr
            str = Marshal.AllocHGlobal(Marshal.SizeOf(pstruct))
            Marshal.StructureToPtr(pstruct, str, True)
            sendstructure(str, pstruct.StructLength)
        End If

        If cb_counter_polling.Checked = True And TCP_client.Connected = True Then
            Dim pstruct As structEADriver
            pstruct.Start_1 = 0
            pstruct.Start_2 = 0
            pstruct.StructType = &HB1 'ReadAllcounter
            pstruct.StructLength = 8

            Dim str As IntPtr
            str = Marshal.AllocHGlobal(Marshal.SizeOf(pstruct))
            Marshal.StructureToPtr(pstruct, str, True)
            sendstructure(str, pstruct.StructLength)
        End If

    End Sub

    Private Sub tb_interval_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tb_interval.TextChanged
        ' Val reads the leading number of the text. For example, "500ms" gives 500 and the
        ' timer then ticks every 500 ms. An empty box or 0 keeps the last interval.
        If Val(tb_interval.Text) > 0 Then Timer_polling.Interval = Val(tb_interval.Text)
    End Sub

    ''' <summary>
    ''' Invoke on the UI thread runs the reset directly. closeconnections then closes the socket and
    ''' resets the form a second time.
    ''' </summary>
    Private Sub bt_disconnect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_disconnect.Click
        Me.Invoke(disconnectenable)
        closeconnections()
    End Sub

End Class
