' Stand-in for SQL Server's osql command-line tool, which cannot be had here. It takes
' -S server -U user -P password -d database -i script file, runs the script's batches (split at
' GO lines) through SqlClient against the server, prints each result and error, and exits with 1
' when a batch failed.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

''' <summary>
''' Main pairs each dash option with the argument after it and opens one connection for all batches.
''' A batch's SqlException is printed and the next batch still runs, so the exit code tells whether
''' any batch failed.
''' </summary>
Module osql

    Function Main(ByVal args() As String) As Integer
        Dim aOptions As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        For i As Integer = 0 To args.Length - 2
            If args(i).StartsWith("-") Then aOptions(args(i).Substring(1)) = args(i + 1)
        Next
        Dim aBuilder As New SqlConnectionStringBuilder()
        aBuilder.DataSource = aOptions("S")
        aBuilder.UserID = aOptions("U")
        aBuilder.Password = If(aOptions.ContainsKey("P"), aOptions("P"), "")
        aBuilder.InitialCatalog = aOptions("d")
        Dim aFailed As Boolean = False
        Using aConnection As New SqlConnection(aBuilder.ConnectionString)
            aConnection.Open()
            For Each aBatch As String In Regex.Split(IO.File.ReadAllText(aOptions("i")), "^\s*GO\s*$", RegexOptions.IgnoreCase Or RegexOptions.Multiline)
                If aBatch.Trim = "" Then Continue For
                Try
                    Using aReader As SqlDataReader = New SqlCommand(aBatch, aConnection).ExecuteReader()
                        Do
                            If aReader.FieldCount > 0 Then
                                Dim aNames(aReader.FieldCount - 1) As String
                                For c As Integer = 0 To aReader.FieldCount - 1
                                    aNames(c) = aReader.GetName(c)
                                Next
                                Console.WriteLine(String.Join(vbTab, aNames))
                                Dim aRows As Integer = 0
                                While aReader.Read()
                                    Dim aValues(aReader.FieldCount - 1) As Object
                                    aReader.GetValues(aValues)
                                    Console.WriteLine(String.Join(vbTab, aValues))
                                    aRows += 1
                                End While
                                Console.WriteLine("(" & aRows & " rows affected)")
                            End If
                        Loop While aReader.NextResult()
                        If aReader.RecordsAffected >= 0 Then Console.WriteLine("(" & aReader.RecordsAffected & " rows affected)")
                    End Using
                Catch ex As SqlException
                    Console.WriteLine("Msg " & ex.Number & ", Level " & ex.Class & ", State " & ex.State & ": " & ex.Message)
                    aFailed = True
                End Try
            Next
        End Using
        Return If(aFailed, 1, 0)
    End Function

End Module
