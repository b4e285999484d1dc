Imports System.Net
Imports System.Net.Sockets
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The device end of a link in a test: a listener on 127.0.0.1 that accepts one connection.
''' </summary>
Friend Class Peer
    Implements IDisposable
    Private ReadOnly listener As TcpListener
    Private client As TcpClient
    Public ReadOnly Port As Integer

    Public Sub New(Optional ByVal port As Integer = 0)
        listener = New TcpListener(IPAddress.Loopback, port)
        listener.Start()
        Me.Port = CType(listener.LocalEndpoint, IPEndPoint).Port
    End Sub

    Public ReadOnly Property Stream As NetworkStream
        Get
            If client Is Nothing Then
                client = listener.AcceptTcpClient()
                client.GetStream().ReadTimeout = 5000
            End If
            Return client.GetStream()
        End Get
    End Property

    Public Sub Send(ParamArray data As Byte())
        Stream.Write(data, 0, data.Length)
    End Sub

    Public Function Receive(ByVal count As Integer) As Byte()
        Dim data(count - 1) As Byte
        Dim got As Integer = 0
        While got < count
            Dim n As Integer = Stream.Read(data, got, count - got)
            If n = 0 Then Throw New IO.EndOfStreamException()
            got += n
        End While
        Return data
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        If client IsNot Nothing Then client.Close()
        listener.Stop()
    End Sub
End Class

Friend Module TestSupport
    ''' <summary>A device frame: 51 42, the payload length, the payload and its checksum.</summary>
    Function Frame(ParamArray payload As Byte()) As Byte()
        Dim f As New List(Of Byte) From {&H51, &H42, CByte(payload.Length >> 8), CByte(payload.Length And 255)}
        f.AddRange(payload)
        f.Add(CByte(255 - (payload.Sum(Function(b) CInt(b)) And 255)))
        Return f.ToArray()
    End Function

    ''' <summary>Runs the message loop until condition holds or the time is up; returns condition.</summary>
    Function Pump(ByVal condition As Func(Of Boolean), Optional ByVal seconds As Double = 5) As Boolean
        Dim until As Date = Date.Now.AddSeconds(seconds)
        While Not condition() And Date.Now < until
            Application.DoEvents()
            Thread.Sleep(10)
        End While
        Return condition()
    End Function

    ''' <summary>A new main window, shown, with the tables and device details it starts from.</summary>
    Function OpenMain() As FormMain
        parameterArray.Clear()
        parameterChoice.Clear()
        parameterSets.Clear()
        barGraphArray.Clear()
        hwdetails.hwType = 0
        hwdetails.commsRev = 0
        Dim form As New FormMain
        form.Show()
        Application.DoEvents()
        Return form
    End Function

    ''' <summary>Opens the Bluetooth link (stand-in) to the peer.</summary>
    Sub ConnectBluetooth(ByVal peer As Peer)
        BTAddress = New InTheHand.Net.BluetoothAddress("127.0.0.1", peer.Port)
        ConnectionType = 1
        Connect()
        Dim unused = peer.Stream
    End Sub

    ''' <summary>Reports the Wi-Fi stand-in's network and points the device address at this machine.</summary>
    Sub UseLoopbackWifi(ByVal ssid As String)
        Environment.SetEnvironmentVariable("PRILETOR_WIFI_SSID", ssid)
        Priletor.My.MySettings.Default.Item("DeviceAddress") = "127.0.0.1"
        ConnectionType = CONN_WIFI
    End Sub

    ''' <summary>Closes the link and the peer and waits for the reading thread to end.</summary>
    Sub EndLink(ByVal peer As Peer)
        BootstrapMode = False
        Disconnect()
        peer.Dispose()
        Assert.True(Pump(Function() Not BackgroundWorker1.IsBusy))
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Runs action, pressing the button named buttonText in each dialog of the type named typeName
    ''' that it opens (closing it where there is no such button); returns the dialogs' captions.
    ''' </summary>
    Function AnswerDialogs(ByVal typeName As String, ByVal buttonText As String, ByVal action As Action) As List(Of String)
        Dim captions As New List(Of String)
        Dim timer As New Windows.Forms.Timer With {.Interval = 100}
        AddHandler timer.Tick, Sub()
                                   For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray()
                                       If f.GetType().Name <> typeName Then Continue For
                                       captions.Add(f.Text)
                                       Dim button As Button = FindButton(f, buttonText)
                                       If button Is Nothing Then f.Close() Else button.PerformClick()
                                   Next
                               End Sub
        timer.Start()
        action()
        timer.Stop()
        Return captions
    End Function

    Private Function FindButton(ByVal parent As Control, ByVal text As String) As Button
        For Each c As Control In parent.Controls
            If TypeOf c Is Button AndAlso c.Text = text Then Return CType(c, Button)
            Dim inner As Button = FindButton(c, text)
            If inner IsNot Nothing Then Return inner
        Next
        Return Nothing
    End Function
End Module
