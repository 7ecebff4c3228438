' TDS data types of the SQL Server stand-in: reading a parameter's TYPE_INFO and value as the
' client sends them, and writing a column's or output parameter's TYPE_INFO and value.
Imports System.IO
Imports System.Numerics
Imports System.Text

Class RpcParameter
    Public Name As String
    Public IsOutput As Boolean
    Public Type As TdsType
    Public Value As Object
End Class

Class ResultColumn
    Public Name As String
    Public Type As TdsType
End Class

''' <summary>One statement's outcome: a result set (Columns not Nothing) and/or a row count.</summary>
Class StatementResult
    Public Columns As List(Of ResultColumn)
    Public Rows As New List(Of Object())
    Public Count As Long = -1
    Public CurCmd As Short
End Class

Module Tds

    ' LCID 0x0401 (Arabic, code page 1256), case-insensitive, Windows collation.
    Public ReadOnly Collation() As Byte = {&H1, &H4, &H10, &H0, &H0}
    Public ReadOnly Ansi As Encoding = Encoding.GetEncoding(1256)
    Private ReadOnly Base1900 As New Date(1900, 1, 1)

    Public Function ReadTypeInfo(ByVal r As BinaryReader) As TdsType
        Dim t As New TdsType With {.Code = r.ReadByte()}
        Select Case t.Code
            Case &H30 : t.Length = 1 : t.Fixed = True
            Case &H32 : t.Length = 1 : t.Fixed = True
            Case &H34 : t.Length = 2 : t.Fixed = True
            Case &H38, &H3A, &H3B, &H7A : t.Length = 4 : t.Fixed = True
            Case &H3C, &H3D, &H3E, &H7F : t.Length = 8 : t.Fixed = True
            Case &H1F : t.Length = 0 : t.Fixed = True
            Case &H24, &H26, &H68, &H6D, &H6E, &H6F : t.Length = r.ReadByte()
            Case &H6A, &H6C
                t.Length = r.ReadByte()
                t.Precision = r.ReadByte()
                t.Scale = r.ReadByte()
            Case &H28 : t.Length = 3
            Case &H29, &H2A, &H2B : t.Scale = r.ReadByte()
            Case &HA5, &HA7, &HAD, &HAF, &HE7, &HEF
                t.Length = r.ReadUInt16()
                If t.IsChar Then r.ReadBytes(5)
            Case &H22, &H23, &H63
                t.Length = r.ReadInt32()
                If t.Code <> &H22 Then r.ReadBytes(5)
            Case Else
                Throw New NotSupportedException("TDS type " & t.Code)
        End Select
        Return t
    End Function

    Public Function NewType(ByVal aCode As Byte, ByVal aLength As Integer, Optional ByVal aPrecision As Byte = 0, Optional ByVal aScale As Byte = 0) As TdsType
        Return New TdsType With {.Code = aCode, .Length = aLength, .Precision = aPrecision, .Scale = aScale}
    End Function

    Public Function ToDateTime(ByVal aDays As Integer, ByVal aTicks300 As Long) As Date
        Return Base1900.AddDays(aDays).AddMilliseconds(aTicks300 * 10 / 3)
    End Function

    Public Sub FromDateTime(ByVal aDate As Date, ByRef aDays As Integer, ByRef aTicks300 As UInteger)
        aDays = CInt((aDate.Date - Base1900).TotalDays)
        aTicks300 = CUInt(Math.Round(aDate.TimeOfDay.TotalMilliseconds * 3 / 10))
    End Sub

End Module

Class TdsType
    Public Code As Byte
    Public Length As Integer
    Public Precision As Byte
    Public Scale As Byte
    Public Fixed As Boolean

    Public ReadOnly Property IsChar() As Boolean
        Get
            Return Code = &HA7 OrElse Code = &HAF OrElse Code = &HE7 OrElse Code = &HEF OrElse Code = &H23 OrElse Code = &H63
        End Get
    End Property

    Public ReadOnly Property IsUnicode() As Boolean
        Get
            Return Code = &HE7 OrElse Code = &HEF OrElse Code = &H63
        End Get
    End Property

    Public ReadOnly Property IsPlp() As Boolean
        Get
            Return Length = &HFFFF AndAlso (Code = &HA5 OrElse Code = &HA7 OrElse Code = &HE7 OrElse Code = &HAD OrElse Code = &HAF OrElse Code = &HEF)
        End Get
    End Property

    Private Function Decode(ByVal aBytes() As Byte) As Object
        If aBytes Is Nothing Then Return Nothing
        If Not IsChar Then Return aBytes
        Return If(IsUnicode, Encoding.Unicode.GetString(aBytes), Ansi.GetString(aBytes))
    End Function

    Private Function ReadInteger(ByVal r As BinaryReader, ByVal aLength As Integer) As Long
        Select Case aLength
            Case 1 : Return r.ReadByte()
            Case 2 : Return r.ReadInt16()
            Case 4 : Return r.ReadInt32()
            Case Else : Return r.ReadInt64()
        End Select
    End Function

    ''' <summary>A parameter value as the client sent it; Nothing for NULL.</summary>
    Public Function ReadValue(ByVal r As BinaryReader) As Object
        If IsPlp Then
            Dim aTotal As ULong = r.ReadUInt64()
            If aTotal = ULong.MaxValue Then Return Nothing
            Dim aBytes As New MemoryStream
            Do
                Dim aChunk As Integer = r.ReadInt32()
                If aChunk = 0 Then Exit Do
                aBytes.Write(r.ReadBytes(aChunk), 0, aChunk)
            Loop
            Return Decode(aBytes.ToArray())
        End If
        Select Case Code
            Case &HA5, &HA7, &HAD, &HAF, &HE7, &HEF
                Dim n As Integer = r.ReadUInt16()
                Return If(n = &HFFFF, Nothing, Decode(r.ReadBytes(n)))
            Case &H22, &H23, &H63
                Dim n As Integer = r.ReadInt32()
                Return If(n < 0, Nothing, Decode(r.ReadBytes(n)))
        End Select
        Dim aLength As Integer = If(Fixed, Length, r.ReadByte())
        If aLength = 0 Then Return Nothing
        Select Case Code
            Case &H30, &H34, &H38, &H7F, &H26 : Return ReadInteger(r, aLength)
            Case &H32, &H68 : Return r.ReadByte() <> 0
            Case &H3B : Return CDbl(r.ReadSingle())
            Case &H3E : Return r.ReadDouble()
            Case &H6D : Return If(aLength = 4, CDbl(r.ReadSingle()), r.ReadDouble())
            Case &H6A, &H6C
                Dim aPositive As Boolean = r.ReadByte() = 1
                Dim aMagnitude As New BigInteger(r.ReadBytes(aLength - 1).Concat(New Byte() {0}).ToArray())
                Dim aValue As Decimal = CDec(aMagnitude.ToString()) / CDec(Math.Pow(10, Scale))
                Return If(aPositive, aValue, -aValue)
            Case &H3C, &H7A, &H6E
                If aLength = 4 Then Return CDec(r.ReadInt32()) / 10000D
                Dim aHigh As Long = r.ReadInt32()
                Return CDec((aHigh << 32) Or r.ReadUInt32()) / 10000D
            Case &H3D, &H6F, &H3A
                If aLength = 4 Then Return ToDateTime(r.ReadUInt16(), 0).AddMinutes(r.ReadUInt16())
                Dim aDays As Integer = r.ReadInt32()
                Return ToDateTime(aDays, r.ReadUInt32())
            Case &H28, &H2A
                Dim aTime As Long = 0
                If Code = &H2A Then aTime = ReadSized(r, aLength - 3) * CLng(Math.Pow(10, 7 - Scale))
                Return New Date(ReadSized(r, 3) * TimeSpan.TicksPerDay + aTime)
            Case &H24 : Return New Guid(r.ReadBytes(16))
        End Select
        Return r.ReadBytes(aLength)
    End Function

    Private Shared Function ReadSized(ByVal r As BinaryReader, ByVal aLength As Integer) As Long
        Dim aValue As Long = 0
        Dim aBytes() As Byte = r.ReadBytes(aLength)
        For i As Integer = aLength - 1 To 0 Step -1
            aValue = (aValue << 8) Or aBytes(i)
        Next
        Return aValue
    End Function

    ''' <summary>Writes TYPE_INFO; fixed-length types are written as their nullable forms.</summary>
    Public Sub WriteTypeInfo(ByVal w As BinaryWriter)
        Dim aCode As Byte = Code
        Select Case Code
            Case &H30, &H34, &H38, &H7F : aCode = &H26
            Case &H32 : aCode = &H68
            Case &H3B, &H3E : aCode = &H6D : Length = 8
            Case &H3A, &H3D : aCode = &H6F : Length = 8
            Case &H7A, &H3C : aCode = &H6E
            Case &H22 : aCode = &HA5 : Length = &HFFFF
            Case &H23 : aCode = &HA7 : Length = &HFFFF
            Case &H63 : aCode = &HE7 : Length = &HFFFF
        End Select
        Code = aCode
        w.Write(aCode)
        Select Case aCode
            Case &H26, &H68, &H6D, &H6E, &H6F, &H24 : w.Write(CByte(Length))
            Case &H6A, &H6C
                w.Write(CByte(17))
                w.Write(Precision)
                w.Write(Scale)
                Length = 17
            Case &H29, &H2A, &H2B : w.Write(Scale)
            Case &HA5, &HA7, &HAD, &HAF, &HE7, &HEF
                w.Write(CUShort(Length))
                If IsChar Then w.Write(Collation)
        End Select
    End Sub

    ''' <summary>Writes a value of this (nullable) type; Nothing or DBNull is NULL.</summary>
    Public Sub WriteValue(ByVal w As BinaryWriter, ByVal aValue As Object)
        Dim aNull As Boolean = aValue Is Nothing OrElse IsDBNull(aValue)
        Select Case Code
            Case &HA5, &HA7, &HAD, &HAF, &HE7, &HEF
                Dim aBytes() As Byte = Nothing
                If Not aNull Then
                    If IsChar Then
                        aBytes = If(IsUnicode, Encoding.Unicode, Ansi).GetBytes(Convert.ToString(aValue, Globalization.CultureInfo.InvariantCulture))
                    Else
                        aBytes = CType(aValue, Byte())
                    End If
                End If
                If IsPlp Then
                    If aNull Then
                        w.Write(ULong.MaxValue)
                    Else
                        w.Write(CULng(aBytes.Length))
                        If aBytes.Length > 0 Then
                            w.Write(aBytes.Length)
                            w.Write(aBytes)
                        End If
                        w.Write(0)
                    End If
                ElseIf aNull Then
                    w.Write(UShort.MaxValue)
                Else
                    w.Write(CUShort(aBytes.Length))
                    w.Write(aBytes)
                End If
                Return
        End Select
        If aNull Then
            w.Write(CByte(0))
            Return
        End If
        Select Case Code
            Case &H26
                w.Write(CByte(Length))
                Dim aLong As Long = Convert.ToInt64(aValue)
                Select Case Length
                    Case 1 : w.Write(CByte(aLong))
                    Case 2 : w.Write(CShort(aLong))
                    Case 4 : w.Write(CInt(aLong))
                    Case Else : w.Write(aLong)
                End Select
            Case &H68
                w.Write(CByte(1))
                w.Write(CByte(If(Convert.ToBoolean(aValue), 1, 0)))
            Case &H6D
                w.Write(CByte(8))
                w.Write(Convert.ToDouble(aValue))
            Case &H6E
                w.Write(CByte(8))
                Dim aMoney As Long = CLng(Convert.ToDecimal(aValue) * 10000D)
                w.Write(CInt(aMoney >> 32))
                w.Write(CUInt(aMoney And &HFFFFFFFFL))
            Case &H6F
                Dim aDate As Date = If(TypeOf aValue Is Date, CDate(aValue), Date.Parse(aValue.ToString, Globalization.CultureInfo.InvariantCulture))
                Dim aDays As Integer
                Dim aTicks As UInteger
                FromDateTime(aDate, aDays, aTicks)
                w.Write(CByte(8))
                w.Write(aDays)
                w.Write(aTicks)
            Case &H6A, &H6C
                Dim aDecimal As Decimal = Math.Round(Convert.ToDecimal(aValue), Scale)
                Dim aUnscaled As BigInteger = BigInteger.Parse(Decimal.Truncate(Math.Abs(aDecimal) * CDec(Math.Pow(10, Scale))).ToString(Globalization.CultureInfo.InvariantCulture))
                Dim aBytes(15) As Byte
                Dim aRaw() As Byte = aUnscaled.ToByteArray()
                Array.Copy(aRaw, aBytes, Math.Min(aRaw.Length, 16))
                w.Write(CByte(17))
                w.Write(CByte(If(aDecimal < 0, 0, 1)))
                w.Write(aBytes)
            Case Else
                Throw New NotSupportedException("TDS type " & Code)
        End Select
    End Sub

End Class
