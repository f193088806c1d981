''' <summary>
''' A client. The two costosPersonalizados fields hold the JSON lists of default costs that
''' frmCliente writes and the cost forms read.
''' </summary>
Public Class Cliente
    Public Property propId As Integer
    Public Property propNombre As String
    Public Property propDireccion As String
    Public Property propTelefono As String
    Public Property propMail As String
    Public Property propMensaje As String
    Public Property propKm As String
    Public Property propDirDoc As String
    Public Property Ciudad As String
    Public Property CodigoAlma As String
    Public Property AlmaCotizado As String
    Public Property SeguroCotizado As String
    Public Property ImporteCanon As String
    Public Property Almacenamiento As Boolean
    Public Property Canon As Boolean
    Public Property costosPersonalizadosEgreso As String
    Public Property costosPersonalizadosIngreso As String

    Public Sub New()
    End Sub

    ''' <summary>
    ''' The order of frmCliente.CmdIngresarClick. The receipt mail has no column, so it is not kept.
    ''' </summary>
    Public Sub New(ByVal nombre As String, ByVal direccion As String, ByVal telefono As String, ByVal mail As String,
                   ByVal mailRecibo As String, ByVal mensaje As String, ByVal km As String, ByVal dirDoc As String,
                   ByVal ciudad As String, ByVal codigoAlma As String, ByVal almaCotizado As String,
                   ByVal seguroCotizado As String, ByVal importeCanon As String, ByVal almacenamiento As Boolean,
                   ByVal canon As Boolean, ByVal costosEgreso As String, ByVal costosIngreso As String)
        propNombre = nombre
        propDireccion = direccion
        propTelefono = telefono
        propMail = mail
        propMensaje = mensaje
        propKm = km
        propDirDoc = dirDoc
        Me.Ciudad = ciudad
        Me.CodigoAlma = codigoAlma
        Me.AlmaCotizado = almaCotizado
        Me.SeguroCotizado = seguroCotizado
        Me.ImporteCanon = importeCanon
        Me.Almacenamiento = almacenamiento
        Me.Canon = canon
        costosPersonalizadosEgreso = costosEgreso
        costosPersonalizadosIngreso = costosIngreso
    End Sub
End Class
