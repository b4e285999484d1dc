' Keeps one device link open over Wi-Fi TCP, Bluetooth RFCOMM or a serial port, wraps outgoing
' parameter messages in checksummed frames, unpacks incoming frames, and converts between raw
' message bytes and scaled parameter values. A link type and target are chosen first
' (BluetoothSelect, ComSelect or ConnectionType), then Connect opens it. For the two stream links
' a BackgroundWorker reads bytes, while the serial link delivers them through DataReceived; both
' paths feed ServiceRx, which raises MsgAvailable for each frame whose checksum matches and
' MsgText for bytes outside a frame. Stream links are torn down by cancelling the worker, whose
' RunWorkerCompleted runs ConnectionCleanup; the serial port is closed on a thread-pool thread.
' The value helpers take each parameter's layout (attribute byte, offset, size, scale, signedness,
' message length) from parameterArray and its choice names from parameterChoice.
Option Explicit On

Imports InTheHand.Net.Sockets
Imports InTheHand.Net
Imports InTheHand.Net.Bluetooth
Imports InTheHand.Windows.Forms
Imports System.ComponentModel
Imports System.IO.Ports
Imports NativeWifi
Imports System.Text
Imports System.Threading
Imports System.Net
Imports System.Net.Sockets

Module Comms

    Public WithEvents SerialPort1 As New SerialPort
    ''' <summary>
    ''' Cancellation is only requested, never forced: the worker sees it between reads, so a blocked
    ''' read can delay the stop by up to the 10 s ReadTimeout.
    ''' </summary>
    Public WithEvents BackgroundWorker1 As New BackgroundWorker With {.WorkerSupportsCancellation = True}
    ''' <summary>
    ''' Carries the payload of one frame, without the two header bytes, the length bytes and the
    ''' checksum.
    ''' </summary>
    Public Event MsgAvailable(ByVal msg() As Byte)
    ''' <summary>
    ''' Carries bytes that arrived outside a frame, one character at a time, so device text can be
    ''' shown as it streams in.
    ''' </summary>
    Public Event MsgText(ByVal text As String)
    ''' <summary>
    ''' Raised whenever the link type or state may have changed; listeners are expected to read
    ''' ConnectionType and ConnectionState again.
    ''' </summary>
    Public Event UpdateConnectionStatus()
    Private comPort As String
    Private connState As Boolean = False
    Private bsMode As Boolean = False
    ''' <summary>
    ''' Connect, Disconnect, reads and writes pick the Bluetooth path on 1, the serial path on 2 and
    ''' the Wi-Fi path on CONN_WIFI.
    ''' </summary>
    Private connType As Integer = CONN_NONE
    Private serviceClass As Guid = BluetoothService.SerialPort
    ''' <summary>
    ''' Set by BluetoothSelect; Connect refuses to connect over Bluetooth while it is Nothing.
    ''' </summary>
    Private btAddr As BluetoothAddress
    ''' <summary>
    ''' Bluetooth stream; while it is not Nothing, Connect treats the Bluetooth link as already
    ''' open.
    ''' </summary>
    Private connStream As IO.Stream
    ''' <summary>
    ''' Wi-Fi stream; while it is not Nothing, Connect treats the Wi-Fi link as already open.
    ''' </summary>
    Private connStreamWifi As NetworkStream
    ''' <summary>
    ''' Shared with ConnectionCleanup, which closes it even when no stream was obtained.
    ''' </summary>
    Private client As TcpClient
    ''' <summary>
    ''' Pending configuration packet: set by SendConfigurationPacket, consumed and cleared by the
    ''' next Wi-Fi Connect, which then sends it instead of opening a data connection.
    ''' </summary>
    Private packetWF121() As Byte

    Public Property SerialPortName() As String
        Get
            Return comPort
        End Get
        Set(ByVal value As String)
            comPort = value
        End Set
    End Property

    Public Property BTAddress() As BluetoothAddress
        Get
            Return btAddr
        End Get
        Set(ByVal value As BluetoothAddress)
            btAddr = value
        End Set
    End Property

    Public Property ConnectionType() As Integer
        Get
            Return connType
        End Get
        Set(ByVal value As Integer)
            connType = value
        End Set
    End Property

    Public Property ConnectionState() As Boolean
        Get
            Return connState
        End Get
        Set(ByVal value As Boolean)
            connState = value
        End Set
    End Property

    ''' <summary>
    ''' While True, DataReceived and the worker stop feeding ServiceRx and SendPacket drops outgoing
    ''' frames, leaving the link free for other traffic.
    ''' </summary>
    Public Property BootstrapMode() As Boolean
        Get
            Return bsMode
        End Get
        Set(ByVal value As Boolean)
            bsMode = value
        End Set
    End Property

    ''' <summary>
    ''' Cancelling the dialog clears the stored address and the link type; choosing a device stores
    ''' its address and selects the Bluetooth path (1). Both outcomes raise UpdateConnectionStatus.
    ''' </summary>
    Public Sub BluetoothSelect()
        Dim sbd As New SelectBluetoothDeviceDialog
        Dim result As DialogResult = sbd.ShowDialog
        If Not result = Windows.Forms.DialogResult.OK Then
            btAddr = Nothing
            ConnectionType = CONN_NONE
            RaiseEvent UpdateConnectionStatus()
            Exit Sub
        Else
            btAddr = sbd.SelectedDevice.DeviceAddress
            ConnectionType = 1
            RaiseEvent UpdateConnectionStatus()
        End If
    End Sub

    ''' <summary>
    ''' Same pattern as BluetoothSelect, but for a serial port name and the serial path (2).
    ''' </summary>
    Public Sub ComSelect()
        Dim scom As New SerialPortDialog
        Dim result As DialogResult = scom.ShowDialog
        If Not result = Windows.Forms.DialogResult.OK Then
            SerialPortName = Nothing
            ConnectionType = CONN_NONE
            RaiseEvent UpdateConnectionStatus()
            Exit Sub
        Else
            SerialPortName = scom.SelectedComPort
            ConnectionType = 2
            RaiseEvent UpdateConnectionStatus()
        End If
    End Sub

    ''' <summary>
    ''' Only works while a stream worker is running. The worker is cancelled and messages are pumped
    ''' until IsBusy clears; the pumping lets RunWorkerCompleted run on this thread, which is also
    ''' where ConnectionCleanup clears connStreamWifi. Without that wait, the Connect below would
    ''' stop at "Already Connected!" instead of sending the packet.
    ''' </summary>
    Public Sub SendConfigurationPacket(ByVal packet() As Byte)
        If BackgroundWorker1.IsBusy Then
            BackgroundWorker1.CancelAsync()
            While BackgroundWorker1.IsBusy
                Application.DoEvents()
            End While
            packetWF121 = packet
            Connect()
        Else
            Debug.Print("[WARNING] SendConfigurationPacket was called while not connected!")
        End If
    End Sub

    ''' <summary>
    ''' Returns the local address of the connected Wi-Fi interface whose SSID starts with
    ''' "Priletor-", or Nothing. Port 0 lets the OS choose the local port.
    ''' </summary>
    Private Function findAdapterWithSSIDPrefix() As EndPoint
        ' Enumerates native WLAN interfaces; the SSID bytes are decoded as ASCII before the prefix
        ' test, and the first DNS-eligible unicast address of the first matching interface wins.
        Dim client As New WlanClient
        For Each ifs In client.Interfaces
            If ifs.InterfaceState = Wlan.WlanInterfaceState.Connected Then
                Dim attributes As Wlan.WlanConnectionAttributes = ifs.CurrentConnection
                Dim ssid As Wlan.Dot11Ssid = attributes.wlanAssociationAttributes.dot11Ssid
                Dim networkName = Encoding.ASCII.GetString(ssid.SSID)
                Console.WriteLine(">" + networkName)
                If networkName.StartsWith(SSID_PREFIX) Then
                    For Each addr In ifs.NetworkInterface.GetIPProperties().UnicastAddresses
                        If addr.IsDnsEligible Then
                            Return New System.Net.IPEndPoint(addr.Address, 0)
                        End If
                    Next
                End If
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Opens the selected link. On success ConnectionState becomes True and, for stream links, the
    ''' background reader starts. Early exits for a missing device or an existing link skip the
    ''' final UpdateConnectionStatus, while failures inside a Try fall through to it.
    ''' </summary>
    Public Sub Connect()

        Select Case ConnectionType
            Case CONN_WIFI
                Dim localEndPoint As EndPoint
                ' Binding to this adapter's address makes the TCP connection go out over the
                ' device's Wi-Fi network even when another network is the default route.
                localEndPoint = findAdapterWithSSIDPrefix
                Try
                    If localEndPoint Is Nothing Then
                        MsgBox("Device not found, please select the device in WIFI settings.", MsgBoxStyle.OkOnly, "Warning")
                        Exit Sub
                    End If
                    If Not connStreamWifi Is Nothing Then
                        MsgBox("Already Connected!", MsgBoxStyle.OkOnly, "Warning")
                        ConnectionState = True
                        Exit Sub
                    Else
                        client = New TcpClient
                        ' Turns off Nagle batching so short frames go out at once instead of
                        ' waiting to be merged.
                        client.NoDelay = True
                        client.Client.Bind(localEndPoint)
                        ' With no pending configuration packet this is a normal data link on port
                        ' 8080; otherwise the packet is written once to port 4321 at the same
                        ' address and the socket is closed again, with no reader started.
                        If IsNothing(packetWF121) Then
                            Debug.Print("connect normal")
                            client.Connect(My.Settings.DeviceAddress, 8080)
                            connStreamWifi = client.GetStream
                            connStreamWifi.ReadTimeout = 10000
                            ' The stream is passed as the worker argument, so DoWork reads the
                            ' same object that ConnectionCleanup later closes.
                            BackgroundWorker1.RunWorkerAsync(connStreamWifi)
                            ConnectionState = True
                        Else
                            Debug.Print("connect cfg len=" & packetWF121.Length)
                            client.Connect(My.Settings.DeviceAddress, 4321)
                            Dim tcpstream As NetworkStream = client.GetStream
                            Thread.Sleep(20)
                            tcpstream.Write(packetWF121, 0, packetWF121.Length)
                            tcpstream.Close()
                            client.Close()
                            ' Clearing the packet makes the next Connect open a normal data link
                            ' again.
                            packetWF121 = Nothing
                        End If
                    End If
                Catch ex As Exception
                    ' A failure can come after the worker started, so it is cancelled before
                    ' cleanup to stop it reading a stream that is about to close.
                    If BackgroundWorker1.IsBusy Then
                        BackgroundWorker1.CancelAsync()
                    End If
                    ConnectionState = False
                    packetWF121 = Nothing
                    MsgBox(ex.ToString, MsgBoxStyle.OkOnly, "Error")
                    ConnectionCleanup()
                End Try

            Case 1          'bluetooth
                ' This local BluetoothClient hides the module-level TcpClient; after a successful
                ' connect it is kept alive only through connStream, which ConnectionCleanup
                ' closes.
                Dim client As BluetoothClient = Nothing
                Try
                    client = New BluetoothClient
                    If btAddr Is Nothing Then
                        client.Close()
                        MsgBox("No device selected", MsgBoxStyle.OkOnly, "Warning")
                        Exit Sub
                    End If
                    If Not connStream Is Nothing Then
                        client.Close()
                        MsgBox("Already Connected!", MsgBoxStyle.OkOnly, "Warning")
                        ConnectionState = True
                        Exit Sub
                    Else
                        Dim ep As BluetoothEndPoint
                        ' Connects to the selected device's serial-port RFCOMM service
                        ' (serviceClass).
                        ep = New BluetoothEndPoint(btAddr, serviceClass)
                        client.Connect(ep)
                        connStream = client.GetStream
                        connStream.ReadTimeout = 10000
                        BackgroundWorker1.RunWorkerAsync(connStream)
                        ConnectionState = True
                    End If
                Catch ex As Exception
                    If BackgroundWorker1.IsBusy Then
                        BackgroundWorker1.CancelAsync()
                    End If
                    ConnectionState = False
                    If Not client Is Nothing Then client.Close()
                    MsgBox(ex.ToString, MsgBoxStyle.OkOnly, "Error")
                    ConnectionCleanup()
                End Try

            ' No worker is started here: serial bytes arrive through SerialPort1_DataReceived.
            Case 2          'com port
                Try
                    ' Comparing a String to Nothing with = is also true for an empty name, so both
                    ' are rejected.
                    If SerialPortName = Nothing Then
                        MsgBox("No device selected", MsgBoxStyle.OkOnly, "Warning")
                        Exit Sub
                    End If
                    SerialPort1.PortName = SerialPortName
                    SerialPort1.Open()
                    SerialPort1.NewLine = vbLf
                    ' The ReadTimeout bounds GetByteOverConnection's serial ReadByte to 10 s.
                    SerialPort1.ReadTimeout = 10000
                    ConnectionState = True
                Catch ex As Exception
                    ConnectionState = False
                    MsgBox(ex.Message, MsgBoxStyle.OkOnly, "Error")
                End Try

        End Select

        RaiseEvent UpdateConnectionStatus()
    End Sub

    ''' <summary>
    ''' For the stream links this only requests cancellation; RunWorkerCompleted then closes the
    ''' streams, clears ConnectionState and raises UpdateConnectionStatus. The serial link is closed
    ''' directly.
    ''' </summary>
    Public Sub Disconnect()

        Select Case ConnectionType
            Case CONN_WIFI
                If BackgroundWorker1.IsBusy Then
                    BackgroundWorker1.CancelAsync()
                End If
            Case 1 'bluetooth
                If BackgroundWorker1.IsBusy Then
                    BackgroundWorker1.CancelAsync()
                End If
            Case 2 'usb
                CloseSerialPortInWorkerThread()

        End Select
    End Sub

    ''' <summary>
    ''' Fields are cleared before Close, so the connection reads as gone even if Close throws. The
    ''' TcpClient is closed also when its connect failed before a Wi-Fi stream existed.
    ''' </summary>
    Public Sub ConnectionCleanup()
        ' Called from RunWorkerCompleted and from Connect's error paths; with no TcpClient ever
        ' created, client.Close throws and the empty Catch absorbs it.
        Debug.Print("ConnectionCleanup")
        Dim tcpwifi As NetworkStream = connStreamWifi
        connStreamWifi = Nothing
        If Not tcpwifi Is Nothing Then
            Try
                tcpwifi.Close()
            Catch ex As Exception
            End Try
        End If
        Try
            client.Close()
        Catch ex As Exception
        End Try
        Dim stream As IO.Stream = connStream
        connStream = Nothing
        If Not stream Is Nothing Then
            Try
                stream.Close()
            Catch ex As Exception
                MsgBox(ex.ToString, MsgBoxStyle.OkOnly, "Error")
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Byte-at-a-time frame parser. States: 0 waits for 0x51, 1 expects 0x42, 2 and 3 read a
    ''' big-endian payload length, 4 collects the payload while summing it, 5 checks the checksum
    ''' byte. Static locals keep this state between calls, so a frame may span several serial
    ''' batches or worker reads.
    ''' </summary>
    Private Sub ServiceRx(ByVal rxbyte As Byte)
        Static rxbytes(512) As Byte
        Static rxsum As UInteger
        Static rxctrl As Integer = 0
        Static rxcount As UShort = 0
        Static rxcountdn As UShort = 0
        Static rxbdidx As Integer = 0
        Select Case rxctrl
            Case 0
                If rxbyte = &H51 Then
                    rxctrl = 1
                    rxcount = 0
                    rxsum = 0
                Else
                    ' Outside a frame each byte is passed on as text.
                    RaiseEvent MsgText(Chr(rxbyte))
                End If
            Case 1
                If rxbyte = &H42 Then
                    rxctrl = 2
                Else
                    ' A 0x51 ("Q") not followed by 0x42 is emitted as text together with the byte
                    ' that broke the header, so no byte is lost.
                    RaiseEvent MsgText("Q" & Chr(rxbyte))
                    rxctrl = 0
                End If
            Case 2
                rxcount = rxbyte * 256
                rxctrl = 3
            Case 3
                rxcount += rxbyte
                rxctrl = 4
                rxcountdn = 0
                rxbdidx = 0
                ' Lengths above 505 drop back to state 0; the payload buffer holds 513 bytes, so
                ' an accepted length always fits.
                If rxcount > 505 Then
                    rxctrl = 0
                End If
            Case 4
                rxbytes(rxbdidx) = rxbyte
                rxsum += rxbyte
                rxbdidx += 1
                rxcountdn += 1
                If rxcountdn >= rxcount Then
                    rxctrl = 5
                End If
            Case 5
                Dim cksum8 As Byte = rxbyte
                rxctrl = 0
                ' The checksum byte plus the low 8 bits of the payload sum must equal 255.
                ' Example: payload 05 01 sums to 6, so the checksum 0xF9 (249) passes since 249 +
                ' 6 = 255. A failing frame is dropped without any event.
                If cksum8 + (rxsum And &HFF) = &HFF Then
                    ' The payload is copied into a new array of exactly rxcount bytes, so handlers
                    ' keep their own copy while the shared buffer is reused for the next frame.
                    Dim msg2bProcessed((rxcount - 1)) As Byte
                    System.Array.Copy(rxbytes, msg2bProcessed, rxcount)
                    RaiseEvent MsgAvailable(msg2bProcessed)
                End If
        End Select

    End Sub

    ''' <summary>
    ''' Returns the next byte (0-255) from the active link, or -1 on end of stream, on any read
    ''' error or timeout, or when no link type matches.
    ''' </summary>
    Public Function GetByteOverConnection() As Integer
        Select Case ConnectionType
            Case CONN_WIFI
                Try
                    Return connStreamWifi.ReadByte()
                Catch ex As Exception
                End Try
            Case 2
                Try
                    Return SerialPort1.ReadByte()
                Catch ex As Exception
                End Try
            Case 1
                Try
                    Return connStream.ReadByte()
                Catch ex As Exception
                End Try
        End Select
        Return -1
    End Function

    ''' <summary>
    ''' Runs on a SerialPort worker thread; Disconnect hands the actual close to the thread pool.
    ''' </summary>
    Private Sub SerialPort1_ErrorReceived(ByVal sender As Object, ByVal e As System.IO.Ports.SerialErrorReceivedEventArgs) Handles SerialPort1.ErrorReceived
        Disconnect()
        MsgBox("Serial port error", MsgBoxStyle.Critical, Nothing)
    End Sub

    Private Sub SerialPort1_PinChanged(ByVal sender As Object, ByVal e As System.IO.Ports.SerialPinChangedEventArgs) Handles SerialPort1.PinChanged
        Debug.Print(SerialPort1.CDHolding.ToString + "," + SerialPort1.CtsHolding.ToString + "," + SerialPort1.DsrHolding.ToString + "," + SerialPort1.BreakState.ToString)
        If SerialPort1.IsOpen Then
            ' Losing CTS or DSR is taken as the device going away, which drops the link.
            If (SerialPort1.CtsHolding = False) Or (SerialPort1.DsrHolding = False) Then
                Disconnect()
            End If
        Else
            Disconnect()
        End If
    End Sub

    Private Sub SerialPort1_DataReceived(ByVal sender As Object, ByVal e As System.IO.Ports.SerialDataReceivedEventArgs) Handles SerialPort1.DataReceived

        ' read any incoming bytes on the serial port. If these are ignored
        ' then the port can lock up waiting for a reply.

        If BootstrapMode Then Exit Sub

        Dim nobtr As Integer

        nobtr = SerialPort1.BytesToRead
        ' One batch of all bytes available now; each one goes through ServiceRx in order.
        Dim incpkt(nobtr - 1) As Byte
        SerialPort1.Read(incpkt, 0, nobtr)

        For Each b As Byte In incpkt
            ServiceRx(b)
        Next

    End Sub

    ''' <summary>
    ''' State and status change at once, and the close runs on a thread-pool thread so the caller,
    ''' which may be a serial-port event handler, does not wait on SerialPort.Close.
    ''' </summary>
    Private Sub CloseSerialPortInWorkerThread()
        ConnectionState = False
        RaiseEvent UpdateConnectionStatus()
        System.Threading.ThreadPool.QueueUserWorkItem(AddressOf CloseSerialPort)
    End Sub

    Private Sub CloseSerialPort(ByVal stateInfo As Object)
        If SerialPort1.IsOpen Then
            Try
                ' Both buffers are discarded before Close; any error from them or from Close is
                ' ignored.
                SerialPort1.DiscardInBuffer()
                SerialPort1.DiscardOutBuffer()
                SerialPort1.Close()
            Catch e As Exception
            End Try
        End If
    End Sub

    Private Sub BackgroundWorker1_DoWork(ByVal sender As Object, ByVal e As DoWorkEventArgs) Handles BackgroundWorker1.DoWork

        Dim stream As IO.Stream = e.Argument

        ' The loop ends through cancellation, or when the device closes the connection (a read of
        ' -1). Read timeouts and errors are swallowed, so the cancel flag is checked again at least
        ' every ReadTimeout (10 s).
        While True

            ' Checked once per pass, so after CancelAsync the loop ends on the next pass, after
            ' the current read returns or times out.
            If BackgroundWorker1.CancellationPending Then
                e.Cancel = True
                Exit Sub
            End If

            Try
                ' While BootstrapMode is set no byte is read and the loop only keeps checking for
                ' cancellation.
                If BootstrapMode = False Then
                    Dim bytein As Integer = stream.ReadByte()
                    If bytein <> -1 Then
                        ' ReadByte's non-negative result is always 0-255, so the narrowing to Byte
                        ' cannot overflow.
                        Dim rxbyte As Byte = bytein
                        ServiceRx(rxbyte)
                    Else
                        ' A -1 means the remote end closed the stream; leaving here still raises
                        ' RunWorkerCompleted, which does the cleanup.
                        Exit Sub
                    End If
                End If
            Catch ex As Exception
            End Try

        End While
    End Sub

    ''' <summary>
    ''' Runs whether the worker was cancelled or the remote end closed, so both paths end with the
    ''' streams closed and ConnectionState False.
    ''' </summary>
    Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As Object, ByVal e As RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        ConnectionCleanup()
        ConnectionState = False
        RaiseEvent UpdateConnectionStatus()
    End Sub

    ''' <summary>
    ''' Builds the frame ServiceRx parses: 51 42, a big-endian payload length, the payload, then 255
    ''' minus the low byte of the payload sum. Example: payload 05 01 gives 51 42 00 02 05 01 F9,
    ''' sent as 7 bytes. Nothing is sent while disconnected or in bootstrap mode.
    ''' </summary>
    Public Sub SendPacket(ByVal message() As Byte)

        If Not ConnectionState Then Exit Sub
        If BootstrapMode Then Exit Sub

        Dim serialPacket(512) As Byte
        serialPacket(0) = &H51
        serialPacket(1) = &H42

        For i As Integer = 0 To message.Length - 1
            serialPacket(i + 4) = message(i)
        Next

        Dim totalLength As UShort = message.Length + 4
        ' totalLength minus 4 is just the payload length, which goes into the length bytes.
        Dim pkthdr As UShort = totalLength - 4
        serialPacket(2) = ((pkthdr \ 256) And &HFF)
        serialPacket(3) = pkthdr And &HFF

        Dim sum As ULong = 0
        For i As Integer = 4 To totalLength - 1
            sum += serialPacket(i)
        Next
        sum = sum And &HFFL
        serialPacket(totalLength) = 255 - sum
        ' The checksum sits at index totalLength, so totalLength + 1 bytes are sent.
        SendPacketOverConnection(serialPacket, totalLength + 1)
    End Sub

    ''' <summary>
    ''' A failed write cancels the worker, which in turn closes the link through RunWorkerCompleted.
    ''' </summary>
    Public Sub SendPacketOverConnection(ByVal packet() As Byte, ByVal length As Integer)
        Select Case ConnectionType
            Case CONN_WIFI
                Try
                    connStreamWifi.Write(packet, 0, length)
                Catch ex As Exception
                    Debug.Print(ex.ToString)
                    If BackgroundWorker1.IsBusy Then
                        BackgroundWorker1.CancelAsync()
                    End If
                    If Not IsNothing(ex.InnerException) Then
                        ' A Wi-Fi write whose inner exception mentions "aborted" is reported as
                        ' another device taking over the connection.
                        If ex.InnerException.Message.Contains("aborted") Then
                            MsgBox("Comunications have been superseded by another device.  Connection terminated.", MsgBoxStyle.OkOnly, "")
                        End If
                    End If
                End Try

            Case 2
                Try
                    SerialPort1.Write(packet, 0, length)
                Catch ex As Exception
                    Debug.Print(ex.ToString)
                    If BackgroundWorker1.IsBusy Then
                        BackgroundWorker1.CancelAsync()
                    End If
                End Try

            Case 1
                Try
                    connStream.Write(packet, 0, length)
                Catch ex As Exception
                    Debug.Print(ex.ToString)
                    If BackgroundWorker1.IsBusy Then
                        BackgroundWorker1.CancelAsync()
                    End If
                End Try

        End Select

    End Sub

    ''' <summary>
    ''' Decodes one big-endian field of size 1, 2 or 4 at offset os and divides it by scale. With su
    ''' set the raw bytes are read as signed. Example: size 1, byte 0xF0, su set, scale 10 gives
    ''' (240 - 256) / 10 = -1.6. A field that runs past the message end gives 0, as does any other
    ''' size.
    ''' </summary>
    Public Function GetValue(msg() As Byte, parameter As ParameterStructure) As Double

        Dim os As Integer = parameter.os
        Dim sz As Integer = parameter.size
        Dim scale As Integer = parameter.scale
        Dim su As Boolean = parameter.su

        ' intentionally excluded all error checks to improve performance

        Select Case sz
            Case 1
                If os <= msg.Length - 1 Then
                    If su = False Then
                        Return CSng(msg(os) / scale)
                    Else
                        ' Subtracting twice the sign bit turns a byte into its signed value: 0x7F
                        ' stays 127, 0x80 becomes 128 - 256 = -128.
                        Return CDec(msg(os) - ((msg(os) And &H80) << 1)) / scale
                    End If
                Else
                    Return 0
                End If
            Case 2
                If os <= msg.Length - 2 Then
                    ' With su set the two bytes form a signed Int16 (FF FE gives -2); otherwise an
                    ' unsigned UInt16 (FF FE gives 65534).
                    If su = True Then
                        Return CDec((Convert.ToInt16(msg(os)) << 8) Or msg(os + 1)) / scale
                    Else
                        Return CDec((Convert.ToUInt16(msg(os)) << 8) Or msg(os + 1)) / scale
                    End If
                Else
                    Return 0
                End If
            Case 4
                If os <= msg.Length - 4 Then
                    If su = True Then
                        ' Int32 shifts give a signed value: FF FF FF FE reads as -2; the UInt32
                        ' branch below reads the same bytes as 4294967294.
                        Return CDec((Convert.ToInt32(msg(os)) << 24) Or (Convert.ToInt32(msg(os + 1)) << 16) Or (Convert.ToInt32(msg(os + 2)) << 8) Or msg(os + 3)) / scale
                    Else
                        Return CDec((Convert.ToUInt32(msg(os)) << 24) Or (Convert.ToUInt32(msg(os + 1)) << 16) Or (Convert.ToUInt32(msg(os + 2)) << 8) Or msg(os + 3)) / scale
                    End If
                Else
                    Return 0
                End If
        End Select

    End Function

    ''' <summary>
    ''' Same decoding as GetValue, with the layout looked up by key. Returns False, leaving retValue
    ''' unchanged, when the key is unknown, when the message's first byte is not the parameter's
    ''' attribute, or when the parameter is a string (scale -1).
    ''' </summary>
    Public Function GetValueWithChecks(msg() As Byte, key As String, ByRef retValue As Double) As Boolean

        If parameterArray.ContainsKey(key) = False Then Return False
        If msg(0) <> parameterArray(key).attrib Then Return False

        Dim os As Integer = parameterArray(key).os
        Dim sz As Integer = parameterArray(key).size
        Dim scale As Integer = parameterArray(key).scale
        Dim su As Boolean = parameterArray(key).su
        Dim value As Double

        If scale = -1 Then Return False

        ' removed all error checks in subfunctions to improve performance

        Select Case sz
            Case 1
                If os <= msg.Length - 1 Then
                    If su = False Then
                        value = CSng(msg(os) / scale)
                    Else
                        value = CDec(msg(os) - ((msg(os) And &H80) << 1)) / scale
                    End If
                Else
                    value = 0d
                End If
            Case 2
                If os <= msg.Length - 2 Then
                    If su = True Then
                        value = CDec((Convert.ToInt16(msg(os)) << 8) Or msg(os + 1)) / scale
                    Else
                        value = CDec((Convert.ToUInt16(msg(os)) << 8) Or msg(os + 1)) / scale
                    End If
                Else
                    value = 0d
                End If
            Case 4
                If os <= msg.Length - 4 Then
                    If su = True Then
                        value = CDec((Convert.ToInt32(msg(os)) << 24) Or (Convert.ToInt32(msg(os + 1)) << 16) Or (Convert.ToInt32(msg(os + 2)) << 8) Or msg(os + 3)) / scale
                    Else
                        value = CDec((Convert.ToUInt32(msg(os)) << 24) Or (Convert.ToUInt32(msg(os + 1)) << 16) Or (Convert.ToUInt32(msg(os + 2)) << 8) Or msg(os + 3)) / scale
                    End If
                Else
                    value = 0d
                End If
        End Select

        retValue = value
        Return True

    End Function

    ''' <summary>
    ''' Like GetValueWithChecks, but the result is text: string parameters (scale -1) become sz
    ''' characters copied from offset os, and numbers are formatted by ParseParameterValue.
    ''' </summary>
    Public Function GetFormattedValueWithChecks(msg() As Byte, key As String, ByRef retString As String) As Boolean

        If parameterArray.ContainsKey(key) = False Then Return False
        If msg(0) <> parameterArray(key).attrib Then Return False

        Dim os As Integer = parameterArray(key).os
        Dim sz As Integer = parameterArray(key).size
        Dim scale As Integer = parameterArray(key).scale
        Dim su As Boolean = parameterArray(key).su

        Dim value As Double
        Dim k As Integer

        If scale = -1 Then
            'this is a string
            retString = ""
            ' A string that would run past the message end gives an empty string, and the call
            ' still returns True.
            If os <= msg.Length - sz Then
                For k = 1 To sz
                    retString += Chr(msg(os + k - 1))
                Next
            End If
            Return True
        End If

        ' removed all error checks in subfunctions to improve performance

        Select Case sz
            Case 1
                If os <= msg.Length - 1 Then
                    If su = False Then
                        value = CSng(msg(os) / scale)
                    Else
                        value = CDec(msg(os) - ((msg(os) And &H80) << 1)) / scale
                    End If
                Else
                    value = 0d
                End If
            Case 2
                If os <= msg.Length - 2 Then
                    If su = True Then
                        value = CDec((Convert.ToInt16(msg(os)) << 8) Or msg(os + 1)) / scale
                    Else
                        value = CDec((Convert.ToUInt16(msg(os)) << 8) Or msg(os + 1)) / scale
                    End If
                Else
                    value = 0d
                End If
            Case 4
                If os <= msg.Length - 4 Then
                    If su = True Then
                        value = CDec((Convert.ToInt32(msg(os)) << 24) Or (Convert.ToInt32(msg(os + 1)) << 16) Or (Convert.ToInt32(msg(os + 2)) << 8) Or msg(os + 3)) / scale
                    Else
                        value = CDec((Convert.ToUInt32(msg(os)) << 24) Or (Convert.ToUInt32(msg(os + 1)) << 16) Or (Convert.ToUInt32(msg(os + 2)) << 8) Or msg(os + 3)) / scale
                    End If
                Else
                    value = 0d
                End If
        End Select

        retString = ParseParameterValue(key, value)
        Return True

    End Function

    ''' <summary>
    ''' Choice parameters map the value to a name: the value plus one indexes the list, because
    ''' entry 0 is a dummy. Example: value 2 gives index 3. Indexes outside the list give "ERR";
    ''' other parameters are formatted with their format string fs.
    ''' </summary>
    Public Function ParseParameterValue(ByVal key As String, ByVal value As Double) As String
        If parameterChoice.ContainsKey(key) Then
            Dim index As Integer
            index = value + 1
            If index <= parameterChoice(key).Length - 1 And index >= 0 Then
                Return parameterChoice(key)(index)         'zero based indexing, values are 1 based, skip first entry (dummy)
            Else
                Return "ERR"
            End If
        Else
            Return Format(value, parameterArray(key).fs)
        End If
    End Function

    ''' <summary>
    ''' Writes value times scale, rounded to a whole number, big-endian into the caller's message at
    ''' the parameter's offset, then sets byte 0 to the attribute and byte 1 to 1. Example: 12.3
    ''' with scale 10 and size 2 writes 00 7B. The bytes are written even when False is returned,
    ''' which happens when the message length differs from messlen or byte 0 held another attribute.
    ''' </summary>
    Public Function ParameterToMessage(ByVal key As String, ByVal value As Double, ByRef msgin() As Byte) As Boolean

        If parameterArray.ContainsKey(key) = False Then Return False

        Dim attrib As Byte = parameterArray(key).attrib
        Dim msglen As Integer = parameterArray(key).messlen
        Dim offset As Integer = parameterArray(key).os
        Dim size As Integer = parameterArray(key).size
        Dim scale As Integer = parameterArray(key).scale
        Dim su As Boolean = parameterArray(key).su
        Dim ivalue As Long = value * scale
        Dim noerror As Boolean = True

        If IsNothing(msgin) Then Return False

        If msgin.Length <> msglen Then
            noerror = False
        End If

        Select Case size
            Case 1
                msgin(offset) = ivalue And &HFF
            Case 2
                msgin(offset) = (ivalue >> 8) And &HFF
                msgin(offset + 1) = ivalue And &HFF
            Case 4
                msgin(offset) = (ivalue >> 24) And &HFF
                msgin(offset + 1) = (ivalue >> 16) And &HFF
                msgin(offset + 2) = (ivalue >> 8) And &HFF
                msgin(offset + 3) = ivalue And &HFF
        End Select

        If msgin(0) <> attrib Then
            noerror = False
        End If

        msgin(0) = attrib
        msgin(1) = 1

        Return noerror

    End Function

    ''' <summary>
    ''' For "Shooting Mode", zero is sent as is, any negative step sends -10, and any positive step
    ''' sends -10 and then 4, in that order, whatever the size of delta.
    ''' </summary>
    Public Sub ChangeValue(ByVal key As String, ByVal delta As Integer)
        If key = "Shooting Mode" Then
            If delta = 0 Then
                ChangeValuePrivate(key, delta)
            End If
            If delta < 0 Then
                ChangeValuePrivate(key, -10)
            End If
            If delta > 0 Then
                ChangeValuePrivate(key, -10)
                ChangeValuePrivate(key, 4)
            End If
        Else
            ChangeValuePrivate(key, delta)
        End If
    End Sub

    ''' <summary>
    ''' Sends a change request: a zeroed message of messlen bytes with delta written big-endian at
    ''' the parameter's offset, byte 0 set to the attribute plus 128, and byte 1 left at 0. Negative
    ''' deltas go as two's complement, so -10 in one byte is 0xF6.
    ''' </summary>
    Private Sub ChangeValuePrivate(ByVal key As String, ByVal delta As Integer)
        Dim attrib As Integer = parameterArray(key).attrib
        Dim msglen As Integer = parameterArray(key).messlen
        Dim offset As Integer = parameterArray(key).os
        Dim size As Integer = parameterArray(key).size

        Dim msgout(msglen - 1) As Byte

        Select Case size
            Case 1
                msgout(offset) = delta And &HFF
            Case 2
                msgout(offset) = (delta >> 8) And &HFF
                msgout(offset + 1) = delta And &HFF
            Case 4
                msgout(offset) = (delta >> 24) And &HFF
                msgout(offset + 1) = (delta >> 16) And &HFF
                msgout(offset + 2) = (delta >> 8) And &HFF
                msgout(offset + 3) = delta And &HFF
        End Select

        msgout(0) = attrib + 128
        msgout(1) = 0   'only using bit 0 (sign)
        SendPacket(msgout)

    End Sub

End Module
