' The SQL side of the SQL Server stand-in: runs T-SQL batches on SQLite, translating what differs
' (WITH (NOLOCK), TOP n, ISNULL, CONVERT, dbo., N'..', IDENTITY, SCOPE_IDENTITY()), keeps CREATE
' PROCEDURE definitions and runs them (parameters, SET/SELECT assignments, RETURN, EXEC), and gives
' each result column the SQL Server type of its declared type, or of its values for an expression.
Imports System.Text.RegularExpressions
Imports Microsoft.Data.Sqlite

Class Engine
    Implements IDisposable

    Private Shared ReadOnly Lock As New Object
    Private ReadOnly pConnection As SqliteConnection
    Private Const Opts As RegexOptions = RegexOptions.IgnoreCase Or RegexOptions.Singleline

    Public Sub New(ByVal aConnectionString As String)
        pConnection = New SqliteConnection(aConnectionString)
        pConnection.Open()
        Using c As SqliteCommand = pConnection.CreateCommand()
            c.CommandText = "CREATE TABLE IF NOT EXISTS __procedures (name TEXT PRIMARY KEY COLLATE NOCASE, definition TEXT)"
            c.ExecuteNonQuery()
        End Using
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        pConnection.Dispose()
    End Sub

    ''' <summary>Runs a script whose batches are separated by GO lines.</summary>
    Public Sub RunScript(ByVal aScript As String)
        For Each aBatch As String In Regex.Split(aScript, "^\s*GO\s*$", RegexOptions.IgnoreCase Or RegexOptions.Multiline)
            Run(aBatch, New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase), New List(Of StatementResult))
        Next
    End Sub

    ''' <summary>
    ''' Runs a batch with its variables; results are added as they come, so a failure keeps those
    ''' before it. Returns the RETURN value.
    ''' </summary>
    Public Function Run(ByVal aSql As String, ByVal aVars As Dictionary(Of String, Object), ByVal aResults As List(Of StatementResult)) As Integer
        ' All sessions share this one lock, so only one batch or procedure call runs at a time,
        ' unlike SQL Server, which runs sessions' requests side by side.
        SyncLock Lock
            Dim aMasks As New List(Of String)
            Dim aMasked As String = Mask(aSql, aMasks)
            ' The definition is stored as text without checking its body, and INSERT OR REPLACE
            ' silently overwrites a procedure of the same name, unlike SQL Server, which raises an
            ' error when CREATE PROCEDURE names one that already exists.
            If Regex.IsMatch(aMasked, "^\s*create\s+proc(edure)?\b", Opts) Then
                Dim aName As String = Regex.Match(aMasked, "^\s*create\s+proc(edure)?\s+([^\s(]+)", Opts).Groups(2).Value
                Using c As SqliteCommand = pConnection.CreateCommand()
                    c.CommandText = "INSERT OR REPLACE INTO __procedures (name, definition) VALUES (@n, @d)"
                    c.Parameters.AddWithValue("@n", ProcedureName(Unmask(aName, aMasks)))
                    c.Parameters.AddWithValue("@d", aSql)
                    c.ExecuteNonQuery()
                End Using
                Return 0
            End If
            For Each aStatement As String In SplitTopLevel(aMasked, ";"c)
                Dim aReturn As Integer
                If RunStatement(aStatement.Trim, aMasks, aVars, aResults, aReturn) Then Return aReturn
            Next
            Return 0
        End SyncLock
    End Function

    Private Shared Function ProcedureName(ByVal aName As String) As String
        aName = Regex.Replace(aName, "^(\[?dbo\]?\.)", "", RegexOptions.IgnoreCase)
        Return aName.Trim("["c, "]"c)
    End Function

    ''' <summary>Calls a stored procedure; output parameters get their new values.</summary>
    Public Function CallProcedure(ByVal aName As String, ByVal aArgs As List(Of RpcParameter), ByVal aResults As List(Of StatementResult)) As Integer
        SyncLock Lock
            Dim aDefinition As String
            Using c As SqliteCommand = pConnection.CreateCommand()
                c.CommandText = "SELECT definition FROM __procedures WHERE name = @n"
                c.Parameters.AddWithValue("@n", ProcedureName(aName))
                aDefinition = TryCast(c.ExecuteScalar(), String)
            End Using
            If aDefinition Is Nothing Then Throw New Exception("Could not find stored procedure '" & aName & "'.")
            Dim aMasks As New List(Of String)
            Dim m As Match = Regex.Match(Mask(aDefinition, aMasks), "^\s*create\s+proc(edure)?\s+[^\s(]+\s*\(?(.*?)\)?\s*\bas\b(.*)$", Opts)
            Dim aVars As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
            ' The parameters by name, or by position where the call names none.
            Dim i As Integer = 0
            For Each aParam As Match In Regex.Matches(m.Groups(2).Value, "@\w+")
                Dim aArg As RpcParameter = aArgs.Find(Function(a) String.Equals(a.Name, aParam.Value, StringComparison.OrdinalIgnoreCase))
                If aArg Is Nothing AndAlso i < aArgs.Count AndAlso aArgs(i).Name = "" Then aArg = aArgs(i)
                ' A parameter the call does not supply becomes null, and any default value in the
                ' definition is ignored, unlike SQL Server, which uses the default or raises an
                ' error that the parameter was not supplied.
                aVars(aParam.Value) = If(aArg Is Nothing, Nothing, aArg.Value)
                i += 1
            Next
            Dim aBody As String = Regex.Replace(Unmask(m.Groups(3).Value, aMasks), "^\s*begin\b(.*)\bend\s*;?\s*$", "$1", Opts)
            Dim aReturn As Integer = Run(aBody, aVars, aResults)
            For Each aArg As RpcParameter In aArgs
                ' Only arguments passed by name get their output value back, since a positional
                ' argument has an empty Name, unlike SQL Server, which also returns output values
                ' for positional arguments.
                If aArg.IsOutput AndAlso aVars.ContainsKey(aArg.Name) Then aArg.Value = aVars(aArg.Name)
            Next
            Return aReturn
        End SyncLock
    End Function

    ''' <summary>Runs one statement; True when it is a RETURN.</summary>
    Private Function RunStatement(ByVal aStatement As String, ByVal aMasks As List(Of String), ByVal aVars As Dictionary(Of String, Object), ByVal aResults As List(Of StatementResult), ByRef aReturn As Integer) As Boolean
        If aStatement = "" Then Return False
        Dim m As Match = Regex.Match(aStatement, "^return\b\s*(.*)$", Opts)
        If m.Success Then
            aReturn = If(m.Groups(1).Value.Trim = "", 0, CInt(Scalar(Unmask(m.Groups(1).Value, aMasks), aVars)))
            Return True
        End If
        m = Regex.Match(aStatement, "^set\s+(@\w+)\s*=(.*)$", Opts)
        If m.Success Then
            aVars(m.Groups(1).Value) = Scalar(Unmask(m.Groups(2).Value, aMasks), aVars)
            Return False
        End If
        ' EXEC name @a, 1, @b = x: the arguments by position or by name.
        m = Regex.Match(aStatement, "^exec(ute)?\s+([^\s]+)\s*(.*)$", Opts)
        If m.Success Then
            Dim aArgs As New List(Of RpcParameter)
            For Each aArg As String In SplitTopLevel(m.Groups(3).Value, ","c)
                If aArg.Trim = "" Then Continue For
                Dim a As Match = Regex.Match(aArg.Trim, "^(@\w+\s*=)?\s*(.+)$", Opts)
                aArgs.Add(New RpcParameter With {.Name = a.Groups(1).Value.TrimEnd("="c).Trim, .Value = Scalar(Unmask(a.Groups(2).Value, aMasks), aVars)})
            Next
            CallProcedure(Unmask(m.Groups(2).Value, aMasks), aArgs, aResults)
            Return False
        End If
        ' SELECT @a = x, @b = y FROM ...: the first row's values go into the variables.
        m = Regex.Match(aStatement, "^select\s+(@\w+\s*=.*?)(\bfrom\b.*)?$", Opts)
        If m.Success Then
            Dim aTargets As New List(Of String)
            Dim aExpressions As New List(Of String)
            For Each aItem As String In SplitTopLevel(m.Groups(1).Value, ","c)
                Dim a As Match = Regex.Match(aItem.Trim, "^(@\w+)\s*=(.*)$", Opts)
                aTargets.Add(a.Groups(1).Value)
                aExpressions.Add(a.Groups(2).Value)
            Next
            Dim r As StatementResult = Execute("SELECT " & String.Join(",", aExpressions) & " " & m.Groups(2).Value, aMasks, aVars)
            If r.Rows.Count > 0 Then
                For k As Integer = 0 To aTargets.Count - 1
                    aVars(aTargets(k)) = r.Rows(0)(k)
                Next
            End If
            Return False
        End If
        aResults.Add(Execute(aStatement, aMasks, aVars))
        Return False
    End Function

    Private Function Scalar(ByVal aExpression As String, ByVal aVars As Dictionary(Of String, Object)) As Object
        Dim aMasks As New List(Of String)
        Dim r As StatementResult = Execute("SELECT " & Mask(aExpression, aMasks), aMasks, aVars)
        If r.Rows.Count = 0 Then Return Nothing
        Dim aValue As Object = r.Rows(0)(0)
        Return If(IsDBNull(aValue), Nothing, aValue)
    End Function

    ''' <summary>Runs one masked statement on SQLite and reads its rows with SQL Server types.</summary>
    Private Function Execute(ByVal aMasked As String, ByVal aMasks As List(Of String), ByVal aVars As Dictionary(Of String, Object)) As StatementResult
        Dim aSql As String = Unmask(Translate(aMasked), aMasks)
        Dim r As New StatementResult
        Dim aVerb As String = Regex.Match(aMasked, "^\s*(\w+)").Groups(1).Value.ToLowerInvariant
        r.CurCmd = If(aVerb = "select", &HC1S, If(aVerb = "insert", &HC3S, If(aVerb = "delete", &HC4S, If(aVerb = "update", &HC5S, 0S))))
        Using c As SqliteCommand = pConnection.CreateCommand()
            c.CommandText = aSql
            For Each p As Match In Regex.Matches(Translate(aMasked), "@\w+")
                If c.Parameters.Contains(p.Value) Then Continue For
                If Not aVars.ContainsKey(p.Value) Then Throw New Exception("Must declare the scalar variable """ & p.Value & """.")
                Dim aValue As Object = aVars(p.Value)
                ' Decimal values travel as doubles, so they can lose digits that SQL Server's
                ' exact decimal type keeps.
                If TypeOf aValue Is Decimal Then aValue = CDbl(aValue)
                If TypeOf aValue Is Boolean Then aValue = If(CBool(aValue), 1L, 0L)
                If TypeOf aValue Is Date Then aValue = CDate(aValue).ToString("yyyy-MM-dd HH:mm:ss.fff")
                c.Parameters.AddWithValue(p.Value, If(aValue, DBNull.Value))
            Next
            Using aReader As SqliteDataReader = c.ExecuteReader()
                If aReader.FieldCount > 0 Then
                    Dim aDeclared(aReader.FieldCount - 1) As String
                    For i As Integer = 0 To aReader.FieldCount - 1
                        aDeclared(i) = DeclaredType(aReader, i)
                    Next
                    ' The full declared type, with its length, precision and scale, comes from the
                    ' table the column is taken from.
                    Dim aSchema As System.Data.DataTable = aReader.GetSchemaTable()
                    For i As Integer = 0 To aReader.FieldCount - 1
                        Dim aTable As String = aSchema.Rows(i)("BaseTableName").ToString
                        If aDeclared(i) <> "" AndAlso aTable <> "" Then aDeclared(i) = FullType(aTable, aSchema.Rows(i)("BaseColumnName").ToString, aDeclared(i))
                    Next
                    While aReader.Read()
                        Dim aRow(aReader.FieldCount - 1) As Object
                        aReader.GetValues(aRow)
                        r.Rows.Add(aRow)
                    End While
                    r.Columns = New List(Of ResultColumn)
                    For i As Integer = 0 To aReader.FieldCount - 1
                        r.Columns.Add(New ResultColumn With {.Name = aReader.GetName(i), .Type = ColumnType(aDeclared(i), r.Rows, i)})
                    Next
                    r.Count = r.Rows.Count
                Else
                    r.Count = If(aReader.RecordsAffected >= 0 AndAlso r.CurCmd <> 0, aReader.RecordsAffected, -1)
                End If
            End Using
        End Using
        Return r
    End Function

    Private Function FullType(ByVal aTable As String, ByVal aColumn As String, ByVal aType As String) As String
        Using c As SqliteCommand = pConnection.CreateCommand()
            c.CommandText = "SELECT type FROM pragma_table_info(@t) WHERE name = @c COLLATE NOCASE"
            c.Parameters.AddWithValue("@t", aTable)
            c.Parameters.AddWithValue("@c", aColumn)
            Dim aFull As Object = c.ExecuteScalar()
            Return If(aFull Is Nothing, aType, aFull.ToString.ToLowerInvariant)
        End Using
    End Function

    Private Shared Function DeclaredType(ByVal aReader As SqliteDataReader, ByVal i As Integer) As String
        Try
            Dim aType As String = aReader.GetDataTypeName(i)
            ' A storage class name, not a declared type: the column is an expression.
            If Regex.IsMatch(aType, "^(integer|real|text|blob)$", RegexOptions.IgnoreCase) Then Return ""
            Return aType.ToLowerInvariant
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>The SQL Server type of a declared column type, or of an expression's values.</summary>
    Private Shared Function ColumnType(ByVal aDeclared As String, ByVal aRows As List(Of Object()), ByVal i As Integer) As TdsType
        Dim m As Match = Regex.Match(aDeclared, "^(\w+)\s*(\(\s*(\d+|max)\s*(,\s*(\d+)\s*)?\))?")
        Dim aName As String = m.Groups(1).Value.Replace("float_", "")
        Select Case aName
            Case "bigint" : Return NewType(&H26, 8)
            Case "int", "integer" : Return NewType(&H26, 4)
            Case "bit" : Return NewType(&H68, 1)
            Case "decimal", "numeric"
                Return NewType(&H6A, 17, CByte(If(m.Groups(3).Success, CInt(m.Groups(3).Value), 18)), CByte(If(m.Groups(5).Success, CInt(m.Groups(5).Value), 0)))
            Case "float", "double" : Return NewType(&H6D, 8)
            Case "datetime" : Return NewType(&H6F, 8)
            Case "image", "varbinary", "binary", "blob" : Return NewType(&HA5, &HFFFF)
        End Select
        Dim aMaxBytes As Integer = 0
        Dim aKind As String = ""
        For Each aRow As Object() In aRows
            Dim v As Object = aRow(i)
            If TypeOf v Is Double AndAlso aKind <> "text" AndAlso aKind <> "blob" Then aKind = "real"
            If TypeOf v Is Long AndAlso aKind = "" Then aKind = "int"
            If TypeOf v Is Long AndAlso (CLng(v) > Integer.MaxValue OrElse CLng(v) < Integer.MinValue) AndAlso aKind = "int" Then aKind = "bigint"
            If TypeOf v Is String Then aKind = "text" : aMaxBytes = Math.Max(aMaxBytes, CStr(v).Length * 2)
            If TypeOf v Is Byte() Then aKind = "blob"
        Next
        If aName.Contains("char") OrElse aName = "text" OrElse aName = "ntext" Then aKind = If(aName.StartsWith("n"), "ntext", "text")
        Select Case aKind
            Case "real" : Return NewType(&H6D, 8)
            Case "bigint" : Return NewType(&H26, 8)
            Case "blob" : Return NewType(&HA5, &HFFFF)
            ' The length sent is 8000, or the max marker when a value is longer, rather than the
            ' declared length of the column, unlike SQL Server, which reports nvarchar(50) as 50
            ' characters.
            Case "text" : Return NewType(If(aName.Contains("char") OrElse aName = "text", &HA7, &HE7), If(aMaxBytes > 8000, &HFFFF, 8000))
            Case "ntext" : Return NewType(&HE7, If(aMaxBytes > 8000, &HFFFF, 8000))
            Case Else : Return NewType(&H26, 4)
        End Select
    End Function

    ''' <summary>
    ''' Replaces string literals, [names] and comments by markers, so that rewriting never touches
    ''' them. N'..' becomes '..'; [name] stays [name], which SQLite reads as a name.
    ''' </summary>
    Private Shared Function Mask(ByVal aSql As String, ByVal aMasks As List(Of String)) As String
        Return Regex.Replace(aSql, "N?'(?:[^']|'')*'|\[[^\]]*\]|""[^""]*""|--[^\n]*|/\*.*?\*/", Function(m)
                                                                                           If m.Value.StartsWith("--") OrElse m.Value.StartsWith("/*") Then Return " "
                                                                                           aMasks.Add(If(m.Value.StartsWith("N'", StringComparison.OrdinalIgnoreCase), m.Value.Substring(1), m.Value))
                                                                                           Return ChrW(1) & (aMasks.Count - 1) & ChrW(2)
                                                                                       End Function, RegexOptions.Singleline)
    End Function

    Private Shared Function Unmask(ByVal aMasked As String, ByVal aMasks As List(Of String)) As String
        Return Regex.Replace(aMasked, ChrW(1) & "(\d+)" & ChrW(2), Function(m) aMasks(CInt(m.Groups(1).Value)))
    End Function

    ''' <summary>Splits at aSeparator outside parentheses.</summary>
    Private Shared Function SplitTopLevel(ByVal aText As String, ByVal aSeparator As Char) As List(Of String)
        Dim aParts As New List(Of String)
        Dim aDepth As Integer = 0
        Dim aStart As Integer = 0
        For i As Integer = 0 To aText.Length - 1
            If aText(i) = "("c Then aDepth += 1
            If aText(i) = ")"c Then aDepth -= 1
            If aText(i) = aSeparator AndAlso aDepth = 0 Then
                aParts.Add(aText.Substring(aStart, i - aStart))
                aStart = i + 1
            End If
        Next
        aParts.Add(aText.Substring(aStart))
        Return aParts
    End Function

    ''' <summary>Rewrites a masked T-SQL statement into SQLite's dialect.</summary>
    Private Shared Function Translate(ByVal s As String) As String
        s = Regex.Replace(s, "\bwith\s*\(\s*nolock\s*\)", " ", Opts)
        s = Regex.Replace(s, "\bdbo\s*\.\s*", "", Opts)
        s = Regex.Replace(s, "\bisnull\s*\(", "ifnull(", Opts)
        ' SQLite's last_insert_rowid() gives 0 when this connection has inserted nothing and is
        ' not limited to the current scope, unlike SCOPE_IDENTITY(), which gives NULL in that
        ' case.
        s = Regex.Replace(s, "\bscope_identity\s*\(\s*\)", "last_insert_rowid()", Opts)
        ' The seed and increment are dropped, so IDENTITY(100, 5) numbers rows 1, 2, 3 like any
        ' AUTOINCREMENT key, unlike SQL Server, which would give 100, 105, 110.
        s = Regex.Replace(s, "\bint\s+identity\s*\(\s*\d+\s*,\s*\d+\s*\)(\s+not\s+null)?\s+primary\s+key", "INTEGER PRIMARY KEY AUTOINCREMENT", Opts)
        ' Decimal columns keep their values as SQLite REALs, so sums of them stay fractional.
        s = Regex.Replace(s, "\b(decimal|numeric)\b", "float_$1", Opts)
        ' CONVERT(type, x) becomes CAST(x AS type)
        Dim m As Match = Regex.Match(s, "\bconvert\s*\(", Opts)
        While m.Success
            Dim aEnd As Integer = ClosingParen(s, m.Index + m.Length)
            Dim aArgs As List(Of String) = SplitTopLevel(s.Substring(m.Index + m.Length, aEnd - m.Index - m.Length), ","c)
            Dim aCast As String = "CAST(" & aArgs(1) & " AS " & aArgs(0) & ")"
            s = s.Substring(0, m.Index) & aCast & s.Substring(aEnd + 1)
            m = Regex.Match(s, "\bconvert\s*\(", Opts)
        End While
        ' SELECT TOP n ... becomes SELECT ... LIMIT n, at the end of that SELECT.
        Dim aTops As MatchCollection = Regex.Matches(s, "\bselect\s+(distinct\s+)?top\s*\(?\s*(\d+)\s*\)?", Opts)
        For k As Integer = aTops.Count - 1 To 0 Step -1
            Dim t As Match = aTops(k)
            Dim aEnd As Integer = ClosingParen(s, t.Index + t.Length)
            s = s.Substring(0, aEnd) & " LIMIT " & t.Groups(2).Value & s.Substring(aEnd)
            s = s.Substring(0, t.Index) & "SELECT " & t.Groups(1).Value & s.Substring(t.Index + t.Length)
        Next
        Return s
    End Function

    ''' <summary>The index of the parenthesis that closes the level aStart is in, or the end.</summary>
    Private Shared Function ClosingParen(ByVal s As String, ByVal aStart As Integer) As Integer
        Dim aDepth As Integer = 0
        For i As Integer = aStart To s.Length - 1
            If s(i) = "("c Then aDepth += 1
            If s(i) = ")"c Then
                If aDepth = 0 Then Return i
                aDepth -= 1
            End If
        Next
        Return s.Length
    End Function

End Class
