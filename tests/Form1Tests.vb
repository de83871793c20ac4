''' <summary>
''' Drives the real Form1 through its controls against the device stand-in on 127.0.0.1.
''' </summary>
Public Class Form1Tests
    Implements IDisposable

    ''' <summary>
    ''' Port 0 lets the listener take any free loopback port, and Device.Port reports the one it
    ''' got, so every connect below uses device.Port rather than a fixed number.
    ''' </summary>
    Private device As New IODevice.Device(0)
    Private form As New WebIOASCIIClientVB1.Form1

    Public Sub New()
        ' Showing the form creates its window; PerformClick only raises Click on a button that can
        ' be selected, and WaitFor pumps the form's messages.
        form.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Disconnect first, so no socket callback invokes the form after it is gone.
        If Find(Of Button)("bt_disconnect").Enabled Then Click("bt_disconnect")
        ' bt_connect turning enabled again is the sign the form has finished disconnecting, so the
        ' form is disposed only after that.
        WaitFor(Function() Find(Of Button)("bt_connect").Enabled)
        form.Dispose()
        device.Close()
    End Sub

    Private Function Find(Of T As Control)(ByVal name As String) As T
        ' Searches nested containers too and takes the first match; a name with no control throws
        ' here, so mistyped names fail the test at once.
        Return CType(form.Controls.Find(name, True)(0), T)
    End Function

    Private Function Status() As String
        Return Find(Of StatusStrip)("StatusBar1").Items(0).Text
    End Function

    Private Function Checked(ByVal name As String) As Boolean
        Return Find(Of CheckBox)(name).Checked
    End Function

    ''' <summary>
    ''' Click does nothing when the button is disabled, which the connect tests rely on when they
    ''' check state right after a click.
    ''' </summary>
    Private Sub Click(ByVal name As String)
        Find(Of Button)(name).PerformClick()
    End Sub

    ''' <summary>
    ''' Presses the left mouse button on a box, clicks it and releases the button, in the
    ''' order that a user's click raises them.
    ''' </summary>
    Private Sub ClickBox(ByVal name As String)
        Dim box As CheckBox = Find(Of CheckBox)(name)
        Dim args As New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0)
        For Each handler As String In {"OnMouseDown", "OnClick", "OnMouseUp"}
            ' These handlers are protected, so they are reached by reflection; the same
            ' MouseEventArgs also serves OnClick, which takes any EventArgs.
            GetType(CheckBox).GetMethod(handler, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(box, {args})
        Next
    End Sub

    ''' <summary>
    ''' Pumps the form's messages until the condition holds (5 seconds at most), then 100 ms
    ''' more, so that a reply still on its way is shown before the next step, as at a user's pace.
    ''' </summary>
    Private Sub WaitFor(ByVal condition As Func(Of Boolean))
        ' The test thread owns the form, so any reply that reaches the controls through its
        ' message queue appears only while this loop calls DoEvents.
        Dim deadline As Date = Now.AddSeconds(5)
        While Not condition() AndAlso Now < deadline
            Application.DoEvents()
            Thread.Sleep(10)
        End While
        ' Checked once more after the loop, so the test fails with the condition false when the 5
        ' seconds run out.
        Assert.True(condition())
        deadline = Now.AddMilliseconds(100)
        While Now < deadline
            Application.DoEvents()
            Thread.Sleep(10)
        End While
    End Sub

    Private Sub Connect(ByVal port As Integer)
        Find(Of TextBox)("tb_ip").Text = "127.0.0.1"
        ' The Integer becomes its decimal text by implicit conversion.
        Find(Of TextBox)("tb_port").Text = port
        Click("bt_connect")
    End Sub

    ''' <summary>
    ''' Connects to the device and waits until the reply to the options message is shown.
    ''' </summary>
    Private Sub ConnectToDevice()
        Connect(device.Port)
        ' A filled counter box is taken as the sign that the reply to the options message has been
        ' shown, not just the status text.
        WaitFor(Function() Status().StartsWith("Connected") AndAlso Find(Of TextBox)("tb_counter0").Text <> "")
    End Sub

    <Fact>
    Public Sub StartShowsNoConnection()
        Assert.Equal("No Connection", Status())
        Assert.False(Find(Of GroupBox)("gb_io").Enabled)
        Assert.True(Find(Of Button)("bt_connect").Enabled)
        Assert.False(Find(Of Button)("bt_disconnect").Enabled)
    End Sub

    <Fact>
    Public Sub ConnectShowsTheDeviceReplyToTheOptionsMessage()
        ' Input 0 goes from off to on, so this also makes Counters(0) equal 1 before the form
        ' connects.
        device.SetInputs(1)
        ' 2 sets only bit 1, so cb_Output1 should be checked and cb_output0 not.
        device.Outputs = 2
        Connect(device.Port)
        WaitFor(Function() Checked("cb_input0") AndAlso Checked("cb_Output1"))
        Assert.Equal("Connected to 127.0.0.1 : " & device.Port, Status())
        Assert.True(Find(Of GroupBox)("gb_io").Enabled)
        Assert.True(Find(Of Button)("bt_disconnect").Enabled)
        Assert.False(Find(Of Button)("bt_connect").Enabled)
        Assert.False(Checked("cb_input1") Or Checked("cb_output0"))
    End Sub

    <Fact>
    Public Sub ConnectWithEmptyOrInvalidIpOrNothingListeningStaysDisconnected()
        ' With no IP the status is checked straight after the click, without waiting for any
        ' reply.
        Click("bt_connect")
        Assert.Equal("No Connection", Status())
        Assert.True(Find(Of Button)("bt_connect").Enabled)

        Find(Of TextBox)("tb_ip").Text = "abc"
        Click("bt_connect")
        Assert.Equal("No Connection", Status())
        Assert.True(Find(Of Button)("bt_connect").Enabled)

        ' Closing the device first leaves device.Port with nothing listening, so this connect
        ' attempt is refused.
        device.Close()
        Connect(device.Port)
        WaitFor(Function() Find(Of Button)("bt_connect").Enabled)
        Assert.Equal("No Connection", Status())
        Assert.False(Find(Of GroupBox)("gb_io").Enabled)
    End Sub

    <Fact>
    Public Sub DisconnectByClickOrByTheDevice()
        ConnectToDevice()
        Click("bt_disconnect")
        WaitFor(Function() Find(Of Button)("bt_connect").Enabled)
        Assert.Equal("No Connection", Status())
        Assert.False(Find(Of GroupBox)("gb_io").Enabled)
        Assert.False(Find(Of Button)("bt_disconnect").Enabled)

        ConnectToDevice()
        ' Closing the device closes its socket to the form, which must then return to the
        ' disconnected state on its own.
        device.Close()
        WaitFor(Function() Find(Of Button)("bt_connect").Enabled)
        Assert.Equal("No Connection", Status())
        Assert.False(Find(Of GroupBox)("gb_io").Enabled)
    End Sub

    <Fact>
    Public Sub OutputBoxesSwitchJustTheirOutput()
        ConnectToDevice()
        ' Each step gives the box to click and the output register expected afterwards: 0 becomes
        ' 1, then 3, then 2, then 0, so each click flips exactly one bit.
        For Each [step] As Object() In {({"cb_output0", 1}), ({"cb_Output1", 3}), ({"cb_output0", 2}), ({"cb_Output1", 0})}
            ClickBox([step](0))
            ' Checks both the device's register and that each box matches its bit.
            WaitFor(Function() device.Outputs = [step](1) AndAlso Checked("cb_output0") = ((device.Outputs And 1) = 1) AndAlso Checked("cb_Output1") = ((device.Outputs And 2) = 2))
        Next
    End Sub

    <Fact>
    Public Sub ReadAllShowsInputsAndOutputs()
        ConnectToDevice()
        device.SetInputs(2)
        device.Outputs = 1
        Click("bt_outputs_read")
        WaitFor(Function() Checked("cb_input1") AndAlso Checked("cb_output0"))
        Assert.False(Checked("cb_input0") Or Checked("cb_Output1"))

        device.SetInputs(1)
        device.Outputs = 2
        Click("bt_outputs_read")
        WaitFor(Function() Checked("cb_input0") AndAlso Checked("cb_Output1"))
        Assert.False(Checked("cb_input1") Or Checked("cb_output0"))
    End Sub

    <Fact>
    Public Sub ReadInputsShowsOnlyTheInputs()
        ConnectToDevice()
        device.SetInputs(1)
        ' Outputs is set to 3, but the read-inputs reply carries only Inputs, so both output boxes
        ' must stay unchecked.
        device.Outputs = 3
        Click("bt_inputs_read")
        WaitFor(Function() Checked("cb_input0"))
        Assert.False(Checked("cb_input1") Or Checked("cb_output0") Or Checked("cb_Output1"))

        device.SetInputs(2)
        Click("bt_inputs_read")
        WaitFor(Function() Checked("cb_input1") AndAlso Not Checked("cb_input0"))
    End Sub

    <Fact>
    Public Sub ReadOneCounterShowsThatCounter()
        ConnectToDevice()
        device.Counters(0) = 5
        device.Counters(1) = 7
        Click("bt_counter_read0")
        WaitFor(Function() Find(Of TextBox)("tb_counter0").Text = "5")
        ' Counter 1 still shows the 0 read at connect, because only counter 0 was asked for.
        Assert.Equal("0", Find(Of TextBox)("tb_counter1").Text)

        Click("bt_counter_read1")
        WaitFor(Function() Find(Of TextBox)("tb_counter1").Text = "7")
        Assert.Equal("5", Find(Of TextBox)("tb_counter0").Text)
    End Sub

    <Fact>
    Public Sub ReadAllCountersShowsBoth()
        ConnectToDevice()
        device.Counters(0) = 11
        ' The largest UInt32, so the whole 32-bit value must come through unsigned.
        device.Counters(1) = 4294967295UI
        Click("bt_counter_readall")
        WaitFor(Function() Find(Of TextBox)("tb_counter0").Text = "11" AndAlso Find(Of TextBox)("tb_counter1").Text = "4294967295")
    End Sub

    <Fact>
    Public Sub ClearResetsOneOrBothCounters()
        ConnectToDevice()
        device.Counters(0) = 5
        device.Counters(1) = 7
        Click("bt_counter_readall")
        WaitFor(Function() Find(Of TextBox)("tb_counter1").Text = "7")

        Click("bt_counter_clear0")
        WaitFor(Function() device.Counters(0) = 0 AndAlso Find(Of TextBox)("tb_counter0").Text = "0")
        Assert.Equal(7UI, device.Counters(1))
        Assert.Equal("7", Find(Of TextBox)("tb_counter1").Text)

        ' The form still shows 0 for counter 0 until the read-all at 358.
        device.Counters(0) = 3
        Click("bt_counter_clear1")
        WaitFor(Function() device.Counters(1) = 0 AndAlso Find(Of TextBox)("tb_counter1").Text = "0")
        Assert.Equal(3UI, device.Counters(0))

        Click("bt_counter_readall")
        WaitFor(Function() Find(Of TextBox)("tb_counter0").Text = "3")
        ' ClearAllCounter replaces the array, so the checks below read the new zeroed one.
        device.Counters(1) = 2
        Click("bt_counter_clearall")
        WaitFor(Function() device.Counters(0) = 0 AndAlso device.Counters(1) = 0 AndAlso Find(Of TextBox)("tb_counter0").Text = "0")
        Assert.Equal("0", Find(Of TextBox)("tb_counter1").Text)
    End Sub

    <Fact>
    Public Sub PollingFollowsTheDeviceWithoutClicks()
        ConnectToDevice()
        ' An empty box, as on the way from one number to another, keeps the last interval.
        Find(Of TextBox)("tb_interval").Text = ""
        Find(Of TextBox)("tb_interval").Text = "50"
        ' Polling is switched on by setting Checked directly, not by ClickBox.
        Find(Of CheckBox)("cb_input_polling").Checked = True
        Find(Of CheckBox)("cb_counter_polling").Checked = True
        ' From 0 to 3 both inputs go from off to on, so each counter goes from 0 to 1, which the
        ' polled counter boxes must show.
        device.SetInputs(3)
        device.Outputs = 1
        WaitFor(Function() Checked("cb_input0") AndAlso Checked("cb_input1") AndAlso Checked("cb_output0") AndAlso
                    Find(Of TextBox)("tb_counter0").Text = "1" AndAlso Find(Of TextBox)("tb_counter1").Text = "1")

        device.SetInputs(0)
        ' Input 1 rises again after 379 cleared it, so counter 1 becomes 2 while counter 0 stays
        ' 1.
        device.SetInputs(2)
        WaitFor(Function() Not Checked("cb_input0") AndAlso Checked("cb_input1") AndAlso Find(Of TextBox)("tb_counter1").Text = "2")
    End Sub
End Class
