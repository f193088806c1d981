' Lets the user pick a remito, build the list of costs attached to it in the lstCostosElegidos
' grid, and save that list. Load fills the combo with remito ids and lstLista with the cost
' catalogue. Choosing a remito runs cargarCostos, which loads the field r and its stored costs; if
' it has none, the user can load the client's default costs from JSON instead. Costs come in from
' the catalogue (double-click or Enter) or from a typed code, and every change rebuilds a last
' "TOTAL:" row over columns 3 and 4. adjuntarCosto turns every row except that last one into
' CostoRemito objects, saves them, reloads them, and then builds a PDF; the Generar path also
' marks r "ENVIADO_OF" and emails the PDF.
Imports System.Globalization
Imports Newtonsoft.Json
Public Partial Class frmAdjuntarCosto
	
	''' <summary>
	''' Remitos whose Id fill the combo; replaced at load and whenever chkPendientesEnviar changes.
	''' </summary>
	Dim listaRemitos As New List(Of Remito)
	Dim listaCostos As New List(Of Costo)
	Dim listaIdCostos As New List(Of Integer)
	''' <summary>
	''' Rebuilt from the grid on every save and passed both to storage and to crearPDF.
	''' </summary>
	Dim listaCostoRemito As New List(Of CostoRemito)
	''' <summary>
	''' Remito currently shown, set by cargarCostos and verRemito. Its Estado drives the
	''' already-billed prompts, and adjuntarCosto writes it back, so it must match the combo before
	''' a save.
	''' </summary>
	Dim r As Remito = New Remito

	Public Sub New()
		' The Me.InitializeComponent call is required for Windows Forms designer support.
		Me.InitializeComponent()
		
		
		' Add any constructor code after InitializeComponent call.
		
	End Sub
	''' <summary>
	''' Order matters: the combo and catalogue are filled first, then remitoCargado loads costs only
	''' if the combo already shows text.
	''' </summary>
	Public Sub FrmAdjuntarCostoLoad(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load

		Cursor.Current = Cursors.WaitCursor

		'Cargo combo de remitos
		Dim pRemito As pRemito = New pRemito
		
		' The filters are passed empty, with "DESDEADJUNTARCOSTO" as it stands in the last
		' argument.
		listaRemitos = pRemito.obtenerRemitos("", "", "", "", "", "DESDEADJUNTARCOSTO")

		disenoLista()
		

		cargarCombo()

		cargarLista()

		remitoCargado()

		' Preselects the first catalogue row, so Enter on the list can add it without a click
		' first.
		If (lstLista.Items.Count > 0) Then
			lstLista.Items.Item(0).Selected = True
		End If
		
		' The culture is set after the lists are filled, so only later conversions on this thread
		' use a decimal comma. For example, the implicit Double sums in cargarListaCostosAdjuntos
		' read "12,5" as 12.5, and a total of 15.5 is written as "TOTAL: 15,5".
		Dim culture As New CultureInfo("es-ES")
		culture.NumberFormat.CurrencyDecimalSeparator = ","
		culture.NumberFormat.NumberDecimalSeparator = ","
		System.Threading.Thread.CurrentThread.CurrentCulture = culture

	End Sub

	Public Sub remitoCargado()

		If cboRemito.Text <> "" Then
			
			cargarCostos()
			
		End If

	End Sub

	''' <summary>
	''' Cleared first so reloading from the checkbox does not duplicate ids. Each id goes both into
	''' the dropdown and into the autocomplete source, which is replaced as a whole.
	''' </summary>
	Public Sub cargarCombo()
		cboRemito.Items.Clear()

		Dim autoComplete As AutoCompleteStringCollection = New AutoCompleteStringCollection()

		For i As Integer = 0 To listaRemitos.Count - 1

			autoComplete.Add(Convert.ToString(listaRemitos.Item(i).Id))			

			cboRemito.Items.Add(listaRemitos.Item(i).Id)
		Next

		cboRemito.AutoCompleteCustomSource = autoComplete
		cboRemito.AutoCompleteMode = AutoCompleteMode.SuggestAppend
		cboRemito.AutoCompleteSource = AutoCompleteSource.CustomSource
	End Sub

	''' <summary>
	''' Takes the text after the first "-": "12-345" gives "345", and text without "-" is kept whole
	''' because IndexOf returns -1 and the start becomes 0. The result goes only into the local
	''' nombre.
	''' </summary>
	Public Sub CboRemitoLostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles cboRemito.LostFocus
		Dim nombre As String = ""
		Dim ini As Integer
		Dim fin As Integer
		Dim res As Integer

		nombre = cboRemito.Text
		ini = nombre.IndexOf("-") + 1
		fin = nombre.Length
		res = fin - ini
		nombre = nombre.Substring(ini, (res))

	End Sub

	''' <summary>
	''' Column 0 has width 0, so it holds the cost Id out of sight. The handlers read SubItems 0 to
	''' 3 in exactly this column order.
	''' </summary>
	Public Sub disenoLista()
		lstLista.Columns.Add("Id", 0, HorizontalAlignment.Center)
		lstLista.Columns.Add("Código", 50, HorizontalAlignment.Center)
		lstLista.Columns.Add("Descripción", 250, HorizontalAlignment.Center)
		lstLista.Columns.Add("Monto", 100, HorizontalAlignment.Center)
		lstLista.GridLines = True 'shows gridlines
		lstLista.MultiSelect = False 'disables muti-select
		lstLista.FullRowSelect = True
		lstLista.View = View.Details 'sets view to details
	End Sub


	''' <summary>
	''' The local listaCostos hides the field of the same name. An empty Monto is shown as 0, and
	''' rows 0, 2, 4… are shaded.
	''' </summary>
	Public Sub cargarLista()
		Dim fila As ListViewItem
		lstLista.Items.Clear()

		Dim listaCostos = New List(Of Costo)
		Dim pCosto = New pCosto
		listaCostos = pCosto.ListarCostos

		For i As Integer = 0 To listaCostos.Count - 1
			fila = lstLista.Items.Add(listaCostos.Item(i).Id)
			fila.SubItems.Add(listaCostos.Item(i).Codigo)
			fila.SubItems.Add(listaCostos.Item(i).Descripcion)
			If listaCostos.Item(i).Monto = "" Then
				fila.SubItems.Add(0)
			Else
				fila.SubItems.Add(listaCostos.Item(i).Monto)
			End If

		Next

		For i As Integer = 0 To lstLista.Items.Count - 1 Step 2
			lstLista.Items.Item(i).BackColor = Color.LightBlue

		Next

	End Sub

	''' <summary>
	''' Passes Id, Codigo, Descripcion and Monto of the first selected catalogue row to
	''' agregarCostos.
	''' </summary>
	Public Sub lstLista_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles lstLista.DoubleClick
		agregarCostos(lstLista.Items.Item(lstLista.SelectedIndices(0)).SubItems(0).Text, lstLista.Items.Item(lstLista.SelectedIndices(0)).SubItems(1).Text, lstLista.Items.Item(lstLista.SelectedIndices(0)).SubItems(2).Text, lstLista.Items.Item(lstLista.SelectedIndices(0)).SubItems(3).Text)
	End Sub

	Private Sub lstLista_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lstLista.KeyDown
		If (e.KeyCode = Keys.Enter) AndAlso lstLista.SelectedIndices.Count > 0 Then
			agregarCostos(lstLista.Items.Item(lstLista.SelectedIndices(0)).SubItems(0).Text, lstLista.Items.Item(lstLista.SelectedIndices(0)).SubItems(1).Text, lstLista.Items.Item(lstLista.SelectedIndices(0)).SubItems(2).Text, lstLista.Items.Item(lstLista.SelectedIndices(0)).SubItems(3).Text)
		End If
	End Sub

	''' <summary>
	''' Grid columns: 0 stored CostoRemito Id (empty for new rows), 1 code, 2 description, 3 Monto,
	''' 4 MontoReal (starts equal to Monto), 5 IdCosto, 6 Comentario. The old totals row is dropped,
	''' the cost is appended, and a fresh totals row is added last. Example: costs "10" and "5,5"
	''' give "TOTAL: 15,5".
	''' </summary>
	Public Sub agregarCostos(ByVal idCosto As String, ByVal codigo As String, ByVal desc As String, ByVal monto As String)
		Dim total As Double = 0
		Dim totalReal As Double = 0

		'Si ya hay costos agregados, borro la fila de totalización para sumarla al final
		If lstCostosElegidos.RowCount > 1 Then
			lstCostosElegidos.Rows.Remove(lstCostosElegidos.Rows.Item(lstCostosElegidos.RowCount - 1))
		End If

		' Cell 0 is left empty, so adjuntarCosto leaves Id unset and the row is stored as a new
		' cost.
		lstCostosElegidos.Rows.Add("", codigo, desc, monto, monto, idCosto)

		For Each row As DataGridViewRow In lstCostosElegidos.Rows
			' Val reads digits up to the first non-numeric character and takes only "." as decimal
			' point, so a decimal comma is turned into "." first. A "TOTAL: 40" cell adds 0.
			total += Val(Replace(row.Cells(3).Value, ",", "."))
			totalReal += Val(Replace(row.Cells(4).Value, ",", "."))
		Next

		lstCostosElegidos.Rows.Add("", "", "", "TOTAL: " & total, "TOTAL: " & totalReal)

	End Sub

	''' <summary>
	''' result is set only for an "ENVIADO_OF" remito; otherwise the first test already passes. This
	''' path saves, marks the remito "ENVIADO_OF" and emails the PDF.
	''' </summary>
	Public Sub CmdGenerarClick(ByVal sender As Object, ByVal e As EventArgs) Handles cmdGenerar.Click
		'Verifico que el remito esté enviado a facturación
		Dim result As DialogResult
		If r.Estado = "ENVIADO_OF" Then
			result = MessageBox.Show("REMITO YA FACTURADO: ¿SEGURO DESEA MODIFICAR?", "", MessageBoxButtons.YesNo, MessageBoxIcon.Question)

		End If

		If r.Estado <> "ENVIADO_OF" Or result = DialogResult.Yes Then
			adjuntarCosto(True, True)
		End If

	End Sub

	''' <summary>
	''' envioMail controls the email and actualizarEnviadoFacturacion controls the state change. The
	''' grid is saved, the costs are reloaded, and the PDF is built on both paths.
	''' </summary>
	Public Sub adjuntarCosto(ByVal envioMail As Boolean, ByVal actualizarEnviadoFacturacion As Boolean)

		Cursor.Current = Cursors.WaitCursor

		listaCostoRemito.Clear()

		'Traigo los costos adjuntos al remito

		For j As Integer = 0 To lstCostosElegidos.RowCount - 2
			' The loop stops at RowCount - 2 so the last row, which holds the totals, is never
			' saved.
			Dim costoRemito As CostoRemito = New CostoRemito
			' Only rows already stored carry an Id, so new rows reach storage without one.
			If lstCostosElegidos.Rows.Item(j).Cells(0).Value.ToString <> "" Then
				costoRemito.Id = lstCostosElegidos.Rows.Item(j).Cells(0).Value
			End If

			costoRemito.CodigoCosto = lstCostosElegidos.Rows.Item(j).Cells(1).Value
			costoRemito.Costo = lstCostosElegidos.Rows.Item(j).Cells(2).Value
			costoRemito.Monto = lstCostosElegidos.Rows.Item(j).Cells(3).Value
			costoRemito.MontoReal = lstCostosElegidos.Rows.Item(j).Cells(4).Value
			' MontoReal is normalised to a decimal comma ("12.5" becomes "12,5"); Monto is kept as
			' typed.
			costoRemito.MontoReal = costoRemito.MontoReal.Replace(".", ",")
			costoRemito.IdCosto = lstCostosElegidos.Rows.Item(j).Cells(5).Value
			costoRemito.Comentario = lstCostosElegidos.Rows.Item(j).Cells(6).Value


			listaCostoRemito.Add(costoRemito)


		Next
		

		' An empty combo saves nothing and only shows "Faltan datos".
		If cboRemito.Text <> "" Then
			' A number typed without picking it from the list is loaded first, and nothing is saved:
			' the grid and r still hold the note shown before.
			If cboRemito.Text <> Convert.ToString(r.Id) Then
				cargarCostos()
				Exit Sub
			End If

			Dim pcr = New pCostoRemito
			Dim pRemito As pRemito = New pRemito
			Try
				'-------PRIMERO SE HACE TODO EL PROCESO PARA SACAR EL PDF----------
				pcr.ingresarCostoRemito(cboRemito.Text, listaCostoRemito)
				' Reloaded, so the stored rows carry their ids and a later save updates them instead
				' of storing them again.
				lstCostosElegidos.Rows.Clear()
				' Reloaded with cargarIDCosto False, so column 5 stays empty on the reloaded rows.
				cargarListaCostosAdjuntos(pcr.obtenerCostosPorRemito(r), False)

				'-------- SE ACTUALIZA DE FACTURACION SI ESTA EN TRUE
				If actualizarEnviadoFacturacion Then
					' The state is saved before the PDF and the mail. If enviarMail returns False,
					' it is set back to "" and saved again.
					r.Estado = "ENVIADO_OF"
					pRemito.actualizarEstado(r)
				End If

				MessageBox.Show("Se adjuntaron correctamente los costos", "", MessageBoxButtons.OK, MessageBoxIcon.Information)

				'Actualizo el grid de pendientes de facturacion
				frmPendienteFacturacion.buscar()

				Dim generacionPDF As GeneracionPDF = New GeneracionPDF
				Dim nombreArchivo As String

				' Uses listaCostoRemito as built from the grid before the reload; the file name
				' returned is attached to the mail.
				nombreArchivo = generacionPDF.crearPDF(r, listaCostoRemito)

				If envioMail Then
					Dim correo As EnvioMail = New EnvioMail
					Dim subject As String = "REMITO DALROZA N°: " & cboRemito.Text & " - CLIENTE: " & r.Sres & " - DUA: " & r.Dua
					Dim mensajeCorreo As String = "NOTIFICACION DALROZA SELMEVIA: "
					mensajeCorreo = mensajeCorreo + vbCr

					mensajeCorreo = mensajeCorreo + vbCr & "SE HA CREADO UN REMITO DE " & r.Tipo
					mensajeCorreo = mensajeCorreo + vbCr

					mensajeCorreo = mensajeCorreo + vbCr & "Cliente " & r.Sres
					mensajeCorreo = mensajeCorreo + vbCr & "DUA: " & r.Dua
					mensajeCorreo = mensajeCorreo + vbCr & "Fecha: " & r.Fecha
					mensajeCorreo = mensajeCorreo + vbCr & "Bultos: " & r.Bultos
					mensajeCorreo = mensajeCorreo + vbCr & "Unidades: " & r.Unidades
					mensajeCorreo = mensajeCorreo + vbCr & "Descripcion: " & r.Descripcion
					mensajeCorreo = mensajeCorreo + vbCr & "CBM: " & r.Cbm
					mensajeCorreo = mensajeCorreo + vbCr & "Hora Salida: " & r.HoraSalida
					mensajeCorreo = mensajeCorreo + vbCr & "Matricula: " & r.Matricula
					mensajeCorreo = mensajeCorreo + vbCr & "Habilitacion: " & r.Habilitacion

					Dim enviado As Object = correo.enviarMail(VariablesGlobales.diNotificacionAdjuntoCosto, "", "", nombreArchivo, subject, mensajeCorreo, r)

					If enviado = False Then
						r.Estado = ""
						pRemito.actualizarEstado(r)
					End If
				End If


			Catch ex As Exception
				' Steps that finished before a failure stay done; for example, the costs remain
				' saved and the state set even if the PDF or the mail fails.
				MessageBox.Show("ERROR! " & ex.Message, "", MessageBoxButtons.OK, MessageBoxIcon.Error)
			End Try
		Else
			MessageBox.Show("Faltan datos", "", MessageBoxButtons.OK, MessageBoxIcon.Error)
		End If

	End Sub

	''' <summary>
	''' Removes the selected cost. A stored row (non-empty Id) is deleted from storage first and
	''' leaves the grid only if that call succeeds; a new row is removed only from the grid.
	''' </summary>
	Public Sub Button1Click(ByVal sender As Object, ByVal e As EventArgs) Handles button1.Click

		If lstCostosElegidos.SelectedRows.Count > 0 Then

			'Verifico si ya se encuentra asociado con el remito
			If lstCostosElegidos.SelectedRows.Item(0).Cells(0).Value.ToString <> "" Then

				'Quito el idCosto de la lista por si quiero volver al mismo remito y volver a cargar ese costo
				listaIdCostos.Remove(lstCostosElegidos.SelectedRows.Item(0).Cells(0).Value)

				Try
					'elimino costo asociado a remito
					Dim pcr = New pCostoRemito
					pcr.eliminarCostoRemito(lstCostosElegidos.SelectedRows.Item(0).Cells(0).Value)

					lstCostosElegidos.Rows.Remove(lstCostosElegidos.SelectedRows.Item(0))

					Dim total As Double = 0
					Dim totalReal As Double = 0

					' The old totals row is still in the grid here, but Val turns its "TOTAL: ..."
					' text into 0, so the sums are unaffected. It is dropped only if it is last, and a
					' new one is added only while costs remain.
					For Each row As DataGridViewRow In lstCostosElegidos.Rows
						total += Val(Replace(row.Cells(3).Value, ",", "."))
						totalReal += Val(Replace(row.Cells(4).Value, ",", "."))
					Next

					' The StartsWith check keeps a cost row from being dropped when the row just
					' removed was the totals row itself. A new totals row is then added if any
					' costs remain.
					If lstCostosElegidos.RowCount > 0 AndAlso Convert.ToString(lstCostosElegidos.Rows.Item(lstCostosElegidos.RowCount - 1).Cells(3).Value).StartsWith("TOTAL") Then
						lstCostosElegidos.Rows.Remove(lstCostosElegidos.Rows.Item(lstCostosElegidos.RowCount - 1))
					End If

					If lstCostosElegidos.RowCount > 0 Then
						lstCostosElegidos.Rows.Add("", "", "", "TOTAL: " & total, "TOTAL: " & totalReal)
					End If
				Catch ex As Exception
					MessageBox.Show("ERROR! " & ex.Message, "", MessageBoxButtons.OK, MessageBoxIcon.Error)
				End Try

			Else
				' A selected totals row also lands here, because its cell 0 is "".
				lstCostosElegidos.Rows.Remove(lstCostosElegidos.SelectedRows.Item(0))

				Dim total As Double = 0
				Dim totalReal As Double = 0

				For Each row As DataGridViewRow In lstCostosElegidos.Rows
					total += Val(Replace(row.Cells(3).Value, ",", "."))
					totalReal += Val(Replace(row.Cells(4).Value, ",", "."))
				Next

				If lstCostosElegidos.RowCount > 0 AndAlso Convert.ToString(lstCostosElegidos.Rows.Item(lstCostosElegidos.RowCount - 1).Cells(3).Value).StartsWith("TOTAL") Then
					lstCostosElegidos.Rows.Remove(lstCostosElegidos.Rows.Item(lstCostosElegidos.RowCount - 1))
				End If

				If lstCostosElegidos.RowCount > 0 Then
					lstCostosElegidos.Rows.Add("", "", "", "TOTAL: " & total, "TOTAL: " & totalReal)
				End If
			End If


		Else
			MessageBox.Show("No hay fila seleccionada", "", MessageBoxButtons.OK, MessageBoxIcon.Error)
		End If

	End Sub

	''' <summary>
	''' Any change of selection reloads r and the grid for the chosen remito.
	''' </summary>
	Public Sub CboRemitoSelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboRemito.SelectedIndexChanged
		cargarCostos()

	End Sub

	''' <summary>
	''' Returns the remito whose id is the combo text, fetched with False as the second argument.
	''' </summary>
	Public Function obtenerRemito()

		Dim pRemito As pRemito = New pRemito

		Return pRemito.obtenerRemitoPorId(cboRemito.Text, False)

	End Function
	
	''' <summary>
	''' The catalogue and the code box are enabled only while a remito is chosen. The grid is always
	''' cleared first, which the row-index sums in both cargarLista… methods depend on.
	''' </summary>
	Public Sub cargarCostos()
		
		If cboRemito.Text <> "" Then

			lstLista.Enabled = True
			txtCodigoCosto.Enabled = True
		Else
			lstLista.Enabled = False
			txtCodigoCosto.Enabled = False
		End If

		lstCostosElegidos.Rows.Clear()

		'CARGO COSTOS YA ADJUNTOS
		Try

			Dim pCostoRemito As pCostoRemito = New pCostoRemito
			Dim listaCostosRemitos As New List(Of CostoRemito)
			r = obtenerRemito()

			lblCte.Text = r.Sres
			' pctEnviado is shown only for remitos in state "ENVIADO_OF".
			If r.Estado = "ENVIADO_OF" Then
				pctEnviado.Visible = True
			Else
				pctEnviado.Visible = False
			End If

			listaCostosRemitos = pCostoRemito.obtenerCostosPorRemito(r)
			'Si no hay costos para el remito, pregunto si quiere buscar los del cliente
			If listaCostosRemitos.Count = 0 Then

				Dim result As DialogResult = MessageBox.Show("Aún no se han adjuntado costos a este remito. ¿Desea buscar costos por defecto para este cliente?", "", MessageBoxButtons.YesNo, MessageBoxIcon.Question)

				If result = DialogResult.Yes Then

					Try
						Dim pc As pCliente = New pCliente
						Dim c = New Cliente
						Dim listaCostos = New List(Of Costo)
						c = pc.obtenerCliente(r.Sres)
						' The Tipo picks which stored JSON is used. Any other Tipo leaves the list
						' empty, which leads to the "no defaults found" message.
						If r.Tipo = "INGRESO" Then
							listaCostos = FromJson(c.costosPersonalizadosIngreso)
						Elseif r.Tipo = "EGRESO" Then
							listaCostos = FromJson(c.costosPersonalizadosEgreso)
						End If
						

						If listaCostos.Count <> 0 Then
							cargarListaCostosAdjuntosClientePorDefecto(listaCostos)
						Else
							MessageBox.Show("No se encontraron costos por defecto cargados para " & r.Sres, "", MessageBoxButtons.OK, MessageBoxIcon.Information)
						End If

					Catch ex As Exception
						' A failure fetching the client or parsing its JSON is reported the same
						' way as an empty list.
						MessageBox.Show("No se encontraron costos por defecto cargados para " & r.Sres, "", MessageBoxButtons.OK, MessageBoxIcon.Information)
					End Try

				End If
			Else
				cargarListaCostosAdjuntos(listaCostosRemitos, False)
			End If


		Catch ex As Exception
			MessageBox.Show("ERROR! " & ex.Message, "", MessageBoxButtons.OK, MessageBoxIcon.Error)
		End Try

	End Sub

	'--------- DESERIALIZACION PARA LISTADO DE COSTOS POR DEFECTO DEL CLIENTE ----------------
	Public Function FromJson(ByVal jsonString As String) As List(Of Costo)
        Dim listaCostos As List(Of Dictionary(Of String, String)) = JsonConvert.DeserializeObject(Of List(Of Dictionary(Of String, String)))(jsonString)
		Dim costos As New List(Of Costo)()
		For Each costoDict As Dictionary(Of String, String) In listaCostos
			Dim costo As New Costo(CInt(costoDict("Id")), costoDict("Descripcion"), costoDict("Monto"), costoDict("Costo"), String.Empty)
			costos.Add(costo)
		Next
		Return costos
	End Function

	''' <summary>
	''' Rows are added without a stored Id but with IdCosto in column 5, so saving them creates new
	''' costs. Rows(j) is read back by index, which is only correct because cargarCostos cleared the
	''' grid first.
	''' </summary>
	Public Sub cargarListaCostosAdjuntosClientePorDefecto(ByVal listaCostos As List(Of Costo))
		Dim totalNeto As Double = 0
		Dim totalNetoConImpuestos As Double = 0

		For j As Integer = 0 To listaCostos.Count - 1
            If listaCostos.Item(j).Monto = "" Then
                  ' Monto is a string, so 0 is stored as "0".
                  listaCostos.Item(j).Monto = 0

            End If
            lstCostosElegidos.Rows.Add("", listaCostos.Item(j).Codigo, listaCostos.Item(j).Descripcion, listaCostos.Item(j).Monto, listaCostos.Item(j).Monto, listaCostos.Item(j).Id)


            ' Implicit conversion of the cell to Double uses the thread culture set at load.
            totalNeto += lstCostosElegidos.Rows.Item(j).Cells(3).Value
			totalNetoConImpuestos += lstCostosElegidos.Rows.Item(j).Cells(4).Value
		Next

		If lstCostosElegidos.RowCount > 0 Then
			lstCostosElegidos.Rows.Add("", "", "", "TOTAL: " & totalNeto, "TOTAL: " & totalNetoConImpuestos)
		End If

		If r.Estado = "ENVIADO_OF" Then
			MessageBox.Show("ATENCIÓN: REMITO YA FACTURADO", "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
		End If

		txtCodigoCosto.Focus()
	End Sub

	''' <summary>
	''' cargarIDCosto decides whether column 5 gets IdCosto. When MontoReal is empty, Monto fills
	''' both amount columns; for example Monto "8" shows "8" twice and adds 8 to both totals.
	''' </summary>
	Public Sub cargarListaCostosAdjuntos(ByVal listaCostosRemitos As List(Of CostoRemito), ByVal cargarIDCosto As Boolean)
		Dim totalNeto As Double = 0
		Dim totalNetoConImpuestos As Double = 0


		For j As Integer = 0 To listaCostosRemitos.Count - 1
			If listaCostosRemitos.Item(j).MontoReal = "" Then
				If listaCostosRemitos.Item(j).Monto = "" Then
					listaCostosRemitos.Item(j).Monto = 0
				End If

				' As in the default-costs method, Rows(j) below relies on the grid having been
				' cleared before this call; cargarCostos and adjuntarCosto both clear it.
				If cargarIDCosto Then
					lstCostosElegidos.Rows.Add(listaCostosRemitos.Item(j).Id, listaCostosRemitos.Item(j).CodigoCosto, listaCostosRemitos.Item(j).Costo,
											   listaCostosRemitos.Item(j).Monto, listaCostosRemitos.Item(j).Monto, listaCostosRemitos.Item(j).IdCosto)
				Else
					lstCostosElegidos.Rows.Add(listaCostosRemitos.Item(j).Id, listaCostosRemitos.Item(j).CodigoCosto, listaCostosRemitos.Item(j).Costo,
											   listaCostosRemitos.Item(j).Monto, listaCostosRemitos.Item(j).Monto)
				End If

			Else
				If listaCostosRemitos.Item(j).MontoReal = "" Then
					listaCostosRemitos.Item(j).MontoReal = 0
				End If

				If listaCostosRemitos.Item(j).Monto = "" Then
					listaCostosRemitos.Item(j).Monto = 0
				End If

				If cargarIDCosto Then
					lstCostosElegidos.Rows.Add(listaCostosRemitos.Item(j).Id, listaCostosRemitos.Item(j).CodigoCosto, listaCostosRemitos.Item(j).Costo,
											   listaCostosRemitos.Item(j).Monto, listaCostosRemitos.Item(j).MontoReal, listaCostosRemitos.Item(j).IdCosto)
				Else
					lstCostosElegidos.Rows.Add(listaCostosRemitos.Item(j).Id, listaCostosRemitos.Item(j).CodigoCosto, listaCostosRemitos.Item(j).Costo,
											   listaCostosRemitos.Item(j).Monto, listaCostosRemitos.Item(j).MontoReal)
				End If
			End If


			totalNeto += lstCostosElegidos.Rows.Item(j).Cells(3).Value
			totalNetoConImpuestos += lstCostosElegidos.Rows.Item(j).Cells(4).Value
		Next

		If lstCostosElegidos.RowCount > 0 Then
			lstCostosElegidos.Rows.Add("", "", "", "TOTAL: " & totalNeto, "TOTAL: " & totalNetoConImpuestos)
		End If

		' The warning appears every time costs are reloaded, including right after a save.
		If r.Estado = "ENVIADO_OF" Then
			MessageBox.Show("ATENCIÓN: REMITO YA FACTURADO", "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
		End If

		txtCodigoCosto.Focus()
	End Sub

	Public Sub CmdVerRtoClick(ByVal sender As Object, ByVal e As EventArgs) Handles cmdVerRto.Click
		verRemito()
	End Sub

	''' <summary>
	''' r is reloaded before the empty-text check. The remito's fields are copied into the frmRemito
	''' instance, and esModificacion is set before Show.
	''' </summary>
	Public Sub verRemito()

		r = obtenerRemito()

		If cboRemito.Text <> "" Then

			Try

				' Numero is copied from Id before the form is filled.
				r.Numero = r.Id

				frmRemito.txtId.Text = r.Id
				frmRemito.cboSres.DropDownStyle = ComboBoxStyle.DropDown
				frmRemito.cboSres.Text = r.Sres
				frmRemito.txtDescripcion.Text = r.Descripcion
				frmRemito.txtDestino.Text = r.Destino
				frmRemito.txtDomicilio.Text = r.Domicilio
				frmRemito.txtDua.Text = r.Dua
				frmRemito.txtFecha.Value = r.Fecha
				frmRemito.txtBultos.Text = r.Bultos
				frmRemito.txtHabilitacion.Text = r.Habilitacion
				frmRemito.txtHoraEntrada.Text = r.HoraEntrada
				frmRemito.txtHoraHabilitacion.Text = r.HoraHabilitacion
				frmRemito.txtHoraSalida.Text = r.HoraSalida
				frmRemito.txtHorasTrabajadas.Text = r.HorasTrabajadas
				frmRemito.txtMateriales.Text = r.Materiales
				frmRemito.txtMatricula.Text = r.Matricula
				frmRemito.txtNombre.Text = r.Nombre
				frmRemito.txtPersonal.Text = r.Personal
				frmRemito.txtPersonalCarga.Text = r.PersonalCarga
				frmRemito.txtPersonalPiso.Text = r.PersonalPiso
				frmRemito.txtPsto.Text = r.Psto
				frmRemito.txtReferencia.Text = r.Referencia
				frmRemito.txtRemolque.Text = r.Remolque
				frmRemito.txtDetalle.Text = r.Detalle
				frmRemito.txtTareas.Text = r.TareasRealizadas
				frmRemito.txtTiempoCarga.Text = r.TiempoCarga
				frmRemito.txtTransporte.Text = r.Transporte
				frmRemito.txtTrasbordo.Text = r.Trasbordo
				frmRemito.txtUnidades.Text = r.Unidades
				frmRemito.txtElevador.Text = r.UsoElevador
				frmRemito.txtValor.Text = r.Valor
				frmRemito.txtCont.Text = r.Cont
				frmRemito.txtFactura.Text = r.Factura
				frmRemito.cboTipo.Text = r.Tipo
				frmRemito.txtFolio.Text = r.Folio
				frmRemito.cboMes.Text = r.Mes
				frmRemito.txtKilos.Text = r.Kilos
				frmRemito.txtCbm.Text = r.Cbm

				'Si frmRemito.esModificacion está en true, tengo otro botón de guardar, uno para si lo modifico,
				'esto lo hago par que en el frm de pendientesFacturacion llame a un método u otro, segun sea desamde
				'pendientesEnvio o modificacion
				VariablesGlobales.esModificacion = True
				frmRemito.Show()

			Catch ex As Exception
				MessageBox.Show("ERROR! " & ex.Message, "", MessageBoxButtons.OK, MessageBoxIcon.Error)
			End Try

		End If

	End Sub

	''' <summary>
	''' After any cell edit, the last row is dropped (when more than one row exists) and the totals
	''' are recomputed. Example: editing "10" to "12,5" beside a "5" gives "TOTAL: 17,5".
	''' </summary>
	Private Sub lstCostosElegidos_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles lstCostosElegidos.CellEndEdit
		Dim total As Double = 0
		Dim totalReal As Double = 0

		If lstCostosElegidos.RowCount > 1 Then
			lstCostosElegidos.Rows.Remove(lstCostosElegidos.Rows.Item(lstCostosElegidos.RowCount - 1))
		End If

		For Each row As DataGridViewRow In lstCostosElegidos.Rows
			total += Val(Replace(row.Cells(3).Value, ",", "."))
			totalReal += Val(Replace(row.Cells(4).Value, ",", "."))
		Next

		lstCostosElegidos.Rows.Add("", "", "", "TOTAL: " & total, "TOTAL: " & totalReal)
	End Sub
	
	''' <summary>
	''' Same prompt as Generar, but it saves without mail and without changing Estado; the PDF is
	''' still generated.
	''' </summary>
	Public Sub CmdActualizarClick(ByVal sender As Object, ByVal e As EventArgs) Handles cmdActualizar.Click
		'Verifico que el remito esté enviado a facturación
		Dim result As DialogResult
		If r.Estado = "ENVIADO_OF" Then
			result = MessageBox.Show("REMITO YA FACTURADO: ¿SEGURO DESEA MODIFICAR?", "", MessageBoxButtons.YesNo, MessageBoxIcon.Question)

		End If

		If r.Estado <> "ENVIADO_OF" Or result = DialogResult.Yes Then
			adjuntarCosto(False, False)
		End If

	End Sub

	Private Sub txtCodigoCosto_KeyDown(sender As Object, e As KeyEventArgs) Handles txtCodigoCosto.KeyDown

		If e.KeyCode = Keys.Enter Then
			Dim costoSeleccionado = New Costo
			Dim pCosto = New pCosto

			' A cost is added only when a numeric code resolves to one with a non-empty Codigo. The
			' box is cleared only then, so a miss leaves the typed code in place.
			If IsNumeric(txtCodigoCosto.Text) Then
				costoSeleccionado = pCosto.obtenerCostosPorCodigo(CInt(txtCodigoCosto.Text))
				If costoSeleccionado IsNot Nothing Then
					If costoSeleccionado.Codigo <> "" Then

						agregarCostos(costoSeleccionado.Id, costoSeleccionado.Codigo, costoSeleccionado.Descripcion, costoSeleccionado.Monto)

						txtCodigoCosto.Text = ""

					End If
				End If

			End If
		End If

	End Sub

	''' <summary>
	''' Only the combo is rebuilt; r and the grid keep the remito already shown.
	''' </summary>
	Public Sub ChkPendientesEnviarCheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkPendientesEnviar.CheckedChanged
		Cursor.Current = Cursors.WaitCursor

		Dim pRemito As pRemito = New pRemito

		If chkPendientesEnviar.Checked Then
			listaRemitos = pRemito.obtenerRemitosSinEnviar()
		Else
			listaRemitos = pRemito.obtenerRemitos("", "", "", "", "", "DESDEADJUNTARCOSTO")
		End If

		cargarCombo()
	End Sub

	''' <summary>
	''' If a header click leaves the totals row at the top, that row is moved back to the end with
	''' its texts unchanged. Example: "TOTAL: 15,5" is cut at ":" to "TOTAL", which triggers the
	''' move.
	''' </summary>
	Private Sub lstCostosElegidos_ColumnHeaderMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles lstCostosElegidos.ColumnHeaderMouseClick
		If lstCostosElegidos.RowCount = 0 Then Exit Sub

		Dim total As String = lstCostosElegidos.Rows(0).Cells(3).Value
		If total.Contains("TOTAL") Then
			total = total.Substring(0, total.IndexOf(":"))
		End If

		If total = "TOTAL" Then
			Dim totalNeto As String = lstCostosElegidos.Rows(0).Cells(3).Value
			Dim totalNetoConImpuestos As String = lstCostosElegidos.Rows(0).Cells(4).Value

			lstCostosElegidos.Rows.Remove(lstCostosElegidos.Rows(0))

			lstCostosElegidos.Rows.Add("", "", "", totalNeto, totalNetoConImpuestos)

		End If
	End Sub
End Class
