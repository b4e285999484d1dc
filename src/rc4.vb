' Implements the RC4 stream cipher over module-level state: the 256-byte permutation s and the
' indices rc4_i and rc4_j, which every routine here shares. Init_RC4 resets the permutation to
' identity, DoKSA mixes a key into it, and GetPRGAOutput then yields one keystream byte per call,
' so priming must come before output. EnDecode and EnDecodeString XOR data with the keystream,
' which lets one routine both encode and decode. Obscurify and Unobscurify apply the same scheme
' to a 32-bit integer with a fixed key.
Imports System.Text
Module rc4

    Dim rc4_i As Int32
    Dim rc4_j As Int32
    Dim s(0 To 255) As Byte

    Private Sub swap(ByRef s1 As Byte, ByRef s2 As Byte)
        Dim temp As Byte
        temp = s1
        s1 = s2
        s2 = temp
    End Sub

    Public Sub Init_RC4()
        Dim i As Int32

        For i = 0 To 255 Step 1
            s(i) = i
            rc4_i = 0
            rc4_j = 0
        Next i
    End Sub


    ' More convenient version of KSA using 8-bit byte key of template length
    Private Sub DoKSA(key() As Byte, key_len As Int32)
        Dim i As Int32
        For i = 0 To 255 Step 1
            rc4_i = i
            ' The key repeats cyclically through Mod key_len, and rc4_j starts from the 0 that
            ' Init_RC4 leaves behind.
            rc4_j = (rc4_j + s(rc4_i) + key(rc4_i Mod key_len)) Mod 256
            swap(s(rc4_i), s(rc4_j))
        Next i
        ' The indices are reset so that output generation starts from i = 0 and j = 0.
        rc4_i = 0
        rc4_j = 0
    End Sub


    ' PRGA
    Public Function GetPRGAOutput() As Byte
        rc4_i = (rc4_i + 1) Mod 256
        rc4_j = (rc4_j + s(rc4_i)) Mod 256

        swap(s(rc4_i), s(rc4_j))

        ' CInt widens the value before the addition, so the sum of two bytes (up to 510) does not
        ' overflow Byte; Mod 256 then wraps it back into range.
        Return s((CInt(s(rc4_i)) + s(rc4_j)) Mod 256)
    End Function


    Public Sub EnDecode(ByRef str() As Byte, ByVal length As Int32, ByVal key() As Byte)
        Dim i As Int32

        Init_RC4()
        DoKSA(key, key.Length)
        For i = 0 To length - 1 Step 1
            ' XORing with the same keystream twice restores the input, so calling this again with
            ' the same key decodes the data.
            str(i) = str(i) Xor GetPRGAOutput()
        Next i
    End Sub

    Public Sub EnDecodeString(ByRef str As String, ByVal key() As Byte)
        Dim str_b() As Byte = StrToByteArray(str)
        EnDecode(str_b, str_b.Length, key)
        str = ByteArrayToStr(str_b)
    End Sub

    Public Sub Prime_PRBS(ByVal key() As Byte)

        Init_RC4()
        DoKSA(key, key.Length)
    End Sub

    Public Function StrToByteArray(ByVal str As String) As Byte()
        Dim encoding As New System.Text.UTF8Encoding()
        StrToByteArray = encoding.GetBytes(str)
    End Function


    Public Function ByteArrayToStr(ByVal dBytes() As Byte) As String
        Dim encoding As New System.Text.UTF8Encoding()
        Dim str As String = encoding.GetString(dBytes)
        ByteArrayToStr = str
    End Function
    Public Function Unobscurify(ByVal n As UInt64) As UInt64
        Dim s As String
        Dim key_b() As Byte
        Dim temp As UInt64

        temp = 0
        s = "^illy&ugger$"
        key_b = UTF8Encoding.ASCII.GetBytes(s)
        Prime_PRBS(key_b)
        ' Only the low 32 bits of n are read here. Obscurify places its input's top byte in bits
        ' 0-7, XORed with the first keystream byte, so this line XORs bits 0-7 with that same byte
        ' and moves the result back to bits 24-31.
        temp = temp Or ((((n >> 0) And 255UL) Xor GetPRGAOutput()) << 24)
        temp = temp Or ((((n >> 8) And 255UL) Xor GetPRGAOutput()) << 16)
        temp = temp Or ((((n >> 16) And 255UL) Xor GetPRGAOutput()) << 8)
        temp = temp Or ((((n >> 24) And 255UL) Xor GetPRGAOutput()) << 0)
        Return temp
    End Function

    Public Function Obscurify(ByVal n As UInt64) As UInt64
        Dim s As String
        Dim key_b() As Byte
        Dim temp As UInt64

        temp = 0
        s = "^illy&ugger$"
        key_b = UTF8Encoding.ASCII.GetBytes(s)
        Prime_PRBS(key_b)
        ' Repriming with the fixed key gives every call the same four keystream bytes. The byte
        ' order is reversed as each byte is masked, and bits above 31 of n are discarded.
        temp = temp Or ((((n >> 24) And 255UL) Xor GetPRGAOutput()) << 0)
        temp = temp Or ((((n >> 16) And 255UL) Xor GetPRGAOutput()) << 8)
        temp = temp Or ((((n >> 8) And 255UL) Xor GetPRGAOutput()) << 16)
        temp = temp Or ((((n >> 0) And 255UL) Xor GetPRGAOutput()) << 24)
        Return temp
    End Function



End Module
