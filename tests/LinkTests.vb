Imports System.Threading

''' <summary>Jobs 1 to 4, 11 and 12: the links, the terminal, the popups and the Wi-Fi configuration packet.</summary>
Public Class LinkTests

    <Fact>
    Public Sub SerialPortDialogListsThePortsAndAFailedOpenSaysSo()
        Using dialog As New SerialPortDialog
            dialog.Show()
            ' The list must equal the machine's serial port names in the same order, and the
            ' default choice is the first one, or Nothing when there is none.
            Assert.Equal(My.Computer.Ports.SerialPortNames.ToArray(), dialog.LBComPort.Items.Cast(Of String).ToArray())
            Assert.Equal(My.Computer.Ports.SerialPortNames.FirstOrDefault(), dialog.SelectedComPort)
        End Using
        SerialPortName = "/dev/no-such-port"
        ConnectionType = 2
        ' With connection type 2 and a port that does not exist, Connect shows exactly one message
        ' box captioned "Error", and the link stays down.
        Assert.Equal({"Error"}, AnswerDialogs("MessageBoxForm", "OK", AddressOf Connect))
        Assert.False(ConnectionState)
    End Sub

    <Fact>
    Public Sub BluetoothSelectTakesTheChosenDeviceAndCancelClearsTheChoice()
        ' The environment variable supplies the device list shown by the selection dialog. OK
        ' takes its entry and sets type 1, and Cancel resets the type to 0 and the address to
        ' Nothing.
        Environment.SetEnvironmentVariable("PRILETOR_BT_DEVICES", "Device=127.0.0.1:5999")
        AnswerDialogs("SelectBluetoothDeviceDialog", "OK", AddressOf BluetoothSelect)
        Assert.Equal(1, ConnectionType)
        Assert.Equal("127.0.0.1:5999", BTAddress.ToString())
        AnswerDialogs("SelectBluetoothDeviceDialog", "Cancel", AddressOf BluetoothSelect)
        Assert.Equal(0, ConnectionType)
        Assert.Null(BTAddress)
    End Sub

    <Fact>
    Public Sub BluetoothLinkPutsTheDeviceTextInTheTerminalAndShowsTheLinkUntilTheDeviceCloses()
        Dim form As FormMain = OpenMain()
        Using peer As New Peer
            ConnectBluetooth(peer)
            Assert.True(ConnectionState)
            peer.Send(Text.Encoding.ASCII.GetBytes("hello" & vbLf))
            ' The terminal is updated through the message loop, so the test pumps it until the
            ' line appears.
            Assert.True(Pump(Function() form.Terminal1.DisplayText.Contains("hello")))
            Assert.Equal("Bluetooth", form.LinkIndicator.InfoText)
            Assert.Equal(colours.green, form.LinkIndicator.InfoTextBackgroundColour)
        End Using
        ' Leaving the Using block closes the device's socket without calling Disconnect. The
        ' reading worker must notice the close by itself, drop the link and turn the indicator
        ' grey.
        Assert.True(Pump(Function() Not ConnectionState And Not BackgroundWorker1.IsBusy))
        Assert.True(Pump(Function() form.LinkIndicator.InfoTextBackgroundColour = colours.grey))
        form.Close()
    End Sub

    <Fact>
    Public Sub PopupShowsWhenTheLinkConnectsAndItsTimerClosesIt()
        Dim form As FormMain = OpenMain()
        Using peer As New Peer
            ConnectBluetooth(peer)
            Dim popup As FormPopup = Nothing
            Assert.True(Pump(Function()
                                 ' The popup is looked up on every pump because it only exists
                                 ' once the connection has been reported. The lambda stores the
                                 ' found form for the assertions that follow.
                                 popup = Application.OpenForms.OfType(Of FormPopup).FirstOrDefault(Function(p) p.Owner Is form)
                                 Return popup IsNot Nothing
                             End Function))
            Assert.Equal("Connected", popup.LblMessage.Text)
            ' No one closes the popup here. Its own timer must dispose it within Pump's five
            ' seconds.
            Assert.True(Pump(Function() popup.IsDisposed))
            EndLink(peer)
        End Using
        form.Close()
    End Sub

    <Fact>
    Public Sub FramesAndTextFromTheLinkRaiseMsgAvailableAndMsgText()
        Dim frames As New Concurrent.ConcurrentQueue(Of Byte())
        Dim texts As New Concurrent.ConcurrentQueue(Of String)
        Dim onFrame As MsgAvailableEventHandler = Sub(msg) frames.Enqueue(msg)
        Dim onText As MsgTextEventHandler = Sub(t) texts.Enqueue(t)
        ' The events are shared, so the handlers are removed at the end to keep them out of later
        ' tests.
        AddHandler MsgAvailable, onFrame
        AddHandler MsgText, onText
        Using peer As New Peer
            ConnectBluetooth(peer)
            ' a bad checksum is dropped; "Q" not followed by "B" is text
            peer.Send(Frame(5, 0, 10).Take(7).Concat({CByte(0)}).ToArray())
            peer.Send(Text.Encoding.ASCII.GetBytes("QZok"))
            peer.Send(Frame(5, 0, 10))
            Assert.True(Pump(Function() frames.Count > 0 And String.Concat(texts).Contains("QZok")))
            ' The extra wait gives any stray second frame time to arrive, so the check for exactly
            ' one frame means something.
            Thread.Sleep(100)
            Assert.Equal({New Byte() {5, 0, 10}}, frames.ToArray())
            EndLink(peer)
        End Using
        RemoveHandler MsgAvailable, onFrame
        RemoveHandler MsgText, onText
    End Sub

    <Fact>
    Public Sub SendPacketFramesThePayload()
        Using peer As New Peer
            ConnectBluetooth(peer)
            SendPacket(New Byte() {5, 0, 10})
            ' Header 51 42, length 0 3, the payload, then 255 - (5 + 0 + 10) = 240 = &HF0.
            Assert.Equal(New Byte() {&H51, &H42, 0, 3, 5, 0, 10, &HF0}, peer.Receive(8))
            EndLink(peer)
        End Using
    End Sub

    <Fact>
    Public Sub WifiLinkConnectsToTheDeviceAddressOnlyWhileTheNetworkIsThere()
        UseLoopbackWifi(Nothing)
        ' With no network reported, Connect only warns and does not connect.
        Assert.Equal({"Warning"}, AnswerDialogs("MessageBoxForm", "OK", AddressOf Connect))
        Assert.False(ConnectionState)

        UseLoopbackWifi("Priletor-test")
        Dim frames As New Concurrent.ConcurrentQueue(Of Byte())
        Dim onFrame As MsgAvailableEventHandler = Sub(msg) frames.Enqueue(msg)
        AddHandler MsgAvailable, onFrame
        Using peer As New Peer(8080)
            Connect()
            Assert.True(ConnectionState)
            peer.Send(Frame(&H20, 0, 3))
            Assert.True(Pump(Function() frames.Count = 1))
            Assert.Equal(New Byte() {&H20, 0, 3}, frames.First())
            EndLink(peer)
        End Using
        RemoveHandler MsgAvailable, onFrame
    End Sub

    <Fact>
    Public Sub ConfigurationPacketGoesToPort4321DuringAWifiSession()
        UseLoopbackWifi("Priletor-test")
        Using session As New Peer(8080), configuration As New Peer(4321)
            Connect()
            ' Reading Stream accepts the session connection that Connect opened before the talking
            ' thread starts.
            Dim unused = session.Stream
            Dim talk As Thread = KeepTalking(session)
            SendConfigurationPacket(New Byte() {1, 2, 3, 4})
            ' The configuration packet arrives on its own connection to port 4321, not on the
            ' session.
            Assert.Equal(New Byte() {1, 2, 3, 4}, configuration.Receive(4))
            ' The test waits out the roughly one second of talking before ending the link.
            talk.Join()
            EndLink(session)
        End Using
        Assert.False(ConnectionState)
    End Sub

    <Fact>
    Public Sub AFailedConfigurationPacketLeavesConnectOpeningASession()
        UseLoopbackWifi("Priletor-test")
        Using session As New Peer(8080)
            Connect()
            Dim unused = session.Stream
            Dim talk As Thread = KeepTalking(session)
            ' Nothing listens on port 4321 here, so sending fails and shows one "Error" box.
            Assert.Equal({"Error"}, AnswerDialogs("MessageBoxForm", "OK", Sub() SendConfigurationPacket(New Byte() {1})))
            talk.Join()
            ' After that failure, Connect must still open the session with no dialog at all.
            Assert.Empty(AnswerDialogs("MessageBoxForm", "OK", AddressOf Connect))
            Assert.True(ConnectionState)
            EndLink(session)
        End Using
    End Sub

    ''' <summary>The session's peer keeps talking for a second, so the reading thread sees a cancellation.</summary>
    Private Shared Function KeepTalking(ByVal session As Peer) As Thread
        ' Fifty single bytes are sent 20 ms apart, about one second in all. Exceptions are
        ' swallowed so that the thread ends quietly once the link is closed.
        Dim talk As New Thread(Sub()
                                   Try
                                       For i As Integer = 1 To 50
                                           session.Send(32)
                                           Thread.Sleep(20)
                                       Next
                                   Catch ex As Exception
                                   End Try
                               End Sub)
        talk.Start()
        Return talk
    End Function
End Class
