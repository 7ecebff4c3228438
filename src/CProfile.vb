' Reads and writes keys of an INI-style profile file through the kernel32 profile-string
' functions, keeping one file name and one current section on the instance. Reading the default
' Item property calls VBGetPrivateProfileString with the stored file and section, and assigning it
' calls VBWritePrivateProfileString. FileName and Section are passed straight to the API on every
' call. Option Compare Text makes the string comparisons here case-insensitive.
Option Compare Text


Public Class CProfile

    ''' <summary>
    ''' Int32 in place of string parameters lets 0 be passed as a null pointer: for the read this
    ''' lists section names, and for the writes a null value deletes the key and a null key name
    ''' deletes the section.
    ''' </summary>
    Private Declare Function GetPrivateProfileStringSections Lib "kernel32" Alias "GetPrivateProfileStringA" (ByVal lpApplicationName As Int32, ByVal lpszKey As Int32, ByVal lpszDefault As String, ByVal lpszReturnBuffer As String, ByVal cchReturnBuffer As Int32, ByVal lpszFile As String) As Int32
    Private Declare Function WritePrivateProfileStringToDeleteKey Lib "kernel32" Alias "WritePrivateProfileStringA" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpString As Int32, ByVal lplFileName As String) As Int32
    Private Declare Function WritePrivateProfileStringToDeleteSection Lib "kernel32" Alias "WritePrivateProfileStringA" (ByVal lpApplicationName As String, ByVal lpKeyName As Int32, ByVal lpString As Int32, ByVal lplFileName As String) As Int32
    Private Declare Function WritePrivateProfileSection Lib "kernel32" Alias "WritePrivateProfileSectionA" (ByVal lpAppName As String, ByVal lpString As String, ByVal lpFileName As String) As Int32

    Protected Const NOTFOUNDTAG As String = "~NotFound~"


    Public Sub New()
        c_Section = ""
    End Sub

    Public Sub New(ByVal aFileName As String)
        c_FileName = aFileName
    End Sub


    Public Sub New(ByVal aFileName As String, ByVal aSection As String)
        c_FileName = aFileName
        c_Section = aSection
    End Sub

    Protected c_FileName As String

    Public Property FileName() As String
        Get
            Return c_FileName
        End Get
        Set(ByVal Value As String)
            c_FileName = Value
        End Set
    End Property

    Protected c_Section As String

    Public Property Section() As String
        Get
            Return c_Section
        End Get
        Set(ByVal Value As String)
            c_Section = Value
        End Set
    End Property

    Public Default ReadOnly Property Item(ByVal aKey As String, ByVal aDefault As String) As String
        Get
            Return VBGetPrivateProfileString(c_FileName, c_Section, aKey, aDefault)
        End Get
    End Property


    ''' <summary>
    ''' Reading with no default gives "" for a missing key, and the setter discards whether the
    ''' write succeeded.
    ''' </summary>
    Public Default Property Item(ByVal aKey As String) As String
        Get
            Return Me.Item(aKey, "")
        End Get
        Set(ByVal aData As String)
            VBWritePrivateProfileString(c_FileName, c_Section, aKey, aData)
        End Set
    End Property


    Private Function VBGetPrivateProfileString(ByVal IniFile As String, ByVal mSection As String, ByRef aKey As String, ByVal DefaultString As String) As String
        Dim KeyLen As Integer
        Dim Key As String
        Dim Result As String

        Key = aKey & vbNullChar
        ' The buffer is 4096 characters but 4095 is passed as its size, so longer values come back
        ' cut short.
        Result = StrDup(4096, vbNullChar)

        If aKey <> "" Then
            KeyLen = GetPrivateProfileStringByKeyName(mSection, Key, DefaultString, Result, 4095, IniFile)
        Else
            ' With no key name, the API returns every key name in the section, each ended by
            ' vbNullChar.
            KeyLen = GetPrivateProfileStringKeys(mSection, 0, DefaultString, Result, 4095, IniFile)
        End If

        ' The API returns the number of characters copied, so a stored "8080" gives 4 and
        ' Substring(0, 4) drops the unused nulls; a missing key yields the default's length, and a
        ' zero count gives "".
        If KeyLen > 0 Then
            Result = Result.Substring(0, KeyLen)
        Else
            Result = ""
        End If

        Return Result


    End Function


    Private Function VBWritePrivateProfileString(ByVal IniFile As String, ByVal mSection As String, ByRef key As String, ByVal aText As String) As Boolean


        Dim k As Integer
        k = WritePrivateProfileStringByKeyName(mSection, key, aText, IniFile)
        Return (k <> 0)

    End Function

End Class
