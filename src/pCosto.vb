' Reads and writes rows of costos_adicionales in MySQL, and reads per-remito amounts by joining
' that table with costo_remito. Each method points the shared command at connGlobal, runs it
' through the shared adapter's Fill into the shared DataSet, maps the rows into Costo objects or
' Double values, and closes connGlobal. Inserts, updates and deletes also go through Fill, which
' runs the statement and adds no rows because none come back. Because the command, adapter and
' DataSet are fields reused by every call, calls on one instance must not overlap, and most
' methods reset the DataSet before filling it.
Imports MySql.Data.MySqlClient
Public Class pCosto
	Dim myConnectionString As String
	Dim conn As New MySqlConnection
	''' <summary>
	''' Reused by every method, so the methods that take parameters clear Parameters first; without
	''' that, a name added by an earlier call would collide with the new one.
	''' </summary>
	Dim command As New MySqlCommand
	Dim da As New MySqlDataAdapter
	''' <summary>
	''' Refilled on each call, and tables are looked up by the name passed to Fill, either
	''' costos_adicionales or consulta.
	''' </summary>
	Dim ds As New DataSet

	''' <summary>
	''' Inserts one cost row from the Costo fields without sending id, so the table supplies it. Any
	''' field that is Nothing is sent as an empty string by the two-argument If.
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
		' Fill runs the INSERT. No result set comes back, so the DataSet stays empty, and the
		' Reset afterwards leaves it clear for the next call.
		da.SelectCommand = command
		da.Fill(ds, "costos_adicionales")
		ds.Reset()
		connGlobal.Close()
	End Sub

	''' <summary>
	''' Deletes the row with the given id. An id with no row deletes nothing and raises no error.
	''' Parameters left on the shared command by an earlier call stay there, but the text references
	''' none of them.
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
	''' Returns a List(Of Costo) of every row, ordered by codigo, and an empty list for an empty
	''' table. Columns map as id, descripcion, costo into Monto, codigo and ordinal. The return type
	''' is not declared, so callers receive the list as Object.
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
		connGlobal.Close()
		Return lista
	End Function

	''' <summary>
	''' Matches descriptions by prefix. The argument "Fle" becomes the pattern "Fle%", which matches
	''' "Flete" but not "Reflete". A % or _ inside the argument keeps its LIKE meaning, and an empty
	''' argument becomes "%", which matches every non-null description.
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
	''' Overwrites descripcion, codigo, costo and ordinal on the row whose id is c.Id, and an Id
	''' with no row updates nothing. As in ingresarCosto, any field that is Nothing is written as an
	''' empty string.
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
	''' Returns one Costo per distinct descripcion in alphabetical order, with only Descripcion set;
	''' the other fields keep the defaults of a new Costo. Closing right after Fill works because
	''' the rows are then read from the DataSet.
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
	''' Grouping by ordinal yields one descripcion per ordinal value. DISTINCT then drops repeated
	''' texts and the result is sorted by descripcion. When a group holds several descriptions,
	''' MySQL chooses which one represents it.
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
	''' Returns one amount per cost description for remito id, sorted by descripcion as
	''' obtenerCostos is. The LEFT OUTER JOIN keeps descriptions the remito has no row for, and
	''' IFNULL turns their NULL minimum into 0. For example, Flete with a row of 150 for remito 7
	''' and Seguro with none give (7, Flete, 150) and (NULL, Seguro, 0), so the list is 150, 0.
	''' </summary>
	Public Function obtenerMontoCostosPorRemito(id As Integer)
		ds.Reset()
		command.Connection = connGlobal
		' Because id_remito is part of the GROUP BY, a description shared by several cost rows,
		' only some of which match, yields two rows: one with the amount and one with 0.
		command.CommandText = "SELECT costo_remito.id_remito, costos_adicionales.descripcion, " &
			"IFNULL(MIN(costo_remito.monto_personalizado), 0) AS MONTO FROM costos_adicionales " &
			"LEFT OUTER JOIN costo_remito ON (costo_remito.id_costo = costos_adicionales.id) " &
			"AND (costo_remito.id_remito='" & id & "') GROUP BY costos_adicionales.descripcion, " &
			"costo_remito.id_remito ORDER BY costos_adicionales.descripcion"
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
	''' Builds the same query text as obtenerMontoCostosPorRemito, so it returns the amounts in the
	''' same description order.
	''' </summary>
	Public Function obtenerMontoCostosPorRemitoAgrupados(id As Integer)
		ds.Reset()
		command.Connection = connGlobal
		command.CommandText = "SELECT costo_remito.id_remito, costos_adicionales.descripcion, " &
			"IFNULL(MIN(costo_remito.monto_personalizado), 0) AS MONTO FROM costos_adicionales " &
			"LEFT OUTER JOIN costo_remito ON (costo_remito.id_costo = costos_adicionales.id) " &
			"AND (costo_remito.id_remito = '" & id & "') " &
			"GROUP BY costos_adicionales.descripcion, " &
			"costo_remito.id_remito ORDER BY costos_adicionales.descripcion"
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
	''' Each pass of the loop writes into the same Costo, so when several rows share the codigo the
	''' last one read wins. When there are none, the new Costo is returned with default fields.
	''' Ordinal is never set here.
	''' </summary>
	Public Function obtenerCostosPorCodigo(codigo As Integer)
		ds.Reset()
		command.Connection = connGlobal
		command.CommandText = "SELECT * FROM costos_adicionales where codigo='" & codigo & "'"
		da.SelectCommand = command
		da.Fill(ds, "consulta")
		connGlobal.Close()
		Dim costoAdicional As New Costo
		If ds.Tables("consulta").Rows.Count > 0 Then
			For i = 0 To ds.Tables("consulta").Rows.Count - 1 Step 1

				costoAdicional.Id = ds.Tables("consulta").Rows(i).Item("id")
				costoAdicional.Codigo = ds.Tables("consulta").Rows(i).Item("codigo")
				costoAdicional.Descripcion = ds.Tables("consulta").Rows(i).Item("descripcion")
				costoAdicional.Monto = ds.Tables("consulta").Rows(i).Item("costo")

			Next
		End If
		Return costoAdicional
	End Function

	''' <summary>
	''' Uses the same prefix match on descripcion as buscarCosto, but fills the consulta table and
	''' leaves Ordinal unset. It returns an empty list when nothing matches.
	''' </summary>
	Public Function obtenerCostosPorNombre(ByVal nombre As String)
		ds.Reset()
		command.Connection = connGlobal
		command.CommandText = "SELECT * FROM costos_adicionales where descripcion like @nombre"
		command.Parameters.Clear()
		command.Parameters.AddWithValue("@nombre", nombre & "%")
		da.SelectCommand = command
		da.Fill(ds, "consulta")
		connGlobal.Close()
		Dim listaCostosAdicionales As New List(Of Costo)
		If ds.Tables("consulta").Rows.Count > 0 Then
			For i = 0 To ds.Tables("consulta").Rows.Count - 1 Step 1
				Dim costoAdicional As New Costo
				costoAdicional.Id = ds.Tables("consulta").Rows(i).Item("id")
				costoAdicional.Codigo = ds.Tables("consulta").Rows(i).Item("codigo")
				costoAdicional.Descripcion = ds.Tables("consulta").Rows(i).Item("descripcion")
				costoAdicional.Monto = ds.Tables("consulta").Rows(i).Item("costo")
				listaCostosAdicionales.Add(costoAdicional)
			Next
		End If
		Return listaCostosAdicionales
	End Function


End Class
