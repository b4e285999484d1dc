Imports System.Threading.Tasks

''' <summary>Job 9: the firmware update through the Flasher's boot loader packets.</summary>
Public Class FlasherTests

    ''' <summary>Reads one boot loader packet, checks its length and checksum, and returns command and data.</summary>
    Private Shared Function ReadPacket(ByVal peer As Peer) As Byte()
        ' The first byte is the packet length and counts itself, so the remaining length - 1 bytes
        ' hold a checksum byte followed by the command and its data.
        Dim length As Byte = peer.Receive(1)(0)
        Dim rest As Byte() = peer.Receive(length - 1)
        ' The checksum is the low byte of the sum of the command and data bytes. For example, the
        ' single command &H20 arrives as 3, &H20, &H20.
        Assert.Equal(rest(0), CByte(rest.Skip(1).Sum(Function(b) CInt(b)) And 255))
        Return rest.Skip(1).ToArray()
    End Function

    ''' <summary>
    ''' Plays the device's boot loader; failure "nak" refuses the download, "silent" leaves the data
    ''' unanswered, "status" reports a flash failure and "checksum" sends a status reply with a bad
    ''' checksum. Returns the download command and the image.
    ''' </summary>
    Private Shared Function BootLoader(ByVal peer As Peer, ByVal failure As String) As Task(Of Byte()())
        Return Task.Run(Function()
                            Dim image As New List(Of Byte)
                            ' Before the boot loader packets begin, the host must send an 8-byte
                            ' device frame: the 4-byte header, a 3-byte payload and the checksum.
                            Assert.Equal(Frame(ATTRIB_FLASH, 1, FLASH_BOOTSTRAP_CONTROLLER), peer.Receive(8))
                            Assert.Equal(New Byte() {&H20}, ReadPacket(peer))
                            peer.Send(COMMAND_ACK)
                            Dim download As Byte() = ReadPacket(peer)
                            ' Under "silent", the download is still acknowledged, but the loop
                            ' below is skipped, so the data packets that follow get no answer.
                            peer.Send(If(failure = "nak", COMMAND_NAK, COMMAND_ACK))
                            While failure <> "nak" And failure <> "silent"
                                Dim packet As Byte() = ReadPacket(peer)
                                ' Command &H25 ends the transfer. Every other packet is a data
                                ' chunk whose bytes after the command are appended to the image in
                                ' order.
                                If packet(0) = &H25 Then Exit While
                                image.AddRange(packet.Skip(1))
                                peer.Send(COMMAND_ACK)
                                ' After each chunk, the host must ask for the status with command
                                ' &H23 before it sends the next chunk.
                                Assert.Equal(New Byte() {&H23}, ReadPacket(peer))
                                Dim status As Byte = If(failure = "status", COMMAND_RET_FLASH_FAIL, COMMAND_RET_SUCCESS)
                                ' The status reply is ACK, then a 3-byte packet of length,
                                ' checksum and status. With a single data byte the checksum equals
                                ' the status, so status + 1 makes it fail under "checksum".
                                peer.Send(COMMAND_ACK, 3, CByte(If(failure = "checksum", status + 1, status)), status)
                                ' In every case, including the bad checksum, the test requires the
                                ' host to acknowledge the status reply with a single ACK byte.
                                Assert.Equal(COMMAND_ACK, peer.Receive(1)(0))
                                ' These two failures stop after the first chunk, which is why the
                                ' expected messages name byte 0.
                                If failure = "status" Or failure = "checksum" Then Exit While
                            End While
                            ' Index 0 is the download command and index 1 is all the chunks joined
                            ' together.
                            Return {download, image.ToArray()}
                        End Function)
    End Function

    <Fact>
    Public Sub UpdateSendsTheImageInChecksummedChunksToTheFlashAddress()
        Dim form As FormMain = OpenMain()
        ' Each byte is i * 7 And 255, so i = 40 gives 280 And 255 = 24. The varied pattern makes a
        ' lost or reordered chunk show up.
        Dim image As Byte() = Enumerable.Range(0, 150).Select(Function(i) CByte(i * 7 And 255)).ToArray()
        Using peer As New Peer
            ConnectBluetooth(peer)
            Dim device As Task(Of Byte()()) = BootLoader(peer, "")
            Assert.Null(form.UpdateFirmware(image, FW_TARGET_FLASH))
            Assert.False(BootstrapMode)
            ' The download command holds four address bytes and then the length 150 as four bytes,
            ' most significant first.
            Assert.Equal(New Byte() {COMMAND_DOWNLOAD, 0, 0, &HC, 0, 0, 0, 0, 150}, device.Result(0))
            Assert.Equal(image, device.Result(1))
            EndLink(peer)
        End Using
        form.Close()
    End Sub

    <Fact>
    Public Sub UpdateStopsWithTheStepOnNakBadStatusOrTimeout()
        Dim form As FormMain = OpenMain()
        Dim image(99) As Byte
        For Each failure In {"nak", "status", "silent", "checksum"}
            Using peer As New Peer
                ConnectBluetooth(peer)
                Dim device As Task(Of Byte()()) = BootLoader(peer, failure)
                ' UpdateFirmware returns Nothing on success and a message naming the failed step
                ' otherwise. The same form is reused for every failure, each with a fresh peer.
                Dim message As String = form.UpdateFirmware(image, FW_TARGET_SDCARD)
                Assert.False(BootstrapMode)
                ' For the SD card target, the download command carries only the four-byte length
                ' 100 and no address.
                Assert.Equal(New Byte() {COMMAND_DOWNLOAD_FILE, 0, 0, 0, 100}, device.Result(0))
                Select Case failure
                    Case "nak" : Assert.Equal("Download: no acknowledge", message)
                    Case "status" : Assert.Equal("Send data at byte 0: status 68", message)
                    Case "silent" : Assert.Equal("Send data at byte 0: no acknowledge", message)
                    Case "checksum" : Assert.Equal("Status at byte 0: no answer", message)
                End Select
                EndLink(peer)
            End Using
        Next
        form.Close()
    End Sub

    <Fact>
    Public Sub ReceivePacketChecksTheChecksum()
        Using peer As New Peer
            ConnectBluetooth(peer)
            BootstrapMode = True
            peer.Send(0)
            Threading.Thread.Sleep(200)
            Dim data(255) As Byte
            peer.Send(3, &H41, &H40)
            ' Length 3, checksum &H41 and data &H40 do not match, so ReceivePacket rejects the
            ' packet. The next packet, with checksum &H40, passes.
            Assert.False(ReceivePacket(data))
            peer.Send(3, &H40, &H40)
            Assert.True(ReceivePacket(data))
            Assert.Equal(&H40, data(0))
            EndLink(peer)
        End Using
    End Sub
End Class
