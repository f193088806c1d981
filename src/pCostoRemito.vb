' Stores and reads costo_remito rows, which link a remito id to a costos_adicionales id with a
' custom amount. As in pCosto, each method reuses the command, adapter and DataSet fields, runs
' every statement through the adapter's Fill against connGlobal, and closes that connection at the
' end. The read methods join with costos_adicionales and map each row to a CostoRemito that
' carries both the cost's list price and the remito's own amount.
Imports MySql.Data.MySqlClient
Public Class pCostoRemito
	Dim myConnectionString As String
	Dim conn As New MySqlConnection
	Dim command As New MySqlCommand
	Dim da As New MySqlDataAdapter
	Dim ds As New DataSet

	''' <summary>
	''' Saves a remito's cost lines in one pass. A line with a nonzero IdCosto is inserted as a new
	''' link for idRemito, and a line with IdCosto 0 updates only monto_personalizado on the row
	''' named by its Id. For example, IdCosto 4 with MontoReal 120 inserts (idRemito, 4, 120), and
	''' IdCosto 0 with Id 31 changes the amount on row 31. An empty list runs nothing.
	''' </summary>
	Public Sub ingresarCostoRemito(idRemito As Integer, listaCostoRemito As List(Of CostoRemito))
		ds.Reset()
		command.Connection = connGlobal
		For j = 0 To listaCostoRemito.Count - 1 Step 1
			If listaCostoRemito.Item(j).IdCosto <> 0 Then
				command.CommandText = "insert into costo_remito" &
				" (id_remito,id_costo,monto_personalizado)" &
				" values ('" & idRemito & "','" & listaCostoRemito.Item(j).IdCosto &
				"',@montoReal)"
				' Cleared on every pass because the same command carries @montoReal for each line.
				command.Parameters.Clear()
				command.Parameters.AddWithValue("@montoReal", If(listaCostoRemito.Item(j).MontoReal, ""))
				da.SelectCommand = command
				da.Fill(ds, "costo_remito")
			Else
				command.CommandText = "update costo_remito set monto_personalizado=@montoReal" &
			" where id='" & listaCostoRemito.Item(j).Id & "'"
				command.Parameters.Clear()
				command.Parameters.AddWithValue("@montoReal", If(listaCostoRemito.Item(j).MontoReal, ""))
				da.SelectCommand = command
				da.Fill(ds, "costo_remito")
			End If
		Next

		ds.Reset()
		connGlobal.Close()
	End Sub

	''' <summary>
	''' Removes one link row by its own id, not by remito or by cost.
	''' </summary>
	Public Sub eliminarCostoRemito(id As Integer)
		command.Connection = connGlobal
		command.CommandText = " delete from costo_remito where id='" & id & "'"
		da.SelectCommand = command
		da.Fill(ds, "costo_remito")
		ds.Reset()
		connGlobal.Close()
	End Sub
	''' <summary>
	''' Finds the costs used on remitos of the given client, matched on sres, that share the tipo of
	''' rto; no other member of rto is read. GROUP BY C.codigo gives one row per cost code, so id,
	''' id_remito and monto_personalizado come from whichever of that code's rows MySQL picks.
	''' </summary>
	Public Function obtenerCostosUsualesPorCliente(ByVal nomCliente As String, rto As Remito)
		ds.Reset()
		command.Connection = connGlobal
		command.CommandText = "Select C.descripcion As nom_costo, CR.id, CR.id_remito,C.costo,C.id As id_costo,CR.monto_personalizado,C.codigo As codigo ,  R.sres, R.tipo from costo_remito CR, costos_adicionales C, remito R " &
								"where CR.id_costo=C.id And CR.id_remito=R.id and R.tipo=@tipo And R.sres=@cliente group by C.codigo"
		command.Parameters.Clear()
		command.Parameters.AddWithValue("@tipo", If(rto.Tipo, ""))
		command.Parameters.AddWithValue("@cliente", If(nomCliente, ""))

		da.SelectCommand = command
		da.Fill(ds, "costo_remito")
		Dim listaCostosRemito As New List(Of CostoRemito)
		For i = 0 To ds.Tables("costo_remito").Rows.Count - 1 Step 1
			Dim nuevoCostoRemito As New CostoRemito
			nuevoCostoRemito.Id = ds.Tables("costo_remito").Rows(i).Item("id")
			nuevoCostoRemito.Costo = ds.Tables("costo_remito").Rows(i).Item("nom_costo")
			nuevoCostoRemito.Remito = ds.Tables("costo_remito").Rows(i).Item("id_remito")
			nuevoCostoRemito.Monto = ds.Tables("costo_remito").Rows(i).Item("costo")
			nuevoCostoRemito.IdCosto = ds.Tables("costo_remito").Rows(i).Item("id_costo")
			nuevoCostoRemito.CodigoCosto = ds.Tables("costo_remito").Rows(i).Item("codigo")
			nuevoCostoRemito.MontoReal = ds.Tables("costo_remito").Rows(i).Item("monto_personalizado")
			listaCostosRemito.Add(nuevoCostoRemito)
		Next
		connGlobal.Close()
		Return listaCostosRemito
	End Function
	''' <summary>
	''' Returns the cost lines of remito.Id, one per id_costo, with the list price in Monto and the
	''' remito's own amount in MontoReal. A remito with no lines gives an empty list.
	''' </summary>
	Public Function obtenerCostosPorRemito(remito As Remito)
		ds.Reset()
		command.Connection = connGlobal
		command.CommandText = "select CR.id,C.descripcion as nom_costo, CR.id_remito,C.costo,C.id as id_costo,
								CR.monto_personalizado,C.codigo as codigo from costo_remito CR, costos_adicionales C
								where CR.id_costo=C.id and id_remito='" & remito.Id & "'  group by id_costo"

		da.SelectCommand = command
		da.Fill(ds, "costo_remito")
		Dim listaCostosRemito As New List(Of CostoRemito)
		For i = 0 To ds.Tables("costo_remito").Rows.Count - 1 Step 1
			Dim nuevoCostoRemito As New CostoRemito
			nuevoCostoRemito.Id = ds.Tables("costo_remito").Rows(i).Item("id")
			nuevoCostoRemito.Costo = ds.Tables("costo_remito").Rows(i).Item("nom_costo")
			nuevoCostoRemito.Remito = ds.Tables("costo_remito").Rows(i).Item("id_remito")
			nuevoCostoRemito.Monto = ds.Tables("costo_remito").Rows(i).Item("costo")
			nuevoCostoRemito.IdCosto = ds.Tables("costo_remito").Rows(i).Item("id_costo")
			nuevoCostoRemito.CodigoCosto = ds.Tables("costo_remito").Rows(i).Item("codigo")
			nuevoCostoRemito.MontoReal = ds.Tables("costo_remito").Rows(i).Item("monto_personalizado")
			listaCostosRemito.Add(nuevoCostoRemito)
		Next
		connGlobal.Close()
		Return listaCostosRemito
	End Function


End Class
