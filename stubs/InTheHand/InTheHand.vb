' Stand-in for the 32feet.NET Bluetooth library (InTheHand.Net.Personal), which drives a Bluetooth
' radio that these machines lack. It holds only the members that Comms calls. A "device" is a TCP
' endpoint: the environment variable PRILETOR_BT_DEVICES lists them as name=host:port, separated
' by ";" (for example "Device=127.0.0.1:5000"). The dialog lists them, and BluetoothClient opens a
' TCP stream to the chosen one in place of an RFCOMM link.

Namespace InTheHand.Net
    Public Class BluetoothAddress
        Public ReadOnly Property Host As String
        Public ReadOnly Property Port As Integer

        Public Sub New(host As String, port As Integer)
            Me.Host = host
            Me.Port = port
        End Sub

        Public Overrides Function ToString() As String
            ' Gives host:port, whereas the 32feet BluetoothAddress prints the radio's 48-bit
            ' address as twelve hex digits.
            Return Host & ":" & Port
        End Function
    End Class

    Public Class BluetoothEndPoint
        Inherits System.Net.EndPoint
        Public ReadOnly Property Address As BluetoothAddress
        Public ReadOnly Property Service As Guid

        Public Sub New(address As BluetoothAddress, service As Guid)
            Me.Address = address
            Me.Service = service
        End Sub
    End Class
End Namespace

Namespace InTheHand.Net.Bluetooth
    Public Class BluetoothService
        Public Shared ReadOnly SerialPort As New Guid("00001101-0000-1000-8000-00805F9B34FB")
    End Class
End Namespace

Namespace InTheHand.Net.Sockets
    Public Class BluetoothDeviceInfo
        Public ReadOnly Property DeviceName As String
        Public ReadOnly Property DeviceAddress As InTheHand.Net.BluetoothAddress

        Public Sub New(name As String, address As InTheHand.Net.BluetoothAddress)
            DeviceName = name
            DeviceAddress = address
        End Sub

        Public Overrides Function ToString() As String
            Return DeviceName & " (" & DeviceAddress.ToString() & ")"
        End Function

        ''' <summary>The devices named by PRILETOR_BT_DEVICES; entries without host:port are skipped.</summary>
        Public Shared Function FromEnvironment() As List(Of BluetoothDeviceInfo)
            Dim devices As New List(Of BluetoothDeviceInfo)
            Dim spec As String = Environment.GetEnvironmentVariable("PRILETOR_BT_DEVICES")
            If String.IsNullOrEmpty(spec) Then Return devices
            For Each entry As String In spec.Split(";"c)
                Dim eq As Integer = entry.IndexOf("="c)
                Dim colon As Integer = entry.LastIndexOf(":"c)
                Dim port As Integer
                If eq > 0 AndAlso colon > eq AndAlso Integer.TryParse(entry.Substring(colon + 1), port) Then
                    devices.Add(New BluetoothDeviceInfo(entry.Substring(0, eq).Trim(),
                        New InTheHand.Net.BluetoothAddress(entry.Substring(eq + 1, colon - eq - 1).Trim(), port)))
                End If
            Next
            Return devices
        End Function
    End Class

    Public Class BluetoothClient
        Private ReadOnly tcp As New System.Net.Sockets.TcpClient

        Public Sub Connect(remoteEP As InTheHand.Net.BluetoothEndPoint)
            tcp.NoDelay = True
            ' Service is ignored here: the link goes straight to Address.Host and Port whatever
            ' GUID the endpoint holds, whereas 32feet looks up the service with that GUID on the
            ' remote device.
            tcp.Connect(remoteEP.Address.Host, remoteEP.Address.Port)
        End Sub

        Public Function GetStream() As System.Net.Sockets.NetworkStream
            Return tcp.GetStream()
        End Function

        Public Sub Close()
            tcp.Close()
        End Sub
    End Class
End Namespace

Namespace InTheHand.Windows.Forms
    ''' <summary>Lists the devices of PRILETOR_BT_DEVICES; OK or a double click picks one.</summary>
    Public Class SelectBluetoothDeviceDialog
        Inherits Form
        Private ReadOnly list As New ListBox With {.Dock = DockStyle.Fill}

        Public Property SelectedDevice As InTheHand.Net.Sockets.BluetoothDeviceInfo

        Public Sub New()
            Text = "Select Bluetooth Device"
            ClientSize = New Drawing.Size(320, 240)
            StartPosition = FormStartPosition.CenterParent
            Dim buttons As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .Height = 34, .FlowDirection = FlowDirection.RightToLeft}
            Dim cancel As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel}
            Dim ok As New Button With {.Text = "OK"}
            AddHandler ok.Click, AddressOf Accept
            AddHandler list.DoubleClick, AddressOf Accept
            buttons.Controls.AddRange({cancel, ok})
            Controls.Add(list)
            Controls.Add(buttons)
            CancelButton = cancel
            For Each device In InTheHand.Net.Sockets.BluetoothDeviceInfo.FromEnvironment()
                list.Items.Add(device)
            Next
            If list.Items.Count > 0 Then list.SelectedIndex = 0
        End Sub

        Private Sub Accept(sender As Object, e As EventArgs)
            If list.SelectedItem Is Nothing Then Return
            SelectedDevice = CType(list.SelectedItem, InTheHand.Net.Sockets.BluetoothDeviceInfo)
            DialogResult = DialogResult.OK
        End Sub
    End Class
End Namespace
