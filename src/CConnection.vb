Option Compare Text
Option Explicit On
Imports System.Data
Imports System.Data.SqlClient
Imports System.Windows.Forms
Public Class CConnection
    ''' <summary>
    ''' Fixed caption text; nothing in the class shown here reads it.
    ''' </summary>
    Protected Const CONNECTION_ERROR_MSG As String = "Connection Error."
    Protected c_Connection As SqlConnection
    Protected c_ConnectionString As String
    ''' <summary>
    ''' Set to True only after an Open call succeeds. Until then OpenConnection shows the wait
    ''' cursor; after the first successful connection it no longer calls SetWaitCursor.
    ''' </summary>
    Private didPreviouslyConnect As Boolean
    ''' <summary>
    ''' Greater than zero while BindDbComponentByDataView is assigning DisplayMember, ValueMember
    ''' and DataSource. Callers can check the Binding property to tell these programmatic changes
    ''' apart from user selection.
    ''' </summary>
    Private c_BindingCounter As Integer

    Public Sub New()
        MyBase.New()
        c_Connection = New SqlConnection
    End Sub

    Public Sub New(ByVal ConnectionString As String)
        MyBase.New()
        c_ConnectionString = ConnectionString
        ' The connection is created here but not opened. Every query path either calls
        ' OpenConnection or relies on the data adapter opening and closing it.
        c_Connection = New SqlConnection(c_ConnectionString)
    End Sub

    Public ReadOnly Property Connection() As SqlConnection
        Get
            Return c_Connection
        End Get
    End Property

    Public ReadOnly Property Binding() As Boolean
        Get
            Return c_BindingCounter > 0
        End Get
    End Property

    ''' <summary>
    ''' Returns True if the connection was already open or opens now. On failure it shows a
    ''' right-to-left error box and falls through to the Function's default return value, False. The
    ''' default cursor is restored on both paths, and the status form is closed on both paths.
    ''' </summary>
    Public Function OpenConnection() As Boolean
        Dim Sf As New frmStatus
        If Not didPreviouslyConnect Then
            SetWaitCursor()
        End If
        Try
            If c_Connection.State <> ConnectionState.Open Then
                c_Connection.Open()
                didPreviouslyConnect = True
            End If
            Sf.Close()
            SetDefaultCursor()
            Return True
        Catch ex As Exception
            Sf.Close()
            SetDefaultCursor()
            MsgBox("امكان اتصال به سرور ميسر نميباشد." & vbCrLf & ex.Message, MsgBoxStyle.Critical Or MsgBoxStyle.MsgBoxRight Or MsgBoxStyle.MsgBoxRtlReading, "خطا در اتصال به سرور")
        End Try
    End Function

    Public Sub CloseConnection()
        Try
            c_Connection.Close()
        Catch ex As Exception
            ShowException(ex, "Connection Close Failed!")
        End Try
    End Sub

    ''' <summary>
    ''' Binds a combo box to a table name or a full SQL text. See BindDbComponent for how a bare
    ''' name becomes a query.
    ''' </summary>
    Public Function BindComponent(ByVal aComboBox As ComboBox, ByVal aSource As String, ByVal aDisplayMember As String, ByVal aValueMember As String, ByVal ParamArray aParams() As Object) As DataView
        Return BindDbComponent(aComboBox, aSource, aDisplayMember, aValueMember, aParams)
    End Function

    Public Function BindComponent(ByVal aListBox As ListBox, ByVal aSource As String, ByVal aDisplayMember As String, ByVal aValueMember As String, ByVal ParamArray aParams() As Object) As DataView
        Return BindDbComponent(aListBox, aSource, aDisplayMember, aValueMember, aParams)
    End Function

    Public Function BindComponent(ByVal aComboBox As ComboBox, ByVal aDataView As DataView, ByVal aDisplayMember As String, ByVal aValueMember As String) As DataView
        Return BindDbComponentByDataView(aComboBox, aDataView, aDisplayMember, aValueMember)
    End Function

    Public Function BindComponent(ByVal aListBox As ListBox, ByVal aDataView As DataView, ByVal aDisplayMember As String, ByVal aValueMember As String) As DataView
        Return BindDbComponentByDataView(aListBox, aDataView, aDisplayMember, aValueMember)
    End Function

    ''' <summary>
    ''' A source with no space, tab or carriage return is treated as a table or view name. For
    ''' example, source "Cities", display "Name" and value "ID" become "SELECT ID, Name FROM Cities
    ''' ORDER BY Name". Any other text is run as written, with aParams filling its @-parameters by
    ''' position. The connection is opened before the fill and closed afterwards.
    ''' </summary>
    Private Function BindDbComponent(ByVal aComponent As Object, ByVal aSource As String, ByVal aDisplayMember As String, ByVal aValueMember As String, ByVal ParamArray aParams() As Object) As DataView
        Dim aSQL As String
        Dim aDataView As DataView
        Dim bDataView As DataView

        aSQL = aSource.Trim
        If aSQL.IndexOf(" ") < 0 And aSQL.IndexOf(vbTab) < 0 And aSQL.IndexOf(vbCr) < 0 Then
            aSQL = "SELECT " & aValueMember & ", " & aDisplayMember & " FROM " & aSQL & " ORDER BY " & aDisplayMember
        End If
        OpenConnection()
        aDataView = NewDataView(aSQL, aParams)
        bDataView = BindDbComponentByDataView(aComponent, aDataView, aDisplayMember, aValueMember)
        CloseConnection()
        Return bDataView
    End Function

    ''' <summary>
    ''' Rebinds a ComboBox or ListBox while trying to keep its previous selection position. Members
    ''' and DataSource are assigned only when they differ, so rebinding the same view does not reset
    ''' the control's binding.
    ''' </summary>
    Private Function BindDbComponentByDataView(ByVal aComponent As Object, ByVal aDataView As DataView, ByVal aDisplayMember As String, ByVal aValueMember As String) As DataView
        Dim i As Integer
        Dim aComboBox As ComboBox
        Dim aListBox As ListBox
        ' Raised before any member assignment, so selection events fired by the assignments below
        ' see Binding = True.
        c_BindingCounter += 1
        If TypeOf aComponent Is ComboBox Then
            aComboBox = aComponent
            i = aComboBox.SelectedIndex
            If aDisplayMember <> aComboBox.DisplayMember Then
                aComboBox.DisplayMember = aDisplayMember
            End If
            If aValueMember <> aComboBox.ValueMember Then
                aComboBox.ValueMember = aValueMember
            End If
            If aDataView IsNot aComboBox.DataSource Then
                aComboBox.DataSource = aDataView
            End If
            ' Lowered before the selection is restored, so the final SelectedIndex change is seen
            ' as a normal selection.
            c_BindingCounter -= 1
            ' Clearing the selection to -1 first means restoring index i changes the selection
            ' even when i equals the old index. The old index is then clamped to the new item
            ' count. For example, old index 5 with 3 items gives 2; old index -1 with 3 items
            ' gives 0; with no items the selection stays at -1.
            aComboBox.SelectedIndex = -1
            If i >= aComboBox.Items.Count Then
                i = aComboBox.Items.Count - 1
            End If
            If i < 0 And aComboBox.Items.Count > 0 Then
                i = 0
            End If
            If i >= 0 Then
                aComboBox.SelectedIndex = i
            End If
        ElseIf TypeOf aComponent Is ListBox Then
            aListBox = aComponent
            i = aListBox.SelectedIndex
            If aDisplayMember <> aListBox.DisplayMember Then
                aListBox.DisplayMember = aDisplayMember
            End If
            If aValueMember <> aListBox.ValueMember Then
                aListBox.ValueMember = aValueMember
            End If
            If aDataView IsNot aListBox.DataSource Then
                aListBox.DataSource = aDataView
            End If
            ' Same ordering as the ComboBox branch: leave binding mode, then clear and restore a
            ' clamped selection.
            c_BindingCounter -= 1
            aListBox.SelectedIndex = -1
            If i >= aListBox.Items.Count Then
                i = aListBox.Items.Count - 1
            End If
            If i < 0 And aListBox.Items.Count > 0 Then
                i = 0
            End If
            If i >= 0 Then
                aListBox.SelectedIndex = i
            End If
        End If
        Return aDataView
    End Function

    ''' <summary>
    ''' Builds a text command whose parameters are found by scanning the SQL for "@". Each run of
    ''' letters, digits, "_" and "@" that follows becomes one parameter name, including its leading
    ''' "@". Every distinct name is added once, in order of first appearance.
    ''' </summary>
    Public Function NewSqlCommand(ByVal aSql As String, ByVal ParamArray aParams() As Object) As SqlCommand
        Dim aCmd As SqlCommand
        Dim i As Integer
        Dim aParamName As String
        Dim aParam As SqlParameter

        aCmd = New SqlCommand(aSql, c_Connection)
        i = 0
        Do
            ' After a name is collected, i points just past it. The search therefore resumes after
            ' the name, and the loop ends once i reaches the end of the text.
            i = aSql.IndexOf("@", i)
            If i >= 0 Then
                aParamName = ""
                While i < aSql.Length
                    Select Case aSql(i)
                        Case "a"c To "z"c, "A"c To "Z"c, "_"c, "0"c To "9"c, "@"c
                            aParamName &= aSql(i)
                            i += 1
                        Case Else
                            Exit While
                    End Select
                End While
                ' Repeated names share one parameter. For "a=@id OR b=@name OR c=@id" only @id and
                ' @name are created.
                If aCmd.Parameters.IndexOf(aParamName) < 0 Then
                    aParam = New SqlParameter()
                    aParam.ParameterName = aParamName
                    aCmd.Parameters.Add(aParam)
                End If
            End If
        Loop While i >= 0 And i < aSql.Length

        ' Values are assigned by position to the distinct parameters: aParams(0) goes to the first
        ' name found. Extra values are ignored, and parameters beyond the supplied values get no
        ' value. An empty aParams skips the loop, since UBound is -1.
        For i = LBound(aParams) To UBound(aParams)
            If i < aCmd.Parameters.Count Then
                SetParamTypeAndValue(aCmd.Parameters(i), aParams(i))
            Else
                Exit For
            End If
        Next i
        Return aCmd
    End Function

    ''' <summary>
    ''' Chooses the SqlDbType from the Visual Basic VarType of the value. Select Case takes the
    ''' first matching case, so any type not listed, such as a Long, falls to the VarChar case.
    ''' </summary>
    Private Sub SetParamTypeAndValue(ByVal aParam As SqlParameter, ByVal aValue As Object)
        Dim aStr As String
        Dim aIntegralDigits As Integer
        Dim aDecimalDigits As Integer
        Dim aVarType As Microsoft.VisualBasic.VariantType

        aVarType = VarType(aValue)
        Select Case aVarType
            Case VariantType.Decimal, VariantType.Currency
                aParam.SqlDbType = SqlDbType.Decimal
                ' Precision and scale come from the value's string form. For 123.45, the text
                ' "123.45" has length 6 and the dot at 3, giving precision 5 and scale 2. For 42,
                ' no dot is found, so the decimal-digit count is set to the length 2, giving
                ' precision 2 and scale 0.
                aStr = CStr(aValue)
                aDecimalDigits = aStr.IndexOf("."c)
                aIntegralDigits = aStr.Length
                If aDecimalDigits < 0 Then
                    aDecimalDigits = aIntegralDigits
                Else
                    aIntegralDigits -= 1
                End If
                aParam.Precision = CByte(aIntegralDigits)
                aParam.Scale = CByte(aIntegralDigits - aDecimalDigits)
            Case VariantType.Integer
                aParam.SqlDbType = SqlDbType.Int
            Case VariantType.String
                aParam.SqlDbType = SqlDbType.VarChar
                aStr = CStr(aValue)
                ' Size is the exact length of this value's text.
                aParam.Size = aStr.Length

            Case VariantType.Double, VariantType.Single
                aParam.SqlDbType = SqlDbType.Float
            ' VarType values at or above vbArray denote arrays, which are sent as Image (binary)
            ' data.
            Case Is >= vbArray
                aParam.SqlDbType = SqlDbType.Image
            Case Else
                aParam.SqlDbType = SqlDbType.VarChar
                aStr = CStr(aValue)
                aParam.Size = aStr.Length

        End Select

        aParam.Value = aValue
    End Sub

    ''' <summary>
    ''' Fills a new DataTable and wraps it in a DataView. The adapter opens a closed connection
    ''' itself and returns it to closed. On error the message is shown and the Function returns
    ''' Nothing.
    ''' </summary>
    Public Function NewDataView(ByVal aSql As String, ByVal ParamArray aParams() As Object) As DataView
        Dim aCmd As SqlCommand
        Dim aDa As SqlDataAdapter
        Dim aDt As DataTable
        Dim aDv As DataView
        Try
            aCmd = NewSqlCommand(aSql, aParams)
            aDa = New SqlDataAdapter(aCmd)
            aDt = New DataTable()
            aDa.Fill(aDt)
            aDv = New DataView(aDt)
            Return aDv
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Copies a parameter value back into the caller's variable only for Output or InputOutput
    ''' parameters. An index beyond the array leaves the variable unchanged.
    ''' </summary>
    Private Sub GetParamValue(ByVal aParams() As SqlParameter, ByVal aIndex As Integer, ByRef aValue As Object)
        Dim aParam As SqlParameter
        If aIndex > UBound(aParams) Then
            Return
        End If
        aParam = aParams(aIndex)
        If aParam.Direction = ParameterDirection.InputOutput Or aParam.Direction = ParameterDirection.Output Then
            aValue = aParam.Value
        End If
    End Sub

    ''' <summary>
    ''' A Nothing value becomes DBNull. An omitted optional argument in CallSPByRef therefore
    ''' overwrites any value already set on that parameter with DBNull.
    ''' </summary>
    Private Sub SetParamValue(ByVal aParams() As SqlParameter, ByVal aIndex As Integer, ByVal aValue As Object)
        Dim aParam As SqlParameter
        If aIndex > UBound(aParams) Then
            Return
        End If
        aParam = aParams(aIndex)
        If Not IsNothing(aValue) Then
            aParam.Value = aValue
        Else
            aParam.Value = DBNull.Value
        End If
    End Sub

    ''' <summary>
    ''' Up to six ByRef values map by position onto aParams. Values are pushed in before the call
    ''' and output values pulled back after it. Because every element passed to DbCallSP is a
    ''' SqlParameter, DbCallSP finds no trailing value slots and uses the values set here.
    ''' </summary>
    Public Function CallSPByRef(ByVal aSPName As String, ByVal aParams() As SqlParameter, Optional ByRef P0 As Object = Nothing, Optional ByRef P1 As Object = Nothing,
                                Optional ByRef P2 As Object = Nothing, Optional ByRef P3 As Object = Nothing,
                                Optional ByRef P4 As Object = Nothing, Optional ByRef P5 As Object = Nothing) As Integer
        Dim aReturnValue As Integer
        SetParamValue(aParams, 0, P0)
        SetParamValue(aParams, 1, P1)
        SetParamValue(aParams, 2, P2)
        SetParamValue(aParams, 3, P3)
        SetParamValue(aParams, 4, P4)
        SetParamValue(aParams, 5, P5)
        DbCallSP(aSPName, aReturnValue, True, aParams)
        GetParamValue(aParams, 0, P0)
        GetParamValue(aParams, 1, P1)
        GetParamValue(aParams, 2, P2)
        GetParamValue(aParams, 3, P3)
        GetParamValue(aParams, 4, P4)
        GetParamValue(aParams, 5, P5)
        Return aReturnValue
    End Function

    ''' <summary>
    ''' Runs the procedure as a non-query and returns only its return value. For the argument
    ''' layout, see DbCallSP.
    ''' </summary>
    Public Function CallSP(ByVal aSPName As String, ByVal ParamArray aParams() As Object) As Integer
        Dim aReturnValue As Integer
        DbCallSP(aSPName, aReturnValue, True, aParams)
        Return aReturnValue
    End Function

    ''' <summary>
    ''' Runs the procedure through a data reader opened with CloseConnection. The caller owns the
    ''' reader, and closing it also closes the connection.
    ''' </summary>
    Public Function CallSP(ByVal aSPName As String, ByRef aReturnValue As Integer, ByVal ParamArray aParams() As Object) As SqlDataReader
        Return DbCallSP(aSPName, aReturnValue, False, aParams)
    End Function

    ''' <summary>
    ''' aParams holds the leading SqlParameter objects, followed by their values in the same order.
    ''' For example, (p1, p2, 5, "x") gives a parameter count of 2, p1.Value = 5 and p2.Value = "x".
    ''' A missing or Nothing value keeps the parameter's existing value, or DBNull if it has none.
    ''' </summary>
    Private Function DbCallSP(ByVal aSPName As String, ByRef aReturnValue As Integer, ByVal aNoneQuery As Boolean, ByVal ParamArray aParams() As Object) As SqlDataReader
        Dim i As Integer
        Dim aParamCount As Integer
        Dim aCmd As SqlCommand
        Dim aPrms As SqlParameterCollection
        Dim aPrm As SqlParameter
        Dim aNoValue As Boolean
        Dim aSrcParam As SqlParameter
        Dim aDr As SqlDataReader
        aCmd = New SqlCommand(aSPName, c_Connection)
        aCmd.CommandType = CommandType.StoredProcedure
        aPrms = aCmd.Parameters
        ' The return-value parameter is always added first, so it is read back as Parameters(0)
        ' after execution.
        aPrm = aPrms.Add(New SqlParameter("ReturnValue", SqlDbType.Int))
        aPrm.Direction = ParameterDirection.ReturnValue
        aParamCount = UBound(aParams) + 1
        For i = LBound(aParams) To UBound(aParams)
            If TypeOf aParams(i) Is SqlParameter Then
                aPrms.Add(aParams(i))
            Else
                ' The first non-SqlParameter element marks where the values start.
                aParamCount = i
                Exit For
            End If
        Next i
        For i = 0 To aParamCount - 1
            ' OrElse stops the array read when fewer values than parameters were supplied.
            aNoValue = i + aParamCount > UBound(aParams) OrElse IsNothing(aParams(i + aParamCount))
            If aNoValue = False Then
                aSrcParam = aParams(i)
                aSrcParam.Value = aParams(i + aParamCount)
            Else
                aSrcParam = aParams(i)
                If IsNothing(aSrcParam.Value) Then
                    aSrcParam.Value = DBNull.Value
                End If
            End If
        Next i
        aPrms = Nothing
        Try
            OpenConnection()
            If aNoneQuery Then
                'برای دستورات اجرای انتخابی
                aCmd.ExecuteNonQuery()
            Else
                aDr = aCmd.ExecuteReader(CommandBehavior.CloseConnection)
            End If

            aReturnValue = aCmd.Parameters(0).Value
            ' Output and InputOutput values are written into the matching value slots of aParams.
            ' A caller sees them only when it passed an explicit Object array instead of separate
            ' arguments.
            For i = aParamCount To UBound(aParams)
                aPrm = aParams(i - aParamCount)
                If aPrm.Direction = ParameterDirection.InputOutput Or aPrm.Direction = ParameterDirection.Output Then
                    aParams(i) = aPrm.Value
                End If
                aPrm = Nothing
            Next
        Catch ProcError As SqlException
            ShowException(ProcError, "CallSP ERROR")
        Catch ex As Exception
            ShowException(ex, "CallSP ERROR")
        Finally
            ' For a non-query, or when no reader was obtained, the connection is closed here.
            ' Otherwise the returned reader keeps it open until the reader is closed.
            If aNoneQuery Or aDr Is Nothing Then
                CloseConnection()
                aCmd = Nothing
            End If

        End Try
        Return aDr
    End Function

    ''' <summary>
    ''' For Decimal parameters: sets precision and scale, and leaves Direction at its default.
    ''' </summary>
    Public Function NewSqlParameter(ByVal aParameterName As String, ByVal aSqlDbType As SqlDbType, ByVal aPrecision As Byte, ByVal aScale As Byte) As SqlParameter
        Dim aParam As SqlParameter
        aParam = New SqlParameter(aParameterName, aSqlDbType)
        aParam.Precision = aPrecision
        aParam.Scale = aScale
        Return aParam
    End Function

    Public Function NewSqlParameter(ByVal aParameterName As String, ByVal aSqlDbType As SqlDbType, ByVal aPrecision As Byte, ByVal aScale As Byte, ByVal aDirection As ParameterDirection) As SqlParameter
        Dim aParam As SqlParameter
        aParam = New SqlParameter(aParameterName, aSqlDbType)
        aParam.Precision = aPrecision
        aParam.Scale = aScale
        aParam.Direction = aDirection
        Return aParam
    End Function

    ''' <summary>
    ''' For sized types such as VarChar: sets Size and Direction.
    ''' </summary>
    Public Function NewSqlParameter(ByVal aParameterName As String, ByVal aSqlDbType As SqlDbType, ByVal aSize As Integer, ByVal aDirection As ParameterDirection) As SqlParameter
        Dim aParam As SqlParameter
        aParam = New SqlParameter(aParameterName, aSqlDbType)
        aParam.Size = aSize
        aParam.Direction = aDirection
        Return aParam
    End Function

    Public Sub NewSqldataAdapter(ByVal SqlString As String, ByRef Ds As DataSet)
        Try
            Dim Adapter As New SqlClient.SqlDataAdapter(SqlString, c_Connection)
            ' Maps the adapter's default "Table" result to a DataTable named "TBL" in Ds. On
            ' failure the caller's Ds is set to Nothing.
            Adapter.TableMappings.Add("Table", "TBL")
            Adapter.Fill(Ds)
        Catch ex As Exception
            MsgBox(ex.Message())
            Ds = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Opens the connection if needed and always closes it afterwards, even if it was open before
    ''' the call. A Nothing result (no rows, or an error) is returned as "", while a database NULL
    ''' stays DBNull.
    ''' </summary>
    Public Function ExecuteScaler(ByVal SqlString As String) As Object
        Dim cmd As New SqlCommand(SqlString, c_Connection)
        'Return Scalar output
        Try
            cmd.CommandType = Data.CommandType.Text
            If c_Connection.State <> Data.ConnectionState.Open Then c_Connection.Open()
            ExecuteScaler = cmd.ExecuteScalar
        Catch exc As Exception
            MsgBox(exc.Message())
        Finally
            cmd.Dispose()
            c_Connection.Close()
            If ExecuteScaler Is Nothing Then ExecuteScaler = ""
        End Try
    End Function

    ''' <summary>
    ''' FlgCnState is set to True only when this call had to open the connection, so the caller
    ''' knows to close it. The reader is left open for the caller. On error Dr is left as it was.
    ''' </summary>
    Public Sub NewSqldataReader(ByVal SqlString As String, ByRef FlgCnState As Boolean, ByRef Dr As SqlDataReader)
        Dim aCmd As New SqlClient.SqlCommand
        Try
            With aCmd
                .Connection = c_Connection
                .CommandType = CommandType.Text
                .CommandText = SqlString
                If c_Connection.State = ConnectionState.Closed Then
                    OpenConnection()
                    FlgCnState = True
                End If
                Dr = .ExecuteReader
            End With
        Catch ex As Exception
            MsgBox(ex.Message())
        End Try
    End Sub

    ''' <summary>
    ''' Where is inserted verbatim before ORDER BY. The default "Where 1=1" keeps the statement
    ''' valid when no filter is supplied.
    ''' </summary>
    Public Sub Fill_DsPersonel(ByRef Combo As ComboBox, ByRef Ds As DataSet, Optional Where As String = "Where  1=1 ")
        Try
            Dim Adapter As New SqlClient.SqlDataAdapter("Select userid as ID,username as Name from v_Users " & Where & " order by userId", c_Connection)
            Adapter.Fill(Ds)
            Adapter.Dispose()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Runs dbo.Sp_Getphysical_device_name for BankName and returns its two VarChar output
    ''' parameters as strings. The connection is opened directly and closed in Finally.
    ''' </summary>
    Public Sub ReadBackUppath(ByVal BankName As String, ByRef physical_device_name_Bak As String, ByRef physical_device_name_Log As String)
        Dim cmd As New SqlClient.SqlCommand("dbo.Sp_Getphysical_device_name", c_Connection)
        Try
            With cmd
                .CommandType = CommandType.StoredProcedure
                .Parameters.Add("@dbname", BankName)
                .Parameters.Add("@physical_device_name_Bak", SqlDbType.VarChar, 8000)
                .Parameters.Add("@physical_device_name_Log", SqlDbType.VarChar, 8000)
                .Parameters("@physical_device_name_Bak").Direction = ParameterDirection.Output
                .Parameters("@physical_device_name_Log").Direction = ParameterDirection.Output
                c_Connection.Open()
                .ExecuteScalar()
                physical_device_name_Bak = .Parameters("@physical_device_name_Bak").Value.ToString
                physical_device_name_Log = .Parameters("@physical_device_name_log").Value.ToString
            End With
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            c_Connection.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Appends one ClsCmb item per row of v_Sysdatabase, built from the DB and LastBackUp columns.
    ''' Existing items are kept. The reader and the connection are closed in Finally even when
    ''' reading fails.
    ''' </summary>
    Public Sub LoadLstBackUp(ByRef Lst As CheckedListBox)
        Dim cmd As New SqlClient.SqlCommand("Select * from v_Sysdatabase", c_Connection)
        Dim Dr As SqlClient.SqlDataReader = Nothing
        Try
            With cmd
                .CommandType = CommandType.Text
                c_Connection.Open()
                Dr = .ExecuteReader
                While Dr.Read
                    Lst.Items.Add(New ClsCmb(Dr.Item("DB"), Dr.Item("LastBackUp")))
                End While
            End With
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            If Dr IsNot Nothing Then Dr.Close()
            c_Connection.Close()
        End Try
    End Sub


End Class
