''' <summary>
''' Stores and reads the extra costs attached to a remito in the costo_remito_pena table. Every
''' method runs its SQL through the shared command, adapter and dataset fields over the shared
''' connGlobal connection, and closes that connection at the end. The two read methods join
''' costos_adicionales to get each cost's description, code and list price, and turn the rows into
''' CostoRemito objects.
''' </summary>
Public Class pCostoRemitoPena
	Dim myConnectionString As String
	Dim conn As New MySql.Data.MySqlClient.MySqlConnection
	Dim command As New MySql.Data.MySqlClient.MySqlCommand
	Dim da As New MySql.Data.MySqlClient.MySqlDataAdapter
	Dim dataset As New DataSet

	Dim c As New pConexion


    Public Sub ingresarCostoRemito(idRemito As Integer, listaCostoRemito As List(Of CostoRemito))
			' The dataset field is shared by all methods, so tables left over from an earlier call
			' are cleared first.
			dataset.Reset()
			command.Connection = connGlobal
			For item = 0 To listaCostoRemito.Count - 1
			command.Parameters.Clear()
			command.Parameters.AddWithValue("@monto", listaCostoRemito(item).MontoReal)
			' A set IdCosto means a new link row: for example IdCosto 5 with idRemito 12 inserts
			' (12, 5, MontoReal). Otherwise the existing row found by Id only gets its amount
			' updated.
			If listaCostoRemito(item).IdCosto <> Nothing Then
				command.CommandText = "insert into costo_remito_pena (id_remito_pena,id_costo,monto_personalizado) values " &
									"('" & idRemito & "','" & listaCostoRemito(item).IdCosto & "',@monto)"
				da.SelectCommand = command
				' Fill is used here to run the insert or update; these statements return no rows.
				da.Fill(dataset, "costo_remito_pena")
			Else
				command.CommandText = "update costo_remito_pena set monto_personalizado=@monto where id='" & listaCostoRemito(item).Id & "'"
				da.SelectCommand = command
				da.Fill(dataset, "costo_remito_pena")
			End If
		Next
		dataset.Reset()
			connGlobal.Close()
		End Sub

    ''' <summary>
    ''' Deletes one link row by its own id, not by remito or cost.
    ''' </summary>
    Public Sub eliminarCostoRemito(id As Integer)
		command.Connection = connGlobal
			command.CommandText = " delete from costo_remito_pena where id='" & id & "'"
			da.SelectCommand = command
			da.Fill(dataset, "costo_remito_pena")
			dataset.Reset()
			connGlobal.Close()
		End Sub

    Public Function obtenerCostosUsualesPorCliente(nomCliente As String, rto As Remito)
		dataset.Reset()
		command.Connection = connGlobal
			' Grouping by C.codigo gives one row per cost code across all remitos of this type for
			' the client. The amount and ids in each row come from one of the grouped rows.
			command.CommandText = "Select C.descripcion As nom_costo, CR.id, CR.id_remito_pena,C.costo,C.id As id_costo,CR.monto_personalizado,C.codigo As codigo ,  R.sres, R.tipo from costo_remito_pena CR, costos_adicionales C, remito_pena R where CR.id_costo=C.id And CR.id_remito_pena=R.id and R.tipo=@tipo And R.sres=@sres group by C.codigo"
			command.Parameters.Clear()
			command.Parameters.AddWithValue("@tipo", rto.Tipo)
			command.Parameters.AddWithValue("@sres", nomCliente)
			da.SelectCommand = command
			da.Fill(dataset, "costo_remito_pena")
		' Monto holds the list price from costos_adicionales, while MontoReal holds the custom
		' amount stored on the link row.
		Dim lista As New List(Of CostoRemito)
		For item = 0 To dataset.Tables("costo_remito_pena").Rows.Count - 1
			Dim costorto As New CostoRemito
			costorto.Id = dataset.Tables("costo_remito_pena").Rows(item)("id")
			costorto.Costo = dataset.Tables("costo_remito_pena").Rows(item)("nom_costo")
			costorto.Remito = dataset.Tables("costo_remito_pena").Rows(item)("id_remito_pena")
			costorto.Monto = dataset.Tables("costo_remito_pena").Rows(item)("costo")
			costorto.IdCosto = dataset.Tables("costo_remito_pena").Rows(item)("id_costo")
			costorto.CodigoCosto = dataset.Tables("costo_remito_pena").Rows(item)("codigo")
			costorto.MontoReal = dataset.Tables("costo_remito_pena").Rows(item)("monto_personalizado")
			lista.Add(costorto)
		Next
		connGlobal.Close()
		Return lista

	End Function

    ''' <summary>
    ''' Since no return type is declared, callers get the list typed as Object.
    ''' </summary>
    Public Function obtenerCostosPorRemito(remito As Remito)
		dataset.Reset()
		command.Connection = connGlobal
			command.CommandText = "select CR.id,C.descripcion as nom_costo, CR.id_remito_pena,C.costo,C.id as id_costo,
								CR.monto_personalizado,C.codigo as codigo from costo_remito_pena CR, costos_adicionales C
								where CR.id_costo=C.id and id_remito_pena='" & remito.Id & "' " &
										" group by id_costo"
			da.SelectCommand = command
			da.Fill(dataset, "costo_remito_pena")
		Dim lista As New List(Of CostoRemito)
		For item = 0 To dataset.Tables("costo_remito_pena").Rows.Count - 1
			Dim costorto As New CostoRemito
			costorto.Id = dataset.Tables("costo_remito_pena").Rows(item)("id")
			costorto.Costo = dataset.Tables("costo_remito_pena").Rows(item)("nom_costo")
			costorto.Remito = dataset.Tables("costo_remito_pena").Rows(item)("id_remito_pena")
			costorto.Monto = dataset.Tables("costo_remito_pena").Rows(item)("costo")
			costorto.IdCosto = dataset.Tables("costo_remito_pena").Rows(item)("id_costo")
			costorto.CodigoCosto = dataset.Tables("costo_remito_pena").Rows(item)("codigo")
			costorto.MontoReal = dataset.Tables("costo_remito_pena").Rows(item)("monto_personalizado")
			lista.Add(costorto)
		Next
		connGlobal.Close()
		Return lista
	End Function

End Class
