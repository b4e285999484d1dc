''' <summary>Job 13: the value codec, rc4 and Common.SaveTextFile, called directly.</summary>
Public Class CodecTests

    ''' <summary>
    ''' xUnit builds a new instance for each test, so this reset runs before every test; the
    ''' assertions below read the fourth argument as the first value byte, the fifth as the size,
    ''' the sixth as signedness and the seventh as the divisor, all with key 5.
    ''' </summary>
    Public Sub New()
        parameterArray.Clear()
        parameterChoice.Clear()
        parameterArray.Add("u8", New ParameterStructure(0, 5, 6, 2, 1, False, 2, "0.0", "", PARAM))
        parameterArray.Add("s8", New ParameterStructure(0, 5, 6, 3, 1, True, 1, "0", "", PARAM))
        parameterArray.Add("s16", New ParameterStructure(0, 5, 6, 2, 2, True, 10, "0.00", "", CONFIG))
        parameterArray.Add("u16", New ParameterStructure(0, 5, 6, 2, 2, False, 10, "0.0", "", PARAM))
        parameterArray.Add("s32", New ParameterStructure(0, 5, 6, 2, 4, True, 1, "0", "", PARAM))
        parameterArray.Add("u32", New ParameterStructure(0, 5, 6, 2, 4, False, 1, "0", "", PARAM))
        parameterArray.Add("text", New ParameterStructure(0, 5, 6, 2, 3, False, -1, "", "", PARAM))
        parameterArray.Add("mode", New ParameterStructure(0, 5, 6, 2, 1, False, 1, "0", "", CONFIG))
        parameterChoice.Add("mode", {"", "A", "B", "C"})
    End Sub

    <Fact>
    Public Sub GetValueDecodesEachSizeAndGivesZeroPastTheMessage()
        ' Decoded big-endian from byte 2: u8 gives 255 / 2 = 127.5, s8 reads byte 3 (FF) as -1,
        ' s16 FFFF is -1 / 10, u16 is 65535 / 10, s32 FFFFFFFE is -2.
        Dim msg As Byte() = {5, 0, &HFF, &HFF, &HFF, &HFE}
        Assert.Equal(127.5, GetValue(msg, parameterArray("u8")))
        Assert.Equal(-1.0, GetValue(msg, parameterArray("s8")))
        Assert.Equal(-0.1, GetValue(msg, parameterArray("s16")), 6)
        Assert.Equal(6553.5, GetValue(msg, parameterArray("u16")), 6)
        Assert.Equal(-2.0, GetValue(msg, parameterArray("s32")))
        Assert.Equal(4294967294.0, GetValue(msg, parameterArray("u32")))
        ' A four-byte value at byte 2 needs six bytes but this message has five, so zero comes
        ' back; size 3 is not decoded either.
        Assert.Equal(0.0, GetValue({5, 0, 1, 2, 3}, parameterArray("s32")))
        Dim threeBytes As ParameterStructure = parameterArray("u8")
        threeBytes.size = 3
        Assert.Equal(0.0, GetValue(msg, threeBytes))
    End Sub

    <Fact>
    Public Sub ChecksRefuseUnknownKeysOtherAttributesAndTextFields()
        Dim value As Double
        Dim text As String = Nothing
        Assert.False(GetValueWithChecks({5, 0, 1}, "none", value))
        ' Key byte 6 is not u8's 5; a text field refuses a number yet gives its text to the
        ' formatted call, and a message too short for its three bytes gives an empty string.
        Assert.False(GetValueWithChecks({6, 0, 1}, "u8", value))
        Assert.False(GetValueWithChecks({5, 0, 65, 66, 67}, "text", value))
        Assert.True(GetValueWithChecks({5, 0, 0, 200}, "s16", value))
        Assert.Equal(20.0, value, 6)
        Assert.True(GetValueWithChecks({5, 0, &HFF, &HFE}, "u16", value))
        Assert.Equal(6553.4, value, 6)
        Assert.False(GetFormattedValueWithChecks({6, 0, 1}, "u8", text))
        Assert.True(GetFormattedValueWithChecks({5, 0, 65, 66, 67}, "text", text))
        Assert.Equal("ABC", text)
        Assert.True(GetFormattedValueWithChecks({5, 0, 65}, "text", text))
        Assert.Equal("", text)
        Assert.True(GetFormattedValueWithChecks({5, 0, 0, 200}, "s16", text))
        Assert.Equal("20.00", text)
        Assert.True(GetFormattedValueWithChecks({5, 0, &H80, 0}, "u16", text))
        Assert.Equal("3276.8", text)
        Assert.True(GetFormattedValueWithChecks({5, 0, 1}, "mode", text))
        Assert.Equal("B", text)
    End Sub

    <Fact>
    Public Sub ChoiceNamesSkipTheDummyAndOutOfRangeGivesErr()
        ' Value v picks choice v + 1: 0 is A, 2 is C, -1 the leading empty entry, and 3 or -2 fall
        ' outside the four entries and give ERR.
        Assert.Equal("A", ParseParameterValue("mode", 0))
        Assert.Equal("C", ParseParameterValue("mode", 2))
        Assert.Equal("", ParseParameterValue("mode", -1))
        Assert.Equal("ERR", ParseParameterValue("mode", 3))
        Assert.Equal("ERR", ParseParameterValue("mode", -2))
        Assert.Equal("12.50", ParseParameterValue("s16", 12.5))
    End Sub

    <Fact>
    Public Sub ParameterToMessageWritesTheScaledValueAndReportsMismatches()
        Dim msg(5) As Byte
        msg(0) = 5
        ' 12.5 × 10 = 125 = 7D goes big-endian into bytes 2 and 3 and byte 1 becomes 1; -3 fills
        ' all four s32 bytes as FFFFFFFD.
        Assert.True(ParameterToMessage("s16", 12.5, msg))
        Assert.Equal(New Byte() {5, 1, 0, &H7D, 0, 0}, msg)
        Assert.True(ParameterToMessage("s32", -3, msg))
        Assert.Equal(New Byte() {5, 1, &HFF, &HFF, &HFF, &HFD}, msg)
        Dim other As Byte() = {9, 0, 0, 0, 0, 0}
        ' A message keyed 9 is still rewritten with 5, 1 and 3 × 2 = 6 yet the call returns False;
        ' a four-byte buffer is refused although one byte would fit at byte 2.
        Assert.False(ParameterToMessage("u8", 3, other))
        Assert.Equal(New Byte() {5, 1, 6, 0, 0, 0}, other)
        Dim shorter(3) As Byte
        shorter(0) = 5
        Assert.False(ParameterToMessage("u8", 3, shorter))
        Assert.False(ParameterToMessage("none", 3, msg))
    End Sub

    <Fact>
    Public Sub ChangeValueSendsTheDeltaAndShootingModeItsFixedSteps()
        parameterArray.Add("Shooting Mode", New ParameterStructure(0, &H20, 3, 2, 1, False, 1, "0", "", CONFIG))
        Using peer As New Peer
            ConnectBluetooth(peer)
            ChangeValue("s16", -1)
            ' 0x85 is key 5 plus 128 and -1 goes out as FFFF; 11 bytes are the four header, six
            ' payload and one checksum bytes of Device's Frame layout.
            Assert.Equal(Frame(&H85, 0, &HFF, &HFF, 0, 0), peer.Receive(11))
            ChangeValue("Shooting Mode", -3)
            ' For Shooting Mode the expected byte is not the delta: -3 goes out as F6, which is
            ' -10 as a signed byte.
            Assert.Equal(Frame(&HA0, 0, &HF6), peer.Receive(8))
            ChangeValue("Shooting Mode", 0)
            Assert.Equal(Frame(&HA0, 0, 0), peer.Receive(8))
            EndLink(peer)
        End Using
    End Sub

    <Fact>
    Public Sub Rc4MatchesThePublishedVectorsAndRoundTrips()
        Dim data As Byte() = Text.Encoding.ASCII.GetBytes("Plaintext")
        ' RC4 XORs a keystream fixed by the key, so a second call with the same key restores the
        ' plaintext.
        EnDecode(data, data.Length, Text.Encoding.ASCII.GetBytes("Key"))
        Assert.Equal(New Byte() {&HBB, &HF3, &H16, &HE8, &HD9, &H40, &HAF, &HA, &HD3}, data)
        EnDecode(data, data.Length, Text.Encoding.ASCII.GetBytes("Key"))
        Assert.Equal("Plaintext", Text.Encoding.ASCII.GetString(data))
        Assert.Equal(New Byte() {&H45, &HA0, &H1F, &H64, &H5F, &HC3, &H5B, &H38, &H35, &H52, &H54, &H4B, &H9B, &HF5},
                     EncodeBytes("Attack at dawn", "Secret"))
        Assert.NotEqual(123456789UL, Obscurify(123456789UL))
        Assert.Equal(123456789UL, Unobscurify(Obscurify(123456789UL)))
    End Sub

    Private Shared Function EncodeBytes(ByVal plain As String, ByVal key As String) As Byte()
        Dim data As Byte() = Text.Encoding.ASCII.GetBytes(plain)
        EnDecode(data, data.Length, Text.Encoding.ASCII.GetBytes(key))
        Return data
    End Function

    <Fact>
    Public Sub SaveTextFileOverwritesAppendsAndReportsFailure()
        Dim path As String = IO.Path.GetTempFileName()
        ' Without the append flag "two" replaces "one"; with it "three" is added, and a path under
        ' a missing folder gives False rather than an exception.
        Assert.True(SaveTextFile(path, "one"))
        Assert.True(SaveTextFile(path, "two"))
        Assert.True(SaveTextFile(path, "three", True))
        Assert.Equal("twothree", IO.File.ReadAllText(path))
        Assert.False(SaveTextFile(IO.Path.Combine(path & ".missing", "file.txt"), "x"))
        IO.File.Delete(path)
    End Sub
End Class
