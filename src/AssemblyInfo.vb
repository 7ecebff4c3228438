''' <summary>
''' The program's title, from the assembly's title attribute.
''' </summary>
Public Class AssemblyInfo
    Public ReadOnly Property Title() As String
        Get
            Return CType(Attribute.GetCustomAttribute(GetType(AssemblyInfo).Assembly, GetType(System.Reflection.AssemblyTitleAttribute)), System.Reflection.AssemblyTitleAttribute).Title
        End Get
    End Property
End Class
