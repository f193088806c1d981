''' <summary>
''' A cost of the costos_adicionales catalogue. Monto holds the catalogue amount as text.
''' </summary>
Public Class Costo
    Public Property Id As Integer
    Public Property Descripcion As String
    Public Property Monto As String
    Public Property Codigo As String
    Public Property Ordinal As String

    Public Sub New()
    End Sub

    Public Sub New(ByVal id As Integer, ByVal descripcion As String, ByVal monto As String, ByVal codigo As String, ByVal ordinal As String)
        Me.Id = id
        Me.Descripcion = descripcion
        Me.Monto = monto
        Me.Codigo = codigo
        Me.Ordinal = ordinal
    End Sub
End Class
