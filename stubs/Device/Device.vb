' Stand-in for the flight controller ("the device"), which these machines lack. A console program
' that listens on 127.0.0.1 only and speaks the device's side of the link:
'   --port N        the stream that the Bluetooth stand-in opens (name=127.0.0.1:N in PRILETOR_BT_DEVICES)
'   8080            a Wi-Fi session
'   4321            Wi-Fi module configuration packets, appended to --config-file
'   --hw, --fw-major, --fw-minor, --comms   the board revision it reports (0 by default)
'   --image-file    where each firmware image is written when the boot loader is reset
' Each session gets a greeting line, the board revision and Shooting Mode frames, then a status
' frame every 100 ms. Nudges change Shooting Mode (0 to 4); FLASH_BOOTSTRAP_CONTROLLER switches the
' session to the boot loader until its RESET command.

Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading

''' <summary>
''' Main reads its arguments two at a time as flag and value, so a trailing flag with no value is
''' ignored, then opens the listeners and sleeps forever while background threads do the work.
''' Listen gives every accepted client its own thread running the given handler. A stream session's
''' Session object is shared by the reading loop and a ticker thread, and Send locks it so their
''' writes do not interleave. The loop chooses FrameStep or BootloaderStep from the Bootloader flag
''' before each read, and any exception, including the end of stream raised by ReadByte, ends the
''' session and closes the client.
''' </summary>
Module Device
    Const ACK As Byte = &HCC
    Const NAK As Byte = &H33
    Const RET_SUCCESS As Byte = 64
    Const RET_UNKNOWN_CMD As Byte = 65
    Const RET_INVALID_CMD As Byte = 66
    Const RET_FLASH_FAIL As Byte = 68

    Dim hwType, fwMajor, fwMinor, commsRev As Byte
    Dim imageFile As String = "device-image.bin"
    Dim configFile As String = "device-config.bin"
    Dim clock As Diagnostics.Stopwatch = Diagnostics.Stopwatch.StartNew()

    Sub Main(args As String())
        Dim btPort As Integer = 0
        For i As Integer = 0 To args.Length - 2 Step 2
            Select Case args(i)
                Case "--port" : btPort = CInt(args(i + 1))
                Case "--hw" : hwType = CByte(args(i + 1))
                Case "--fw-major" : fwMajor = CByte(args(i + 1))
                Case "--fw-minor" : fwMinor = CByte(args(i + 1))
                Case "--comms" : commsRev = CByte(args(i + 1))
                Case "--image-file" : imageFile = args(i + 1)
                Case "--config-file" : configFile = args(i + 1)
            End Select
        Next
        If btPort <> 0 Then Listen(btPort, AddressOf RunSession)
        Listen(8080, AddressOf RunSession)
        Listen(4321, AddressOf ReceiveConfiguration)
        Console.WriteLine("Device stand-in: hw {0}, firmware {1}.{2}, comms {3}", hwType, fwMajor, fwMinor, commsRev)
        Thread.Sleep(Timeout.Infinite)
    End Sub

    Sub Listen(port As Integer, handler As Action(Of TcpClient))
        Dim listener As New TcpListener(IPAddress.Loopback, port)
        listener.Start()
        Console.WriteLine("Listening on 127.0.0.1:{0}", port)
        Dim accept As New Thread(Sub()
                                     While True
                                         Dim client As TcpClient = listener.AcceptTcpClient()
                                         client.NoDelay = True
                                         Dim session As New Thread(Sub() handler(client))
                                         session.IsBackground = True
                                         session.Start()
                                     End While
                                 End Sub)
        accept.IsBackground = True
        accept.Start()
    End Sub

    Sub ReceiveConfiguration(client As TcpClient)
        Using client
            Dim packet As New MemoryStream
            client.GetStream().CopyTo(packet)
            Using file As New FileStream(configFile, FileMode.Append)
                packet.WriteTo(file)
            End Using
            Console.WriteLine("Configuration packet: {0} bytes", packet.Length)
        End Using
    End Sub

    Function Frame(ParamArray payload As Byte()) As Byte()
        Dim f(payload.Length + 4) As Byte
        f(0) = &H51
        f(1) = &H42
        f(2) = CByte(payload.Length >> 8)
        f(3) = CByte(payload.Length And &HFF)
        Dim sum As Integer = 0
        For i As Integer = 0 To payload.Length - 1
            f(4 + i) = payload(i)
            sum += payload(i)
        Next
        f(payload.Length + 4) = CByte(255 - (sum And &HFF))
        Return f
    End Function

    Class Session
        Public Stream As NetworkStream
        Public Mode As Byte = 0
        Public Bootloader As Boolean = False
        Public Status As Byte = RET_SUCCESS
        Public Image As MemoryStream = Nothing
        Public ImageSize As Long = 0

        Sub Send(data As Byte())
            SyncLock Me
                Stream.Write(data, 0, data.Length)
            End SyncLock
        End Sub

        Sub SendStatusFrame()
            Dim t As Double = clock.Elapsed.TotalSeconds
            Dim vbat As Integer = CInt(1150 + 60 * Math.Sin(t / 2))
            Dim temp As Integer = CInt(250 + 20 * Math.Sin(t / 3))
            Dim pressure As Integer = CInt(10132 + 15 * Math.Sin(t))
            Send(Frame(&H1, 0, CByte(vbat >> 8), CByte(vbat And 255), CByte(temp >> 8), CByte(temp And 255),
                       CByte(pressure >> 8), CByte(pressure And 255)))
        End Sub

        Sub SendIdentity()
            Send(Frame(&H76, 0, hwType, fwMajor, fwMinor, commsRev))
        End Sub
    End Class

    Sub RunSession(client As TcpClient)
        Dim s As New Session With {.Stream = client.GetStream()}
        Console.WriteLine("Session opened")
        Try
            s.Send(Text.Encoding.ASCII.GetBytes("Device stand-in ready" & vbCrLf))
            s.SendIdentity()
            s.Send(Frame(&H20, 0, s.Mode))
            Dim ticker As New Thread(Sub()
                                         Try
                                             While client.Connected
                                                 If Not s.Bootloader Then s.SendStatusFrame()
                                                 Thread.Sleep(100)
                                             End While
                                         Catch ex As Exception
                                         End Try
                                     End Sub)
            ticker.IsBackground = True
            ticker.Start()
            While True
                If s.Bootloader Then
                    BootloaderStep(s)
                Else
                    FrameStep(s)
                End If
            End While
        Catch ex As Exception
            Console.WriteLine("Session closed: " & ex.Message)
        Finally
            client.Close()
        End Try
    End Sub

    Function ReadByte(s As Session) As Byte
        Dim b As Integer = s.Stream.ReadByte()
        If b < 0 Then Throw New EndOfStreamException("peer closed")
        Return CByte(b)
    End Function

    ''' <summary>Reads one frame (other bytes are skipped) and acts on it.</summary>
    Sub FrameStep(s As Session)
        If ReadByte(s) <> &H51 Then Return
        If ReadByte(s) <> &H42 Then Return
        Dim length As Integer = ReadByte(s) * 256 + ReadByte(s)
        Dim payload(length - 1) As Byte
        Dim sum As Integer = 0
        For i As Integer = 0 To length - 1
            payload(i) = ReadByte(s)
            sum += payload(i)
        Next
        If ((ReadByte(s) + sum) And &HFF) <> &HFF OrElse length < 3 Then Return
        If payload(0) = &H51 AndAlso payload(2) = 4 Then
            Console.WriteLine("Boot loader started")
            s.Bootloader = True
        ElseIf payload(0) = &H20 + 128 Then
            Dim delta As Integer = If(payload(2) > 127, payload(2) - 256, payload(2))
            s.Mode = CByte(Math.Max(0, Math.Min(4, s.Mode + delta)))
            Console.WriteLine("Shooting Mode {0}", s.Mode)
            s.Send(Frame(&H20, 0, s.Mode))
        End If
    End Sub

    ''' <summary>Reads one boot loader packet (length, checksum, command, data) and answers it.</summary>
    Sub BootloaderStep(s As Session)
        Dim length As Byte = ReadByte(s)
        If length = 0 OrElse length = ACK Then Return
        Dim checksum As Byte = ReadByte(s)
        Dim body(length - 3) As Byte
        Dim sum As Integer = 0
        For i As Integer = 0 To body.Length - 1
            body(i) = ReadByte(s)
            sum += body(i)
        Next
        If (sum And &HFF) <> checksum Then
            s.Send({NAK})
            Return
        End If
        Dim data(body.Length - 2) As Byte
        Array.Copy(body, 1, data, 0, data.Length)
        Select Case body(0)
            Case &H20 ' PING
                s.Send({ACK})
            Case &H21, &H27 ' DOWNLOAD (address, size), DOWNLOAD_FILE (size)
                Dim at As Integer = If(body(0) = &H21, 4, 0)
                s.ImageSize = (CLng(data(at)) << 24) Or (CLng(data(at + 1)) << 16) Or (CLng(data(at + 2)) << 8) Or data(at + 3)
                s.Image = New MemoryStream
                s.Status = RET_SUCCESS
                s.Send({ACK})
                Console.WriteLine("Download of {0} bytes", s.ImageSize)
            Case &H24, &H28 ' SEND_DATA, SEND_FILE
                s.Send({ACK})
                If s.Image Is Nothing Then
                    s.Status = RET_INVALID_CMD
                ElseIf s.Image.Length + data.Length > s.ImageSize Then
                    s.Status = RET_FLASH_FAIL
                Else
                    s.Image.Write(data, 0, data.Length)
                    s.Status = RET_SUCCESS
                End If
            Case &H23 ' GET_STATUS
                s.Send({ACK})
                s.Send({3, s.Status, s.Status})
                While ReadByte(s) <> ACK
                End While
            Case &H25 ' RESET
                If s.Image IsNot Nothing Then
                    File.WriteAllBytes(imageFile, s.Image.ToArray())
                    Console.WriteLine("Image of {0} bytes written to {1}", s.Image.Length, imageFile)
                End If
                s.Image = Nothing
                s.Bootloader = False
                s.SendIdentity()
            Case Else
                s.Status = RET_UNKNOWN_CMD
                s.Send({ACK})
        End Select
    End Sub
End Module
