Imports MySql.Data.MySqlClient

''' <summary>
''' The data classes' jobs and the rules they rest on, on the MariaDB made from db/schema.sql.
''' </summary>
Public Class PruebasDatos
    Inherits PruebaConBd

    ''' <summary>
    ''' Builds a note that is not yet saved. Its DUA comes from the client name, "DUA-Bruno" for
    ''' "Bruno", which the DUA filter tests rely on.
    ''' </summary>
    Public Shared Function NuevoRemito(ByVal sres As String, ByVal tipo As String, Optional ByVal fecha As Date = Nothing) As Remito
        ' A fecha left at its default compares equal to Nothing and becomes today, so only notes
        ' given an explicit date fall outside the recent window.
        Return New Remito With {.Sres = sres, .Tipo = tipo, .Descripcion = "Cajas", .Dua = "DUA-" & sres,
                                .Fecha = If(fecha = Nothing, Date.Today, fecha)}
    End Function

    ''' <summary>
    ''' Inserts a catalogue cost whose Ordinal equals its code. The new id is taken as max(id),
    ''' which is right because every test starts on truncated tables and tests never run in
    ''' parallel.
    ''' </summary>
    Public Shared Function NuevoCosto(ByVal descripcion As String, ByVal monto As String, ByVal codigo As String) As Integer
        Dim p As New pCosto
        p.ingresarCosto(New Costo With {.Descripcion = descripcion, .Monto = monto, .Codigo = codigo, .Ordinal = codigo})
        Return PruebaConBd.Sql("select max(id) from costos_adicionales")
    End Function

    ''' <summary>
    ''' Every client gets the same address, km and cost fields except name and the two flags. Both
    ''' JSON cost lists are "[]", which later asserts compare against.
    ''' </summary>
    Private Shared Function NuevoCliente(ByVal nombre As String, ByVal almacenaje As Boolean, ByVal canon As Boolean) As Cliente
        Return New Cliente(nombre, "Calle 1", "099", nombre & "@x.example", "", "hola", "12", "doc", "Ciudad", "A1",
                           "10", "20", "30", almacenaje, canon, "[]", "[]")
    End Function

    <Fact>
    Public Sub Cliente_ingreso_nombre_repetido_y_listado_por_prefijo()
        Dim p As New pCliente
        ' Dialogos clicks the first button of each message box and records its text, so the four
        ' results can be compared in the order they appeared.
        Using d As New Dialogos()
            p.ingresarCliente(NuevoCliente("Ana Gómez", True, False))
            p.ingresarCliente(NuevoCliente("Anabel", False, True))
            ' Rows the listing leaves behind don't count as a client of the new name.
            p.ListarClientes("")
            p.ingresarCliente(NuevoCliente("Bruno", False, False))
            p.ingresarCliente(NuevoCliente("Anabel", False, False))
            Assert.Equal({"Ingreso exitoso", "Ingreso exitoso", "Ingreso exitoso", "Ya existe cliente con ese nombre"}, d.Mensajes.ToArray())
        End Using
        ' The prefix "Ana" matches the first two clients but not "Bruno". The refused duplicate
        ' adds no row, so three clients exist in all.
        Dim lista As List(Of Cliente) = p.ListarClientes("Ana")
        Assert.Equal({"Ana Gómez", "Anabel"}, lista.Select(Function(c) c.propNombre).ToArray())
        Assert.True(lista(0).Almacenamiento)
        Assert.False(lista(0).Canon)
        Assert.Equal("12", lista(0).propKm)
        Assert.Equal(3, p.ListarClientes("").Count)
        ' The ALMACENAJE lookup finds the client with Almacenamiento set, and CANON the one with
        ' Canon set.
        Assert.Equal("Ana Gómez", p.obtenerClientePorTipoRemito("ALMACENAJE")(0).propNombre)
        Assert.Equal("Anabel", p.obtenerClientePorTipoRemito("CANON")(0).propNombre)
        ' obtenerCliente matches the whole name, so the bare prefix returns Nothing instead of a
        ' client.
        Assert.Null(p.obtenerCliente("Ana"))
        Assert.Equal("[]", p.obtenerCliente("Bruno").costosPersonalizadosIngreso)
    End Sub

    <Fact>
    Public Sub Cliente_modificar_y_eliminar_bloqueado_por_presupuesto()
        Dim p As New pCliente
        Using New Dialogos()
            p.ingresarCliente(NuevoCliente("Carla", False, False))
        End Using
        Dim id As Integer = p.obtenerCliente("Carla").propId
        Dim cambiado = NuevoCliente("Carla Ruiz", True, True)
        ' cambiado has propId 0, since that constructor never sets it, so the row to change is
        ' chosen by the id argument alone.
        p.modificarCliente(id, cambiado)
        Dim leido As Cliente = p.obtenerClientePorId(id)
        Assert.Equal("Carla Ruiz", leido.propNombre)
        ' The new flags take effect too: the renamed client is now the CANON match.
        Assert.Equal("Carla Ruiz", p.obtenerClientePorTipoRemito("CANON")(0).propNombre)

        ' A presupuesto_flete row that points to the client blocks deletion. eliminarCliente
        ' returns False and the client is still there.
        PruebaConBd.Sql("insert into presupuesto_flete (id_cliente) values (" & id & ")")
        Assert.False(p.eliminarCliente(id))
        Assert.NotNull(p.obtenerClientePorId(id))
        PruebaConBd.Sql("delete from presupuesto_flete")
        ' With the referring row removed, the same delete succeeds and the id no longer resolves.
        Assert.True(p.eliminarCliente(id))
        Assert.Null(p.obtenerClientePorId(id))
    End Sub

    <Fact>
    Public Sub Costo_catalogo_ingresar_modificar_buscar_y_eliminar()
        Dim p As New pCosto
        Dim idFlete = NuevoCosto("Flete", "100", "1")
        NuevoCosto("Estiba", "50,5", "2")
        NuevoCosto("Flete extra", "30", "3")
        ' ListarCostos returns the catalogue in code order, 1, 2 and 3.
        Assert.Equal({"1", "2", "3"}, DirectCast(p.ListarCostos(), List(Of Costo)).Select(Function(c) c.Codigo).ToArray())
        ' Both searches match "Fle" in the two freight costs and skip "Estiba".
        Assert.Equal(2, p.buscarCosto("Fle").Count)
        Assert.Equal(2, p.obtenerCostosPorNombre("Fle").Count)
        Assert.Equal("Estiba", p.obtenerCostosPorCodigo(2).Descripcion)
        ' An unknown code still returns a Costo object whose fields are unset, so its Codigo is
        ' Nothing and no exception is raised.
        Assert.Null(p.obtenerCostosPorCodigo(9).Codigo)

        ' The row is found by Id. The description and amount change while code 1 stays, so the
        ' lookup by code sees "120".
        p.modificarCosto(New Costo(idFlete, "Flete largo", "120", "1", "1"))
        Assert.Equal("120", p.obtenerCostosPorCodigo(1).Monto)
        p.eliminarCosto(idFlete)
        Assert.Equal(2, p.ListarCostos().Count)
        ' After the delete, obtenerCostos lists the two remaining costs.
        Assert.Equal({"Estiba", "Flete extra"}, DirectCast(p.obtenerCostos(), List(Of Costo)).Select(Function(c) c.Descripcion).ToArray())
    End Sub

    <Fact>
    Public Sub CostoPena_catalogo_y_borrado_de_un_costo_en_uso()
        Dim p As New pCostoPena
        ' The id passed on insert plays no part. The test finds the stored row by its code, 7.
        p.ingresarCosto(New Costo(0, "Grua", "300", "7", "7"))
        Dim id As Integer = p.obtenerCostosPorCodigo(7).Id
        p.modificarCosto(New Costo(id, "Grua", "350", "7", "7"))
        Assert.Equal("350", p.buscarCosto("Gr")(0).Monto)
        Dim pcr As New pCostoRemitoPena
        ' No PENA note 5 exists, yet the insert succeeds. The catalogue cost is now referenced
        ' from costo_remito_pena.
        pcr.ingresarCostoRemito(5, New List(Of CostoRemito) From {New CostoRemito With {.IdCosto = id, .MontoReal = "340"}})
        ' MySQL error 1451 is the refusal to delete a parent row that a foreign key still
        ' references. eliminarCosto lets the exception through, and the catalogue keeps its one
        ' row.
        Dim ex = Assert.Throws(Of MySqlException)(Sub() p.eliminarCosto(id))
        Assert.Equal(1451, ex.Number)
        Assert.Equal(1, p.ListarCostos().Count)
    End Sub

    <Fact>
    Public Sub Montos_por_remito_con_cero_para_costos_no_adjuntos()
        NuevoCosto("A costo", "10", "1")
        Dim idB = NuevoCosto("B costo", "20", "2")
        NuevoCosto("C costo", "30", "3")
        ' Both rows point to cost B with different real amounts, which shows how each system
        ' combines several rows of one cost.
        Dim lista As New List(Of CostoRemito) From {New CostoRemito With {.IdCosto = idB, .MontoReal = "150"},
                                                    New CostoRemito With {.IdCosto = idB, .MontoReal = "120"}}
        ' The same list is stored for note 4 in both the DALROZA and the PENA cost tables.
        Call New pCostoRemito().ingresarCostoRemito(4, lista)
        Call New pCostoRemitoPena().ingresarCostoRemito(4, lista)
        ' The list has one amount per catalogue cost, in catalogue order, with 0 for A and C,
        ' which note 4 lacks. For B's two rows DALROZA gives 120, not their sum of 270.
        Assert.Equal({0.0, 120.0, 0.0}, DirectCast(New pCosto().obtenerMontoCostosPorRemito(4), List(Of Double)).ToArray())
        ' The PENA amounts add each different amount once.
        Assert.Equal({0.0, 270.0, 0.0}, DirectCast(New pCostoPena().obtenerMontoCostosPorRemito(4), List(Of Double)).ToArray())
        ' A note with no attached costs gets a zero for every catalogue cost.
        Assert.Equal({0.0, 0.0, 0.0}, DirectCast(New pCosto().obtenerMontoCostosPorRemito(5), List(Of Double)).ToArray())
    End Sub

    <Fact>
    Public Sub CostoRemito_inserta_actualiza_borra_y_usuales_por_cliente()
        Dim idCosto = NuevoCosto("Flete", "100", "1")
        Dim pr As New pRemito
        ' Two INGRESO notes numbered 1 and 2. Costs go to note 1 only, so note 2 has nothing
        ' attached to it.
        pr.ingresarRemito(NuevoRemito("Cliente A", "INGRESO"))
        pr.ingresarRemito(NuevoRemito("Cliente A", "INGRESO"))
        Dim p As New pCostoRemito
        p.ingresarCostoRemito(1, New List(Of CostoRemito) From {New CostoRemito With {.IdCosto = idCosto, .MontoReal = "90"}})
        Dim r1 As Remito = pr.obtenerRemitoPorId("1", False)
        Dim guardados As List(Of CostoRemito) = p.obtenerCostosPorRemito(r1)
        Assert.Single(guardados)
        Assert.Equal("Flete", guardados(0).Costo)
        ' Monto is the catalogue amount joined from costos_adicionales, and MontoReal is the
        ' amount given when the cost was attached.
        Assert.Equal("100", guardados(0).Monto)
        Assert.Equal("90", guardados(0).MontoReal)

        ' IdCosto 0 updates the amount of row Id.
        p.ingresarCostoRemito(1, New List(Of CostoRemito) From {New CostoRemito With {.Id = guardados(0).Id, .MontoReal = "95"}})
        Assert.Equal("95", p.obtenerCostosPorRemito(r1)(0).MontoReal)
        ' The note's TotalCostos follows the updated real amount, 95.
        Assert.Equal(95.0, pr.obtenerRemitoPorId("1", False).TotalCostos)

        ' The usual costs are the catalogue codes used before on this client's notes of the same
        ' tipo. No EGRESO note was costed, so that list is empty.
        Dim usuales As List(Of CostoRemito) = p.obtenerCostosUsualesPorCliente("Cliente A", New Remito With {.Tipo = "INGRESO"})
        Assert.Equal("1", usuales.Single().CodigoCosto)
        Assert.Empty(p.obtenerCostosUsualesPorCliente("Cliente A", New Remito With {.Tipo = "EGRESO"}))

        ' Deleting by the costo_remito row id leaves note 1 with no costs.
        p.eliminarCostoRemito(guardados(0).Id)
        Assert.Empty(p.obtenerCostosPorRemito(r1))
    End Sub

    <Fact>
    Public Sub CostoRemitoPena_inserta_actualiza_borra_y_usuales_por_cliente()
        Dim idCosto = NuevoCosto("Flete", "100", "1")
        ' The PENA insert returns the new note's id, which then serves as id_remito_pena.
        Dim idRemito As Integer = New pRemitoPena().ingresarRemito(NuevoRemito("Dora", "EGRESO"))
        Dim p As New pCostoRemitoPena
        p.ingresarCostoRemito(idRemito, New List(Of CostoRemito) From {New CostoRemito With {.IdCosto = idCosto, .MontoReal = "80"}})
        ' Sql returns the first column of the first row, so this reads the single row's id
        ' straight from the table.
        Dim id As Integer = PruebaConBd.Sql("select id from costo_remito_pena where id_remito_pena=" & idRemito)
        ' Left at 0, IdCosto makes this second call update row id rather than insert. The table
        ' still holds one row, now with 85.
        p.ingresarCostoRemito(idRemito, New List(Of CostoRemito) From {New CostoRemito With {.Id = id, .MontoReal = "85"}})
        Assert.Equal("85", PruebaConBd.Sql("select monto_personalizado from costo_remito_pena where id=" & id))
        ' count(*) comes back from the driver as a Long, hence 1L.
        Assert.Equal(1L, PruebaConBd.Sql("select count(*) from costo_remito_pena"))

        ' The note's costs and the usual costs come from the PENA tables.
        Assert.Equal("85", DirectCast(p.obtenerCostosPorRemito(New Remito With {.Id = idRemito}), List(Of CostoRemito)).Single().MontoReal)
        Assert.Equal("Flete", DirectCast(p.obtenerCostosUsualesPorCliente("Dora", New Remito With {.Tipo = "EGRESO"}), List(Of CostoRemito)).Single().Costo)

        ' Deleting by row id empties costo_remito_pena.
        p.eliminarCostoRemito(id)
        Assert.Equal(0L, PruebaConBd.Sql("select count(*) from costo_remito_pena"))
    End Sub

    <Fact>
    Public Sub Remito_numera_por_tipo_y_conserva_un_numero_dado()
        Dim p As New pRemito
        ' Numbering runs per tipo: INGRESO gets 1 and 2, while EGRESO starts again at 1.
        Assert.Equal(1, p.ingresarRemito(NuevoRemito("A", "INGRESO")))
        Assert.Equal(2, p.ingresarRemito(NuevoRemito("B", "INGRESO")))
        Assert.Equal(1, p.ingresarRemito(NuevoRemito("C", "EGRESO")))
        ' A note with Numero already set is stored under that number. The next EGRESO note without
        ' one continues from it, giving 41.
        Dim conNumero = NuevoRemito("D", "EGRESO")
        conNumero.Numero = "40"
        conNumero.Empresa = "ACME"
        Assert.Equal(40, p.ingresarRemito(conNumero))
        Assert.Equal(41, p.ingresarRemito(NuevoRemito("E", "EGRESO")))

        Dim r As Remito = p.obtenerRemitoPorId("40", False)
        Assert.Equal("D", r.Sres)
        ' Numero is filled before each save. Descripcion set to Nothing checks that an empty field
        ' does not stop modificarRemito.
        r.Numero = "40"
        r.Destino = "Puerto"
        r.ComentarioActa = "ok"
        r.Descripcion = Nothing
        p.modificarRemito(r)
        Assert.Equal("Puerto", p.obtenerRemitoPorId("40", False).Destino)
        ' The number filter 40, a date range around today and tipo EGRESO find the note together
        ' with its saved acta comment.
        Dim deLista As Remito = p.obtenerRemitos("40", "", "", "2000-1-1", "2100-1-1", "EGRESO")(0)
        Assert.Equal("ok", deLista.ComentarioActa)
        ' A note from the list keeps its company when saved.
        deLista.Numero = "40"
        p.modificarRemito(deLista)
        Assert.Equal("ACME", p.obtenerRemitoPorId("40", False).Empresa)

        ' Deleting EGRESO 1 leaves INGRESO note 1 untouched. Of the five notes, four remain in the
        ' listing.
        p.eliminarRemito(1, "EGRESO")
        Assert.Equal("A", p.obtenerRemitoPorId("1", False).Sres)
        Assert.Equal(4, p.obtenerRemitos("", "", "", "", "", "DESDEADJUNTARCOSTO").Count)
    End Sub

    <Fact>
    Public Sub Remito_filtros_del_listado()
        Dim p As New pRemito
        ' The dates are chosen so that two notes fall in March 2026 and one in May.
        p.ingresarRemito(NuevoRemito("Ana", "INGRESO", New Date(2026, 3, 7)))
        p.ingresarRemito(NuevoRemito("Bruno", "INGRESO", New Date(2026, 5, 1)))
        Dim anabel = NuevoRemito("Anabel", "EGRESO", New Date(2026, 3, 9))
        ' Numbered apart from Ana's 1, since the search by value groups notes by number.
        anabel.Numero = "7"
        p.ingresarRemito(anabel)
        Dim nombres = Function(l As List(Of Remito)) l.Select(Function(r) r.Sres).OrderBy(Function(s) s).ToArray()
        Assert.Equal({"Ana", "Anabel"}, nombres(p.obtenerRemitos("", "Ana", "", "2026-1-1", "2026-12-31", "TODOS")))
        Assert.Equal({"Ana"}, nombres(p.obtenerRemitos("", "Ana", "", "2026-1-1", "2026-12-31", "INGRESO")))
        ' The March 2026 range keeps the notes of 7 and 9 March and drops the one of 1 May.
        Assert.Equal({"Ana", "Anabel"}, nombres(p.obtenerRemitos("", "", "", "2026-3-1", "2026-3-31", "TODOS")))
        Assert.Equal({"Bruno"}, nombres(p.obtenerRemitos("", "", "DUA-Bruno", "2026-1-1", "2026-12-31", "TODOS")))
        ' Number 7 together with tipo EGRESO finds only the note that was numbered by hand.
        Assert.Equal({"Anabel"}, nombres(p.obtenerRemitos("7", "", "", "2026-1-1", "2026-12-31", "EGRESO")))
        ' The cost forms' case ignores dates and tipo.
        Assert.Equal({"Ana", "Anabel", "Bruno"}, nombres(p.obtenerRemitos("", "", "", "", "", "DESDEADJUNTARCOSTO")))
        ' The first argument names the column to search. "Ana" under sres matches two names by
        ' prefix, while the DUA search finds one note.
        Assert.Equal({"Ana", "Anabel"}, nombres(p.obtenerRemitosPorValor("sres", "Ana")))
        Assert.Equal({"Bruno"}, nombres(p.obtenerRemitosPorValor("dua", "DUA-Bruno")))
    End Sub

    <Fact>
    Public Sub Remito_estados_facturacion_y_factura()
        Dim idCosto = NuevoCosto("Flete", "100", "1")
        Dim p As New pRemito
        p.ingresarRemito(NuevoRemito("Ana", "INGRESO"))
        p.ingresarRemito(NuevoRemito("Bruno", "INGRESO"))
        ' Seven months old, so the billing list leaves it out, while it stays in the unsent list
        ' to the end.
        Dim viejo = NuevoRemito("Viejo", "EGRESO", Date.Today.AddMonths(-7))
        viejo.Numero = "5"
        p.ingresarRemito(viejo)
        ' Two rows of the same cost, 100 and 50, so note 1's TotalCostos is 150.
        Call New pCostoRemito().ingresarCostoRemito(1, New List(Of CostoRemito) From {
            New CostoRemito With {.IdCosto = idCosto, .MontoReal = "100"}, New CostoRemito With {.IdCosto = idCosto, .MontoReal = "50"}})

        Dim pendientes As List(Of Remito) = p.obtenerRemitosFacturacion()
        ' The billing list shows the recent notes newest first. Note 2 has no costs, hence its 0.
        Assert.Equal({2, 1}, pendientes.Select(Function(r) r.Id).ToArray())
        Assert.Equal({0.0, 150.0}, pendientes.Select(Function(r) r.TotalCostos).ToArray())

        p.actualizarEstado(New Remito With {.Id = 1, .Estado = "ENVIADO_OF"})
        Assert.Equal("ENVIADO_OF", p.obtenerRemitoPorId("1", False).Estado)
        ' Once note 1 is sent, note 2 is the only INGRESO note still unsent.
        Assert.Equal({"Bruno"}, DirectCast(p.obtenerRemitosSinEnviar(), List(Of Remito)).Where(Function(r) r.Tipo = "INGRESO").Select(Function(r) r.Sres).ToArray())
        ' Giving note 2 a factura also takes it off the unsent list, leaving only the old EGRESO
        ' note.
        p.modificarFacturaRemito(New Remito With {.Id = 2, .Factura = "F-1", .Folio = "9"})
        Assert.Equal("F-1", p.obtenerRemitoPorId("2", False).Factura)
        Assert.Equal({"Viejo"}, DirectCast(p.obtenerRemitosSinEnviar(), List(Of Remito)).Select(Function(r) r.Sres).ToArray())

        ' Only the Id is filled. Note 2 then leaves the billing list and the search by value as
        ' well.
        p.actualizarEstadoFacturacion(New Remito With {.Id = 2})
        Assert.Equal({1}, DirectCast(p.obtenerRemitosFacturacion(), List(Of Remito)).Select(Function(r) r.Id).ToArray())
        Assert.Empty(p.obtenerRemitosPorValor("sres", "Bruno"))
    End Sub

    <Fact>
    Public Sub RemitoPena_ingresa_modifica_lista_y_actualiza()
        Dim p As New pRemitoPena
        ' The dashed client name checks that pRemitoPena stores it without the dash.
        Dim conEmpresa = NuevoRemito("12-345", "EGRESO")
        conEmpresa.Empresa = "ACME"
        ' PENA numbering is shared across tipos: the EGRESO note gets 1, then the INGRESO note
        ' gets 2.
        Assert.Equal(1, p.ingresarRemito(conEmpresa))
        Assert.Equal(2, p.ingresarRemito(NuevoRemito("Bruno", "INGRESO")))
        Dim r As Remito = p.obtenerRemitoPorId("1")
        Assert.Equal("12345", r.Sres)
        r.Pedido = "P-9"
        r.ComentarioActa = "visto"
        p.modificarRemito(r)
        Assert.Equal("P-9", p.obtenerRemitoPorId("1").Pedido)
        ' A note from the list keeps its company when saved.
        p.modificarRemito(DirectCast(p.obtenerRemitos("", "", "", "", "", "DESDEADJUNTARCOSTO"), List(Of Remito)).Single(Function(x) x.Id = 1))
        Assert.Equal("ACME", p.obtenerRemitoPorId("1").Empresa)
        ' The listing is sorted in the test, so only its contents are compared, not its order.
        Assert.Equal({2, 1}, DirectCast(p.obtenerRemitos("", "", "", "", "", "DESDEADJUNTARCOSTO"), List(Of Remito)).Select(Function(x) x.Id).OrderByDescending(Function(x) x).ToArray())
        Assert.Equal("Bruno", p.obtenerRemitos("", "Bru", "", "2000-1-1", "2100-1-1", "INGRESO")(0).Sres)
        ' The value search on sres matches the stored, undashed name by the prefix "123".
        Assert.Equal(1, p.obtenerRemitosPorValor("sres", "123")(0).Id)

        ' With note 1 sent and note 2 invoiced, no PENA note is left unsent.
        p.actualizarEstado(New Remito With {.Id = 1, .Estado = "ENVIADO_OF"})
        p.modificarFacturaRemito(New Remito With {.Id = 2, .Factura = "F-2"})
        Assert.Empty(p.obtenerRemitosSinEnviar())
        ' Marking note 1 as billed leaves only note 2 in the PENA billing list.
        p.actualizarEstadoFacturacion(New Remito With {.Id = 1})
        Assert.Equal({2}, DirectCast(p.obtenerRemitosFacturacion(), List(Of Remito)).Select(Function(x) x.Id).ToArray())

        ' A PENA delete keeps the row and sets its Estado, so the note can still be read by id.
        p.eliminarRemito(2)
        Assert.Equal("ELIMINADO", p.obtenerRemitoPorId("2").Estado)
    End Sub
End Class
