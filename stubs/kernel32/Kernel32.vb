' Stand-in for the Windows calls that CProfile and CEllipseButton declared from kernel32 and User32,
' which Mono lacks: managed functions of the same names and argument lists, compiled into the
' program. They read and write an INI file as the Windows profile calls do.
Module Kernel32

    ''' <summary>The key=value lines of [aSection], with the index of each line.</summary>
    Private Function ReadSection(ByVal aFile As String, ByVal aSection As String, ByRef aLines As List(Of String), ByRef aSectionLine As Integer) As List(Of KeyValuePair(Of String, Integer))
        Dim aKeys As New List(Of KeyValuePair(Of String, Integer))
        aLines = New List(Of String)
        If System.IO.File.Exists(aFile) Then aLines.AddRange(System.IO.File.ReadAllLines(aFile))
        aSectionLine = -1
        For i As Integer = 0 To aLines.Count - 1
            Dim aLine As String = aLines(i).Trim
            If aLine.StartsWith("[") Then
                If aSectionLine >= 0 Then Exit For
                If String.Equals(aLine.TrimStart("["c).TrimEnd("]"c).Trim, aSection, StringComparison.OrdinalIgnoreCase) Then aSectionLine = i
            ElseIf aSectionLine >= 0 AndAlso aLine.IndexOf("="c) > 0 AndAlso Not aLine.StartsWith(";") Then
                aKeys.Add(New KeyValuePair(Of String, Integer)(aLine.Substring(0, aLine.IndexOf("="c)).Trim, i))
            End If
        Next
        Return aKeys
    End Function

    Private Function CopyToBuffer(ByVal aValue As String, ByRef aBuffer As String, ByVal aSize As Int32) As Int32
        If aValue.Length > aSize - 1 Then aValue = aValue.Substring(0, Math.Max(aSize - 1, 0))
        aBuffer = aValue & Chr(0)
        Return aValue.Length
    End Function

    ''' <summary>The value of a key (case-insensitive) in a section, else the default.</summary>
    Public Function GetPrivateProfileStringByKeyName(ByVal lpApplicationName As String, ByVal lpszKey As String, ByVal lpszDefault As String, ByRef lpszReturnBuffer As String, ByVal cchReturnBuffer As Int32, ByVal lpszFile As String) As Int32
        Dim aLines As List(Of String) = Nothing
        Dim aSectionLine As Integer
        Dim aValue As String = If(lpszDefault, "").TrimEnd
        For Each aKey As KeyValuePair(Of String, Integer) In ReadSection(lpszFile, lpApplicationName, aLines, aSectionLine)
            If String.Equals(aKey.Key, lpszKey.TrimEnd(Chr(0)), StringComparison.OrdinalIgnoreCase) Then
                aValue = aLines(aKey.Value).Substring(aLines(aKey.Value).IndexOf("="c) + 1).Trim
                If aValue.Length > 1 AndAlso aValue.StartsWith("""") AndAlso aValue.EndsWith("""") Then aValue = aValue.Substring(1, aValue.Length - 2)
                Exit For
            End If
        Next
        Return CopyToBuffer(aValue, lpszReturnBuffer, cchReturnBuffer)
    End Function

    ''' <summary>Every key name of a section, each ended by Chr(0).</summary>
    Public Function GetPrivateProfileStringKeys(ByVal lpApplicationName As String, ByVal lpszKey As Int32, ByVal lpszDefault As String, ByRef lpszReturnBuffer As String, ByVal cchReturnBuffer As Int32, ByVal lpszFile As String) As Int32
        Dim aLines As List(Of String) = Nothing
        Dim aSectionLine As Integer
        Dim aNames As String = ""
        For Each aKey As KeyValuePair(Of String, Integer) In ReadSection(lpszFile, lpApplicationName, aLines, aSectionLine)
            aNames &= aKey.Key & Chr(0)
        Next
        Return CopyToBuffer(aNames, lpszReturnBuffer, cchReturnBuffer)
    End Function

    ''' <summary>Writes key=value into the section, adding the section or the file when missing.</summary>
    Public Function WritePrivateProfileStringByKeyName(ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lplFileName As String) As Int32
        Dim aLines As List(Of String) = Nothing
        Dim aSectionLine As Integer
        Dim aKeys As List(Of KeyValuePair(Of String, Integer)) = ReadSection(lplFileName, lpApplicationName, aLines, aSectionLine)
        Dim aLine As String = lpKeyName & "=" & lpString
        Dim aFound As Integer = aKeys.FindIndex(Function(k) String.Equals(k.Key, lpKeyName, StringComparison.OrdinalIgnoreCase))
        If aFound >= 0 Then
            aLines(aKeys(aFound).Value) = aLine
        ElseIf aSectionLine < 0 Then
            aLines.Add("[" & lpApplicationName & "]")
            aLines.Add(aLine)
        Else
            aLines.Insert(If(aKeys.Count > 0, aKeys(aKeys.Count - 1).Value, aSectionLine) + 1, aLine)
        End If
        Try
            System.IO.File.WriteAllLines(lplFileName, aLines)
            Return 1
        Catch ex As System.IO.IOException
            Return 0
        End Try
    End Function

    ''' <summary>The handle of the control that has the keyboard focus, else IntPtr.Zero.</summary>
    Public Function GetFocus() As IntPtr
        For Each aForm As Form In Application.OpenForms
            If aForm.ContainsFocus Then
                Dim aControl As Control = aForm
                While TypeOf aControl Is ContainerControl AndAlso CType(aControl, ContainerControl).ActiveControl IsNot Nothing
                    aControl = CType(aControl, ContainerControl).ActiveControl
                End While
                If aControl.Focused Then Return aControl.Handle
            End If
        Next
        Return IntPtr.Zero
    End Function

End Module
