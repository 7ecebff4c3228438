' Lets the user pick one or more files in an open-file dialog and returns their contents joined
' into one string, each wrapped between a block-comment banner holding its full path and an End
' banner, with blank lines around each.
Imports System.IO
Public Class ClsGetScripts
    Public Shared Function GetScriptContent() As String
        Dim ScriptContent As String = ""
        Dim ScriptDialog As New OpenFileDialog
        ScriptDialog.Multiselect = True
        ScriptDialog.DefaultExt = "sql"
        ScriptDialog.ShowDialog()
        ' A cancelled dialog leaves FileName empty, so the result is then "".
        If ScriptDialog.FileName <> String.Empty Then
            For Each File As String In ScriptDialog.FileNames
                Dim reader As TextReader = New StreamReader(File)
                ScriptContent &= "/*************" & File & "*******************/"
                ScriptContent &= vbCrLf
                ScriptContent &= vbCrLf
                ScriptContent &= reader.ReadToEnd()
                reader.Close()
                ScriptContent &= vbCrLf
                ScriptContent &= vbCrLf
                ScriptContent &= "/*************End*******************/"
                ScriptContent &= vbCrLf
                ScriptContent &= vbCrLf
            Next
        End If
        Return ScriptContent
    End Function
End Class
