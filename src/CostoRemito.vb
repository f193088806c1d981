''' <summary>
''' A cost attached to a delivery note: Monto is the catalogue amount, MontoReal the amount charged
''' on the note. IdCosto 0 marks a row already stored, whose amount is updated by Id.
''' </summary>
Public Class CostoRemito
    Public Property Id As Integer
    Public Property Remito As Integer
    Public Property IdCosto As Integer
    Public Property Costo As String
    Public Property Monto As String
    Public Property MontoReal As String
    Public Property CodigoCosto As String
    Public Property Comentario As String
End Class
