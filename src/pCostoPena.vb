Imports MySql.Data.MySqlClient
''' <summary>
''' Same catalogue operations on costos_adicionales as pCosto, but amounts are read from
''' costo_remito_pena, keyed by id_remito_pena.
''' </summary>
Public Class pCostoPena
	Dim myConnectionString As String
	Dim conn As New MySqlConnection
	Dim command As New MySqlCommand
	Dim da As New MySqlDataAdapter
	Dim ds As New DataSet
	Dim c As New pConexion

	''' <summary>
	''' The insert runs through da.Fill, which executes the command and fills no rows. Parameters
	''' are cleared first because the shared command may still hold parameters from an earlier call.
	''' A property that is Nothing is sent as an empty string.
	''' </summary>
	Public Sub ingresarCosto(costo As Costo)
		ds.Reset()
		command.Connection = connGlobal
		command.CommandText = "insert into costos_adicionales (descripcion,costo,codigo,ordinal) values (@descripcion,@costo,@codigo,@ordinal)"
		command.Parameters.Clear()
		command.Parameters.AddWithValue("@descripcion", If(costo.Descripcion, ""))
		command.Parameters.AddWithValue("@costo", If(costo.Monto, ""))
		command.Parameters.AddWithValue("@codigo", If(costo.Codigo, ""))
		command.Parameters.AddWithValue("@ordinal", If(costo.Ordinal, ""))
		da.SelectCommand = command
		da.Fill(ds, "costos_adicionales")
		' Resets the shared DataSet again so that no empty costos_adicionales table carries over
		' into the next call.
		ds.Reset()
		connGlobal.Close()
	End Sub

	''' <summary>
	''' This is the only method here that does not call ds.Reset before Fill. The id is written
	''' straight into the SQL text as a quoted literal.
	''' </summary>
	Public Sub eliminarCosto(id As Integer)
		command.Connection = connGlobal
		command.CommandText = " delete from costos_adicionales where id='" & id & "'"
		da.SelectCommand = command
		da.Fill(ds, "costos_adicionales")
		ds.Reset()
		connGlobal.Close()
	End Sub

	''' <summary>
	''' There is no As clause, so callers get an Object that holds a List(Of Costo) of every
	''' catalogue row, sorted by codigo.
	''' </summary>
	Public Function ListarCostos()
		ds.Reset()
		command.Connection = connGlobal
		command.CommandText = "select * from costos_adicionales order by codigo"
		da.SelectCommand = command
		da.Fill(ds, "costos_adicionales")
		Dim lista As New List(Of Costo)
		For i = 0 To ds.Tables("costos_adicionales").Rows.Count - 1 Step 1
			Dim nuevoCosto As New Costo
			nuevoCosto.Id = ds.Tables("costos_adicionales").Rows(i).Item("id")
			nuevoCosto.Descripcion = ds.Tables("costos_adicionales").Rows(i).Item("descripcion")
			nuevoCosto.Monto = ds.Tables("costos_adicionales").Rows(i).Item("costo")
			nuevoCosto.Codigo = ds.Tables("costos_adicionales").Rows(i).Item("codigo")
			nuevoCosto.Ordinal = ds.Tables("costos_adicionales").Rows(i).Item("ordinal")
			lista.Add(nuevoCosto)
		Next i
		' Fill has already copied the rows into ds, so closing the shared connection here does not
		' affect the list that is built.
		connGlobal.Close()
		Return lista
	End Function

	''' <summary>
	''' Prefix match: "%" is appended, so an empty or Nothing argument lists every row.
	''' </summary>
	Public Function buscarCosto(descripcion As String)
		ds.Reset()
		command.Connection = connGlobal
		command.CommandText = "select * from costos_adicionales where descripcion like @descripcion"
		command.Parameters.Clear()
		command.Parameters.AddWithValue("@descripcion", descripcion & "%")
		da.SelectCommand = command
		da.Fill(ds, "costos_adicionales")
		Dim listaDeCostos As New List(Of Costo)
		For i = 0 To ds.Tables("costos_adicionales").Rows.Count - 1 Step 1
			' This local c hides the class field of the same name for the rest of the method.
			Dim c As New Costo
			c.Id = ds.Tables("costos_adicionales").Rows(i).Item("id")
			c.Codigo = ds.Tables("costos_adicionales").Rows(i).Item("codigo")
			c.Descripcion = ds.Tables("costos_adicionales").Rows(i).Item("descripcion")
			c.Monto = ds.Tables("costos_adicionales").Rows(i).Item("costo")
			c.Ordinal = ds.Tables("costos_adicionales").Rows(i).Item("ordinal")
			listaDeCostos.Add(c)
		Next i
		connGlobal.Close()
		Return (listaDeCostos)
	End Function

	''' <summary>
	''' Only the four value columns are bound as parameters. The target row is picked by c.Id, which
	''' is written into the SQL text.
	''' </summary>
	Public Sub modificarCosto(c As Costo)
		ds.Reset()
		command.Connection = connGlobal
		command.CommandText = "update costos_adicionales set descripcion=@descripcion, codigo=@codigo,  costo=@costo ,ordinal=@ordinal where id= '" & c.Id & "'"
		command.Parameters.Clear()
		command.Parameters.AddWithValue("@descripcion", If(c.Descripcion, ""))
		command.Parameters.AddWithValue("@codigo", If(c.Codigo, ""))
		command.Parameters.AddWithValue("@costo", If(c.Monto, ""))
		command.Parameters.AddWithValue("@ordinal", If(c.Ordinal, ""))
		da.SelectCommand = command
		da.Fill(ds, "costos_adicionales")
		ds.Reset()
		connGlobal.Close()
	End Sub

	''' <summary>
	''' Only Descripcion is filled on each Costo, and the other properties keep their defaults. The
	''' list is in descripcion order with one entry per distinct text.
	''' </summary>
	Public Function obtenerCostos()
		ds.Reset()
		command.Connection = connGlobal
		command.CommandText = "select DISTINCT descripcion from costos_adicionales order by descripcion"
		da.SelectCommand = command
		da.Fill(ds, "consulta")
		connGlobal.Close()
		Dim listaCostos As New List(Of Costo)

		If ds.Tables("consulta").Rows.Count > 0 Then
			For i = 0 To ds.Tables("consulta").Rows.Count - 1 Step 1
				Dim c As New Costo
				c.Descripcion = ds.Tables("consulta").Rows(i).Item("descripcion")
				listaCostos.Add(c)
			Next
		End If
		Return listaCostos
	End Function

	''' <summary>
	''' GROUP BY ordinal gives one row per ordinal, with a descripcion that MySQL picks. DISTINCT
	''' then merges groups whose picked texts are equal. So this list can be shorter than the
	''' amounts returned by obtenerMontoCostosPorRemitoAgrupados.
	''' </summary>
	Public Function obtenerCostosAgrupados()
		ds.Reset()
		command.Connection = connGlobal
		command.CommandText = "select DISTINCT descripcion from costos_adicionales group by ordinal order by descripcion"
		da.SelectCommand = command
		da.Fill(ds, "consulta")
		connGlobal.Close()
		Dim listaCostos As New List(Of Costo)

		If ds.Tables("consulta").Rows.Count > 0 Then
			For i = 0 To ds.Tables("consulta").Rows.Count - 1 Step 1
				Dim c As New Costo
				c.Descripcion = ds.Tables("consulta").Rows(i).Item("descripcion")
				listaCostos.Add(c)
			Next
		End If
		Return listaCostos
	End Function
	''' <summary>
	''' Returns one Double per result row, in descripcion order, with no ids or labels, so callers
	''' pair amounts with names by position. The grouping also uses id_remito_pena, which is either
	''' the given id or NULL. A descripcion that is linked on one catalogue row and unlinked on
	''' another therefore gives two rows, for example 100 and 0. The order of those two rows is not
	''' fixed.
	''' </summary>
	Public Function obtenerMontoCostosPorRemito(id As Integer)
		ds.Reset()
		command.Connection = connGlobal
		' SUM(DISTINCT) adds each different amount once, unlike MIN in pCosto. For example,
		' entries of 100 and 100 give 100, while 100 and 50 give 150. Unlinked charges give 0, and
		' the rows come in descripcion order.
		command.CommandText = "SELECT costo_remito_pena.id_remito_pena, costos_adicionales.descripcion, " &
			"IFNULL(SUM(DISTINCT costo_remito_pena.monto_personalizado), 0) AS MONTO FROM costos_adicionales " &
			"LEFT OUTER JOIN costo_remito_pena ON (costo_remito_pena.id_costo = costos_adicionales.id) " &
			"AND (costo_remito_pena.id_remito_pena='" & id & "') " &
			"GROUP BY costos_adicionales.descripcion, " &
			"costo_remito_pena.id_remito_pena ORDER BY costos_adicionales.descripcion"
		da.SelectCommand = command
		da.Fill(ds, "consulta")
		connGlobal.Close()
		Dim montosCostos As New List(Of Double)

		If ds.Tables("consulta").Rows.Count > 0 Then
			For i = 0 To ds.Tables("consulta").Rows.Count - 1 Step 1
				Dim monto As Double
				' IFNULL makes sure MONTO is never NULL. The loaded value is converted to Double
				' as it is assigned.
				monto = ds.Tables("consulta").Rows(i).Item("MONTO")
				montosCostos.Add(monto)
			Next
		End If
		Return montosCostos
	End Function
	''' <summary>
	''' Returns the amounts per ordinal group, in the same shape as obtenerMontoCostosPorRemito: a
	''' list of Doubles with no labels.
	''' </summary>
	Public Function obtenerMontoCostosPorRemitoAgrupados(id As Integer)
		ds.Reset()
		command.Connection = connGlobal
		' Grouped by ordinal, so catalogue rows sharing an ordinal merge into one amount.
		' Unmatched rows add NULL, which SUM ignores. Each group is sorted by a description MySQL
		' picks, as in obtenerCostosAgrupados. Servers with ONLY_FULL_GROUP_BY enabled reject this
		' query.
		command.CommandText = "SELECT costo_remito_pena.id_remito_pena, costos_adicionales.descripcion, " &
			"IFNULL(SUM(DISTINCT costo_remito_pena.monto_personalizado), 0) AS MONTO FROM costos_adicionales " &
			"LEFT OUTER JOIN costo_remito_pena ON (costo_remito_pena.id_costo = costos_adicionales.id) " &
			"AND (costo_remito_pena.id_remito_pena='" & id & "') " &
			"GROUP BY costos_adicionales.ordinal ORDER BY costos_adicionales.descripcion"
		da.SelectCommand = command
		da.Fill(ds, "consulta")
		connGlobal.Close()
		Dim montosCostos As New List(Of Double)

		If ds.Tables("consulta").Rows.Count > 0 Then
			For i = 0 To ds.Tables("consulta").Rows.Count - 1 Step 1
				Dim monto As Double
				monto = ds.Tables("consulta").Rows(i).Item("MONTO")
				montosCostos.Add(monto)
			Next
		End If
		Return montosCostos
	End Function
	''' <summary>
	''' When several rows share the codigo, the last one wins. No match returns a Costo with default
	''' values.
	''' </summary>
	Public Function obtenerCostosPorCodigo(codigo As Integer)
		' The codigo is written into the query text as a quoted literal. Ordinal is never read
		' here, so the returned Costo keeps its default Ordinal.
		ds.Reset()
		command.Connection = connGlobal
		command.CommandText = "SELECT * FROM costos_adicionales where codigo='" & codigo & "'"
		da.SelectCommand = command
		da.Fill(ds, "consulta")
		' The connection is closed before the rows are read, because the loop only uses the
		' DataSet copy.
		connGlobal.Close()
		Dim costoAdicional As Costo = New Costo
		If ds.Tables("consulta").Rows.Count > 0 Then
			For i = 0 To ds.Tables("consulta").Rows.Count - 1 Step 1

				' Each pass overwrites the same object, which is why the last matching row decides
				' the result.
				costoAdicional.Id = ds.Tables("consulta").Rows(i).Item("id")
				costoAdicional.Codigo = ds.Tables("consulta").Rows(i).Item("codigo")
				costoAdicional.Descripcion = ds.Tables("consulta").Rows(i).Item("descripcion")
				costoAdicional.Monto = ds.Tables("consulta").Rows(i).Item("costo")

			Next
		End If
		Return costoAdicional
	End Function

End Class
