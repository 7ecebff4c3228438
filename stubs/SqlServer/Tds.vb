' TDS data types of the SQL Server stand-in: reading a parameter's TYPE_INFO and value as Mono's
' SqlClient sends them (the nullable forms), and writing a column's or output parameter's
' TYPE_INFO and value. Types: int/bigint, bit, decimal, float, datetime, varchar (code page 1256),
' nvarchar, varbinary, and image/ntext parameters.
Imports System.IO
Imports System.Numerics
Imports System.Text

''' <summary>
''' TdsType carries the type code, length, precision and scale, and every read and write branches on
''' Code. Tds.ReadTypeInfo must run before ReadValue, because ReadValue uses the Length and Scale it
''' read to choose among the PLP, 2-byte, 4-byte and 1-byte length prefixes. RpcParameter,
''' ResultColumn and StatementResult only hold what is read or is about to be written. WriteTypeInfo
''' and WriteValue use the same codes for result columns and output parameters.
''' </summary>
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
    Public ReadOnly Base1900 As New Date(1900, 1, 1)

    Public Function ReadTypeInfo(ByVal r As BinaryReader) As TdsType
        Dim t As New TdsType With {.Code = r.ReadByte()}
        Select Case t.Code
            Case &H26, &H68, &H6D, &H6F : t.Length = r.ReadByte()
            Case &H6A, &H6C
                t.Length = r.ReadByte()
                t.Precision = r.ReadByte()
                t.Scale = r.ReadByte()
            Case &HA5, &HA7, &HE7 : t.Length = r.ReadUInt16()
            Case &H22, &H63 : t.Length = r.ReadInt32()
            ' Any other type code throws NotSupportedException here, where SQL Server accepts many
            ' more TDS types.
            Case Else : Throw New NotSupportedException("TDS type " & t.Code)
        End Select
        If t.IsChar Then r.ReadBytes(5)
        Return t
    End Function

    Public Function NewType(ByVal aCode As Byte, ByVal aLength As Integer, Optional ByVal aPrecision As Byte = 0, Optional ByVal aScale As Byte = 0) As TdsType
        Return New TdsType With {.Code = aCode, .Length = aLength, .Precision = aPrecision, .Scale = aScale}
    End Function

End Module

Class TdsType
    Public Code As Byte
    Public Length As Integer
    Public Precision As Byte
    Public Scale As Byte

    Public ReadOnly Property IsChar() As Boolean
        Get
            Return Code = &HA7 OrElse Code = &HE7 OrElse Code = &H63
        End Get
    End Property

    Private ReadOnly Property IsVariable() As Boolean
        Get
            Return Code = &HA5 OrElse Code = &HA7 OrElse Code = &HE7
        End Get
    End Property

    Private ReadOnly Property TextEncoding() As Encoding
        Get
            Return If(Code = &HA7, Ansi, Encoding.Unicode)
        End Get
    End Property

    ''' <summary>A parameter value as the client sent it; Nothing for NULL.</summary>
    Public Function ReadValue(ByVal r As BinaryReader) As Object
        Dim aBytes() As Byte = Nothing
        If IsVariable AndAlso Length = &HFFFF Then
            ' PLP: the total length, then chunks up to an empty one.
            If r.ReadUInt64() = ULong.MaxValue Then Return Nothing
            Dim aAll As New MemoryStream
            Do
                Dim aChunk As Integer = r.ReadInt32()
                If aChunk = 0 Then Exit Do
                aAll.Write(r.ReadBytes(aChunk), 0, aChunk)
            Loop
            aBytes = aAll.ToArray()
        ElseIf IsVariable Then
            Dim n As Integer = r.ReadUInt16()
            If n = &HFFFF Then Return Nothing
            aBytes = r.ReadBytes(n)
        ElseIf Code = &H22 OrElse Code = &H63 Then
            Dim n As Integer = r.ReadInt32()
            If n < 0 Then Return Nothing
            aBytes = r.ReadBytes(n)
        End If
        If aBytes IsNot Nothing Then Return If(IsChar, CObj(TextEncoding.GetString(aBytes)), aBytes)

        Dim aLength As Integer = r.ReadByte()
        If aLength = 0 Then Return Nothing
        Select Case Code
            Case &H26
                Select Case aLength
                    Case 1 : Return CLng(r.ReadByte())
                    Case 2 : Return CLng(r.ReadInt16())
                    Case 4 : Return CLng(r.ReadInt32())
                    Case Else : Return r.ReadInt64()
                End Select
            Case &H68 : Return r.ReadByte() <> 0
            Case &H6D : Return If(aLength = 4, CDbl(r.ReadSingle()), r.ReadDouble())
            Case &H6F
                Dim aDays As Integer = r.ReadInt32()
                Return Base1900.AddDays(aDays).AddMilliseconds(r.ReadUInt32() * 10 / 3)
            Case Else
                Dim aPositive As Boolean = r.ReadByte() = 1
                Dim aMagnitude As New BigInteger(r.ReadBytes(aLength - 1).Concat(New Byte() {0}).ToArray())
                Dim aValue As Decimal = CDec(aMagnitude.ToString()) / CDec(Math.Pow(10, Scale))
                Return If(aPositive, aValue, -aValue)
        End Select
    End Function

    Public Sub WriteTypeInfo(ByVal w As BinaryWriter)
        w.Write(Code)
        Select Case Code
            Case &H26, &H68, &H6D, &H6F : w.Write(CByte(Length))
            Case &H6A, &H6C
                w.Write(CByte(17))
                w.Write(Precision)
                w.Write(Scale)
            Case Else
                w.Write(CUShort(Length))
                ' Every character column gets the one fixed Collation, where SQL Server sends each
                ' column's own collation.
                If IsChar Then w.Write(Collation)
        End Select
    End Sub

    ''' <summary>Writes a value of this type; Nothing or DBNull is NULL.</summary>
    Public Sub WriteValue(ByVal w As BinaryWriter, ByVal aValue As Object)
        Dim aNull As Boolean = aValue Is Nothing OrElse IsDBNull(aValue)
        If IsVariable Then
            Dim aBytes() As Byte = Nothing
            If Not aNull Then aBytes = If(IsChar, TextEncoding.GetBytes(Convert.ToString(aValue, Globalization.CultureInfo.InvariantCulture)), CType(aValue, Byte()))
            If Length <> &HFFFF Then
                w.Write(If(aNull, UShort.MaxValue, CUShort(aBytes.Length)))
                If Not aNull Then w.Write(aBytes)
            ElseIf aNull Then
                w.Write(ULong.MaxValue)
            Else
                w.Write(CULng(aBytes.Length))
                If aBytes.Length > 0 Then
                    w.Write(aBytes.Length)
                    w.Write(aBytes)
                End If
                w.Write(0)
            End If
            Return
        End If
        If aNull Then
            w.Write(CByte(0))
            Return
        End If
        Select Case Code
            Case &H26
                w.Write(CByte(Length))
                If Length = 8 Then w.Write(Convert.ToInt64(aValue)) Else w.Write(Convert.ToInt32(aValue))
            Case &H68
                w.Write(CByte(1))
                w.Write(CByte(If(Convert.ToBoolean(aValue), 1, 0)))
            Case &H6D
                w.Write(CByte(8))
                w.Write(Convert.ToDouble(aValue))
            Case &H6F
                Dim aDate As Date = If(TypeOf aValue Is Date, CDate(aValue), Date.Parse(aValue.ToString, Globalization.CultureInfo.InvariantCulture))
                w.Write(CByte(8))
                w.Write(CInt((aDate.Date - Base1900).TotalDays))
                w.Write(CUInt(Math.Round(aDate.TimeOfDay.TotalMilliseconds * 3 / 10)))
            Case Else
                Dim aDecimal As Decimal = Math.Round(Convert.ToDecimal(aValue), Scale)
                Dim aUnscaled As BigInteger = BigInteger.Parse(Decimal.Truncate(Math.Abs(aDecimal) * CDec(Math.Pow(10, Scale))).ToString(Globalization.CultureInfo.InvariantCulture))
                Dim aBytes(15) As Byte
                Dim aRaw() As Byte = aUnscaled.ToByteArray()
                Array.Copy(aRaw, aBytes, Math.Min(aRaw.Length, 16))
                w.Write(CByte(17))
                w.Write(CByte(If(aDecimal < 0, 0, 1)))
                w.Write(aBytes)
        End Select
    End Sub

End Class
