''' <summary>
''' Frames and exchanges packets with a device over the connection in Comms. Each outgoing frame is
''' a length byte, an 8-bit checksum byte, a command byte and then big-endian parameters, and the
''' device answers with a single ACK or NAK byte. Download and DownloadFile pack their numbers and
''' hand them to UploadPacket, which then waits on WaitAck. GetStatus sends a bare command, waits
''' for the ACK, reads the reply with ReceivePacket and answers it with SendAck.
''' </summary>
Module Flasher
    Public Const COMMAND_RET_SUCCESS As Integer = 64
    Public Const COMMAND_RET_UNKNOWN_CMD As Integer = 65
    Public Const COMMAND_RET_INVALID_CMD As Integer = 66
    Public Const COMMAND_RET_INVALID_ADR As Integer = 67
    Public Const COMMAND_RET_FLASH_FAIL As Integer = 68
    Public Const COMMAND_RET_SDCARD_ERROR As Integer = 69

    Public Const COMMAND_ACK As Integer = &HCC
    Public Const COMMAND_NAK As Integer = &H33

    Public Const COMMAND_DOWNLOAD As Integer = &H21
    Public Const COMMAND_SEND_DATA As Integer = &H24
    Public Const COMMAND_SEND_DATA_CLEAR As Integer = &H26

    Public Const COMMAND_DOWNLOAD_FILE As Integer = &H27
    Public Const COMMAND_SEND_FILE As Integer = &H28

    Public Function Download(ByVal startaddr As UInteger, ByVal programsize As UInteger) As Boolean
        Dim command(7) As Byte
        ' Each value is sent most significant byte first, so a start address of &H00012345 fills
        ' command(0) to command(3) with 00 01 23 45.
        command(0) = (startaddr >> 24) And &HFF
        command(1) = (startaddr >> 16) And &HFF
        command(2) = (startaddr >> 8) And &HFF
        command(3) = (startaddr) And &HFF

        command(4) = (programsize >> 24) And &HFF
        command(5) = (programsize >> 16) And &HFF
        command(6) = (programsize >> 8) And &HFF
        command(7) = (programsize) And &HFF
        Return UploadPacket(COMMAND_DOWNLOAD, command)
    End Function
    Public Function DownloadFile(ByVal filesize As UInteger) As Boolean
        Dim command(3) As Byte

        command(0) = (filesize >> 24) And &HFF
        command(1) = (filesize >> 16) And &HFF
        command(2) = (filesize >> 8) And &HFF
        command(3) = (filesize) And &HFF
        Return UploadPacket(COMMAND_DOWNLOAD_FILE, command)
    End Function
    Public Function UploadPacket(ByVal command As Byte, ByVal data() As Byte) As Boolean
        Dim packet() As Byte
        Dim length As Integer
        Dim checksum As UInteger = 0

        ' The frame puts the length, checksum and command bytes before the data, so four data
        ' bytes give a length of 7.
        length = data.Length + 3
        ReDim packet(length - 1)

        ' Lengths of 2047 and 4095 are sent as the marker values 240 and 241 instead of the length
        ' itself.
        If length = 2047 Then
            packet(0) = 240
        ElseIf length = 4095 Then
            packet(0) = 241
        Else
            packet(0) = length
        End If

        packet(2) = command
        ' The checksum is the sum of the command and every data byte, kept to the low 8 bits, so
        ' command &H27 with data 00 00 01 00 gives &H28.
        checksum += command

        For i As Integer = 3 To length - 1
            packet(i) = data(i - 3)
            checksum += packet(i)
            checksum = checksum And &HFF
        Next i
        ' The checksum is stored only after the loop because it depends on every data byte.
        packet(1) = checksum
        Comms.SendPacketOverConnection(packet, length)
        ' True only when the device answers with ACK; a NAK or the end of input gives False.
        Return WaitAck()
    End Function
    Public Function ReceivePacket(ByRef data() As Byte) As Boolean
        Dim state As Integer = 0
        Dim rxbyte As Integer = 0
        Dim pktlen As Integer = 0
        Dim rxchksum As Byte = 0
        Dim done As Boolean = False
        Dim len As Integer = 0
        Dim di As Integer = 0
        Dim chksum As UInteger = 0

        Do
            rxbyte = Comms.GetByteOverConnection()
            ' A -1 from the connection ends the read with False and leaves any partly filled data
            ' as it is.
            If rxbyte = -1 Then Return False
            Select Case state
                Case 0 ' waiting for length byte
                    ' Zero bytes before a frame are skipped, so only a nonzero byte starts a
                    ' packet.
                    If rxbyte <> 0 Then
                        pktlen = rxbyte
                        state = 1 ' wait for checksum
                    End If
                Case 1 ' waiting for checksum
                    ' The byte after the length is the checksum, compared once the frame is
                    ' complete.
                    rxchksum = rxbyte
                    ' len starts at 2 because the received length counts the length and checksum
                    ' bytes, so a length of 5 yields three payload bytes in data.
                    len = 2
                    chksum = 0
                    state = 2 ' get rest of packet
                Case 2 ' get remaining bytes in packet
                    len += 1
                    ' data is filled from index 0 and must already be big enough for the whole
                    ' payload.
                    data(di) = rxbyte
                    di += 1
                    chksum += rxbyte
                    If len = pktlen Then
                        done = True
                    End If
            End Select
        Loop Until done
        ' Only the low 8 bits of the payload sum are compared with the received checksum byte.
        If (chksum And &HFF) = rxchksum Then
            Return True
        End If
        Return False
    End Function
    Public Sub SendPing()
        Dim packet() As Byte
        Dim length As Integer

        ReDim packet(2)

        length = 3
        ' This is a frame with no data: its length is 3, and its checksum equals the command byte,
        ' just as UploadPacket computes it for a lone 32.
        packet(0) = 3
        packet(1) = 32
        packet(2) = 32

        Comms.SendPacketOverConnection(packet, length)
    End Sub
    Public Sub SendReset()
        Dim packet() As Byte
        Dim length As Integer

        ReDim packet(2)

        length = 3
        packet(0) = 3
        packet(1) = 37
        packet(2) = 37

        Comms.SendPacketOverConnection(packet, length)
    End Sub
    ' get buffer state
    Public Function GetStatus(ByRef retState As Byte) As Boolean
        Dim command() As Byte
        Dim length As Integer
        Dim buffer() As Byte
        Dim pktok As Boolean

        ReDim command(2)
        length = 3
        pktok = False
        ' 256 bytes covers any payload that a one-byte length can announce.
        ReDim buffer(255)

        command(0) = 3
        command(1) = 35
        command(2) = 35
        Comms.SendPacketOverConnection(command, length)
        If WaitAck() = False Then
            Return False
        End If
        pktok = ReceivePacket(buffer)
        ' retState takes the first payload byte even when the checksum failed, so callers must
        ' check the returned value.
        retState = buffer(0)
        ' The reply is acknowledged whatever its checksum result.
        SendAck()
        Return pktok
    End Function
    Public Sub SendAck()
        Dim ack(0) As Byte
        Dim length As Integer

        ' An ACK is one raw byte, sent without a length or checksum.
        ack(0) = COMMAND_ACK
        length = 1
        Comms.SendPacketOverConnection(ack, length)
    End Sub
    Public Function WaitAck() As Boolean
        Dim buf As Integer
        Do
            ' Bytes other than ACK and NAK are ignored until one of them arrives or the connection
            ' returns -1.
            buf = Comms.GetByteOverConnection()
            If buf = COMMAND_ACK Then
                Return True
            End If
            If buf = COMMAND_NAK Then
                Return False
            End If
        Loop While buf <> -1
        Return False
    End Function
End Module
