' Stores, updates, deletes and reads rows of the MySQL remito table for Remito objects, and joins
' costo_remito where a summed cost is needed. Every method shares one MySqlCommand, one adapter
' and one DataSet. Each call points the command at connGlobal, replaces its SQL text, and usually
' clears its parameters and resets the DataSet. Inserts, updates and deletes also run through the
' adapter's Fill. ingresarRemito calls obtenerUltimoNumero to pick the next numero per tipo.
' Because the shared objects are reused, two calls on one instance must not run at the same time.
Imports MySql.Data
Imports MySql.Data.MySqlClient
Imports System.IO.File

Public Class pRemito
	Dim myConnectionString As String
	Dim conn As New MySqlConnection
	''' <summary>
	''' One command object reused by every method; each call overwrites its CommandText and, in most
	''' methods, clears Parameters first, so parameters from an earlier call are gone.
	''' </summary>
	Dim command As New MySqlCommand
	''' <summary>
	''' The adapter's Fill runs every statement here, including INSERT, UPDATE and DELETE, which
	''' return no rows and so add nothing to the DataSet.
	''' </summary>
	Dim da As New MySqlDataAdapter
	''' <summary>
	''' Shared result store whose tables ("remito", "consulta", "provisorio") are reused across
	''' calls; methods Reset it so a read only sees rows from its own query.
	''' </summary>
	Dim datos As New DataSet
	
	Dim c As New pConexion

	''' <summary>
	''' Concatenating with "" turns every value into a string before binding, so Nothing is sent as
	''' "" and a number such as 42 is sent as "42"; MySQL then converts the text to each column's
	''' type.
	''' </summary>
	Private Sub agregarParametro(ByVal nombre As String, ByVal valor As Object)
		command.Parameters.AddWithValue(nombre, valor & "")
	End Sub

	''' <summary>
	''' Quotes a possibly dotted column name for MySQL by splitting on ".", wrapping each part in
	''' backticks and doubling any backtick inside; for example r.sres becomes `r`.`sres`, and a
	''' name containing a backtick cannot end the quoting early.
	''' </summary>
	Private Function identificador(ByVal nombre As String) As String
		Dim partes() As String = (nombre & "").Split("."c)
		For i As Integer = 0 To partes.Length - 1
			partes(i) = "`" & partes(i).Replace("`", "``") & "`"
		Next
		Return String.Join(".", partes)
	End Function

	''' <summary>
	''' Inserts one remito row and returns the numero it was stored under; the function has no
	''' declared return type, so the Integer comes back as Object.
	''' </summary>
	Public Function ingresarRemito(ByVal remito As Remito)
		' Builds the date as year-month-day with no zero padding, so month 3 and day 5 end in
		' "-3-5"; MySQL still reads this as a date.
		Dim fechaFinalPallet As String = remito.Fecha.Year() & "-" & remito.Fecha.Month() & "-" & remito.Fecha.Day()
		' Clears the shared DataSet before obtenerUltimoNumero fills its "remito" table, so the row
		' read there is the fresh MAX result and not a leftover.
		datos.Reset()
		command.Connection = connGlobal

		Dim numeroAInsertar As Integer = 0


		' A caller-supplied Numero is kept as is; otherwise the next number is the highest numero
		' for this tipo plus one, so a MAX of 41 gives 42, and a tipo with no rows gives 0 + 1 =
		' 1.
		If (Not remito.Numero Is Nothing) Then
			numeroAInsertar = remito.Numero
		Else
			numeroAInsertar = obtenerUltimoNumero(remito.Tipo) + 1
		End If

		' Drops the "remito" table filled by obtenerUltimoNumero before the insert's own Fill
		' reuses that table name.
		datos.Reset()

		' Removes single quotes only when Descripcion is set; a Nothing description is left alone
		' here and reaches the parameter as "".
		If (Not remito.Descripcion Is Nothing) Then
			remito.Descripcion = remito.Descripcion.Replace("'", "")
		End If
		' Clears the @tipo parameter left by obtenerUltimoNumero so the INSERT binds only its own
		' values.
		command.Parameters.Clear()
		command.CommandText = "insert into remito (sres,folio,domicilio,destino,bultos,unidades,descripcion,fecha,dua,valor,cont,referencia,psto,hora_entrada," _
									& "hora_salida,personal_carga,personal_piso,trasbordo,uso_elevador,tiempo_carga,horas_trabajadas,personal, tareas_realizadas,materiales," _
									& "detalle,transporte,matricula,remolque,nombre,habilitacion,hora_habilitacion,factura,empresa,estado,sector,pap_ing,pap_frac_ing,pap_x_erro,proveedor," _
									& "stock,cbm,tonelada,mes,kilos,numero,tipo,comentario_acta) values (@sres,@folio,@domicilio,@destino,@bultos,@unidades,@descripcion,@fecha," _
									& "@dua,@valor,@cont,@referencia,@psto,@hora_entrada,@hora_salida,@personal_carga,@personal_piso,@trasbordo,@uso_elevador,@tiempo_carga," _
									& "@horas_trabajadas,@personal,@tareas_realizadas,@materiales,@detalle,@transporte,@matricula,@remolque,@nombre,@habilitacion," _
									& "@hora_habilitacion,@factura,@empresa,@estado,@sector,@pap_ing,@pap_frac_ing,@pap_x_erro,@proveedor,@stock,@cbm,@tonelada," _
									& "@mes,@kilos,@numero,@tipo,@comentario_acta)"
		agregarParametro("@sres", remito.Sres)
		agregarParametro("@folio", remito.Folio)
		agregarParametro("@domicilio", remito.Domicilio)
		agregarParametro("@destino", remito.Destino)
		agregarParametro("@bultos", remito.Bultos)
		agregarParametro("@unidades", remito.Unidades)
		agregarParametro("@descripcion", remito.Descripcion)
		agregarParametro("@fecha", fechaFinalPallet)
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
		agregarParametro("@estado", remito.Estado)
		agregarParametro("@sector", remito.Sector)
		agregarParametro("@pap_ing", remito.PapIng)
		agregarParametro("@pap_frac_ing", remito.PapFracIng)
		agregarParametro("@pap_x_erro", remito.PapXErro)
		agregarParametro("@proveedor", remito.Proveedor)
		agregarParametro("@stock", remito.Stock)
		agregarParametro("@cbm", remito.Cbm)
		agregarParametro("@tonelada", remito.Tonelada)
		agregarParametro("@mes", remito.Mes)
		agregarParametro("@kilos", remito.Kilos)
		' Binds the computed numero rather than remito.Numero, so a number chosen by
		' obtenerUltimoNumero is the one that gets stored.
		agregarParametro("@numero", numeroAInsertar)
		agregarParametro("@tipo", remito.Tipo)
		agregarParametro("@comentario_acta", remito.ComentarioActa)

		da.SelectCommand = command
		' Fill executes the INSERT; nothing is loaded, and the table name only matters for the
		' Reset that follows.
		da.Fill(datos, "remito")


		datos.Reset()
		connGlobal.Close()

		' Callers get the number actually stored, which is the only way they learn an auto-chosen
		' numero.
		Return numeroAInsertar
	End Function

	''' <summary>
	''' Returns MAX(numero) for one tipo, or 0 when the query gives NULL. Callers must Reset datos
	''' first: Fill appends to the "remito" table, and Rows(0) would otherwise be an older row.
	''' </summary>
	Public Function obtenerUltimoNumero(ByVal tipo As String)
		command.Connection = connGlobal
		command.Parameters.Clear()
		command.CommandText = "select max(numero) as numero from remito where tipo=@tipo"
		agregarParametro("@tipo", tipo)
		da.SelectCommand = command
		' Fill opens connGlobal if it is closed; the explicit Close afterwards also covers a
		' connection that was already open.
		da.Fill(datos, "remito")
		connGlobal.Close()
        Dim retorno As Integer = 0
        Try

            ' When no row of this tipo exists, MAX returns NULL; converting that DBNull to Integer
            ' throws, and the catch turns it into 0.
            retorno = datos.Tables("remito").Rows(0).Item("numero")
        Catch ex As Exception
            retorno = 0
        End Try
        Return retorno
	End Function

	''' <summary>
	''' Rewrites every column except estado and estado_facturacion for the row with remito.Numero
	''' and remito.Tipo; estado is changed only through actualizarEstado.
	''' </summary>
	Public Sub modificarRemito(ByVal remito As Remito)
		' Appending "" lets Nothing become "" before the quote removal, unlike ingresarRemito,
		' which skips Nothing.
		remito.Descripcion = (remito.Descripcion & "").Replace("'", "")
		Dim fechaFinalPallet As String = remito.Fecha.Year() & "-" & remito.Fecha.Month() & "-" & remito.Fecha.Day()
		datos.Reset()
		command.Connection = connGlobal


		command.Parameters.Clear()
		' @tipo is used in both SET and WHERE, so only a row that already has the new tipo is
		' matched, and the SET leaves tipo unchanged; changing a remito's tipo through this method
		' updates nothing.
		command.CommandText = "update remito set sres=@sres,folio=@folio,domicilio=@domicilio" _
											& ",destino=@destino,bultos=@bultos,unidades=@unidades,descripcion=@descripcion" _
											& ",fecha=@fecha,dua=@dua,valor=@valor,cont=@cont,referencia=@referencia" _
											& ",psto=@psto,hora_entrada=@hora_entrada,hora_salida=@hora_salida,personal_carga=@personal_carga" _
											& ",personal_piso=@personal_piso,trasbordo=@trasbordo,uso_elevador=@uso_elevador,tiempo_carga=" _
											& "@tiempo_carga,horas_trabajadas=@horas_trabajadas,personal=@personal, tareas_realizadas=@tareas_realizadas" _
											& ",materiales=@materiales,detalle=@detalle,transporte=@transporte,matricula=@matricula" _
											& ",remolque=@remolque,nombre=@nombre,habilitacion=@habilitacion,hora_habilitacion=@hora_habilitacion" _
											& " ,factura=@factura ,empresa=@empresa,sector=@sector,pap_ing=@pap_ing,pap_frac_ing=" _
											& "@pap_frac_ing,pap_x_erro=@pap_x_erro,proveedor=@proveedor,stock=@stock,cbm=@cbm" _
											& ",tonelada=@tonelada, tipo=@tipo, mes=@mes, kilos=@kilos" _
											& ", comentario_acta=@comentario_acta where numero =@numero and tipo=@tipo"
		agregarParametro("@sres", remito.Sres)
		agregarParametro("@folio", remito.Folio)
		agregarParametro("@domicilio", remito.Domicilio)
		agregarParametro("@destino", remito.Destino)
		agregarParametro("@bultos", remito.Bultos)
		agregarParametro("@unidades", remito.Unidades)
		agregarParametro("@descripcion", remito.Descripcion)
		agregarParametro("@fecha", fechaFinalPallet)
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
		agregarParametro("@sector", remito.Sector)
		agregarParametro("@pap_ing", remito.PapIng)
		agregarParametro("@pap_frac_ing", remito.PapFracIng)
		agregarParametro("@pap_x_erro", remito.PapXErro)
		agregarParametro("@proveedor", remito.Proveedor)
		agregarParametro("@stock", remito.Stock)
		agregarParametro("@cbm", remito.Cbm)
		agregarParametro("@tonelada", remito.Tonelada)
		agregarParametro("@tipo", remito.Tipo)
		agregarParametro("@mes", remito.Mes)
		agregarParametro("@kilos", remito.Kilos)
		agregarParametro("@comentario_acta", remito.ComentarioActa)
		agregarParametro("@numero", remito.Numero)
		da.SelectCommand = command

		' Fill runs the UPDATE; "provisorio" only names the table that an UPDATE never fills.
		da.Fill(datos, "provisorio")

		datos.Reset()
		connGlobal.Close()
	End Sub

	''' <summary>
	''' Searches remitos by numero prefix, client (sres) prefix, exact dua and a fecha range,
	''' optionally limited to one tipo, and maps every matching row into a new Remito.
	''' </summary>
	Public Function obtenerRemitos(ByVal numero As String, ByVal cliente As String, ByVal dua As String, ByVal fechaDesde As String,
									ByVal fechaHasta As String, ByVal tipo As String)
		datos.Reset()
		Dim listaRemitos As New List(Of Remito)
		command.Connection = connGlobal

		command.Parameters.Clear()
		' All six parameters are bound before the SQL is chosen, and each query uses only the ones
		' it names. The "%" suffixes make numero and cliente prefix matches, so numero "12" also
		' finds 120 and 1234.
		agregarParametro("@numero", numero & "%")
		agregarParametro("@cliente", cliente & "%")
		agregarParametro("@dua", dua)
		agregarParametro("@fechaDesde", fechaDesde)
		agregarParametro("@fechaHasta", fechaHasta)
		agregarParametro("@tipo", tipo)

		If (tipo = "TODOS") Then
			' The three filters each count as empty or not, and the eight branches cover all
			' combinations, so CommandText is always set. In VB a Nothing string compares equal to
			' "", so Nothing counts as an empty filter.
			If (cliente <> "" And numero <> "" And dua <> "") Then
				command.CommandText = "SELECT * FROM remito where numero like @numero and sres like @cliente and dua = @dua and fecha between @fechaDesde and @fechaHasta"
			ElseIf (cliente <> "" And numero = "" And dua <> "") Then
				command.CommandText = "SELECT * FROM remito where sres like @cliente and dua = @dua and fecha between @fechaDesde and @fechaHasta"
			ElseIf (cliente = "" And numero <> "" And dua <> "") Then
				command.CommandText = "SELECT * FROM remito where numero like @numero and dua = @dua and fecha between @fechaDesde and @fechaHasta"
			ElseIf (cliente = "" And numero = "" And dua = "") Then
				command.CommandText = "SELECT * FROM remito where fecha between @fechaDesde and @fechaHasta"
			ElseIf (cliente = "" And numero = "" And dua <> "") Then
				command.CommandText = "SELECT * FROM remito where dua = @dua and fecha between @fechaDesde and @fechaHasta"
			ElseIf (cliente = "" And numero <> "" And dua = "") Then
				command.CommandText = "SELECT * FROM remito where fecha between @fechaDesde and @fechaHasta and numero like @numero"
			ElseIf (cliente <> "" And numero <> "" And dua = "") Then
				command.CommandText = "SELECT * FROM remito where sres like @cliente and numero like @numero and fecha between " _
										  & "@fechaDesde and @fechaHasta"
			ElseIf (cliente <> "" And numero = "" And dua = "") Then
				command.CommandText = "SELECT * FROM remito where sres like @cliente and fecha between @fechaDesde and @fechaHasta"
			End If
		Else
			If (cliente <> "" And numero <> "" And dua <> "") Then
				command.CommandText = "SELECT * FROM remito where numero like @numero and sres like @cliente and dua = " _
									  & "@dua and fecha between @fechaDesde and @fechaHasta and tipo=@tipo"
			ElseIf (cliente <> "" And numero = "" And dua <> "") Then
				command.CommandText = "SELECT * FROM remito where sres like @cliente and dua = @dua and fecha between " _
									  & "@fechaDesde and @fechaHasta and tipo=@tipo"
			ElseIf (cliente = "" And numero <> "" And dua <> "") Then
				command.CommandText = "SELECT * FROM remito where numero like @numero and dua = @dua and fecha between " _
									  & "@fechaDesde and @fechaHasta and tipo=@tipo"
			ElseIf (cliente = "" And numero = "" And dua = "") Then

				' For "DESDEADJUNTARCOSTO" with no other filter, the date range and tipo are
				' ignored and the 2000 rows with the highest id are returned, newest first.
				If tipo <> "DESDEADJUNTARCOSTO" Then
					command.CommandText = "Select * FROM remito where fecha between @fechaDesde and @fechaHasta and tipo=@tipo "

				Else
					command.CommandText = "SELECT *
											FROM remito
											ORDER BY id DESC
											LIMIT 2000;"
				End If
			ElseIf (cliente = "" And numero = "" And dua <> "") Then
				command.CommandText = "SELECT * FROM remito where dua = @dua and fecha between @fechaDesde and @fechaHasta and tipo=@tipo"
			ElseIf (cliente = "" And numero <> "" And dua = "") Then
				command.CommandText = "SELECT * FROM remito where fecha between @fechaDesde and @fechaHasta and numero like @numero and tipo=@tipo"
			ElseIf (cliente <> "" And numero <> "" And dua = "") Then
				command.CommandText = "SELECT * FROM remito where sres like @cliente and numero like @numero and fecha between " _
										  & "@fechaDesde and @fechaHasta and tipo=@tipo "
			ElseIf (cliente <> "" And numero = "" And dua = "") Then
				command.CommandText = "SELECT * FROM remito where sres like @cliente and fecha between @fechaDesde and @fechaHasta and tipo=@tipo "
			End If
		End If

		da.SelectCommand = command
		' Fill opens and closes connGlobal itself when it starts closed; this method does not call
		' Close.
		da.Fill(datos, "consulta")

		If datos.Tables("consulta").Rows.Count > 0 Then
			For i As Integer = 0 To datos.Tables("consulta").Rows.Count - 1
				Dim remitoActual As New Remito
				' Id takes numero when it is non-zero and falls back to the row's id column
				' otherwise; a row with numero 42 gets Id 42, and a row with numero 0 and id 17
				' gets Id 17.
				If datos.Tables("consulta").Rows(i).Item("numero") = 0 Then

					remitoActual.Id = datos.Tables("consulta").Rows(i).Item("id")
				Else
					remitoActual.Id = datos.Tables("consulta").Rows(i).Item("numero")
				End If

				remitoActual.Folio = datos.Tables("consulta").Rows(i).Item("folio")
				remitoActual.Bultos = datos.Tables("consulta").Rows(i).Item("bultos")
				remitoActual.Cont = datos.Tables("consulta").Rows(i).Item("cont")
				remitoActual.Descripcion = datos.Tables("consulta").Rows(i).Item("descripcion")
				remitoActual.Destino = datos.Tables("consulta").Rows(i).Item("destino")
				remitoActual.Detalle = datos.Tables("consulta").Rows(i).Item("detalle")
				remitoActual.Domicilio = datos.Tables("consulta").Rows(i).Item("domicilio")
				remitoActual.Dua = datos.Tables("consulta").Rows(i).Item("dua")
				remitoActual.Fecha = datos.Tables("consulta").Rows(i).Item("fecha")
				remitoActual.Habilitacion = datos.Tables("consulta").Rows(i).Item("habilitacion")
				remitoActual.HoraEntrada = datos.Tables("consulta").Rows(i).Item("hora_entrada")
				remitoActual.HoraHabilitacion = datos.Tables("consulta").Rows(i).Item("hora_habilitacion")
				remitoActual.HoraSalida = datos.Tables("consulta").Rows(i).Item("hora_salida")
				remitoActual.HorasTrabajadas = datos.Tables("consulta").Rows(i).Item("horas_trabajadas")
				remitoActual.Materiales = datos.Tables("consulta").Rows(i).Item("materiales")
				remitoActual.Matricula = datos.Tables("consulta").Rows(i).Item("matricula")
				remitoActual.Nombre = datos.Tables("consulta").Rows(i).Item("nombre")
				remitoActual.Personal = datos.Tables("consulta").Rows(i).Item("personal")
				remitoActual.PersonalCarga = datos.Tables("consulta").Rows(i).Item("personal_carga")
				remitoActual.PersonalPiso = datos.Tables("consulta").Rows(i).Item("personal_piso")
				remitoActual.Psto = datos.Tables("consulta").Rows(i).Item("psto")
				remitoActual.Referencia = datos.Tables("consulta").Rows(i).Item("referencia")
				remitoActual.Remolque = datos.Tables("consulta").Rows(i).Item("remolque")
				remitoActual.Sres = datos.Tables("consulta").Rows(i).Item("sres")
				remitoActual.TareasRealizadas = datos.Tables("consulta").Rows(i).Item("tareas_realizadas")
				remitoActual.TiempoCarga = datos.Tables("consulta").Rows(i).Item("tiempo_carga")
				remitoActual.Transporte = datos.Tables("consulta").Rows(i).Item("transporte")
				remitoActual.Trasbordo = datos.Tables("consulta").Rows(i).Item("trasbordo")
				remitoActual.Unidades = datos.Tables("consulta").Rows(i).Item("unidades")
				remitoActual.UsoElevador = datos.Tables("consulta").Rows(i).Item("uso_elevador")
				remitoActual.Valor = datos.Tables("consulta").Rows(i).Item("valor")
				remitoActual.Factura = datos.Tables("consulta").Rows(i).Item("factura")
				remitoActual.Empresa = datos.Tables("consulta").Rows(i).Item("empresa")
				remitoActual.Estado = datos.Tables("consulta").Rows(i).Item("estado")
				remitoActual.Sector = datos.Tables("consulta").Rows(i).Item("sector")
				remitoActual.PapIng = datos.Tables("consulta").Rows(i).Item("pap_ing")
				remitoActual.PapFracIng = datos.Tables("consulta").Rows(i).Item("pap_frac_ing")
				remitoActual.PapXErro = datos.Tables("consulta").Rows(i).Item("pap_x_erro")
				remitoActual.Proveedor = datos.Tables("consulta").Rows(i).Item("proveedor")
				remitoActual.Stock = datos.Tables("consulta").Rows(i).Item("stock")
				remitoActual.Cbm = datos.Tables("consulta").Rows(i).Item("cbm")
				remitoActual.Tonelada = datos.Tables("consulta").Rows(i).Item("tonelada")
				remitoActual.Tipo = datos.Tables("consulta").Rows(i).Item("tipo")
				remitoActual.Mes = datos.Tables("consulta").Rows(i).Item("mes")
				remitoActual.Kilos = datos.Tables("consulta").Rows(i).Item("kilos")
				remitoActual.ComentarioActa = datos.Tables("consulta").Rows(i).Item("comentario_acta")
				listaRemitos.Add(remitoActual)
			Next
		End If

		Return listaRemitos
	End Function
	''' <summary>
	''' Lists remitos not yet marked ENVIADO_OF and still without a factura, mapped the same way as
	''' obtenerRemitos.
	''' </summary>
	Public Function obtenerRemitosSinEnviar()
		datos.Reset()
		Dim listaRemitos As New List(Of Remito)
		command.Connection = connGlobal
		' In SQL, NULL fails both comparisons, so rows whose estado or factura is NULL are not
		' listed. After modificarFacturaRemito stores a non-empty factura, the remito leaves this
		' list.
		command.CommandText = "SELECT * FROM remito where estado <> 'ENVIADO_OF' and factura = '' "
		da.SelectCommand = command
		da.Fill(datos, "consulta")

		If datos.Tables("consulta").Rows.Count > 0 Then
			For i As Integer = 0 To datos.Tables("consulta").Rows.Count - 1
				Dim remitoActual As New Remito
				If datos.Tables("consulta").Rows(i).Item("numero") = 0 Then

					remitoActual.Id = datos.Tables("consulta").Rows(i).Item("id")
				Else
					remitoActual.Id = datos.Tables("consulta").Rows(i).Item("numero")
				End If

				remitoActual.Folio = datos.Tables("consulta").Rows(i).Item("folio")
				remitoActual.Bultos = datos.Tables("consulta").Rows(i).Item("bultos")
				remitoActual.Cont = datos.Tables("consulta").Rows(i).Item("cont")
				remitoActual.Descripcion = datos.Tables("consulta").Rows(i).Item("descripcion")
				remitoActual.Destino = datos.Tables("consulta").Rows(i).Item("destino")
				remitoActual.Detalle = datos.Tables("consulta").Rows(i).Item("detalle")
				remitoActual.Domicilio = datos.Tables("consulta").Rows(i).Item("domicilio")
				remitoActual.Dua = datos.Tables("consulta").Rows(i).Item("dua")
				remitoActual.Fecha = datos.Tables("consulta").Rows(i).Item("fecha")
				remitoActual.Habilitacion = datos.Tables("consulta").Rows(i).Item("habilitacion")
				remitoActual.HoraEntrada = datos.Tables("consulta").Rows(i).Item("hora_entrada")
				remitoActual.HoraHabilitacion = datos.Tables("consulta").Rows(i).Item("hora_habilitacion")
				remitoActual.HoraSalida = datos.Tables("consulta").Rows(i).Item("hora_salida")
				remitoActual.HorasTrabajadas = datos.Tables("consulta").Rows(i).Item("horas_trabajadas")
				remitoActual.Materiales = datos.Tables("consulta").Rows(i).Item("materiales")
				remitoActual.Matricula = datos.Tables("consulta").Rows(i).Item("matricula")
				remitoActual.Nombre = datos.Tables("consulta").Rows(i).Item("nombre")
				remitoActual.Personal = datos.Tables("consulta").Rows(i).Item("personal")
				remitoActual.PersonalCarga = datos.Tables("consulta").Rows(i).Item("personal_carga")
				remitoActual.PersonalPiso = datos.Tables("consulta").Rows(i).Item("personal_piso")
				remitoActual.Psto = datos.Tables("consulta").Rows(i).Item("psto")
				remitoActual.Referencia = datos.Tables("consulta").Rows(i).Item("referencia")
				remitoActual.Remolque = datos.Tables("consulta").Rows(i).Item("remolque")
				remitoActual.Sres = datos.Tables("consulta").Rows(i).Item("sres")
				remitoActual.TareasRealizadas = datos.Tables("consulta").Rows(i).Item("tareas_realizadas")
				remitoActual.TiempoCarga = datos.Tables("consulta").Rows(i).Item("tiempo_carga")
				remitoActual.Transporte = datos.Tables("consulta").Rows(i).Item("transporte")
				remitoActual.Trasbordo = datos.Tables("consulta").Rows(i).Item("trasbordo")
				remitoActual.Unidades = datos.Tables("consulta").Rows(i).Item("unidades")
				remitoActual.UsoElevador = datos.Tables("consulta").Rows(i).Item("uso_elevador")
				remitoActual.Valor = datos.Tables("consulta").Rows(i).Item("valor")
				' Estado is not copied in this loop, so every Remito returned here keeps the
				' Estado a new Remito starts with.
				remitoActual.Factura = datos.Tables("consulta").Rows(i).Item("factura")
				remitoActual.Empresa = datos.Tables("consulta").Rows(i).Item("empresa")
				remitoActual.Sector = datos.Tables("consulta").Rows(i).Item("sector")
				remitoActual.PapIng = datos.Tables("consulta").Rows(i).Item("pap_ing")
				remitoActual.PapFracIng = datos.Tables("consulta").Rows(i).Item("pap_frac_ing")
				remitoActual.PapXErro = datos.Tables("consulta").Rows(i).Item("pap_x_erro")
				remitoActual.Proveedor = datos.Tables("consulta").Rows(i).Item("proveedor")
				remitoActual.Stock = datos.Tables("consulta").Rows(i).Item("stock")
				remitoActual.Cbm = datos.Tables("consulta").Rows(i).Item("cbm")
				remitoActual.Tonelada = datos.Tables("consulta").Rows(i).Item("tonelada")
				remitoActual.Tipo = datos.Tables("consulta").Rows(i).Item("tipo")
				remitoActual.Mes = datos.Tables("consulta").Rows(i).Item("mes")
                remitoActual.Kilos = datos.Tables("consulta").Rows(i).Item("kilos")
				remitoActual.ComentarioActa = datos.Tables("consulta").Rows(i).Item("comentario_acta")
				listaRemitos.Add(remitoActual)
			Next
		End If

		Return listaRemitos
	End Function
	''' <summary>
	''' Lists remitos whose fecha falls within the last six months and whose estado_facturacion is
	''' not FACTURADO, each with the sum of its costo_remito amounts, highest numero first.
	''' </summary>
	Public Function obtenerRemitosFacturacion()

		datos.Reset()
		Dim listaRemitos As New List(Of Remito)
		command.Connection = connGlobal
		' The LEFT JOIN keeps remitos without costs, and GROUP BY r.numero sums
		' monto_personalizado per numero; two costs of 100 and 50 give 150. Rows sharing a numero,
		' even with different tipo, form one group. The fecha test is strict, so a row dated
		' exactly six months back is excluded.
		command.CommandText = "SELECT r.kilos,r.mes,r.id,r.numero,r.folio,r.sres,r.domicilio,r.destino,r.bultos,r.unidades,r.descripcion,r.dua,r.valor,r.cont,r.referencia," _
							& "r.psto,r.hora_entrada,r.hora_salida,r.personal_carga,r.personal_piso,r.trasbordo,r.uso_elevador,r.tiempo_carga, r.horas_trabajadas," _
							& "r.personal,r.tareas_realizadas,r.materiales,r.detalle,r.transporte,r.matricula,r.remolque,r.nombre,r.habilitacion,r.hora_habilitacion," _
							& "r.factura,r.empresa,r.fecha,r.estado,r.estado_facturacion,r.sector,r.pap_ing,r.pap_frac_ing,r.pap_x_erro,r.proveedor,r.stock,r.cbm,r.tonelada," _
							& "r.tipo, sum(cr.monto_personalizado) as total_costos" _
							& " FROM remito r" _
							& " LEFT JOIN costo_remito cr on r.numero=cr.id_remito where estado_facturacion <> 'FACTURADO' and fecha > DATE_SUB(CURDATE(), INTERVAL 6 MONTH) group by r.numero ORDER BY r.numero DESC"
		da.SelectCommand = command
		da.Fill(datos, "consulta")

		If datos.Tables("consulta").Rows.Count > 0 Then
			For i As Integer = 0 To datos.Tables("consulta").Rows.Count - 1
				Dim remitoActual As New Remito
				If datos.Tables("consulta").Rows(i).Item("numero") = 0 Then

					remitoActual.Id = datos.Tables("consulta").Rows(i).Item("id")
				Else
					remitoActual.Id = datos.Tables("consulta").Rows(i).Item("numero")
				End If

				remitoActual.Folio = datos.Tables("consulta").Rows(i).Item("folio")
				remitoActual.Bultos = datos.Tables("consulta").Rows(i).Item("bultos")
				remitoActual.Cont = datos.Tables("consulta").Rows(i).Item("cont")
				remitoActual.Descripcion = datos.Tables("consulta").Rows(i).Item("descripcion")
				remitoActual.Destino = datos.Tables("consulta").Rows(i).Item("destino")
				remitoActual.Detalle = datos.Tables("consulta").Rows(i).Item("detalle")
				remitoActual.Domicilio = datos.Tables("consulta").Rows(i).Item("domicilio")
				remitoActual.Dua = datos.Tables("consulta").Rows(i).Item("dua")
				remitoActual.Fecha = datos.Tables("consulta").Rows(i).Item("fecha")
				remitoActual.Habilitacion = datos.Tables("consulta").Rows(i).Item("habilitacion")
				remitoActual.HoraEntrada = datos.Tables("consulta").Rows(i).Item("hora_entrada")
				remitoActual.HoraHabilitacion = datos.Tables("consulta").Rows(i).Item("hora_habilitacion")
				remitoActual.HoraSalida = datos.Tables("consulta").Rows(i).Item("hora_salida")
				remitoActual.HorasTrabajadas = datos.Tables("consulta").Rows(i).Item("horas_trabajadas")
				remitoActual.Materiales = datos.Tables("consulta").Rows(i).Item("materiales")
				remitoActual.Matricula = datos.Tables("consulta").Rows(i).Item("matricula")
				remitoActual.Nombre = datos.Tables("consulta").Rows(i).Item("nombre")
				remitoActual.Personal = datos.Tables("consulta").Rows(i).Item("personal")
				remitoActual.PersonalCarga = datos.Tables("consulta").Rows(i).Item("personal_carga")
				remitoActual.PersonalPiso = datos.Tables("consulta").Rows(i).Item("personal_piso")
				remitoActual.Psto = datos.Tables("consulta").Rows(i).Item("psto")
				remitoActual.Referencia = datos.Tables("consulta").Rows(i).Item("referencia")
				remitoActual.Remolque = datos.Tables("consulta").Rows(i).Item("remolque")
				remitoActual.Sres = datos.Tables("consulta").Rows(i).Item("sres")
				remitoActual.TareasRealizadas = datos.Tables("consulta").Rows(i).Item("tareas_realizadas")
				remitoActual.TiempoCarga = datos.Tables("consulta").Rows(i).Item("tiempo_carga")
				remitoActual.Transporte = datos.Tables("consulta").Rows(i).Item("transporte")
				remitoActual.Trasbordo = datos.Tables("consulta").Rows(i).Item("trasbordo")
				remitoActual.Unidades = datos.Tables("consulta").Rows(i).Item("unidades")
				remitoActual.UsoElevador = datos.Tables("consulta").Rows(i).Item("uso_elevador")
				remitoActual.Valor = datos.Tables("consulta").Rows(i).Item("valor")
				remitoActual.Factura = datos.Tables("consulta").Rows(i).Item("factura")
				remitoActual.Estado = datos.Tables("consulta").Rows(i).Item("estado")
				remitoActual.Empresa = datos.Tables("consulta").Rows(i).Item("empresa")
				remitoActual.Sector = datos.Tables("consulta").Rows(i).Item("sector")
				remitoActual.PapIng = datos.Tables("consulta").Rows(i).Item("pap_ing")
				remitoActual.PapFracIng = datos.Tables("consulta").Rows(i).Item("pap_frac_ing")
				remitoActual.PapXErro = datos.Tables("consulta").Rows(i).Item("pap_x_erro")
				remitoActual.Proveedor = datos.Tables("consulta").Rows(i).Item("proveedor")
				remitoActual.Stock = datos.Tables("consulta").Rows(i).Item("stock")
				remitoActual.Cbm = datos.Tables("consulta").Rows(i).Item("cbm")
				remitoActual.Tonelada = datos.Tables("consulta").Rows(i).Item("tonelada")
				remitoActual.Tipo = datos.Tables("consulta").Rows(i).Item("tipo")
				remitoActual.Mes = datos.Tables("consulta").Rows(i).Item("mes")
				remitoActual.Kilos = datos.Tables("consulta").Rows(i).Item("kilos")
				' With no matching cost rows the sum is NULL; any exception while reading or
				' assigning total_costos leaves TotalCostos at 0.
				Try
					remitoActual.TotalCostos = datos.Tables("consulta").Rows(i).Item("total_costos")
				Catch ex As Exception
					remitoActual.TotalCostos = 0
				End Try

				listaRemitos.Add(remitoActual)
			Next
		End If

		Return listaRemitos
	End Function

	''' <summary>
	''' Deletes the remito identified by numero and tipo; the same numero under another tipo is
	''' kept.
	''' </summary>
	Public Sub eliminarRemito(ByVal numero As Integer, ByVal tipo As String)
		datos.Reset()
		command.Connection = connGlobal
		command.Parameters.Clear()
		command.CommandText = " delete from remito where numero=@numero and tipo=@tipo"
		agregarParametro("@numero", numero)
		agregarParametro("@tipo", tipo)
		da.SelectCommand = command
		' Fill runs the DELETE and loads nothing.
		da.Fill(datos, "remito")

		connGlobal.Close()
	End Sub

	''' <summary>
	''' Loads one remito by numero together with its summed costs. It returns a new, empty Remito
	''' when nothing matches, never Nothing.
	''' </summary>
	Public Function obtenerRemitoPorId(ByVal numero As String, ByVal filtrarEstado As Boolean)
		Dim remitoEncontrado As New Remito
		Dim encontrado As Boolean = False

		Dim filtroEstado As String = ""

		If filtrarEstado Then
			' With filtrarEstado, rows whose estado_facturacion equals 'FACTURACION' are skipped,
			' as are rows where it is NULL, because NULL fails <>.
			filtroEstado = " and estado_facturacion <> 'FACTURACION' "
		End If

		datos.Reset()
		command.Connection = connGlobal
		command.Parameters.Clear()
		agregarParametro("@numero", numero)
		command.CommandText = "SELECT r.kilos,r.mes,r.id,r.numero,r.folio,r.sres,r.domicilio,r.destino,r.bultos,r.unidades,r.descripcion,r.dua,r.valor,r.cont,r.referencia," _
				& "r.psto,r.hora_entrada,r.hora_salida,r.personal_carga,r.personal_piso,r.trasbordo,r.uso_elevador,r.tiempo_carga, r.horas_trabajadas," _
				& "r.personal,r.tareas_realizadas,r.materiales,r.detalle,r.transporte,r.matricula,r.remolque,r.nombre,r.habilitacion,r.hora_habilitacion," _
				& "r.factura,r.empresa,r.fecha,r.estado,r.estado_facturacion,r.sector,r.pap_ing,r.pap_frac_ing,r.pap_x_erro,r.proveedor,r.stock,r.cbm,r.tonelada," _
				& "r.tipo, sum(cr.monto_personalizado) as total_costos" _
				& " FROM remito r LEFT JOIN costo_remito cr on r.numero=cr.id_remito where r.numero=@numero" & filtroEstado & " group by r.numero ORDER BY r.numero DESC"
		da.SelectCommand = command
		da.Fill(datos, "consulta")

		' If the joined query finds nothing, the fallback reads the plain row by numero alone,
		' without filtroEstado. A remito excluded by the state filter is therefore still returned
		' through the fallback.
		If datos.Tables("consulta").Rows.Count > 0 Then
			encontrado = True
		Else
			' The fallback reuses the @numero parameter still bound to the command, and Fill adds
			' its rows to the same, still empty "consulta" table.
			command.CommandText = "select * from remito where numero=@numero"
			da.SelectCommand = command
			da.Fill(datos, "consulta")

			If datos.Tables("consulta").Rows.Count > 0 Then
				encontrado = True
			End If
		End If

		' Closing here is safe before the mapping below, because the rows already sit in the
		' disconnected DataSet.
		connGlobal.Close()

		If encontrado Then
			' Here Id is always numero, with no fallback to id as in the list methods; when
			' several tipos share a numero, only Rows(0) is used.
			remitoEncontrado.Id = datos.Tables("consulta").Rows(0).Item("numero")
			remitoEncontrado.Folio = datos.Tables("consulta").Rows(0).Item("folio")
			remitoEncontrado.Bultos = datos.Tables("consulta").Rows(0).Item("bultos")
			remitoEncontrado.Cont = datos.Tables("consulta").Rows(0).Item("cont")
			remitoEncontrado.Descripcion = datos.Tables("consulta").Rows(0).Item("descripcion")
			remitoEncontrado.Destino = datos.Tables("consulta").Rows(0).Item("destino")
			remitoEncontrado.Detalle = datos.Tables("consulta").Rows(0).Item("detalle")
			remitoEncontrado.Domicilio = datos.Tables("consulta").Rows(0).Item("domicilio")
			remitoEncontrado.Dua = datos.Tables("consulta").Rows(0).Item("dua")
			remitoEncontrado.Fecha = datos.Tables("consulta").Rows(0).Item("fecha")
			remitoEncontrado.Habilitacion = datos.Tables("consulta").Rows(0).Item("habilitacion")
			remitoEncontrado.HoraEntrada = datos.Tables("consulta").Rows(0).Item("hora_entrada")
			remitoEncontrado.HoraHabilitacion = datos.Tables("consulta").Rows(0).Item("hora_habilitacion")
			remitoEncontrado.HoraSalida = datos.Tables("consulta").Rows(0).Item("hora_salida")
			remitoEncontrado.HorasTrabajadas = datos.Tables("consulta").Rows(0).Item("horas_trabajadas")
			remitoEncontrado.Materiales = datos.Tables("consulta").Rows(0).Item("materiales")
			remitoEncontrado.Matricula = datos.Tables("consulta").Rows(0).Item("matricula")
			remitoEncontrado.Nombre = datos.Tables("consulta").Rows(0).Item("nombre")
			remitoEncontrado.Personal = datos.Tables("consulta").Rows(0).Item("personal")
			remitoEncontrado.PersonalCarga = datos.Tables("consulta").Rows(0).Item("personal_carga")
			remitoEncontrado.PersonalPiso = datos.Tables("consulta").Rows(0).Item("personal_piso")
			remitoEncontrado.Psto = datos.Tables("consulta").Rows(0).Item("psto")
			remitoEncontrado.Referencia = datos.Tables("consulta").Rows(0).Item("referencia")
			remitoEncontrado.Remolque = datos.Tables("consulta").Rows(0).Item("remolque")
			remitoEncontrado.Sres = datos.Tables("consulta").Rows(0).Item("sres")
			remitoEncontrado.TareasRealizadas = datos.Tables("consulta").Rows(0).Item("tareas_realizadas")
			remitoEncontrado.TiempoCarga = datos.Tables("consulta").Rows(0).Item("tiempo_carga")
			remitoEncontrado.Transporte = datos.Tables("consulta").Rows(0).Item("transporte")
			remitoEncontrado.Trasbordo = datos.Tables("consulta").Rows(0).Item("trasbordo")
			remitoEncontrado.Unidades = datos.Tables("consulta").Rows(0).Item("unidades")
			remitoEncontrado.UsoElevador = datos.Tables("consulta").Rows(0).Item("uso_elevador")
			remitoEncontrado.Valor = datos.Tables("consulta").Rows(0).Item("valor")
			remitoEncontrado.Factura = datos.Tables("consulta").Rows(0).Item("factura")
			remitoEncontrado.Empresa = datos.Tables("consulta").Rows(0).Item("empresa")
			remitoEncontrado.Estado = datos.Tables("consulta").Rows(0).Item("estado")
			remitoEncontrado.Sector = datos.Tables("consulta").Rows(0).Item("sector")
			remitoEncontrado.PapIng = datos.Tables("consulta").Rows(0).Item("pap_ing")
			remitoEncontrado.PapFracIng = datos.Tables("consulta").Rows(0).Item("pap_frac_ing")
			remitoEncontrado.PapXErro = datos.Tables("consulta").Rows(0).Item("pap_x_erro")
			remitoEncontrado.Proveedor = datos.Tables("consulta").Rows(0).Item("proveedor")
			remitoEncontrado.Stock = datos.Tables("consulta").Rows(0).Item("stock")
			remitoEncontrado.Cbm = datos.Tables("consulta").Rows(0).Item("cbm")
			remitoEncontrado.Tonelada = datos.Tables("consulta").Rows(0).Item("tonelada")
			remitoEncontrado.Tipo = datos.Tables("consulta").Rows(0).Item("tipo")
			remitoEncontrado.Folio = datos.Tables("consulta").Rows(0).Item("folio")
			remitoEncontrado.EstadoFacturacion = datos.Tables("consulta").Rows(0).Item("estado_facturacion")
			remitoEncontrado.Mes = datos.Tables("consulta").Rows(0).Item("mes")
			remitoEncontrado.Kilos = datos.Tables("consulta").Rows(0).Item("kilos")

			' The fallback query computes no total_costos, and a NULL sum can also fail; any
			' exception while reading or assigning it leaves TotalCostos at 0.
			Try
				remitoEncontrado.TotalCostos = datos.Tables("consulta").Rows(0).Item("total_costos")
			Catch ex As Exception
				remitoEncontrado.TotalCostos = 0
			End Try
		End If

		Return remitoEncontrado
	End Function

	''' <summary>
	''' Searches remitos that are not FACTURADO by one column named in tipo, with summed costs. For
	''' "sres" the value is a prefix match; every other column needs an exact match.
	''' </summary>
	Public Function obtenerRemitosPorValor(ByVal tipo As String, ByVal valor As String)
		datos.Reset()
		Dim listaRemitos As New List(Of Remito)
		Dim formato As String = ""

		' For example, tipo "sres" with valor "ABC" gives `sres` like 'ABC%', while tipo "dua"
		' with valor "X1" gives `dua` = 'X1'.
		If tipo = "sres" Then
			formato = "like"
			valor += "%"
		Else
			formato = "="
		End If

		command.Connection = connGlobal
		command.Parameters.Clear()
		agregarParametro("@valor", valor)
		' The column name cannot be bound as a parameter, so it is spliced in through
		' identificador's backtick quoting, while the value itself stays a bound parameter.
		command.CommandText = "Select r.kilos,r.mes,r.id,r.numero,r.folio,r.sres,r.domicilio,r.destino,r.bultos,r.unidades,r.descripcion,r.dua,r.valor,r.cont,r.referencia," _
							  & "r.psto, r.hora_entrada, r.hora_salida, r.personal_carga, r.personal_piso, r.trasbordo, r.uso_elevador, r.tiempo_carga, r.horas_trabajadas," _
							  & "r.personal, r.tareas_realizadas, r.materiales, r.detalle, r.transporte, r.matricula, r.remolque, r.nombre, r.habilitacion, r.hora_habilitacion," _
							  & "r.factura, r.empresa, r.fecha, r.estado, r.estado_facturacion, r.sector, r.pap_ing, r.pap_frac_ing, r.pap_x_erro, r.proveedor, r.stock, r.cbm, r.tonelada," _
							  & "r.tipo, sum(cr.monto_personalizado) as total_costos" _
							  & " From remito r LEFT JOIN costo_remito cr on r.numero = cr.id_remito where " & identificador(tipo) & " " & formato & " @valor " _
							  & "and estado_facturacion <> 'FACTURADO' group by r.numero ORDER BY r.numero DESC"
		da.SelectCommand = command
		da.Fill(datos, "consulta")

		If datos.Tables("consulta").Rows.Count > 0 Then
			For i As Integer = 0 To datos.Tables("consulta").Rows.Count - 1
				Dim remitoActual As New Remito
				If datos.Tables("consulta").Rows(i).Item("numero") = 0 Then

					remitoActual.Id = datos.Tables("consulta").Rows(i).Item("id")
				Else
					remitoActual.Id = datos.Tables("consulta").Rows(i).Item("numero")
				End If

				remitoActual.Folio = datos.Tables("consulta").Rows(i).Item("folio")
				remitoActual.Bultos = datos.Tables("consulta").Rows(i).Item("bultos")
				remitoActual.Cont = datos.Tables("consulta").Rows(i).Item("cont")
				remitoActual.Descripcion = datos.Tables("consulta").Rows(i).Item("descripcion")
				remitoActual.Destino = datos.Tables("consulta").Rows(i).Item("destino")
				remitoActual.Detalle = datos.Tables("consulta").Rows(i).Item("detalle")
				remitoActual.Domicilio = datos.Tables("consulta").Rows(i).Item("domicilio")
				remitoActual.Dua = datos.Tables("consulta").Rows(i).Item("dua")
				remitoActual.Fecha = datos.Tables("consulta").Rows(i).Item("fecha")
				remitoActual.Habilitacion = datos.Tables("consulta").Rows(i).Item("habilitacion")
				remitoActual.HoraEntrada = datos.Tables("consulta").Rows(i).Item("hora_entrada")
				remitoActual.HoraHabilitacion = datos.Tables("consulta").Rows(i).Item("hora_habilitacion")
				remitoActual.HoraSalida = datos.Tables("consulta").Rows(i).Item("hora_salida")
				remitoActual.HorasTrabajadas = datos.Tables("consulta").Rows(i).Item("horas_trabajadas")
				remitoActual.Materiales = datos.Tables("consulta").Rows(i).Item("materiales")
				remitoActual.Matricula = datos.Tables("consulta").Rows(i).Item("matricula")
				remitoActual.Nombre = datos.Tables("consulta").Rows(i).Item("nombre")
				remitoActual.Personal = datos.Tables("consulta").Rows(i).Item("personal")
				remitoActual.PersonalCarga = datos.Tables("consulta").Rows(i).Item("personal_carga")
				remitoActual.PersonalPiso = datos.Tables("consulta").Rows(i).Item("personal_piso")
				remitoActual.Psto = datos.Tables("consulta").Rows(i).Item("psto")
				remitoActual.Referencia = datos.Tables("consulta").Rows(i).Item("referencia")
				remitoActual.Remolque = datos.Tables("consulta").Rows(i).Item("remolque")
				remitoActual.Sres = datos.Tables("consulta").Rows(i).Item("sres")
				remitoActual.TareasRealizadas = datos.Tables("consulta").Rows(i).Item("tareas_realizadas")
				remitoActual.TiempoCarga = datos.Tables("consulta").Rows(i).Item("tiempo_carga")
				remitoActual.Transporte = datos.Tables("consulta").Rows(i).Item("transporte")
				remitoActual.Trasbordo = datos.Tables("consulta").Rows(i).Item("trasbordo")
				remitoActual.Unidades = datos.Tables("consulta").Rows(i).Item("unidades")
				remitoActual.UsoElevador = datos.Tables("consulta").Rows(i).Item("uso_elevador")
				remitoActual.Valor = datos.Tables("consulta").Rows(i).Item("valor")
				remitoActual.Factura = datos.Tables("consulta").Rows(i).Item("factura")
				remitoActual.Empresa = datos.Tables("consulta").Rows(i).Item("empresa")
				remitoActual.Sector = datos.Tables("consulta").Rows(i).Item("sector")
				remitoActual.PapIng = datos.Tables("consulta").Rows(i).Item("pap_ing")
				remitoActual.PapFracIng = datos.Tables("consulta").Rows(i).Item("pap_frac_ing")
				remitoActual.PapXErro = datos.Tables("consulta").Rows(i).Item("pap_x_erro")
				remitoActual.Proveedor = datos.Tables("consulta").Rows(i).Item("proveedor")
				remitoActual.Stock = datos.Tables("consulta").Rows(i).Item("stock")
				remitoActual.Cbm = datos.Tables("consulta").Rows(i).Item("cbm")
				remitoActual.Tonelada = datos.Tables("consulta").Rows(i).Item("tonelada")
				remitoActual.Tipo = datos.Tables("consulta").Rows(i).Item("tipo")
				remitoActual.EstadoFacturacion = datos.Tables("consulta").Rows(i).Item("estado_facturacion")
				remitoActual.Mes = datos.Tables("consulta").Rows(i).Item("mes")
				remitoActual.Kilos = datos.Tables("consulta").Rows(i).Item("kilos")

				Try
					remitoActual.TotalCostos = datos.Tables("consulta").Rows(i).Item("total_costos")
				Catch ex As Exception
					remitoActual.TotalCostos = 0
				End Try

				listaRemitos.Add(remitoActual)
			Next
		End If

		Return listaRemitos
	End Function
	''' <summary>
	''' Sets estado for every row whose numero equals remito.Id, whatever its tipo. Id comes from
	''' numero in the readers unless numero is 0.
	''' </summary>
	Public Sub actualizarEstado(ByVal remito As Remito)
		datos.Reset()
		command.Connection = connGlobal
		command.Parameters.Clear()
		command.CommandText = "update remito set estado=@estado where numero =@id"
		agregarParametro("@estado", remito.Estado)
		agregarParametro("@id", remito.Id)
		da.SelectCommand = command

		' Fill runs the UPDATE; no rows are loaded into "provisorio".
		da.Fill(datos, "provisorio")

		datos.Reset()
		connGlobal.Close()
	End Sub

	''' <summary>
	''' Marks a remito FACTURADO by numero, across all tipos with that numero. After this,
	''' obtenerRemitosFacturacion and obtenerRemitosPorValor no longer list it, since both exclude
	''' that state.
	''' </summary>
	Public Sub actualizarEstadoFacturacion(ByVal remito As Remito)
		datos.Reset()
		command.Connection = connGlobal
		command.Parameters.Clear()
		' The new state is a literal in the SQL, so only @id needs binding.
		command.CommandText = "update remito set estado_facturacion='FACTURADO' where numero =@id"
		agregarParametro("@id", remito.Id)
		da.SelectCommand = command

		da.Fill(datos, "remito")

		datos.Reset()
		connGlobal.Close()
	End Sub

	''' <summary>
	''' Stores the factura and folio for every row with numero equal to remito.Id. A non-empty
	''' factura removes the remito from obtenerRemitosSinEnviar.
	''' </summary>
	Public Sub modificarFacturaRemito(ByVal remito As Remito)
		datos.Reset()
		command.Connection = connGlobal
		command.Parameters.Clear()
		command.CommandText = "update remito set factura=@factura ,folio=@folio where numero =@id"
		agregarParametro("@factura", remito.Factura)
		agregarParametro("@folio", remito.Folio)
		agregarParametro("@id", remito.Id)
		da.SelectCommand = command
		' Fill runs the UPDATE, then the DataSet is reset and the connection closed, as in the
		' other write methods.
		da.Fill(datos, "remito")
		datos.Reset()
		connGlobal.Close()
    End Sub
End Class
