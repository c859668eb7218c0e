''' <summary>
''' A resource type or name in a PE file's resource directory: either a number or a string.
''' </summary>
Public Class ResourceId

    Public ReadOnly Id As UInteger
    Public ReadOnly Name As String

    Public Sub New(ByVal id As UInteger)
        Me.Id = id
    End Sub

    Public Sub New(ByVal name As String)
        Me.Name = name
    End Sub

    Public ReadOnly Property IsNumber As Boolean
        Get
            Return Name Is Nothing
        End Get
    End Property

    Public Overrides Function Equals(ByVal obj As Object) As Boolean
        Dim other As ResourceId = TryCast(obj, ResourceId)
        Return other IsNot Nothing AndAlso other.Id = Id AndAlso String.Equals(other.Name, Name, StringComparison.OrdinalIgnoreCase)
    End Function

    Public Overrides Function GetHashCode() As Integer
        Return If(IsNumber, Id.GetHashCode(), Name.ToUpperInvariant().GetHashCode())
    End Function

End Class
