' Stand-in for Microsoft SQL Server, which cannot run here. It listens on 127.0.0.1, speaks the part
' of TDS 7.4 that Mono's System.Data.SqlClient uses (prelogin without encryption, login, SQL
' batches, RPC calls of sp_executesql and of stored procedures, attention), and runs the T-SQL on a
' SQLite file through Engine. Usage: SqlServer <database file> [port, 1433 when none] [schema file].
' A new database file is created from db/schema.sql (copied beside the program as schema.sql).
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading

Module Program

    Sub Main(ByVal args() As String)
        Encoding.RegisterProvider(CodePagesEncodingProvider.Instance)
        Dim aFile As String = If(args.Length > 0, args(0), "elmelin.db")
        Dim aPort As Integer = If(args.Length > 1, CInt(args(1)), 1433)
        Dim aSchema As String = If(args.Length > 2, args(2), Path.Combine(AppContext.BaseDirectory, "schema.sql"))
        Dim aConnectionString As String = "Data Source=" & aFile
        If Not File.Exists(aFile) Then
            Using aEngine As New Engine(aConnectionString)
                aEngine.RunScript(File.ReadAllText(aSchema))
            End Using
        End If
        Dim aListener As New TcpListener(IPAddress.Loopback, aPort)
        aListener.Start()
        Console.WriteLine("SqlServer stand-in listening on 127.0.0.1:" & aPort & ", data in " & aFile)
        Do
            Dim aClient As TcpClient = aListener.AcceptTcpClient()
            Dim aThread As New Thread(Sub()
                                          Dim aSession As New Session(aClient, aConnectionString)
                                          aSession.Run()
                                      End Sub)
            aThread.IsBackground = True
            aThread.Start()
        Loop
    End Sub

End Module

''' <summary>One client connection: reads TDS messages and answers them.</summary>
Class Session

    Private Const DONE_MORE As Short = &H1, DONE_ERROR As Short = &H2, DONE_COUNT As Short = &H10, DONE_ATTN As Short = &H20
    Private Const SP_EXECUTESQL As Integer = 10
    Private ReadOnly pClient As TcpClient
    Private ReadOnly pStream As NetworkStream
    Private ReadOnly pConnectionString As String
    Private pEngine As Engine
    Private pPacketSize As Integer = 4096
    Private pOut As New BinaryWriter(New MemoryStream, Encoding.Unicode)

    Public Sub New(ByVal aClient As TcpClient, ByVal aConnectionString As String)
        pClient = aClient
        pStream = aClient.GetStream()
        pConnectionString = aConnectionString
    End Sub

    Public Sub Run()
        Try
            pEngine = New Engine(pConnectionString)
            Dim aType As Byte
            Dim aData() As Byte = Nothing
            While ReadMessage(aType, aData)
                Select Case aType
                    Case &H12 : SendPrelogin()
                    Case &H10 : Login(aData)
                    Case &H1 : Batch(aData)
                    Case &H3 : Rpc(aData)
                    Case &H6
                        ' The attention is only acknowledged; because messages are handled one
                        ' after another, there is no running batch left to cancel, unlike SQL
                        ' Server, which stops the batch in progress.
                        WriteDone(&HFD, DONE_ATTN, 0, 0)
                        Send()
                    Case Else
                        WriteError("Unsupported TDS message type " & aType)
                        WriteDone(&HFD, DONE_ERROR, 0, 0)
                        Send()
                End Select
            End While
        Catch ex As IOException
        Finally
            If pEngine IsNot Nothing Then pEngine.Dispose()
            pClient.Close()
        End Try
    End Sub

    Private Function ReadExactly(ByVal aCount As Integer) As Byte()
        Dim aBuffer(aCount - 1) As Byte
        Dim aRead As Integer = 0
        While aRead < aCount
            Dim n As Integer = pStream.Read(aBuffer, aRead, aCount - aRead)
            If n = 0 Then Throw New IOException("closed")
            aRead += n
        End While
        Return aBuffer
    End Function

    ''' <summary>Reads the packets of one message (up to the one marked end of message).</summary>
    Private Function ReadMessage(ByRef aType As Byte, ByRef aData() As Byte) As Boolean
        Dim aMessage As New MemoryStream
        Do
            Dim aHeader() As Byte
            Try
                aHeader = ReadExactly(8)
            Catch ex As IOException
                Return False
            End Try
            aType = aHeader(0)
            Dim aLength As Integer = aHeader(2) * 256 + aHeader(3)
            aMessage.Write(ReadExactly(aLength - 8), 0, aLength - 8)
            If (aHeader(1) And 1) = 1 Then Exit Do
        Loop
        aData = aMessage.ToArray()
        Return True
    End Function

    ''' <summary>Sends what pOut holds as a tabular result, in packets of the agreed size.</summary>
    Private Sub Send(Optional ByVal aType As Byte = &H4)
        Dim aData() As Byte = CType(pOut.BaseStream, MemoryStream).ToArray()
        pOut = New BinaryWriter(New MemoryStream, Encoding.Unicode)
        Dim aOffset As Integer = 0
        Dim aPacket As Byte = 1
        Do
            Dim aCount As Integer = Math.Min(pPacketSize - 8, aData.Length - aOffset)
            Dim aLast As Boolean = aOffset + aCount >= aData.Length
            Dim aHeader() As Byte = {aType, CByte(If(aLast, 1, 0)), CByte((aCount + 8) >> 8), CByte((aCount + 8) And 255), 0, 0, aPacket, 0}
            pStream.Write(aHeader, 0, 8)
            pStream.Write(aData, aOffset, aCount)
            aOffset += aCount
            aPacket = CByte((aPacket + 1) And 255)
            If aLast Then Exit Do
        Loop
    End Sub

    Private Sub SendPrelogin()
        ' VERSION, ENCRYPTION (not supported), INSTOPT, THREADID, MARS
        Dim aOptions()() As Byte = {New Byte() {16, 0, 0, 0, 0, 0}, New Byte() {2}, New Byte() {0}, New Byte() {0, 0, 0, 0}, New Byte() {0}}
        Dim aOffset As Integer = aOptions.Length * 5 + 1
        For i As Integer = 0 To aOptions.Length - 1
            pOut.Write(CByte(i))
            WriteUShortBE(aOffset)
            WriteUShortBE(aOptions(i).Length)
            aOffset += aOptions(i).Length
        Next
        pOut.Write(CByte(&HFF))
        For Each aOption As Byte() In aOptions
            pOut.Write(aOption)
        Next
        Send()
    End Sub

    Private Sub WriteUShortBE(ByVal aValue As Integer)
        pOut.Write(CByte(aValue >> 8))
        pOut.Write(CByte(aValue And 255))
    End Sub

    Private Sub Login(ByVal aData() As Byte)
        ' No user name or password is checked: every login succeeds, unlike SQL Server, which
        ' rejects unknown logins.
        pPacketSize = Math.Max(512, Math.Min(32767, BitConverter.ToInt32(aData, 8)))
        Dim aDbOffset As Integer = BitConverter.ToUInt16(aData, 68)
        Dim aDbLength As Integer = BitConverter.ToUInt16(aData, 70)
        ' The database name is only echoed back in the ENVCHANGE; every name uses the same SQLite
        ' file.
        Dim aDatabase As String = If(aDbLength > 0, Encoding.Unicode.GetString(aData, aDbOffset, aDbLength * 2), "master")

        ' ENVCHANGE: database, SQL collation (code page 1256), packet size
        WriteEnvChange(1, Encoding.Unicode.GetBytes(aDatabase), aDatabase.Length, Encoding.Unicode.GetBytes("master"), 6)
        WriteEnvChangeBytes(7, Tds.Collation)
        WriteEnvChange(4, Encoding.Unicode.GetBytes(pPacketSize.ToString), pPacketSize.ToString.Length, Encoding.Unicode.GetBytes("4096"), 4)
        ' LOGINACK
        Dim aName() As Byte = Encoding.Unicode.GetBytes("Microsoft SQL Server")
        pOut.Write(CByte(&HAD))
        pOut.Write(CUShort(1 + 4 + 1 + aName.Length + 4))
        pOut.Write(CByte(1))
        pOut.Write(New Byte() {&H74, 0, 0, 4})
        pOut.Write(CByte(aName.Length \ 2))
        pOut.Write(aName)
        pOut.Write(New Byte() {16, 0, 0, 0})
        WriteDone(&HFD, 0, 0, 0)
        Send()
    End Sub

    Private Sub WriteEnvChange(ByVal aType As Byte, ByVal aNew() As Byte, ByVal aNewChars As Integer, ByVal aOld() As Byte, ByVal aOldChars As Integer)
        pOut.Write(CByte(&HE3))
        pOut.Write(CUShort(1 + 1 + aNew.Length + 1 + aOld.Length))
        pOut.Write(aType)
        pOut.Write(CByte(aNewChars))
        pOut.Write(aNew)
        pOut.Write(CByte(aOldChars))
        pOut.Write(aOld)
    End Sub

    Private Sub WriteEnvChangeBytes(ByVal aType As Byte, ByVal aNew() As Byte)
        pOut.Write(CByte(&HE3))
        pOut.Write(CUShort(1 + 1 + aNew.Length + 1))
        pOut.Write(aType)
        pOut.Write(CByte(aNew.Length))
        pOut.Write(aNew)
        pOut.Write(CByte(0))
    End Sub

    Private Sub WriteDone(ByVal aToken As Byte, ByVal aStatus As Short, ByVal aCurCmd As Short, ByVal aCount As Long)
        pOut.Write(aToken)
        pOut.Write(aStatus)
        pOut.Write(aCurCmd)
        pOut.Write(aCount)
    End Sub

    Private Sub WriteError(ByVal aMessage As String, Optional ByVal aNumber As Integer = 50000)
        Dim aServer() As Byte = Encoding.Unicode.GetBytes("127.0.0.1")
        Dim aText() As Byte = Encoding.Unicode.GetBytes(aMessage)
        pOut.Write(CByte(&HAA))
        pOut.Write(CUShort(4 + 1 + 1 + 2 + aText.Length + 1 + aServer.Length + 1 + 4))
        pOut.Write(aNumber)
        pOut.Write(CByte(1))
        pOut.Write(CByte(16))
        pOut.Write(CUShort(aMessage.Length))
        pOut.Write(aText)
        pOut.Write(CByte(aServer.Length \ 2))
        pOut.Write(aServer)
        pOut.Write(CByte(0))
        pOut.Write(1)
    End Sub

    ''' <summary>COLMETADATA, ROWs and a DONE token for each statement's result.</summary>
    Private Sub WriteResults(ByVal aResults As List(Of StatementResult), ByVal aDoneToken As Byte, ByVal aMore As Boolean)
        For i As Integer = 0 To aResults.Count - 1
            Dim r As StatementResult = aResults(i)
            If r.Columns IsNot Nothing Then
                pOut.Write(CByte(&H81))
                pOut.Write(CUShort(r.Columns.Count))
                For Each c As ResultColumn In r.Columns
                    pOut.Write(0)
                    pOut.Write(CShort(&H9))
                    c.Type.WriteTypeInfo(pOut)
                    pOut.Write(CByte(c.Name.Length))
                    pOut.Write(Encoding.Unicode.GetBytes(c.Name))
                Next
                For Each aRow As Object() In r.Rows
                    pOut.Write(CByte(&HD1))
                    For c As Integer = 0 To r.Columns.Count - 1
                        r.Columns(c).Type.WriteValue(pOut, aRow(c))
                    Next
                Next
            End If
            Dim aStatus As Short = If(r.Count >= 0, DONE_COUNT, 0S)
            If aMore OrElse i < aResults.Count - 1 Then aStatus = aStatus Or DONE_MORE
            WriteDone(aDoneToken, aStatus, r.CurCmd, Math.Max(r.Count, 0))
        Next
    End Sub

    ''' <summary>Skips ALL_HEADERS at the start of a batch or RPC message.</summary>
    Private Shared Function HeadersLength(ByVal aData() As Byte) As Integer
        Return BitConverter.ToInt32(aData, 0)
    End Function

    Private Sub Batch(ByVal aData() As Byte)
        Dim aStart As Integer = HeadersLength(aData)
        Dim aSql As String = Encoding.Unicode.GetString(aData, aStart, aData.Length - aStart)
        Dim aResults As New List(Of StatementResult)
        Try
            pEngine.Run(aSql, New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase), aResults)
            If aResults.Count = 0 Then aResults.Add(New StatementResult)
            WriteResults(aResults, &HFD, False)
        Catch ex As Exception
            WriteResults(aResults, &HFD, True)
            WriteError(ex.Message)
            WriteDone(&HFD, DONE_ERROR, 0, 0)
        End Try
        Send()
    End Sub

    Private Sub Rpc(ByVal aData() As Byte)
        Dim r As New BinaryReader(New MemoryStream(aData), Encoding.Unicode)
        r.BaseStream.Position = HeadersLength(aData)
        Dim aNameLength As Integer = r.ReadUInt16()
        Dim aProcedure As String
        If aNameLength = &HFFFF Then
            ' Of the procedures called by number, only sp_executesql is known; any other number
            ' leaves the name empty, so the call fails as a missing procedure, unlike SQL Server,
            ' which also handles sp_prepare, sp_execute and the others.
            aProcedure = If(r.ReadUInt16() = SP_EXECUTESQL, "sp_executesql", "")
        Else
            aProcedure = Encoding.Unicode.GetString(r.ReadBytes(aNameLength * 2))
        End If
        r.ReadUInt16()
        Dim aParams As New List(Of RpcParameter)
        While r.BaseStream.Position < r.BaseStream.Length
            Dim p As New RpcParameter
            p.Name = Encoding.Unicode.GetString(r.ReadBytes(r.ReadByte() * 2))
            p.IsOutput = (r.ReadByte() And 1) = 1
            p.Type = Tds.ReadTypeInfo(r)
            p.Value = p.Type.ReadValue(r)
            aParams.Add(p)
        End While

        Dim aResults As New List(Of StatementResult)
        Dim aReturn As Integer = 0
        Try
            If aProcedure.Equals("sp_executesql", StringComparison.OrdinalIgnoreCase) Then
                Dim aVars As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
                For i As Integer = 2 To aParams.Count - 1
                    aVars(aParams(i).Name) = aParams(i).Value
                Next
                pEngine.Run(CStr(aParams(0).Value), aVars, aResults)
                For i As Integer = 2 To aParams.Count - 1
                    aParams(i).Value = aVars(aParams(i).Name)
                Next
            Else
                aReturn = pEngine.CallProcedure(aProcedure, aParams, aResults)
            End If
            WriteResults(aResults, &HFF, True)
            pOut.Write(CByte(&H79))
            pOut.Write(aReturn)
            For i As Integer = 0 To aParams.Count - 1
                If aParams(i).IsOutput Then
                    pOut.Write(CByte(&HAC))
                    pOut.Write(CUShort(i))
                    pOut.Write(CByte(aParams(i).Name.Length))
                    pOut.Write(Encoding.Unicode.GetBytes(aParams(i).Name))
                    pOut.Write(CByte(1))
                    pOut.Write(0)
                    pOut.Write(CShort(&H9))
                    aParams(i).Type.WriteTypeInfo(pOut)
                    aParams(i).Type.WriteValue(pOut, aParams(i).Value)
                End If
            Next
            WriteDone(&HFE, 0, 0, 0)
        Catch ex As Exception
            WriteResults(aResults, &HFF, True)
            WriteError(ex.Message)
            WriteDone(&HFE, DONE_ERROR, 0, 0)
        End Try
        Send()
    End Sub

End Class
