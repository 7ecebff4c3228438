Option Compare Text

''' <summary>
''' Converts a string to a hex string and back, using a random key byte and a random set of three
''' transform flags for each call. EncodeStr turns each character into a byte, XORs it with the key
''' and rotates it by its position, in the order and direction the flags choose, then adds a
''' one-byte checksum. The output always starts with the flag byte. After it come the key, the
''' checksum and the payload, or the payload, key and checksum when etKeyAtStart is clear. DecodeStr
''' reads the flag byte to locate the key and checksum, then undoes each step. For example, flags 0,
''' key 01 and "A" encode to "0080017F".
''' </summary>
Module Security
    'For the encode purpose, just call the EncodeStr(astr)
    'For the decode purpose, just call the DecodeStr(astr)

    '2009-10-03
    '1, 增加随机因子，加密结果每次都不同，避免被暴力破解
    '   增加一个随机字节 KeyA （1-255）
    '   随机字节与密码中的每一个字节进行异或
    '
    '2, 在起首位置加入关键标志，是加密方式的信息。
    '   不与原始字节进行异或


    Const cnMaxEncodeType As Byte = 8
    ''' <summary>
    ''' These are bit flags packed into one byte, and cnMaxEncodeType (8) covers every combination
    ''' of the three bits.
    ''' </summary>
    Private Enum EnumEncodeType
        etKeyAtStart = 1 << 0
        etRotateRight = 1 << 1
        etFirstRotate = 1 << 2
    End Enum


    ''' <summary>
    ''' Performs a circular rotation of aCount Mod 8 single-bit steps, so a count of 9 acts like 1.
    ''' Rotating 0x81 right once moves the low bit to the top and gives 0xC0.
    ''' </summary>
    Private Function Rotate(ByVal x As Byte, ByVal aCount As Integer, ByVal aRotateRight As Boolean) As Byte
        Dim i As Integer
        Dim n As Integer

        If aRotateRight Then
            n = aCount Mod 8
            For i = 1 To n
                If x And 1 Then
                    x = CByte(x \ 2 + 128)
                Else
                    x = CByte(x \ 2)
                End If
            Next
        Else
            n = aCount Mod 8
            For i = 1 To n
                If x And 128 Then
                    x = CByte((x * 2 And &HFF) + 1)
                Else
                    x = CByte((x * 2 And &HFF))
                End If
            Next
        End If
        Rotate = x
    End Function

    ''' <summary>
    ''' Pads to two digits, so 10 becomes "0A" and every byte takes exactly two characters, which
    ''' lets the decoder slice the text by pairs.
    ''' </summary>
    Private Function HexOf(ByVal x As Byte) As String
        HexOf = Hex(x)
        If Len(HexOf) < 2 Then
            HexOf = "0" + HexOf
        End If
    End Function

    ''' <summary>
    ''' Throws on text that is not hex, and DecodeStr relies on its catch to handle that.
    ''' </summary>
    Private Function ByteOf(ByVal s As String) As Byte
        ByteOf = CByte("&H" & s)
    End Function

    Public Function EncodeStr(ByVal aStr As String) As String
        Dim r As System.Random = New System.Random(Environment.TickCount)
        Dim sBit As String
        Dim i As Integer
        Dim sChar As String
        Dim c As Byte
        Dim sKeyA As String
        Dim sKeyB As String
        Dim aKeyA As Byte
        Dim iKeyB As Long
        Dim eet As EnumEncodeType
        Dim bKeySAt As Boolean

        If aStr = "" Then
            EncodeStr = ""
            Exit Function
        End If

        Randomize(DateAndTime.Timer)
        ' Random.Next excludes its upper bound, so the key falls between 1 and 254 and is never
        ' zero.
        aKeyA = CByte(r.Next(1, 255))
        sKeyA = HexOf(aKeyA)

        eet = CType(r.Next(0, cnMaxEncodeType), EnumEncodeType)
        sKeyB = HexOf(CByte(eet))

        bKeySAt = eet And EnumEncodeType.etKeyAtStart

        iKeyB = 0
        EncodeStr = ""
        For i = 0 To aStr.Length - 1
            sChar = aStr(i)
            ' Each character must have an Asc code from 0 to 255, or CByte throws.
            c = CByte(Asc(sChar))

            ' The rotation count is the 1-based position, so equal characters at different
            ' positions usually encode differently.
            If eet And EnumEncodeType.etFirstRotate Then
                c = CByte(Rotate(c, i + 1, (eet And EnumEncodeType.etRotateRight)) Xor aKeyA)
            Else
                c = Rotate(CByte(c Xor aKeyA), i + 1, eet And EnumEncodeType.etRotateRight)
            End If

            iKeyB = iKeyB + c

            EncodeStr = EncodeStr & HexOf(c)
        Next
        ' The check byte is the complement of the low byte of the sum of the encoded bytes, so
        ' bytes 10 and 20 sum to 30 and give CF.
        sBit = HexOf(CByte((iKeyB And &HFF) Xor &HFF))

        If bKeySAt Then
            EncodeStr = sKeyB + sKeyA + sBit + EncodeStr
        Else
            EncodeStr = sKeyB + EncodeStr + sKeyA + sBit
        End If
    End Function

    Public Function DecodeStr(ByVal aStr As String) As String
        Dim i As Integer
        Dim sChar As String
        Dim c As Byte
        Dim aKeyA As Byte
        Dim aBit As Int32
        Dim iCheck As Integer
        Dim eet As EnumEncodeType
        Dim bKeySAt As Boolean
        Dim iSKeyA As Integer
        Dim iSBit As Integer
        Dim iMain As Integer
        Dim sMain As String
        Dim sResult As String

        If aStr = "" Then
            DecodeStr = ""
            Exit Function
        End If

        Try
            ' Only the three flag bits of this byte are tested. Input shorter than six characters
            ' makes Substring throw, which falls to the catch.
            eet = ByteOf(aStr.Substring(0, 2))
            bKeySAt = eet And EnumEncodeType.etKeyAtStart
            If bKeySAt Then
                iSKeyA = 2
                iSBit = 4
                iMain = 6
            Else
                iSKeyA = aStr.Length - 4
                iSBit = aStr.Length - 2
                iMain = 2
            End If
            aKeyA = ByteOf(aStr.Substring(iSKeyA, 2))
            iCheck = ByteOf(aStr.Substring(iSBit, 2))
            ' The payload is everything except the six fixed characters, and any odd trailing
            ' character is dropped by the integer division below.
            sMain = aStr.Substring(iMain, aStr.Length - 6)
            aBit = 0
            sResult = ""
            For i = 0 To sMain.Length \ 2 - 1
                sChar = sMain.Substring(i * 2, 2)
                c = ByteOf(sChar)
                ' Sums the bytes before they are decoded, matching how EncodeStr built its
                ' checksum.
                aBit = aBit + c

                If eet And EnumEncodeType.etFirstRotate Then
                    ' Reverses the encoding by swapping the order of XOR and rotation and flipping
                    ' the rotation direction.
                    c = CByte(Rotate(CByte(c Xor aKeyA), i + 1, ((eet And EnumEncodeType.etRotateRight) = 0)))
                Else
                    c = CByte(Rotate(c, i + 1, ((eet And EnumEncodeType.etRotateRight) = 0)) Xor aKeyA)
                End If
                sResult = sResult + Chr(c)
            Next

            ' On a mismatch no value is assigned, so the caller gets Nothing rather than an empty
            ' string.
            If ((aBit And &HFF) Xor iCheck) = &HFF Then
                DecodeStr = sResult
            End If
        Catch ex As Exception
            DecodeStr = ""
        End Try
    End Function

End Module
