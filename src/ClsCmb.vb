''' <summary>
''' Holds an ID and Name pair, and ToString returns Name, so list controls display it.
''' </summary>
Public Class ClsCmb
    Property Name As Object
    Property ID As Object

    Sub New()

    End Sub
    Sub New(Id As Object, Name As Object)
        Me.ID = Id
        Me.Name = Name
    End Sub
    Public Overrides Function ToString() As String
        Return Name
    End Function
End Class
