''' <summary>
''' Reads and writes rows of the remito_pena table in a MySQL database, moving each row to and from
''' a Remito object. Every method points one shared command at connGlobal, sets its text and any
''' parameters, and runs it through the shared adapter's Fill, whether the statement is a select, an
''' insert or an update; most of them then close connGlobal. Writes get their values from
''' agregarParametrosRemito or agregarParametro, which send every value as text. The queries copy
''' each returned column into a new Remito, property by property. Because the command, adapter and
''' dataset are fields used by all methods, calls on one instance have to run one after another, and
''' each call starts with dataset.Reset(). Deleting a remito or changing its status only updates the
''' estado, estado_facturacion or factura columns, so this class never removes a row.
''' </summary>
Public Class pRemitoPena
    Dim myConnectionString As String
    Dim conn As New MySql.Data.MySqlClient.MySqlConnection
    ''' <summary>
    ''' Every method repoints this command at connGlobal and overwrites its CommandText. Every
    ''' method that binds values clears Parameters before adding its own.
    ''' </summary>
    Dim command As MySql.Data.MySqlClient.MySqlCommand = New MySql.Data.MySqlClient.MySqlCommand
    ''' <summary>
    ''' Every statement in the class runs through this adapter's Fill, with the statement set as its
    ''' SelectCommand, including inserts and updates. For a statement that returns no rows, Fill
    ''' just executes it.
    ''' </summary>
    Dim da As New MySql.Data.MySqlClient.MySqlDataAdapter
    ''' <summary>
    ''' Holds only the latest call's result. Each method calls Reset first, so tables from an
    ''' earlier call (consulta, remito_pena, provisorio or remito) don't carry over into the next
    ''' one.
    ''' </summary>
    Dim dataset As New DataSet
    Dim c As pConexion = New pConexion

    ''' <summary>
    ''' Binds every value as a string. Nothing becomes "" and anything else goes through ToString,
    ''' so a Remito property left as Nothing is stored as an empty string rather than NULL. A number
    ''' such as 12 travels as "12" and MySQL converts it to the column type. ToString follows the
    ''' current culture, so a fractional number is written with that culture's decimal separator.
    ''' </summary>
    Private Sub agregarParametro(ByVal nombre As String, ByVal valor As Object)
        command.Parameters.AddWithValue(nombre, If(valor Is Nothing, "", valor.ToString()))
    End Sub

    Private Sub agregarParametrosRemito(ByVal remito As Remito, ByVal fecha As String)
        ' Clearing comes first because the command is shared. Otherwise the previous call's
        ' parameters would still be attached, and AddWithValue would add a second @sres beside the
        ' old one.
        command.Parameters.Clear()
        ' Hyphens are stripped from Sres before it is stored, so "12-345-6" is saved as "123456".
        ' Replace is called on Sres directly, so a Sres of Nothing throws here instead of becoming
        ' "" like the other fields.
        agregarParametro("@sres", remito.Sres.Replace("-", ""))
        agregarParametro("@folio", remito.Folio)
        agregarParametro("@domicilio", remito.Domicilio)
        agregarParametro("@destino", remito.Destino)
        agregarParametro("@bultos", remito.Bultos)
        agregarParametro("@unidades", remito.Unidades)
        agregarParametro("@descripcion", remito.Descripcion)
        ' The date is the only value that arrives already formatted by the caller. Every other
        ' value is read from the Remito.
        agregarParametro("@fecha", fecha)
        agregarParametro("@dua", remito.Dua)
        agregarParametro("@valor", remito.Valor)
        agregarParametro("@cont", remito.Cont)
        agregarParametro("@referencia", remito.Referencia)
        agregarParametro("@psto", remito.Psto)
        agregarParametro("@hora_entrada", remito.HoraEntrada)
        agregarParametro("@hora_salida", remito.HoraSalida)
        agregarParametro("@personal_carga", remito.PersonalCarga)
        agregarParametro("@personal_piso", remito.PersonalPiso)
        agregarParametro("@trasbordo", remito.Trasbordo)
        agregarParametro("@uso_elevador", remito.UsoElevador)
        agregarParametro("@tiempo_carga", remito.TiempoCarga)
        agregarParametro("@horas_trabajadas", remito.HorasTrabajadas)
        agregarParametro("@personal", remito.Personal)
        agregarParametro("@tareas_realizadas", remito.TareasRealizadas)
        agregarParametro("@materiales", remito.Materiales)
        agregarParametro("@detalle", remito.Detalle)
        agregarParametro("@transporte", remito.Transporte)
        agregarParametro("@matricula", remito.Matricula)
        agregarParametro("@remolque", remito.Remolque)
        agregarParametro("@nombre", remito.Nombre)
        agregarParametro("@habilitacion", remito.Habilitacion)
        agregarParametro("@hora_habilitacion", remito.HoraHabilitacion)
        agregarParametro("@factura", remito.Factura)
        agregarParametro("@empresa", remito.Empresa)
        ' Estado is bound for both statements, but only the insert's column list uses it. The
        ' update's SET list leaves estado untouched, so a row's state changes only through
        ' actualizarEstado or eliminarRemito.
        agregarParametro("@estado", remito.Estado)
        agregarParametro("@sector", remito.Sector)
        agregarParametro("@pap_ing", remito.PapIng)
        agregarParametro("@pap_frac_ing", remito.PapFracIng)
        agregarParametro("@pap_x_erro", remito.PapXErro)
        agregarParametro("@proveedor", remito.Proveedor)
        agregarParametro("@stock", remito.Stock)
        agregarParametro("@cbm", remito.Cbm)
        agregarParametro("@tonelada", remito.Tonelada)
        agregarParametro("@tipo", remito.Tipo)
        agregarParametro("@pedido", remito.Pedido)
        agregarParametro("@orden_compra", remito.OrdenCompra)
        agregarParametro("@comentario_acta", remito.ComentarioActa)
        ' @id appears only in the update's WHERE clause. The insert text doesn't reference it, so
        ' the table assigns the new row's id and the insert reads it back afterwards.
        agregarParametro("@id", remito.Id)
    End Sub

    ''' <summary>
    ''' Inserts the Remito as a new row and returns its id. It shares its parameter set with
    ''' modificarRemito, so both statements must use the same placeholder names that
    ''' agregarParametrosRemito binds.
    ''' </summary>
    Public Function ingresarRemito(ByVal remito As Remito)

        ' Concatenating with "" turns a Nothing description into "" before Replace runs, and every
        ' single quote is removed, so "box 'A'" is stored as "box A". The change is made on the
        ' caller's own object, so the caller also sees the stripped text.
        remito.Descripcion = (remito.Descripcion & "").Replace("'", "")
        ' The date is rebuilt as year-month-day without zero padding: a month of 3 and a day of 5
        ' give text ending in "-3-5", which MySQL's relaxed date format accepts. Only the date
        ' part of Fecha is kept; any time of day is dropped.
        Dim FechaDiaActual As String = remito.Fecha.Year & "-" & remito.Fecha.Month & "-" & remito.Fecha.Day


        dataset.Reset()
        command.Connection = connGlobal
        agregarParametrosRemito(remito, FechaDiaActual)
        command.CommandText = "insert into remito_pena (sres,folio,domicilio,destino,bultos,unidades,descripcion,fecha,dua,valor,cont,referencia,psto,hora_entrada,hora_salida,personal_carga,personal_piso,trasbordo,uso_elevador,tiempo_carga,horas_trabajadas,personal, tareas_realizadas,materiales,detalle,transporte,matricula,remolque,nombre,habilitacion,hora_habilitacion,factura,empresa,estado,sector,pap_ing,pap_frac_ing,pap_x_erro,proveedor,stock,cbm,tonelada,tipo,pedido,orden_compra,comentario_acta) values (@sres,@folio,@domicilio,@destino,@bultos,@unidades,@descripcion,@fecha,@dua,@valor,@cont,@referencia,@psto,@hora_entrada,@hora_salida,@personal_carga,@personal_piso,@trasbordo,@uso_elevador,@tiempo_carga,@horas_trabajadas,@personal,@tareas_realizadas,@materiales,@detalle,@transporte,@matricula,@remolque,@nombre,@habilitacion,@hora_habilitacion,@factura,@empresa,@estado,@sector,@pap_ing,@pap_frac_ing,@pap_x_erro,@proveedor,@stock,@cbm,@tonelada,@tipo,@pedido,@orden_compra,@comentario_acta)"
        da.SelectCommand = command

        ' Fill executes the insert. No rows come back, so only the change to the table matters.
        da.Fill(dataset, "remito_pena")
        ' The connection is closed before LastInsertedId is read. That value is kept on the
        ' command object, so it is still available after Close.
        connGlobal.Close()

        ' The id that this insert got, which another client's insert in between can't change.
        Return CInt(command.LastInsertedId)

    End Function


    ''' <summary>
    ''' Returns the highest id in the whole table, no matter who inserted that row. Right after
    ''' ingresarRemito it can therefore differ from the id that call returned.
    ''' </summary>
    Public Function obtenerUltimoId()


        dataset.Reset()
        command.Connection = connGlobal
        ' max(id) yields one row even on an empty table, and in that case the row holds NULL.
        command.CommandText = "select max(id) as id from remito_pena"
        da.SelectCommand = command

        da.Fill(dataset, "remito_pena")
        connGlobal.Close()


        ' On an empty table the NULL arrives as DBNull, and assigning it to an Integer throws
        ' instead of giving 0.
        Dim ultimoId As Integer = dataset.Tables("remito_pena").Rows(0).Item("id")


        Return ultimoId

    End Function

    ''' <summary>
    ''' Overwrites every column in the SET list for the row whose id equals remito.Id; estado is not
    ''' in that list. An Id that matches no row updates nothing and raises no error.
    ''' </summary>
    Public Sub modificarRemito(ByVal remito As Remito)

        ' Same cleanup as ingresarRemito, so a description saved by either path never contains a
        ' single quote.
        remito.Descripcion = (remito.Descripcion & "").Replace("'", "")
        ' Same unpadded year-month-day text as the insert, so both paths write fecha the same way.
        Dim FechaDiaActual As String = remito.Fecha.Year & "-" & remito.Fecha.Month & "-" & remito.Fecha.Day

        dataset.Reset()
        command.Connection = connGlobal
        agregarParametrosRemito(remito, FechaDiaActual)
        command.CommandText = "update remito_pena set sres=@sres,folio=@folio,domicilio=@domicilio,destino=@destino,bultos=@bultos,unidades=@unidades,descripcion=@descripcion,fecha=@fecha,dua=@dua,valor=@valor,cont=@cont,referencia=@referencia,psto=@psto,hora_entrada=@hora_entrada,hora_salida=@hora_salida,personal_carga=@personal_carga,personal_piso=@personal_piso,trasbordo=@trasbordo,uso_elevador=@uso_elevador,tiempo_carga=@tiempo_carga,horas_trabajadas=@horas_trabajadas,personal=@personal, tareas_realizadas=@tareas_realizadas,materiales=@materiales,detalle=@detalle,transporte=@transporte,matricula=@matricula,remolque=@remolque,nombre=@nombre,habilitacion=@habilitacion,hora_habilitacion=@hora_habilitacion ,factura=@factura ,empresa=@empresa,sector=@sector,pap_ing=@pap_ing,pap_frac_ing=@pap_frac_ing,pap_x_erro=@pap_x_erro,proveedor=@proveedor,stock=@stock,cbm=@cbm,tonelada=@tonelada, tipo=@tipo, pedido=@pedido, orden_compra=@orden_compra , comentario_acta=@comentario_acta where id =@id"
        da.SelectCommand = command

        ' Fill runs the update. The number of affected rows is not passed back to the caller.
        da.Fill(dataset, "remito_pena")
        connGlobal.Close()

    End Sub

    ''' <summary>
    ''' Searches remitos by id prefix, sres prefix, exact dua, a date range and tipo. It picks one
    ''' of eight fixed statements according to which of numero, cliente and dua are empty. The eight
    ''' arms in each half cover every empty/non-empty combination, so CommandText is always set
    ''' before Fill.
    ''' </summary>
    Public Function obtenerRemitos(numero As String, cliente As String, dua As String, fechaDesde As String, fechaHasta As String, tipo As String)

        dataset.Reset()
        ' The caller gets this list empty, never Nothing, when no row matches.
        Dim lista As New List(Of Remito)

        command.Connection = connGlobal
        command.Parameters.Clear()
        ' Appending % turns these into prefix matches. numero "12" matches ids 12, 120 and 1234
        ' because LIKE compares id as text, and cliente "AB" matches any sres that starts with AB.
        agregarParametro("@numero", numero & "%")
        agregarParametro("@cliente", cliente & "%")
        ' dua, both dates and tipo are bound exactly as given. BETWEEN includes both ends, so rows
        ' dated exactly fechaDesde or fechaHasta are returned. The date strings must be in a form
        ' MySQL can compare with fecha.
        agregarParametro("@dua", dua)
        agregarParametro("@fechaDesde", fechaDesde)
        agregarParametro("@fechaHasta", fechaHasta)
        agregarParametro("@tipo", tipo)

        If tipo = "TODOS" Then
            If cliente <> "" And numero <> "" And dua <> "" Then
                command.CommandText = "SELECT * FROM remito_pena where id like @numero and sres like @cliente and dua = @dua and fecha between @fechaDesde and @fechaHasta"
            ElseIf cliente <> "" And numero = "" And dua <> "" Then
                command.CommandText = "SELECT * FROM remito_pena where sres like @cliente and dua = @dua and fecha between @fechaDesde and @fechaHasta"
            ElseIf cliente = "" And numero <> "" And dua <> "" Then
                command.CommandText = "SELECT * FROM remito_pena where id like @numero and dua = @dua and fecha between @fechaDesde and @fechaHasta"
            ElseIf cliente = "" And numero = "" And dua = "" Then
                ' With all three filters empty, only the date range limits the result, so an empty
                ' search returns every remito in the range.
                command.CommandText = "SELECT * FROM remito_pena where fecha between @fechaDesde and @fechaHasta"
            ElseIf cliente = "" And numero = "" And dua <> "" Then
                command.CommandText = "SELECT * FROM remito_pena where dua = @dua and fecha between @fechaDesde and @fechaHasta"
            ElseIf cliente = "" And numero <> "" And dua = "" Then
                command.CommandText = "SELECT * FROM remito_pena where fecha between @fechaDesde and @fechaHasta and id like @numero"
            ElseIf cliente <> "" And numero <> "" And dua = "" Then
                command.CommandText = "SELECT * FROM remito_pena where sres like @cliente and id like @numero and fecha between @fechaDesde and @fechaHasta"
            ElseIf cliente <> "" And numero = "" And dua = "" Then
                command.CommandText = "SELECT * FROM remito_pena where sres like @cliente and fecha between @fechaDesde and @fechaHasta"
            End If
        Else
            If cliente <> "" And numero <> "" And dua <> "" Then
                command.CommandText = "SELECT * FROM remito_pena where id like @numero and sres like @cliente and dua = @dua and fecha between @fechaDesde and @fechaHasta and tipo=@tipo"
            ElseIf cliente <> "" And numero = "" And dua <> "" Then
                command.CommandText = "SELECT * FROM remito_pena where sres like @cliente and dua = @dua and fecha between @fechaDesde and @fechaHasta and tipo=@tipo"
            ElseIf cliente = "" And numero <> "" And dua <> "" Then
                command.CommandText = "SELECT * FROM remito_pena where id like @numero and dua = @dua and fecha between @fechaDesde and @fechaHasta and tipo=@tipo"
            ElseIf cliente = "" And numero = "" And dua = "" Then
                ' DESDEADJUNTARCOSTO with all three filters empty drops every condition, the dates
                ' included, and returns the whole table. If any filter is filled in, the value is
                ' treated as an ordinary tipo and compared with tipo=@tipo.
                If tipo <> "DESDEADJUNTARCOSTO" Then
                    command.CommandText = "Select * FROM remito_pena where fecha between @fechaDesde and @fechaHasta and tipo=@tipo "
                Else
                    command.CommandText = "Select * FROM remito_pena"
                End If
            ElseIf cliente = "" And numero = "" And dua <> "" Then
                command.CommandText = "SELECT * FROM remito_pena where dua = @dua and fecha between @fechaDesde and @fechaHasta and tipo=@tipo"
            ElseIf cliente = "" And numero <> "" And dua = "" Then
                command.CommandText = "SELECT * FROM remito_pena where fecha between @fechaDesde and @fechaHasta and id like @numero and tipo=@tipo"
            ElseIf cliente <> "" And numero <> "" And dua = "" Then
                command.CommandText = "SELECT * FROM remito_pena where sres like @cliente and id like @numero and fecha between @fechaDesde and @fechaHasta and tipo=@tipo "
            ElseIf cliente <> "" And numero = "" And dua = "" Then
                command.CommandText = "SELECT * FROM remito_pena where sres like @cliente and fecha between @fechaDesde and @fechaHasta and tipo=@tipo "
            End If
        End If


        da.SelectCommand = command

        ' The rows go into a table named consulta, and the loop below reads them back under that
        ' name.
        da.Fill(dataset, "consulta")
        If (dataset.Tables("consulta").Rows.Count > 0) Then
            For x As Integer = 0 To dataset.Tables("consulta").Rows.Count - 1
                ' A fresh Remito is created for each row, so the returned objects share no state.
                Dim remito As New Remito
                ' Columns are copied without DBNull checks, so every mapped column of a matching
                ' row is expected to hold a value. A NULL would reach the property assignment as
                ' DBNull.
                remito.Id = dataset.Tables("consulta").Rows(x).Item("id")
                remito.Folio = dataset.Tables("consulta").Rows(x).Item("folio")
                remito.Bultos = dataset.Tables("consulta").Rows(x).Item("bultos")
                remito.Cont = dataset.Tables("consulta").Rows(x).Item("cont")
                remito.Descripcion = dataset.Tables("consulta").Rows(x).Item("descripcion")
                remito.Destino = dataset.Tables("consulta").Rows(x).Item("destino")
                remito.Detalle = dataset.Tables("consulta").Rows(x).Item("detalle")
                remito.Domicilio = dataset.Tables("consulta").Rows(x).Item("domicilio")
                remito.Dua = dataset.Tables("consulta").Rows(x).Item("dua")
                remito.Fecha = dataset.Tables("consulta").Rows(x).Item("fecha")
                remito.Habilitacion = dataset.Tables("consulta").Rows(x).Item("habilitacion")
                remito.HoraEntrada = dataset.Tables("consulta").Rows(x).Item("hora_entrada")
                remito.HoraHabilitacion = dataset.Tables("consulta").Rows(x).Item("hora_habilitacion")
                remito.HoraSalida = dataset.Tables("consulta").Rows(x).Item("hora_salida")
                remito.HorasTrabajadas = dataset.Tables("consulta").Rows(x).Item("horas_trabajadas")
                remito.Materiales = dataset.Tables("consulta").Rows(x).Item("materiales")
                remito.Matricula = dataset.Tables("consulta").Rows(x).Item("matricula")
                remito.Nombre = dataset.Tables("consulta").Rows(x).Item("nombre")
                remito.Personal = dataset.Tables("consulta").Rows(x).Item("personal")
                remito.PersonalCarga = dataset.Tables("consulta").Rows(x).Item("personal_carga")
                remito.PersonalPiso = dataset.Tables("consulta").Rows(x).Item("personal_piso")
                remito.Psto = dataset.Tables("consulta").Rows(x).Item("psto")
                remito.Referencia = dataset.Tables("consulta").Rows(x).Item("referencia")
                remito.Remolque = dataset.Tables("consulta").Rows(x).Item("remolque")
                remito.Sres = dataset.Tables("consulta").Rows(x).Item("sres")
                remito.TareasRealizadas = dataset.Tables("consulta").Rows(x).Item("tareas_realizadas")
                remito.TiempoCarga = dataset.Tables("consulta").Rows(x).Item("tiempo_carga")
                remito.Transporte = dataset.Tables("consulta").Rows(x).Item("transporte")
                remito.Trasbordo = dataset.Tables("consulta").Rows(x).Item("trasbordo")
                remito.Unidades = dataset.Tables("consulta").Rows(x).Item("unidades")
                remito.UsoElevador = dataset.Tables("consulta").Rows(x).Item("uso_elevador")
                remito.Valor = dataset.Tables("consulta").Rows(x).Item("valor")
                remito.Factura = dataset.Tables("consulta").Rows(x).Item("factura")
                remito.Empresa = dataset.Tables("consulta").Rows(x).Item("empresa")
                remito.Sector = dataset.Tables("consulta").Rows(x).Item("sector")
                remito.PapIng = dataset.Tables("consulta").Rows(x).Item("pap_ing")
                remito.PapFracIng = dataset.Tables("consulta").Rows(x).Item("pap_frac_ing")
                remito.PapXErro = dataset.Tables("consulta").Rows(x).Item("pap_x_erro")
                remito.Proveedor = dataset.Tables("consulta").Rows(x).Item("proveedor")
                remito.Stock = dataset.Tables("consulta").Rows(x).Item("stock")
                remito.Cbm = dataset.Tables("consulta").Rows(x).Item("cbm")
                remito.Tonelada = dataset.Tables("consulta").Rows(x).Item("tonelada")
                remito.Tipo = dataset.Tables("consulta").Rows(x).Item("tipo")
                remito.Pedido = dataset.Tables("consulta").Rows(x).Item("pedido")
                remito.Estado = dataset.Tables("consulta").Rows(x).Item("estado")
                remito.OrdenCompra = dataset.Tables("consulta").Rows(x).Item("orden_compra")
                remito.ComentarioActa = dataset.Tables("consulta").Rows(x).Item("comentario_acta")
                ' This mapping does not read estado_facturacion, so that property keeps its
                ' default on the returned notes.
                lista.Add(remito)
            Next
        End If

        Return lista

    End Function

    ''' <summary>
    ''' Lists rows whose estado is anything other than ENVIADO_OF and whose factura is the empty
    ''' string, in no particular order. Because agregarParametro stores a missing Factura as "", a
    ''' remito saved without a factura qualifies until modificarFacturaRemito sets one.
    ''' </summary>
    Public Function obtenerRemitosSinEnviar()

        dataset.Reset()
        Dim lista As New List(Of Remito)

        command.Connection = connGlobal
        ' A row whose estado or factura is NULL is excluded, because comparisons with NULL are
        ' never true in SQL. Rows marked ELIMINADO by eliminarRemito still pass the estado test.
        command.CommandText = "SELECT * FROM remito_pena where estado <> 'ENVIADO_OF' and factura = '' "
        da.SelectCommand = command

        da.Fill(dataset, "consulta")
        If (dataset.Tables("consulta").Rows.Count > 0) Then
            ' The column-to-property mapping is the same as in obtenerRemitos. A change to the
            ' table's columns has to be repeated in each of these loops.
            For x As Integer = 0 To dataset.Tables("consulta").Rows.Count - 1
                Dim remito As New Remito
                remito.Id = dataset.Tables("consulta").Rows(x).Item("id")
                remito.Folio = dataset.Tables("consulta").Rows(x).Item("folio")
                remito.Bultos = dataset.Tables("consulta").Rows(x).Item("bultos")
                remito.Cont = dataset.Tables("consulta").Rows(x).Item("cont")
                remito.Descripcion = dataset.Tables("consulta").Rows(x).Item("descripcion")
                remito.Destino = dataset.Tables("consulta").Rows(x).Item("destino")
                remito.Detalle = dataset.Tables("consulta").Rows(x).Item("detalle")
                remito.Domicilio = dataset.Tables("consulta").Rows(x).Item("domicilio")
                remito.Dua = dataset.Tables("consulta").Rows(x).Item("dua")
                remito.Fecha = dataset.Tables("consulta").Rows(x).Item("fecha")
                remito.Habilitacion = dataset.Tables("consulta").Rows(x).Item("habilitacion")
                remito.HoraEntrada = dataset.Tables("consulta").Rows(x).Item("hora_entrada")
                remito.HoraHabilitacion = dataset.Tables("consulta").Rows(x).Item("hora_habilitacion")
                remito.HoraSalida = dataset.Tables("consulta").Rows(x).Item("hora_salida")
                remito.HorasTrabajadas = dataset.Tables("consulta").Rows(x).Item("horas_trabajadas")
                remito.Materiales = dataset.Tables("consulta").Rows(x).Item("materiales")
                remito.Matricula = dataset.Tables("consulta").Rows(x).Item("matricula")
                remito.Nombre = dataset.Tables("consulta").Rows(x).Item("nombre")
                remito.Personal = dataset.Tables("consulta").Rows(x).Item("personal")
                remito.PersonalCarga = dataset.Tables("consulta").Rows(x).Item("personal_carga")
                remito.PersonalPiso = dataset.Tables("consulta").Rows(x).Item("personal_piso")
                remito.Psto = dataset.Tables("consulta").Rows(x).Item("psto")
                remito.Referencia = dataset.Tables("consulta").Rows(x).Item("referencia")
                remito.Remolque = dataset.Tables("consulta").Rows(x).Item("remolque")
                remito.Sres = dataset.Tables("consulta").Rows(x).Item("sres")
                remito.TareasRealizadas = dataset.Tables("consulta").Rows(x).Item("tareas_realizadas")
                remito.TiempoCarga = dataset.Tables("consulta").Rows(x).Item("tiempo_carga")
                remito.Transporte = dataset.Tables("consulta").Rows(x).Item("transporte")
                remito.Trasbordo = dataset.Tables("consulta").Rows(x).Item("trasbordo")
                remito.Unidades = dataset.Tables("consulta").Rows(x).Item("unidades")
                remito.UsoElevador = dataset.Tables("consulta").Rows(x).Item("uso_elevador")
                remito.Valor = dataset.Tables("consulta").Rows(x).Item("valor")
                remito.Factura = dataset.Tables("consulta").Rows(x).Item("factura")
                remito.Empresa = dataset.Tables("consulta").Rows(x).Item("empresa")
                remito.Sector = dataset.Tables("consulta").Rows(x).Item("sector")
                remito.PapIng = dataset.Tables("consulta").Rows(x).Item("pap_ing")
                remito.PapFracIng = dataset.Tables("consulta").Rows(x).Item("pap_frac_ing")
                remito.PapXErro = dataset.Tables("consulta").Rows(x).Item("pap_x_erro")
                remito.Proveedor = dataset.Tables("consulta").Rows(x).Item("proveedor")
                remito.Stock = dataset.Tables("consulta").Rows(x).Item("stock")
                remito.Cbm = dataset.Tables("consulta").Rows(x).Item("cbm")
                remito.Tonelada = dataset.Tables("consulta").Rows(x).Item("tonelada")
                remito.Tipo = dataset.Tables("consulta").Rows(x).Item("tipo")
                remito.Pedido = dataset.Tables("consulta").Rows(x).Item("pedido")
                remito.Estado = dataset.Tables("consulta").Rows(x).Item("estado")
                remito.OrdenCompra = dataset.Tables("consulta").Rows(x).Item("orden_compra")
                remito.ComentarioActa = dataset.Tables("consulta").Rows(x).Item("comentario_acta")
                ' estado_facturacion is not copied here either, so that property keeps its default
                ' on these objects.
                lista.Add(remito)
            Next
        End If

        Return lista

    End Function

    ''' <summary>
    ''' Lists rows not yet marked FACTURADO, highest id first. actualizarEstadoFacturacion takes a
    ''' row off this list, and nothing in this class puts it back.
    ''' </summary>
    Public Function obtenerRemitosFacturacion()

        dataset.Reset()
        Dim lista As New List(Of Remito)

        command.Connection = connGlobal
        ' Rows whose estado_facturacion is NULL are left out, since NULL <> 'FACTURADO' is not
        ' true.
        command.CommandText = "SELECT * FROM remito_pena where estado_facturacion <> 'FACTURADO' ORDER BY id DESC"
        da.SelectCommand = command

        da.Fill(dataset, "consulta")
        If (dataset.Tables("consulta").Rows.Count > 0) Then
            ' Rows are added in the order the query returns them, so the list keeps the
            ' descending-id order.
            For x As Integer = 0 To dataset.Tables("consulta").Rows.Count - 1
                Dim remito As New Remito
                remito.Id = dataset.Tables("consulta").Rows(x).Item("id")
                remito.Folio = dataset.Tables("consulta").Rows(x).Item("folio")
                remito.Bultos = dataset.Tables("consulta").Rows(x).Item("bultos")
                remito.Cont = dataset.Tables("consulta").Rows(x).Item("cont")
                remito.Descripcion = dataset.Tables("consulta").Rows(x).Item("descripcion")
                remito.Destino = dataset.Tables("consulta").Rows(x).Item("destino")
                remito.Detalle = dataset.Tables("consulta").Rows(x).Item("detalle")
                remito.Domicilio = dataset.Tables("consulta").Rows(x).Item("domicilio")
                remito.Dua = dataset.Tables("consulta").Rows(x).Item("dua")
                remito.Fecha = dataset.Tables("consulta").Rows(x).Item("fecha")
                remito.Habilitacion = dataset.Tables("consulta").Rows(x).Item("habilitacion")
                remito.HoraEntrada = dataset.Tables("consulta").Rows(x).Item("hora_entrada")
                remito.HoraHabilitacion = dataset.Tables("consulta").Rows(x).Item("hora_habilitacion")
                remito.HoraSalida = dataset.Tables("consulta").Rows(x).Item("hora_salida")
                remito.HorasTrabajadas = dataset.Tables("consulta").Rows(x).Item("horas_trabajadas")
                remito.Materiales = dataset.Tables("consulta").Rows(x).Item("materiales")
                remito.Matricula = dataset.Tables("consulta").Rows(x).Item("matricula")
                remito.Nombre = dataset.Tables("consulta").Rows(x).Item("nombre")
                remito.Personal = dataset.Tables("consulta").Rows(x).Item("personal")
                remito.PersonalCarga = dataset.Tables("consulta").Rows(x).Item("personal_carga")
                remito.PersonalPiso = dataset.Tables("consulta").Rows(x).Item("personal_piso")
                remito.Psto = dataset.Tables("consulta").Rows(x).Item("psto")
                remito.Referencia = dataset.Tables("consulta").Rows(x).Item("referencia")
                remito.Remolque = dataset.Tables("consulta").Rows(x).Item("remolque")
                remito.Sres = dataset.Tables("consulta").Rows(x).Item("sres")
                remito.TareasRealizadas = dataset.Tables("consulta").Rows(x).Item("tareas_realizadas")
                remito.TiempoCarga = dataset.Tables("consulta").Rows(x).Item("tiempo_carga")
                remito.Transporte = dataset.Tables("consulta").Rows(x).Item("transporte")
                remito.Trasbordo = dataset.Tables("consulta").Rows(x).Item("trasbordo")
                remito.Unidades = dataset.Tables("consulta").Rows(x).Item("unidades")
                remito.UsoElevador = dataset.Tables("consulta").Rows(x).Item("uso_elevador")
                remito.Valor = dataset.Tables("consulta").Rows(x).Item("valor")
                remito.Factura = dataset.Tables("consulta").Rows(x).Item("factura")
                remito.Empresa = dataset.Tables("consulta").Rows(x).Item("empresa")
                remito.Sector = dataset.Tables("consulta").Rows(x).Item("sector")
                remito.PapIng = dataset.Tables("consulta").Rows(x).Item("pap_ing")
                remito.PapFracIng = dataset.Tables("consulta").Rows(x).Item("pap_frac_ing")
                remito.PapXErro = dataset.Tables("consulta").Rows(x).Item("pap_x_erro")
                remito.Proveedor = dataset.Tables("consulta").Rows(x).Item("proveedor")
                remito.Stock = dataset.Tables("consulta").Rows(x).Item("stock")
                remito.Cbm = dataset.Tables("consulta").Rows(x).Item("cbm")
                remito.Tonelada = dataset.Tables("consulta").Rows(x).Item("tonelada")
                remito.Tipo = dataset.Tables("consulta").Rows(x).Item("tipo")
                remito.Pedido = dataset.Tables("consulta").Rows(x).Item("pedido")
                remito.Estado = dataset.Tables("consulta").Rows(x).Item("estado")
                remito.OrdenCompra = dataset.Tables("consulta").Rows(x).Item("orden_compra")
                remito.ComentarioActa = dataset.Tables("consulta").Rows(x).Item("comentario_acta")
                ' The filter uses estado_facturacion, but this loop doesn't copy that column into
                ' the Remito, so callers cannot read it from these objects.
                lista.Add(remito)
            Next
        End If

        Return lista

    End Function


    ''' <summary>
    ''' Marks the row as ELIMINADO instead of deleting it. The row stays in the table and still
    ''' comes back from every query here that doesn't filter on estado.
    ''' </summary>
    Public Sub eliminarRemito(ByVal id As Integer)

        dataset.Reset()
        command.Connection = connGlobal
        ' The Integer id is written into a quoted literal: id 42 gives where id='42', and MySQL
        ' converts the text to compare it with the numeric id. Since id is an Integer, only digits
        ' and a minus sign can end up in the text.
        command.CommandText = " update remito_pena set estado='ELIMINADO' where id='" & id & "'"
        da.SelectCommand = command

        da.Fill(dataset, "remito_pena")
        connGlobal.Close()

    End Sub

    ''' <summary>
    ''' Looks up one row by id and returns a Remito filled from it. If no row matches, the caller
    ''' gets the newly constructed Remito with none of these properties set, never Nothing.
    ''' </summary>
    Public Function obtenerRemitoPorId(ByVal id As String)

        Dim remito As New Remito()

        dataset.Reset()
        command.Connection = connGlobal
        command.Parameters.Clear()
        ' Here the id is bound as a parameter, not concatenated as in the update methods. Whatever
        ' text the String holds therefore reaches MySQL as a value rather than as SQL.
        agregarParametro("@id", id)
        command.CommandText = "select * from remito_pena where id=@id"
        da.SelectCommand = command

        da.Fill(dataset, "consulta")
        ' Closing before the rows are read works because Fill has already copied them into the
        ' dataset.
        connGlobal.Close()

        ' Only row 0 is read, so if more than one row matched, only the first would be used.
        If (dataset.Tables("consulta").Rows.Count > 0) Then
            remito.Id = dataset.Tables("consulta").Rows(0).Item("id")
            remito.Folio = dataset.Tables("consulta").Rows(0).Item("folio")
            remito.Bultos = dataset.Tables("consulta").Rows(0).Item("bultos")
            remito.Cont = dataset.Tables("consulta").Rows(0).Item("cont")
            remito.Descripcion = dataset.Tables("consulta").Rows(0).Item("descripcion")
            remito.Destino = dataset.Tables("consulta").Rows(0).Item("destino")
            remito.Detalle = dataset.Tables("consulta").Rows(0).Item("detalle")
            remito.Domicilio = dataset.Tables("consulta").Rows(0).Item("domicilio")
            remito.Dua = dataset.Tables("consulta").Rows(0).Item("dua")
            remito.Fecha = dataset.Tables("consulta").Rows(0).Item("fecha")
            remito.Habilitacion = dataset.Tables("consulta").Rows(0).Item("habilitacion")
            remito.HoraEntrada = dataset.Tables("consulta").Rows(0).Item("hora_entrada")
            remito.HoraHabilitacion = dataset.Tables("consulta").Rows(0).Item("hora_habilitacion")
            remito.HoraSalida = dataset.Tables("consulta").Rows(0).Item("hora_salida")
            remito.HorasTrabajadas = dataset.Tables("consulta").Rows(0).Item("horas_trabajadas")
            remito.Materiales = dataset.Tables("consulta").Rows(0).Item("materiales")
            remito.Matricula = dataset.Tables("consulta").Rows(0).Item("matricula")
            remito.Nombre = dataset.Tables("consulta").Rows(0).Item("nombre")
            remito.Personal = dataset.Tables("consulta").Rows(0).Item("personal")
            remito.PersonalCarga = dataset.Tables("consulta").Rows(0).Item("personal_carga")
            remito.PersonalPiso = dataset.Tables("consulta").Rows(0).Item("personal_piso")
            remito.Psto = dataset.Tables("consulta").Rows(0).Item("psto")
            remito.Referencia = dataset.Tables("consulta").Rows(0).Item("referencia")
            remito.Remolque = dataset.Tables("consulta").Rows(0).Item("remolque")
            remito.Sres = dataset.Tables("consulta").Rows(0).Item("sres")
            remito.TareasRealizadas = dataset.Tables("consulta").Rows(0).Item("tareas_realizadas")
            remito.TiempoCarga = dataset.Tables("consulta").Rows(0).Item("tiempo_carga")
            remito.Transporte = dataset.Tables("consulta").Rows(0).Item("transporte")
            remito.Trasbordo = dataset.Tables("consulta").Rows(0).Item("trasbordo")
            remito.Unidades = dataset.Tables("consulta").Rows(0).Item("unidades")
            remito.UsoElevador = dataset.Tables("consulta").Rows(0).Item("uso_elevador")
            remito.Valor = dataset.Tables("consulta").Rows(0).Item("valor")
            remito.Factura = dataset.Tables("consulta").Rows(0).Item("factura")
            remito.Empresa = dataset.Tables("consulta").Rows(0).Item("empresa")
            remito.Estado = dataset.Tables("consulta").Rows(0).Item("estado")
            remito.Sector = dataset.Tables("consulta").Rows(0).Item("sector")
            remito.PapIng = dataset.Tables("consulta").Rows(0).Item("pap_ing")
            remito.PapFracIng = dataset.Tables("consulta").Rows(0).Item("pap_frac_ing")
            remito.PapXErro = dataset.Tables("consulta").Rows(0).Item("pap_x_erro")
            remito.Proveedor = dataset.Tables("consulta").Rows(0).Item("proveedor")
            remito.Stock = dataset.Tables("consulta").Rows(0).Item("stock")
            remito.Cbm = dataset.Tables("consulta").Rows(0).Item("cbm")
            remito.Tonelada = dataset.Tables("consulta").Rows(0).Item("tonelada")
            remito.Tipo = dataset.Tables("consulta").Rows(0).Item("tipo")
            remito.Folio = dataset.Tables("consulta").Rows(0).Item("folio")
            ' Unlike obtenerRemitos, obtenerRemitosSinEnviar and obtenerRemitosFacturacion, this
            ' single-row read also fills EstadoFacturacion.
            remito.EstadoFacturacion = dataset.Tables("consulta").Rows(0).Item("estado_facturacion")
            remito.Pedido = dataset.Tables("consulta").Rows(0).Item("pedido")
            remito.Estado = dataset.Tables("consulta").Rows(0).Item("estado")
            remito.OrdenCompra = dataset.Tables("consulta").Rows(0).Item("orden_compra")
            remito.ComentarioActa = dataset.Tables("consulta").Rows(0).Item("comentario_acta")
        End If

        Return remito

    End Function


    ''' <summary>
    ''' Prefix search on a column the caller chooses: tipo names the column and valor is the start
    ''' of its value. For example, tipo "dua" with valor "AB" selects rows whose dua begins with AB,
    ''' highest id first.
    ''' </summary>
    Public Function obtenerRemitosPorValor(ByVal tipo As String, ByVal valor As String)

        dataset.Reset()
        Dim lista As New List(Of Remito)

        command.Connection = connGlobal
        command.Parameters.Clear()
        ' Only the value can be a parameter. A column name can't be bound, so it is spliced into
        ' the statement text below.
        agregarParametro("@valor", valor & "%")
        ' Backticks are removed from tipo so the name stays inside the backtick-quoted identifier:
        ' "a`b" becomes "ab". If the name is not a column of remito_pena, MySQL rejects the
        ' statement and Fill throws.
        command.CommandText = "SELECT * FROM remito_pena where `" + tipo.Replace("`", "") + "` like @valor ORDER BY id DESC"
        da.SelectCommand = command

        da.Fill(dataset, "consulta")
        If (dataset.Tables("consulta").Rows.Count > 0) Then
            For x As Integer = 0 To dataset.Tables("consulta").Rows.Count - 1
                Dim remito As New Remito
                remito.Id = dataset.Tables("consulta").Rows(x).Item("id")
                remito.Folio = dataset.Tables("consulta").Rows(x).Item("folio")
                remito.Bultos = dataset.Tables("consulta").Rows(x).Item("bultos")
                remito.Cont = dataset.Tables("consulta").Rows(x).Item("cont")
                remito.Descripcion = dataset.Tables("consulta").Rows(x).Item("descripcion")
                remito.Destino = dataset.Tables("consulta").Rows(x).Item("destino")
                remito.Detalle = dataset.Tables("consulta").Rows(x).Item("detalle")
                remito.Domicilio = dataset.Tables("consulta").Rows(x).Item("domicilio")
                remito.Dua = dataset.Tables("consulta").Rows(x).Item("dua")
                remito.Fecha = dataset.Tables("consulta").Rows(x).Item("fecha")
                remito.Habilitacion = dataset.Tables("consulta").Rows(x).Item("habilitacion")
                remito.HoraEntrada = dataset.Tables("consulta").Rows(x).Item("hora_entrada")
                remito.HoraHabilitacion = dataset.Tables("consulta").Rows(x).Item("hora_habilitacion")
                remito.HoraSalida = dataset.Tables("consulta").Rows(x).Item("hora_salida")
                remito.HorasTrabajadas = dataset.Tables("consulta").Rows(x).Item("horas_trabajadas")
                remito.Materiales = dataset.Tables("consulta").Rows(x).Item("materiales")
                remito.Matricula = dataset.Tables("consulta").Rows(x).Item("matricula")
                remito.Nombre = dataset.Tables("consulta").Rows(x).Item("nombre")
                remito.Personal = dataset.Tables("consulta").Rows(x).Item("personal")
                remito.PersonalCarga = dataset.Tables("consulta").Rows(x).Item("personal_carga")
                remito.PersonalPiso = dataset.Tables("consulta").Rows(x).Item("personal_piso")
                remito.Psto = dataset.Tables("consulta").Rows(x).Item("psto")
                remito.Referencia = dataset.Tables("consulta").Rows(x).Item("referencia")
                remito.Remolque = dataset.Tables("consulta").Rows(x).Item("remolque")
                remito.Sres = dataset.Tables("consulta").Rows(x).Item("sres")
                remito.TareasRealizadas = dataset.Tables("consulta").Rows(x).Item("tareas_realizadas")
                remito.TiempoCarga = dataset.Tables("consulta").Rows(x).Item("tiempo_carga")
                remito.Transporte = dataset.Tables("consulta").Rows(x).Item("transporte")
                remito.Trasbordo = dataset.Tables("consulta").Rows(x).Item("trasbordo")
                remito.Unidades = dataset.Tables("consulta").Rows(x).Item("unidades")
                remito.UsoElevador = dataset.Tables("consulta").Rows(x).Item("uso_elevador")
                remito.Valor = dataset.Tables("consulta").Rows(x).Item("valor")
                remito.Factura = dataset.Tables("consulta").Rows(x).Item("factura")
                remito.Empresa = dataset.Tables("consulta").Rows(x).Item("empresa")
                remito.Sector = dataset.Tables("consulta").Rows(x).Item("sector")
                remito.PapIng = dataset.Tables("consulta").Rows(x).Item("pap_ing")
                remito.PapFracIng = dataset.Tables("consulta").Rows(x).Item("pap_frac_ing")
                remito.PapXErro = dataset.Tables("consulta").Rows(x).Item("pap_x_erro")
                remito.Proveedor = dataset.Tables("consulta").Rows(x).Item("proveedor")
                remito.Stock = dataset.Tables("consulta").Rows(x).Item("stock")
                remito.Cbm = dataset.Tables("consulta").Rows(x).Item("cbm")
                remito.Tonelada = dataset.Tables("consulta").Rows(x).Item("tonelada")
                remito.Tipo = dataset.Tables("consulta").Rows(x).Item("tipo")
                ' Unlike obtenerRemitos, this loop copies estado_facturacion, so the returned
                ' objects carry it.
                remito.EstadoFacturacion = dataset.Tables("consulta").Rows(x).Item("estado_facturacion")
                remito.Pedido = dataset.Tables("consulta").Rows(x).Item("pedido")
                remito.Estado = dataset.Tables("consulta").Rows(x).Item("estado")
                remito.OrdenCompra = dataset.Tables("consulta").Rows(x).Item("orden_compra")
                remito.ComentarioActa = dataset.Tables("consulta").Rows(x).Item("comentario_acta")
                lista.Add(remito)
            Next
        End If

        Return lista

    End Function

    ''' <summary>
    ''' Writes only remito.Estado to the row with remito.Id and ignores the Remito's other
    ''' properties. Estado is bound as a parameter, while Id is concatenated into a quoted literal
    ''' as in eliminarRemito.
    ''' </summary>
    Public Sub actualizarEstado(ByVal remito As Remito)

        dataset.Reset()
        command.Connection = connGlobal
        command.Parameters.Clear()
        agregarParametro("@estado", remito.Estado)
        command.CommandText = "update remito_pena set estado=@estado where id ='" & remito.Id & "'"
        da.SelectCommand = command

        ' The adapter runs the update into a table named provisorio, which nothing reads
        ' afterwards.
        da.Fill(dataset, "provisorio")
        connGlobal.Close()

    End Sub

    ''' <summary>
    ''' Sets estado_facturacion to FACTURADO for remito.Id, which removes the row from
    ''' obtenerRemitosFacturacion's list. It binds no parameters and uses only the Id of the Remito
    ''' passed in.
    ''' </summary>
    Public Sub actualizarEstadoFacturacion(ByVal remito As Remito)

        dataset.Reset()
        command.Connection = connGlobal
        command.CommandText = "update remito_pena set estado_facturacion='FACTURADO' where id ='" & remito.Id & "'"
        da.SelectCommand = command

        da.Fill(dataset, "remito")
        connGlobal.Close()

    End Sub

    ''' <summary>
    ''' Replaces only the factura column of the row with remito.Id. A Factura of Nothing or "" is
    ''' stored as "", which puts the row back among those obtenerRemitosSinEnviar returns, provided
    ''' its estado isn't ENVIADO_OF. Any other value keeps the row off that list.
    ''' </summary>
    Public Sub modificarFacturaRemito(remito As Remito)

        dataset.Reset()
        command.Connection = connGlobal
        command.Parameters.Clear()
        agregarParametro("@factura", remito.Factura)
        command.CommandText = "update remito_pena set factura=@factura where id ='" & remito.Id & "'"
        da.SelectCommand = command

        da.Fill(dataset, "remito")
        connGlobal.Close()

    End Sub


End Class
