' Keeps the cliente table of a MySQL database in step with Cliente objects by adding, changing,
' deleting, listing and looking up clients. Every method reuses one command, adapter and DataSet
' held in fields, and points the command at the shared connGlobal connection. So each call first
' clears the command's parameters, and most also reset the DataSet. Statements of every kind,
' inserts, updates and deletes included, run through the adapter's Fill. Rows read back land in
' the DataSet table named "cliente" and are then copied field by field into Cliente objects. Calls
' on one instance share this state, so they must not overlap.
Imports itextsharp.text.pdf
Imports itextsharp.text
Imports iTextSharp
Imports System.Windows.Forms
Imports System
Imports MySql.Data.MySqlClient
Imports MySql.Data

Public Class pCliente
    Private myConnectionString As String
    Private conn As MySqlConnection
    ''' <summary>
    ''' Reused by every method; parameters from the previous call stay on it until a method clears
    ''' them.
    ''' </summary>
    Private command As MySqlCommand
    Private da As MySqlDataAdapter
    Private ds As DataSet
    Private c As pConexion

    Public Sub New()
        conn = New MySqlConnection
        command = New MySqlCommand
        da = New MySqlDataAdapter
        ds = New DataSet
        c = New pConexion
    End Sub

    ''' <summary>
    ''' Adds a named parameter to the shared command, replacing Nothing with an empty string so the
    ''' column receives '' instead of NULL; for example, a Cliente whose mail is Nothing stores mail
    ''' = ''. Only the Nothing reference is replaced, not DBNull.
    ''' </summary>
    Private Sub agregarParametro(ByVal nombre As String, ByVal valor As Object)
        If valor Is Nothing Then
            valor = ""
        End If
        command.Parameters.AddWithValue(nombre, valor)
    End Sub

    ''' <summary>
    ''' Inserts the client only when no row has exactly the same nombre, and reports either outcome
    ''' in a message box instead of returning a value.
    ''' </summary>
    Public Sub ingresarCliente(ByVal nuevoCliente As Cliente)
        ' Drops rows an earlier listing, lookup or refused delete left in the "cliente" table, so
        ' the count below is this name's alone.
        ds.Reset()
        command.Connection = connGlobal
        command.Parameters.Clear()
        command.CommandText = "select * from cliente where nombre=@nombre"
        agregarParametro("@nombre", nuevoCliente.propNombre)
        da.SelectCommand = command
        da.Fill(ds, "cliente")
        ' Fill leaves the connection in the state it found it, so this Close matters when
        ' connGlobal was already open.
        connGlobal.Close()
        If ds.Tables("cliente").Rows.Count = 0 Then
            ' The two flags become 1 or 0 and are sent as the strings "1" and "0", the same
            ' encoding modificarCliente uses and obtenerClientePorTipoRemito filters on.
            Dim almacen As Integer = 0
            Dim canon As Integer = 0
            If nuevoCliente.Almacenamiento = True Then
                almacen = 1
            Else
                almacen = 0
            End If
            If nuevoCliente.Canon = True Then
                canon = 1
            Else
                canon = 0
            End If
            command.Connection = connGlobal
            command.Parameters.Clear()
            command.CommandText = "insert into cliente (nombre, direccion , telefono, mail, 
                mensaje_notificacion,km,dir_doc,ciudad,codigo_almacenaje,almacenaje_cotizado,seguro_cotizado,importe_canon,almacenaje,canon,costos_personalizados_egreso,costos_personalizados_ingreso) values 
                (@nombre,@direccion,@telefono,
                @mail,@mensaje,@km,
                @dirDoc,@ciudad,@codigoAlma,
                @almaCotizado,@seguroCotizado,@importeCanon
                ,@almacenaje,@canon,@costosEgreso,@costosIngreso)"
            agregarParametro("@nombre", nuevoCliente.propNombre)
            agregarParametro("@direccion", nuevoCliente.propDireccion)
            agregarParametro("@telefono", nuevoCliente.propTelefono)
            agregarParametro("@mail", nuevoCliente.propMail)
            agregarParametro("@mensaje", nuevoCliente.propMensaje)
            agregarParametro("@km", nuevoCliente.propKm)
            agregarParametro("@dirDoc", nuevoCliente.propDirDoc)
            agregarParametro("@ciudad", nuevoCliente.Ciudad)
            agregarParametro("@codigoAlma", nuevoCliente.CodigoAlma)
            agregarParametro("@almaCotizado", nuevoCliente.AlmaCotizado)
            agregarParametro("@seguroCotizado", nuevoCliente.SeguroCotizado)
            agregarParametro("@importeCanon", nuevoCliente.ImporteCanon)
            agregarParametro("@almacenaje", CStr(almacen))
            agregarParametro("@canon", CStr(canon))
            agregarParametro("@costosEgreso", nuevoCliente.costosPersonalizadosEgreso)
            agregarParametro("@costosIngreso", nuevoCliente.costosPersonalizadosIngreso)
            ' The insert returns no rows, so Fill here only executes the statement.
            da.SelectCommand = command
            da.Fill(ds, "cliente")
            ds.Reset()
            MsgBox("Ingreso exitoso")
        Else
            MsgBox("Ya existe cliente con ese nombre")
            ds.Reset()

        End If
    End Sub

    ''' <summary>
    ''' Deletes the client only when no presupuesto_flete row refers to it through id_cliente.
    ''' Returns False with nothing deleted when such a row exists, and True after the delete; with
    ''' no declared return type, the result is an Object holding a Boolean.
    ''' </summary>
    Public Function eliminarCliente(ByVal id)
        ds.Reset()
        command.Connection = connGlobal
        command.Parameters.Clear()
        command.CommandText = " select * from presupuesto_flete where id_cliente=@id"
        agregarParametro("@id", CStr(id))
        da.SelectCommand = command
        da.Fill(ds, "cliente")
        ' On refusal, the referencing rows stay in the DataSet and the connection is not closed
        ' here; the next method's Reset clears those rows.
        If ds.Tables("cliente").Rows.Count > 0 Then
            Return False
        Else
            command.Connection = connGlobal
            command.Parameters.Clear()
            command.CommandText = " delete from cliente where id=@id"
            agregarParametro("@id", CStr(id))
            da.SelectCommand = command
            da.Fill(ds, "cliente")
            ds.Reset()
            connGlobal.Close()
            Return True
        End If

    End Function

    ''' <summary>
    ''' Overwrites every listed column of the row whose id matches, turning Nothing fields into
    ''' empty strings and flags into 1 or 0. When the id matches no row, nothing changes and nothing
    ''' reports it.
    ''' </summary>
    Public Sub modificarCliente(ByVal id As String, ByVal modificarCliente As Cliente)
        Dim almacen As Integer = 0
        Dim canon As Integer = 0
        If modificarCliente.Almacenamiento = True Then
            almacen = 1
        Else
            almacen = 0
        End If
        If modificarCliente.Canon = True Then
            canon = 1
        Else
            canon = 0
        End If
        command.Connection = connGlobal
        command.Parameters.Clear()
        command.CommandText = "update cliente set nombre=@nombre, 
                telefono=@telefono,  direccion=@direccion ,  
                mail=@mail, mensaje_notificacion=@mensaje,
                km=@km,dir_doc=@dirDoc,
                dir_doc=@dirDoc,ciudad=@ciudad, 
                codigo_almacenaje=@codigoAlma,almacenaje_cotizado=@almaCotizado,
                seguro_cotizado=@seguroCotizado,importe_canon=@importeCanon,
                almacenaje=@almacenaje,canon=@canon,
                costos_personalizados_egreso=@costosEgreso,
                costos_personalizados_ingreso=@costosIngreso
                where id= @id"
        agregarParametro("@nombre", modificarCliente.propNombre)
        agregarParametro("@telefono", modificarCliente.propTelefono)
        agregarParametro("@direccion", modificarCliente.propDireccion)
        agregarParametro("@mail", modificarCliente.propMail)
        agregarParametro("@mensaje", modificarCliente.propMensaje)
        agregarParametro("@km", modificarCliente.propKm)
        agregarParametro("@dirDoc", modificarCliente.propDirDoc)
        agregarParametro("@ciudad", modificarCliente.Ciudad)
        agregarParametro("@codigoAlma", modificarCliente.CodigoAlma)
        agregarParametro("@almaCotizado", modificarCliente.AlmaCotizado)
        agregarParametro("@seguroCotizado", modificarCliente.SeguroCotizado)
        agregarParametro("@importeCanon", modificarCliente.ImporteCanon)
        agregarParametro("@almacenaje", CStr(almacen))
        agregarParametro("@canon", CStr(canon))
        agregarParametro("@costosEgreso", modificarCliente.costosPersonalizadosEgreso)
        agregarParametro("@costosIngreso", modificarCliente.costosPersonalizadosIngreso)
        agregarParametro("@id", id)
        da.SelectCommand = command
        da.Fill(ds, "cliente")
        ds.Reset()
        connGlobal.Close()
    End Sub

    ''' <summary>
    ''' Returns a List(Of Cliente), typed as Object, ordered by nombre. An empty nombre returns
    ''' every client; otherwise only those whose name starts with it.
    ''' </summary>
    Public Function ListarClientes(ByVal nombre As String)
        ds.Reset()
        command.Connection = connGlobal
        command.Parameters.Clear()
        If nombre = "" Then
            command.CommandText = "select * from cliente order by nombre"
        Else
            command.CommandText = "select * from cliente where nombre like @nombre order by nombre"
            ' Appending % makes a prefix match: "Ro" becomes "Ro%", which matches "Rosa" and
            ' "Roberto". A % or _ inside nombre still acts as a wildcard.
            agregarParametro("@nombre", nombre & "%")
        End If
        da.SelectCommand = command
        da.Fill(ds, "cliente")
        Dim clientes As New List(Of Cliente)
        For i = 0 To ds.Tables("cliente").Rows.Count - 1
            Dim c As New Cliente
            c.propId = ds.Tables("cliente").Rows(i).Item("id")
            c.propNombre = ds.Tables("cliente").Rows(i).Item("nombre")
            c.propDireccion = ds.Tables("cliente").Rows(i).Item("direccion")
            c.propTelefono = ds.Tables("cliente").Rows(i).Item("telefono")
            c.propMail = ds.Tables("cliente").Rows(i).Item("mail")
            c.propMensaje = ds.Tables("cliente").Rows(i).Item("mensaje_notificacion")
            c.propKm = ds.Tables("cliente").Rows(i).Item("km")
            c.propDirDoc = ds.Tables("cliente").Rows(i).Item("dir_doc")
            c.Ciudad = ds.Tables("cliente").Rows(i).Item("ciudad")
            c.CodigoAlma = ds.Tables("cliente").Rows(i).Item("codigo_almacenaje")
            c.AlmaCotizado = ds.Tables("cliente").Rows(i).Item("almacenaje_cotizado")
            c.SeguroCotizado = ds.Tables("cliente").Rows(i).Item("seguro_cotizado")
            c.ImporteCanon = ds.Tables("cliente").Rows(i).Item("importe_canon")
            c.Almacenamiento = ds.Tables("cliente").Rows(i).Item("almacenaje")
            c.Canon = ds.Tables("cliente").Rows(i).Item("canon")
            ' ToString turns a NULL cost column (DBNull) into an empty string, while the other
            ' columns are assigned as read.
            c.costosPersonalizadosEgreso = ds.Tables("cliente").Rows(i).Item("costos_personalizados_egreso").ToString

            c.costosPersonalizadosIngreso = ds.Tables("cliente").Rows(i).Item("costos_personalizados_ingreso").ToString

            clientes.Add(c)
        Next i
        connGlobal.Close()
        Return clientes
    End Function
    ''' <summary>
    ''' Looks up a client by exact name and returns Nothing when there is none; with several
    ''' matches, only the first row is used. Only id, the contact fields, km and the two cost fields
    ''' are filled, so the rest keep Cliente's defaults.
    ''' </summary>
    Public Function obtenerCliente(ByVal nombre As String)
        ds.Reset()
        command.Connection = connGlobal
        command.Parameters.Clear()
        command.CommandText = "select * from cliente where nombre =@nombre"
        agregarParametro("@nombre", nombre)
        da.SelectCommand = command
        da.Fill(ds, "cliente")
        Dim cli As New Cliente
        If ds.Tables("cliente").Rows.Count > 0 Then
            cli.propId = ds.Tables("cliente").Rows(0).Item("id")
            cli.propNombre = ds.Tables("cliente").Rows(0).Item("nombre")
            cli.propDireccion = ds.Tables("cliente").Rows(0).Item("direccion")
            cli.propTelefono = ds.Tables("cliente").Rows(0).Item("telefono")
            cli.propMail = ds.Tables("cliente").Rows(0).Item("mail")
            cli.propMensaje = ds.Tables("cliente").Rows(0).Item("mensaje_notificacion")
            cli.propKm = ds.Tables("cliente").Rows(0).Item("km")

            ' Unlike in ListarClientes, there is no ToString here, so the column value is assigned
            ' as read.
            cli.costosPersonalizadosEgreso = ds.Tables("cliente").Rows(0).Item("costos_personalizados_egreso")

            cli.costosPersonalizadosIngreso = ds.Tables("cliente").Rows(0).Item("costos_personalizados_ingreso")

        Else
            cli = Nothing
        End If
        connGlobal.Close()
        Return cli
    End Function
    ''' <summary>
    ''' Same lookup by id, returning Nothing when no row matches. Only id, the contact fields and km
    ''' are filled, so the cost, storage and canon values keep Cliente's defaults.
    ''' </summary>
    Public Function obtenerClientePorId(ByVal id As Integer)
        ds.Reset()
        command.Connection = connGlobal
        command.Parameters.Clear()
        command.CommandText = "select * from cliente where id =@id"
        ' The integer id is sent as its string form, for example 42 as "42", the same way
        ' eliminarCliente passes its id.
        agregarParametro("@id", CStr(id))
        da.SelectCommand = command
        da.Fill(ds, "cliente")
        Dim cli As New Cliente
        If ds.Tables("cliente").Rows.Count > 0 Then
            cli.propId = ds.Tables("cliente").Rows(0).Item("id")
            cli.propNombre = ds.Tables("cliente").Rows(0).Item("nombre")
            cli.propDireccion = ds.Tables("cliente").Rows(0).Item("direccion")
            cli.propTelefono = ds.Tables("cliente").Rows(0).Item("telefono")
            cli.propMail = ds.Tables("cliente").Rows(0).Item("mail")
            cli.propMensaje = ds.Tables("cliente").Rows(0).Item("mensaje_notificacion")
            cli.propKm = ds.Tables("cliente").Rows(0).Item("km")
        Else
            cli = Nothing
        End If
        connGlobal.Close()
        Return cli
    End Function

    ''' <summary>
    ''' Lists clients flagged for a remito type: "ALMACENAJE" selects rows with almacenaje = 1 and
    ''' "CANON" selects rows with canon = 1, both ordered by nombre.
    ''' </summary>
    Public Function obtenerClientePorTipoRemito(ByVal tipo As String)
        ds.Reset()
        command.Connection = connGlobal
        command.Parameters.Clear()
        If tipo = "ALMACENAJE" Then
            command.CommandText = "select * from cliente where almacenaje = 1 order by nombre"
        ElseIf tipo = "CANON" Then
            command.CommandText = "select * from cliente where canon = 1 order by nombre"
        End If
        ' Any other tipo leaves CommandText as the last method set it, with its parameters already
        ' cleared above.
        da.SelectCommand = command
        da.Fill(ds, "cliente")
        Dim clientes As New List(Of Cliente)
        For i = 0 To ds.Tables("cliente").Rows.Count - 1
            Dim c As New Cliente
            c.propId = ds.Tables("cliente").Rows(i).Item("id")
            c.propNombre = ds.Tables("cliente").Rows(i).Item("nombre")
            c.propDireccion = ds.Tables("cliente").Rows(i).Item("direccion")
            c.propTelefono = ds.Tables("cliente").Rows(i).Item("telefono")
            c.propMail = ds.Tables("cliente").Rows(i).Item("mail")
            c.propMensaje = ds.Tables("cliente").Rows(i).Item("mensaje_notificacion")
            c.propKm = ds.Tables("cliente").Rows(i).Item("km")
            c.propDirDoc = ds.Tables("cliente").Rows(i).Item("dir_doc")
            c.Ciudad = ds.Tables("cliente").Rows(i).Item("ciudad")
            c.CodigoAlma = ds.Tables("cliente").Rows(i).Item("codigo_almacenaje")
            c.AlmaCotizado = ds.Tables("cliente").Rows(i).Item("almacenaje_cotizado")
            c.SeguroCotizado = ds.Tables("cliente").Rows(i).Item("seguro_cotizado")
            c.ImporteCanon = ds.Tables("cliente").Rows(i).Item("importe_canon")
            ' Almacenamiento and Canon take the stored 1 or 0 as read; this listing does not load
            ' the two cost columns.
            c.Almacenamiento = ds.Tables("cliente").Rows(i).Item("almacenaje")
            c.Canon = ds.Tables("cliente").Rows(i).Item("canon")
            clientes.Add(c)
        Next i
        connGlobal.Close()
        Return clientes
    End Function



End Class
