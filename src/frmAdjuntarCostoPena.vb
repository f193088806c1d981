' Lets the user pick a remito, list the catalog costs and build a grid of costs to attach to it,
' then stores those costs, writes a PDF and can mail it. cargarCostos loads the chosen remito into
' the shared field r and fills lstCostosElegidos, either from its stored costs or from the
' client's default costs. The picker list, the code box and the grid editing all keep one "TOTAL:
' ..." row as the grid's last row, rebuilt after each change. adjuntarCosto reads every grid row
' except that last one, stores the costs and then reloads the grid. Load sets the thread culture
' to es-ES with comma decimals, so the Double conversions done afterwards read and write amounts
' with a comma.
Imports System.Globalization
Imports Newtonsoft.Json
Imports System.Threading.Thread

''' <summary>
''' Grid columns of lstCostosElegidos: 0 stored CostoRemito id ("" for a row not yet stored), 1
''' code, 2 description, 3 suggested amount, 4 real amount, 5 catalog cost id, 6 comment.
''' </summary>
Public Class frmAdjuntarCostoPena
    ' Remitos
    Private listaRemitos As New List(Of Remito)
    ' Costos para listar
    Private listaCostos As New List(Of Costo)
    ' Id de costos
    Private listaIdCostos As New List(Of Integer)
    ' Costos que se van a adjuntar
    Private listaCostoRemito As New List(Of CostoRemito)
    ''' <summary>
    ''' Remito shown on the form. cargarCostos and cmdVerRto_Click replace it, and the save, the
    ''' PDF, the mail and the "already invoiced" checks read it. Until a remito is loaded it is a
    ''' blank Remito.
    ''' </summary>
    Private r As New Remito

    ''' <summary>
    ''' Called from Load after cargarCombo, so costs are loaded only if the combo already shows some
    ''' text.
    ''' </summary>
    Public Sub remitoCargado()
        ' Si tiene al menos un remito, obtiene los datos, sino no hace nada

        If cboRemito.Text <> "" Then
            cargarCostos()
        End If
    End Sub

    ''' <summary>
    ''' Called at Load and when the pending filter changes. The dropdown items and the autocomplete
    ''' source get the same ids, in listaRemitos order.
    ''' </summary>
    Public Sub cargarCombo()
        cboRemito.Items.Clear()

        ' Cargar combo
        Dim lista As New AutoCompleteStringCollection()
        Dim i As Integer

        ' An empty listaRemitos gives Count - 1 = -1, so the loop does not run and both lists stay
        ' empty.
        For i = 0 To listaRemitos.Count - 1
            lista.Add(Convert.ToString(listaRemitos(i).Id))
            cboRemito.Items.Add(listaRemitos(i).Id)
        Next

        cboRemito.AutoCompleteCustomSource = lista
        cboRemito.AutoCompleteMode = AutoCompleteMode.SuggestAppend
        cboRemito.AutoCompleteSource = AutoCompleteSource.CustomSource
    End Sub

    ''' <summary>
    ''' Keeps the text after the first "-". For "A-123", IndexOf gives 1, so id = 2, numchr = 5 - 2
    ''' = 3 and Substring(2, 3) = "123". With no "-", IndexOf gives -1, id = 0 and the whole text is
    ''' kept.
    ''' </summary>
    Public Sub CboRemitoLostFocus(sender As Object, e As EventArgs) Handles cboRemito.LostFocus
        Dim temp As String
        Dim id, numchr As Integer

        temp = cboRemito.Text
        id = temp.IndexOf("-") + 1
        numchr = temp.Length()
        numchr = numchr - id
        temp = temp.Substring(id, numchr)
    End Sub

    ''' <summary>
    ''' Column order here must match the SubItems indexes 0 to 3 read by the Enter and double-click
    ''' handlers.
    ''' </summary>
    Public Sub disenoLista()
        'Headers de la columna
        lstLista.Columns.Add("Id", 0, HorizontalAlignment.Center)
        ' The Id column above has width 0, so it holds the catalog id without showing it.
        lstLista.Columns.Add("Código", 50, HorizontalAlignment.Center)
        lstLista.Columns.Add("Descripción", 250, HorizontalAlignment.Center)
        lstLista.Columns.Add("Monto", 100, HorizontalAlignment.Center)
        lstLista.GridLines = True
        lstLista.MultiSelect = False
        lstLista.FullRowSelect = True
        lstLista.View = View.Details
    End Sub

    ''' <summary>
    ''' Fills the picker from pCosto.ListarCostos(). The item text is the cost id and the subitems
    ''' are code, description and amount.
    ''' </summary>
    Public Sub cargarLista()
        ' Cargar lista

        lstLista.Items.Clear()
        Dim aux As New List(Of Costo)
        Dim lvItem As ListViewItem
        Dim pCosto As New pCosto

        aux = pCosto.ListarCostos()
        Dim i As Integer
        For i = 0 To aux.Count - 1
            lvItem = lstLista.Items.Add((aux(i).Id))
            lvItem.SubItems.Add(aux(i).Codigo)
            lvItem.SubItems.Add(aux(i).Descripcion)
            ' A cost with no amount is shown as 0, so agregarCostos and the sums get a number
            ' instead of "".
            If aux(i).Monto = "" Then
                lvItem.SubItems.Add(0)
            Else
                lvItem.SubItems.Add(aux(i).Monto)
            End If
        Next i

        ' Step 2 shades rows 0, 2, 4 and so on to stripe the list.
        For i = 0 To lstLista.Items.Count - 1 Step 2
            lstLista.Items(i).BackColor = Color.LightBlue
        Next
    End Sub

    ''' <summary>
    ''' Enter adds the selected cost the same way a double-click does. With no selection, nothing
    ''' happens.
    ''' </summary>
    Private Sub lstLista_KeyDown(sender As Object, e As KeyEventArgs) Handles lstLista.KeyDown
        ' Agrega items a lista de costos por medio del teclado

        If e.KeyCode = Keys.Enter AndAlso lstLista.SelectedIndices.Count > 0 Then
            ' Passes id, code, description and amount in the parameter order of agregarCostos.
            agregarCostos(lstLista.Items(lstLista.SelectedIndices(0)).SubItems(0).Text,
                          lstLista.Items(lstLista.SelectedIndices(0)).SubItems(1).Text,
                          lstLista.Items(lstLista.SelectedIndices(0)).SubItems(2).Text,
                          lstLista.Items(lstLista.SelectedIndices(0)).SubItems(3).Text)
        End If
    End Sub

    ''' <summary>
    ''' Used by the picker list and by the code box. Adds one new, unstored row and rebuilds the
    ''' TOTAL row. Example: rows "10,5" and "4" give Val("10.5") + Val("4") = 14.5. Under the es-ES
    ''' culture set at Load, this is written as "TOTAL: 14,5".
    ''' </summary>
    Public Sub agregarCostos(idCosto As String, codigo As String, desc As String, monto As String)
        ' Carga costos a listaBox elegidos

        ' Sumador de Monto
        Dim TotalSug As Double = 0
        Dim TotalReal As Double = 0

        ' The last row is taken to be the TOTAL row. With more than one row it is dropped before
        ' the new cost is added, so the new TOTAL row ends up last again.
        If lstCostosElegidos.RowCount > 1 Then
            lstCostosElegidos.Rows.Remove(lstCostosElegidos.Rows(lstCostosElegidos.RowCount - 1))
        End If

        ' An empty column 0 marks the row as new, so adjuntarCosto leaves its Id unset. The amount
        ' fills both the suggested and the real column, and the catalog id goes to column 5.
        lstCostosElegidos.Rows.Add("", codigo, desc, monto, monto, idCosto)

        For Each fila As DataGridViewRow In lstCostosElegidos.Rows
            ' Val stops at the first character it cannot read, so the "TOTAL: ..." row adds 0. It
            ' reads only "." as a decimal point, so a decimal comma is turned into "." first.
            TotalSug += Val(Replace(fila.Cells(3).Value, ",", "."))
            TotalReal += Val(Replace(fila.Cells(4).Value, ",", "."))
        Next

        ' Se le adjunta un valor nulo, ya que con lo que viene de DB serían 7 columnas
        lstCostosElegidos.Rows.Add("", "", "", "TOTAL: " & TotalSug, "TOTAL: " & TotalReal)
    End Sub

    ''' <summary>
    ''' Builds listaCostoRemito from the grid and stores it under the remito in the combo. It then
    ''' reloads the grid from storage, can mark the remito as sent to invoicing, writes a PDF and
    ''' can mail it. cmdGenerar passes True, True and cmdActualizar passes False, False.
    ''' </summary>
    Public Sub adjuntarCosto(ByVal envioMail As Boolean, actualizarEnviadoFacturacion As Boolean)

        Windows.Forms.Cursor.Current = Cursors.WaitCursor

        ' The list is rebuilt from the grid on every call, so rows removed earlier are not sent
        ' again.
        listaCostoRemito.Clear()

        ' Carga de la grilla
        ' Menos 2, porque la última es la del total, que no se tiene en cuenta
        For i As Integer = 0 To lstCostosElegidos.RowCount - 2
            ' With an empty grid, RowCount - 2 is -2 and no row is read. With only one cost row
            ' plus TOTAL, only row 0 is read.
            Dim costoRemito As New CostoRemito

            ' Rows loaded from the database carry their id in column 0. Rows added on this form
            ' carry "" and leave costoRemito.Id at its default.
            If lstCostosElegidos.Rows(i).Cells(0).Value.ToString() <> "" Then
                ' The id taken from column 0 is the stored CostoRemito id that
                ' cargarListaCostosAdjuntos put there.
                costoRemito.Id = lstCostosElegidos.Rows(i).Cells(0).Value
            End If

            ' Rows added with only five values leave cells 5 and 6 empty, so IdCosto and
            ' Comentario then get an empty cell value.
            costoRemito.CodigoCosto = lstCostosElegidos.Rows(i).Cells(1).Value
            costoRemito.Costo = lstCostosElegidos.Rows(i).Cells(2).Value
            costoRemito.Monto = lstCostosElegidos.Rows(i).Cells(3).Value
            costoRemito.MontoReal = lstCostosElegidos.Rows(i).Cells(4).Value
            ' Only the real amount is rewritten, from "12.5" to "12,5". The suggested amount is
            ' saved as typed.
            costoRemito.MontoReal = costoRemito.MontoReal.Replace(".", ",")
            ' Rows reloaded after a save are added without column 5, so on a later save this cell
            ' is empty for them.
            costoRemito.IdCosto = lstCostosElegidos.Rows(i).Cells(5).Value
            costoRemito.Comentario = lstCostosElegidos.Rows(i).Cells(6).Value


            listaCostoRemito.Add(costoRemito)
        Next

        If cboRemito.Text <> "" Then
            ' A number typed without picking it from the list is loaded first, and nothing is saved:
            ' the grid and r still hold the remito shown before.
            If cboRemito.Text <> Convert.ToString(r.Id) Then
                ' cargarCostos replaces r and the grid with the typed remito, so the user sees
                ' what is stored before saving again.
                cargarCostos()
                Exit Sub
            End If
            ' Both helpers are created only after a remito is confirmed, because they are used
            ' only inside the Try.
            Dim pCostoRemito As New pCostoRemitoPena
            Dim pRemito As New pRemitoPena
            ' Any failure in the save, the reload, the state change, the PDF or the mail jumps to
            ' the Catch. Steps that already ran are not undone here.
            Try
                ' Ingresar el costo y el remito al que corresponde
                pCostoRemito.ingresarCostoRemito(cboRemito.Text, listaCostoRemito)
                ' Reloaded, so the stored rows carry their ids and a later save updates them instead
                ' of storing them again.
                lstCostosElegidos.Rows.Clear()
                ' cargarIDCosto is False, so the reloaded rows carry the stored id in column 0 and
                ' nothing in column 5.
                cargarListaCostosAdjuntos(pCostoRemito.obtenerCostosPorRemito(r), False)

                ' Only cmdGenerar asks for this. r already matches the combo text, which was
                ' checked above.
                If actualizarEnviadoFacturacion Then
                    r.Estado = "ENVIADO_OF"
                    pRemito.actualizarEstado(r)
                End If

                MessageBox.Show("Se adjuntaron correctamente los costos", "", MessageBoxButtons.OK,
                                MessageBoxIcon.Information)


                'Generar PDF'
                Dim gPDF As New GeneracionPDF
                Dim rutaArchivos As String

                ' The PDF uses listaCostoRemito as read from the grid before the save, not the
                ' reloaded rows. The returned path is passed to enviarMail as the attachment.
                rutaArchivos = gPDF.crearPDF(r, listaCostoRemito)

                'Fin Generar PDF'


                If envioMail = True Then
                    Dim pm As New EnvioMail
                    ' For Tipo "INGRESO", combo text "123", Sres "X" and Dua "D1", the subject is
                    ' "REMITO INGRESO N°: 123 - CLIENTE: X - DUA: D1".
                    Dim asunto = "REMITO " & r.Tipo & " N°: " & cboRemito.Text & " - CLIENTE: " & r.Sres & " - DUA: " & r.Dua
                    Dim enviado = pm.enviarMail(VariablesGlobales.diNotificacionAdjuntoCosto, "", "", rutaArchivos, asunto,
                                                "NOTIFICACION IxraTec: Se ha ingresado un nuevo remito", r)

                    ' Only cmdGenerar passes envioMail as True, so this reset always follows the
                    ' state update made above.
                    If enviado = False Then
                        ' The state written above is reset when the mail fails.
                        r.Estado = ""
                        pRemito.actualizarEstado(r)
                    End If

                End If

            Catch ex As Exception
                ' Any exception thrown after the "Faltan datos" check ends up here and only shows
                ' a message.
                MessageBox.Show("ERROR! " & ex.Message, "", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        Else
            MessageBox.Show("Faltan datos", "", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

    ''' <summary>
    ''' Reloads everything for the combo text. It enables the picking controls, clears the grid,
    ''' reads the remito into r, shows the client and the invoiced icon, and then fills the grid
    ''' with stored costs or, after asking, the client's defaults.
    ''' </summary>
    Public Sub cargarCostos()
        ' Verificar si está habilitada o no la lista

        If cboRemito.Text <> "" Then
            ' An empty combo disables both ways of adding costs, so no cost can be added without a
            ' remito.
            lstLista.Enabled = True
            txtCodigoCosto.Enabled = True
        Else
            lstLista.Enabled = False
            txtCodigoCosto.Enabled = False
        End If

        ' limpieza de elementos dentro de la grilla
        lstCostosElegidos.Rows.Clear()

        ' En caso de estar adjuntados, mostrarlos en la grilla
        Try
            ' If any step below throws, the grid stays empty after the Rows.Clear above.
            Dim pCostoRemito As New pCostoRemitoPena
            Dim listaRemito As New List(Of CostoRemito)

            Dim pRemito As New pRemitoPena
            ' If this lookup throws, r keeps the previous remito because the assignment never
            ' happens.
            r = pRemito.obtenerRemitoPorId(cboRemito.Text)

            lblCte.Text = r.Sres

            ' pctEnviado shows whether the remito was already marked as sent to invoicing.
            If r.Estado = "ENVIADO_OF" Then
                pctEnviado.Visible = True
            Else
                pctEnviado.Visible = False
            End If
            ' Pasar parámetro con el objeto Remito
            listaRemito = pCostoRemito.obtenerCostosPorRemito(r)

            ' The defaults are offered only when nothing is stored yet, so saved costs are never
            ' mixed with defaults.
            If listaRemito.Count = 0 Then

                Dim res = MessageBox.Show("Aún no se han adjuntado costos a este remito. ¿Desea buscar costos por defecto para este cliente?", "", MessageBoxButtons.YesNo, MessageBoxIcon.Question)

                If res = DialogResult.Yes Then

                    Try
                        Dim pCliente As New pCliente
                        Dim cliente As New Cliente
                        Dim listaCostosCliente As New List(Of Costo)

                        cliente = pCliente.obtenerCliente(r.Sres)

                        ' A Tipo other than INGRESO or EGRESO leaves the list empty, and the user
                        ' gets the "no defaults" message.
                        If r.Tipo = "INGRESO" Then
                            listaCostosCliente = FromJson(cliente.costosPersonalizadosIngreso)
                        ElseIf r.Tipo = "EGRESO" Then
                            listaCostosCliente = FromJson(cliente.costosPersonalizadosEgreso)
                        End If

                        ' Invalid or missing JSON throws inside FromJson and reaches the Catch
                        ' below, which shows the same message.
                        If listaCostosCliente.Count <> 0 Then
                            cargarListaCostosAdjuntosClientePorDefecto(listaCostosCliente)
                        Else
                            MessageBox.Show("No se encontraron costos por defecto cargados para " & r.Sres, "", MessageBoxButtons.OK, MessageBoxIcon.Information)

                        End If

                    Catch ex As Exception
                        MessageBox.Show("No se encontraron costos por defecto cargados para " & r.Sres, "", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End Try

                End If

            Else
                cargarListaCostosAdjuntos(listaRemito, False)
            End If

        Catch ex As Exception
            MessageBox.Show("ERROR! " & ex.Message, "", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub


    ''' <summary>
    ''' Reads a JSON array of objects such as
    ''' [{"Id":"3","Descripcion":"...","Monto":"100","Costo":"..."}] into Costo objects. Each object
    ''' must have all four keys.
    ''' </summary>
    Public Function FromJson(ByVal jsonString As String) As List(Of Costo)
        ' JSON null gives Nothing here, and then the For Each below throws.
        Dim costosList As List(Of Dictionary(Of String, String)) = JsonConvert.DeserializeObject(Of List(Of Dictionary(Of String, String)))(jsonString)
        Dim costos As New List(Of Costo)

        ' A missing key throws KeyNotFoundException, and an Id that is not a number makes CInt
        ' throw. cargarCostos turns either into the "no defaults" message.
        For Each costoDictionary As Dictionary(Of String, String) In costosList
            Dim costo As New Costo(CInt(costoDictionary("Id")), costoDictionary("Descripcion"), costoDictionary("Monto"), costoDictionary("Costo"), String.Empty)
            costos.Add(costo)
        Next
        Return costos
    End Function

    ''' <summary>
    ''' Adds the client's default costs as new rows, with column 0 set to "". A later save therefore
    ''' stores each of them as new CostoRemito rows. An empty Monto is set to 0 on the caller's
    ''' Costo objects.
    ''' </summary>
    Public Sub cargarListaCostosAdjuntosClientePorDefecto(listaCostos As List(Of Costo))
        Dim TotalSug As Double = 0
        Dim TotalReal As Double = 0

        ' Carga con datos de la grilla
        For i As Integer = 0 To listaCostos.Count - 1

            ' Without this, an empty Monto would go into the Double sum below and fail to convert.
            If listaCostos(i).Monto = "" Then
                listaCostos(i).Monto = 0
            End If

            ' The catalog id goes to column 5 so that it reaches IdCosto when the rows are saved.
            lstCostosElegidos.Rows.Add("",
                                   listaCostos(i).Codigo,
                                   listaCostos(i).Descripcion,
                                   listaCostos(i).Monto,
                                   listaCostos(i).Monto,
                                   listaCostos(i).Id)

            ' Rows(i) lines up with listaCostos(i) only because cargarCostos cleared the grid
            ' first. These sums convert cells with the current culture: under es-ES, "12,5" adds
            ' 12.5.
            TotalSug += lstCostosElegidos.Rows(i).Cells(3).Value
            TotalReal += lstCostosElegidos.Rows(i).Cells(4).Value
        Next

        ' Se le adjunta un valor nulo, ya que con lo que viene de DB serían 7 columnas

        If lstCostosElegidos.RowCount > 0 Then
            ' The TOTAL row is added only when at least one cost was added, so an empty list
            ' leaves an empty grid.
            lstCostosElegidos.Rows.Add("", "", "", "TOTAL: " & TotalSug, "TOTAL: " & TotalReal)
        End If

        ' Warns when the remito already carries the invoiced state. The grid stays editable.
        If r.Estado = "ENVIADO_OF" Then
            MessageBox.Show("ATENCIÓN: REMITO YA FACTURADO", "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If

        txtCodigoCosto.Focus()
    End Sub

    ''' <summary>
    ''' Fills the grid with stored costs, keeping each stored id in column 0 so that adjuntarCosto
    ''' sends it back. Both callers clear the grid first and pass False, so column 5 stays empty.
    ''' </summary>
    Public Sub cargarListaCostosAdjuntos(listaCostosRemitos As List(Of CostoRemito), cargarIDCosto As Boolean)
        ' la variable de retorno de la funcion obtenerCostosPorRemito, la cual devuelve la siguiente estructura
        ' (cr.id,
        '  c.codigo as 'CODIGO',
        '  c.descripcion as 'COSTO',
        '  c.monto as 'NUMERO',
        '  cr.montoReal)


        Dim TotalSug As Double = 0
        Dim TotalReal As Double = 0


        ' Carga con datos de la grilla
        For i As Integer = 0 To listaCostosRemitos.Count - 1

            ' With no real amount, both columns show the suggested amount. Monto "100" with
            ' MontoReal "" gives 100 / 100, and with MontoReal "80" gives 100 / 80.
            If listaCostosRemitos(i).MontoReal = "" Then
                If listaCostosRemitos(i).Monto = "" Then
                    listaCostosRemitos(i).Monto = 0
                End If
                ' Only the True case adds column 5, the catalog id.
                If cargarIDCosto Then
                    lstCostosElegidos.Rows.Add(listaCostosRemitos(i).Id,
                                   listaCostosRemitos(i).CodigoCosto,
                                   listaCostosRemitos(i).Costo,
                                   listaCostosRemitos(i).Monto,
                                   listaCostosRemitos(i).Monto,
                                   listaCostosRemitos(i).IdCosto)
                Else
                    lstCostosElegidos.Rows.Add(listaCostosRemitos(i).Id,
                                   listaCostosRemitos(i).CodigoCosto,
                                   listaCostosRemitos(i).Costo,
                                   listaCostosRemitos(i).Monto,
                                   listaCostosRemitos(i).Monto)
                End If

            Else
                If listaCostosRemitos(i).MontoReal = "" Then
                    listaCostosRemitos(i).MontoReal = 0
                End If

                If listaCostosRemitos(i).Monto = "" Then
                    listaCostosRemitos(i).Monto = 0
                End If
                If cargarIDCosto = True Then
                    lstCostosElegidos.Rows.Add(listaCostosRemitos(i).Id,
                                   listaCostosRemitos(i).CodigoCosto,
                                   listaCostosRemitos(i).Costo,
                                   listaCostosRemitos(i).Monto,
                                   listaCostosRemitos(i).MontoReal,
                                   listaCostosRemitos(i).IdCosto)
                Else
                    lstCostosElegidos.Rows.Add(listaCostosRemitos(i).Id,
                                   listaCostosRemitos(i).CodigoCosto,
                                   listaCostosRemitos(i).Costo,
                                   listaCostosRemitos(i).Monto,
                                   listaCostosRemitos(i).MontoReal)
                End If

            End If


            ' Rows(i) matches listaCostosRemitos(i) only because the grid was empty before the
            ' loop. The cells are converted to Double with the current culture.
            TotalSug += lstCostosElegidos.Rows(i).Cells(3).Value
            TotalReal += lstCostosElegidos.Rows(i).Cells(4).Value
        Next

        ' Se le adjunta un valor nulo, ya que con lo que viene de DB serían 7 columnas

        If lstCostosElegidos.RowCount > 0 Then
            lstCostosElegidos.Rows.Add("", "", "", "TOTAL: " & TotalSug, "TOTAL: " & TotalReal)
        End If


        ' Shown after each load of an invoiced remito, including the reload right after a save.
        If r.Estado = "ENVIADO_OF" Then
            MessageBox.Show("ATENCIÓN: REMITO YA FACTURADO", "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If

        txtCodigoCosto.Focus()
    End Sub

    ''' <summary>
    ''' Rebuilds the TOTAL row after any cell edit, so a changed amount shows up in the totals right
    ''' away.
    ''' </summary>
    Private Sub lstCostosElegidos_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles lstCostosElegidos.CellEndEdit
        ' Suma al abandonar la celda

        ' Sumador de Monto
        Dim TotalSug As Double = 0
        Dim TotalReal As Double = 0

        ' The last row is taken to be the old TOTAL row. It is removed before summing so that it
        ' is added back only once.
        If lstCostosElegidos.RowCount > 1 Then
            lstCostosElegidos.Rows.Remove(lstCostosElegidos.Rows(lstCostosElegidos.RowCount - 1))
        End If

        ' Val reads only up to the first character it cannot parse. "12,5" becomes "12.5" and
        ' gives 12.5, and a cell with text such as "abc" counts as 0.
        For Each fila As DataGridViewRow In lstCostosElegidos.Rows
            TotalSug += Val(Replace(fila.Cells(3).Value, ",", "."))
            TotalReal += Val(Replace(fila.Cells(4).Value, ",", "."))
        Next

        ' The new TOTAL row is added last, even when the grid had no cost rows.
        lstCostosElegidos.Rows.Add("", "", "", "TOTAL: " & TotalSug, "TOTAL: " & TotalReal)
    End Sub

    ''' <summary>
    ''' Enter in the code box adds the cost with that code. If the text is not a number or no cost
    ''' is found, the text is left in place.
    ''' </summary>
    Private Sub txtCodigoCosto_KeyDown(sender As Object, e As KeyEventArgs) Handles txtCodigoCosto.KeyDown
        ' Agrega items a lista de costos por medio de codigos de costos

        If e.KeyCode = Keys.Enter Then

            Dim costo As New Costo
            Dim pCosto As New pCosto

            ' IsNumeric uses the current culture, so under es-ES a code like "12,5" also passes
            ' this check.
            If IsNumeric(txtCodigoCosto.Text) Then
                costo = pCosto.obtenerCostosPorCodigo(txtCodigoCosto.Text)

                ' Si encuentra el código
                If costo IsNot Nothing Then
                    ' A Costo with an empty Codigo is treated as not found.
                    If costo.Codigo <> "" Then
                        ' Cargar costo
                        agregarCostos(costo.Id, costo.Codigo, costo.Descripcion, costo.Monto)
                        ' The box is cleared only after a successful add, so the next code can be
                        ' typed right away.
                        txtCodigoCosto.Text = ""
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' After the user sorts by a column, the TOTAL row can end up first. If row 0 is the TOTAL row,
    ''' it is moved back to the end.
    ''' </summary>
    Private Sub lstCostosElegidos_ColumnHeaderMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles lstCostosElegidos.ColumnHeaderMouseClick
        ' Ordenar click de columna, evitando que se ordene la fila de Total
        If lstCostosElegidos.RowCount = 0 Then Exit Sub

        ' Only row 0 is checked. A TOTAL row that sorts into the middle is left there.
        Dim textoCelda As String = lstCostosElegidos.Rows(0).Cells(3).Value

        ' "TOTAL: 14,5" is cut at the ":" to give "TOTAL", which the check below compares.
        If textoCelda.Contains("TOTAL") Then
            textoCelda = textoCelda.Substring(0, textoCelda.IndexOf(":"))
        End If


        ' The check uses column 3 only, which is where every TOTAL row carries its label.
        If textoCelda = "TOTAL" Then
            Dim precioSugerido As String = lstCostosElegidos.Rows(0).Cells(3).Value
            Dim precioReal As String = lstCostosElegidos.Rows(0).Cells(4).Value
            ' The row is added back with the same text, not recomputed, so the totals do not
            ' change.
            lstCostosElegidos.Rows.Remove(lstCostosElegidos.Rows(0))
            lstCostosElegidos.Rows.Add("", "", "", precioSugerido, precioReal)
        End If

    End Sub

    ''' <summary>
    ''' The order matters. The grid columns and the combo must exist before remitoCargado loads a
    ''' remito, and the culture is changed last.
    ''' </summary>
    Private Sub frmAdjuntarCostoPena_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Cambiar cursor

        Cursor.Current = Cursors.WaitCursor

        ' "DESDEADJUNTARCOSTO" selects the remito list for this form. The pending checkbox swaps
        ' it for obtenerRemitosSinEnviar.
        Dim pRemito As New pRemitoPena
        listaRemitos = pRemito.obtenerRemitos("", "", "", "", "", "DESDEADJUNTARCOSTO")

        ' Diseñar lista
        disenoLista()
        ' cargarCombo must run after listaRemitos is filled, or the combo stays empty.
        cargarCombo()
        cargarLista()
        remitoCargado()

        If lstLista.Items.Count > 0 Then
            ' Seleccionar el primer item
            lstLista.Items(0).Selected = True
        End If

        ' Formato Número

        Dim ciDefault As New CultureInfo("es-ES")
        ' From here on, Double-to-string and string-to-Double conversions on this thread use ",".
        ' For example, 14.5 becomes "14,5", and "14,5" reads back as 14.5. Everything before this
        ' line used the previous culture.
        ciDefault.NumberFormat.CurrencyDecimalSeparator = ","
        ciDefault.NumberFormat.NumberDecimalSeparator = ","
        CurrentThread.CurrentCulture = ciDefault
    End Sub

    ''' <summary>
    ''' Fires only when an item is picked. Typed text is loaded by the check in adjuntarCosto.
    ''' </summary>
    Private Sub cboRemito_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboRemito.SelectedIndexChanged
        cargarCostos()
    End Sub

    ''' <summary>
    ''' Reads the remito again into r and copies its fields into the shared frmRemitoPena instance
    ''' for editing. The grid here is not reloaded.
    ''' </summary>
    Private Sub cmdVerRto_Click(sender As Object, e As EventArgs) Handles cmdVerRto.Click
        'Ver Remito 

        If cboRemito.Text <> "" Then

            Dim pRemito As New pRemitoPena
            Try
                ' Cargar datos en el Form
                ' traer todo el remito

                r = pRemito.obtenerRemitoPorId(cboRemito.Text)

                ' Writes into the default form instance, so an already open frmRemitoPena shows
                ' the new values.
                My.Forms.frmRemitoPena.txtId.Text = (r.Id)
                My.Forms.frmRemitoPena.txtSres.Text = r.Sres
                My.Forms.frmRemitoPena.txtDescripcion.Text = r.Descripcion
                My.Forms.frmRemitoPena.txtDestino.Text = r.Destino
                My.Forms.frmRemitoPena.txtDomicilio.Text = r.Domicilio
                My.Forms.frmRemitoPena.txtDua.Text = r.Dua
                My.Forms.frmRemitoPena.txtFecha.Value = r.Fecha
                My.Forms.frmRemitoPena.txtBultos.Text = r.Bultos
                My.Forms.frmRemitoPena.txtHabilitacion.Text = r.Habilitacion
                My.Forms.frmRemitoPena.txtHoraEntrada.Text = r.HoraEntrada
                My.Forms.frmRemitoPena.txtHoraHabilitacion.Text = r.HoraHabilitacion
                My.Forms.frmRemitoPena.txtHoraSalida.Text = r.HoraSalida
                My.Forms.frmRemitoPena.txtHorasTrabajadas.Text = r.HorasTrabajadas
                My.Forms.frmRemitoPena.txtMateriales.Text = r.Materiales
                My.Forms.frmRemitoPena.txtMatricula.Text = r.Matricula
                My.Forms.frmRemitoPena.txtNombre.Text = r.Nombre
                My.Forms.frmRemitoPena.txtPersonal.Text = r.Personal
                My.Forms.frmRemitoPena.txtPersonalCarga.Text = r.PersonalCarga
                My.Forms.frmRemitoPena.txtPersonalPiso.Text = r.PersonalPiso
                My.Forms.frmRemitoPena.txtPsto.Text = r.Psto
                My.Forms.frmRemitoPena.txtReferencia.Text = r.Referencia
                My.Forms.frmRemitoPena.txtRemolque.Text = r.Remolque
                My.Forms.frmRemitoPena.txtDetalle.Text = r.Detalle
                My.Forms.frmRemitoPena.txtTareas.Text = r.TareasRealizadas
                My.Forms.frmRemitoPena.txtTiempoCarga.Text = r.TiempoCarga
                My.Forms.frmRemitoPena.txtTransporte.Text = r.Transporte
                My.Forms.frmRemitoPena.txtTrasbordo.Text = r.Trasbordo
                My.Forms.frmRemitoPena.txtUnidades.Text = r.Unidades
                My.Forms.frmRemitoPena.txtElevador.Text = r.UsoElevador
                My.Forms.frmRemitoPena.txtValor.Text = r.Valor
                My.Forms.frmRemitoPena.txtCont.Text = r.Cont
                My.Forms.frmRemitoPena.txtFactura.Text = r.Factura
                My.Forms.frmRemitoPena.cboTipo.Text = r.Tipo
                ' Set before Show so that frmRemitoPena sees it when it opens.
                VariablesGlobales.esModificacion = True

                ' Show is not modal, so this form stays usable while the remito is open.
                My.Forms.frmRemitoPena.Show()

            Catch ex As Exception
                MessageBox.Show("ERROR! " & ex.Message, "", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try

        End If

    End Sub

    ''' <summary>
    ''' Saves, sets the invoiced state and mails the PDF. An invoiced remito needs confirmation
    ''' first.
    ''' </summary>
    Private Sub cmdGenerar_Click(sender As Object, e As EventArgs) Handles cmdGenerar.Click
        Dim res As DialogResult

        ' res keeps its default value unless the question is asked, and the default is not Yes.
        If r.Estado = "ENVIADO_OF" Then
            res = MessageBox.Show("REMITO YA FACTURADO: ¿SEGURO DESEA MODIFICAR?", "", MessageBoxButtons.YesNo,
                                  MessageBoxIcon.Question)
        End If

        ' Runs when the remito is not invoiced, or when the user confirms.
        If r.Estado <> "ENVIADO_OF" Or res = DialogResult.Yes Then
            adjuntarCosto(True, True)
        End If
    End Sub

    ''' <summary>
    ''' Same confirmation as cmdGenerar, but this saves and writes the PDF without changing the
    ''' state or mailing.
    ''' </summary>
    Private Sub cmdActualizar_Click(sender As Object, e As EventArgs) Handles cmdActualizar.Click
        Dim res As DialogResult

        If r.Estado = "ENVIADO_OF" Then
            res = MessageBox.Show("REMITO YA FACTURADO: ¿SEGURO DESEA MODIFICAR?", "", MessageBoxButtons.YesNo,
                                  MessageBoxIcon.Question)
        End If

        If r.Estado <> "ENVIADO_OF" Or res = DialogResult.Yes Then
            ' Passing False, False skips both the state update and the mail step in adjuntarCosto.
            adjuntarCosto(False, False)
        End If
    End Sub

    ''' <summary>
    ''' Removes the selected grid row. A stored row (with an id in column 0) is deleted in storage
    ''' first. Then the TOTAL row is rebuilt, and it is kept only while cost rows remain.
    ''' </summary>
    Private Sub button1_Click(sender As Object, e As EventArgs) Handles button1.Click
        If lstCostosElegidos.SelectedRows.Count > 0 Then

            ' The TOTAL row has "" in column 0, so selecting it takes the Else branch. That branch
            ' removes it, sums the remaining rows and adds a fresh TOTAL row at the end.
            If lstCostosElegidos.SelectedRows(0).Cells(0).Value.ToString() <> "" Then
                    listaIdCostos.Remove(lstCostosElegidos.SelectedRows(0).Cells(0).Value)

                    Try
                        ' Primero eliminar de la tabla intermedia
                        ' Luego eliminar de la grilla
                        Dim pCostoRemito As New pCostoRemitoPena
                        ' If this delete throws, the grid row is not removed, because the removal
                        ' comes after it.
                        pCostoRemito.eliminarCostoRemito(lstCostosElegidos.SelectedRows(0).Cells(0).Value)
                        ' The grid row goes only after storage accepted the delete, so the grid
                        ' never drops a row that is still stored.
                        lstCostosElegidos.Rows.Remove(lstCostosElegidos.SelectedRows(0))

                        ' Volver a sumar
                        ' Sumador de Monto
                        Dim TotalSug As Double = 0
                        Dim TotalReal As Double = 0

                        ' The old TOTAL row is still present while summing, but Val reads it as 0.
                        ' It is dropped only if it is last, and a new one is added only while costs
                        ' remain.
                        For Each fila As DataGridViewRow In lstCostosElegidos.Rows
                            TotalSug += Val(Replace(fila.Cells(3).Value, ",", "."))
                            TotalReal += Val(Replace(fila.Cells(4).Value, ",", "."))
                        Next


                        ' Convert.ToString turns an empty cell into "", so rows with no value in
                        ' column 3 do not throw here.
                        If lstCostosElegidos.RowCount > 0 AndAlso Convert.ToString(lstCostosElegidos.Rows(lstCostosElegidos.RowCount - 1).Cells(3).Value).StartsWith("TOTAL") Then
                            lstCostosElegidos.Rows.Remove(lstCostosElegidos.Rows(lstCostosElegidos.RowCount - 1))
                        End If

                        ' When only the TOTAL row was left, it was removed above and RowCount is
                        ' 0, so no new TOTAL row is added.
                        If lstCostosElegidos.RowCount > 0 Then
                            lstCostosElegidos.Rows.Add("", "", "", "TOTAL: " & TotalSug, "TOTAL: " & TotalReal)
                        End If

                    Catch ex As Exception
                        MessageBox.Show("ERROR! " & ex.Message, "", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End Try
                Else
                    ' A row that was never stored only needs to be removed from the grid.
                    Dim TotalSug As Double = 0
                    Dim TotalReal As Double = 0

                    ' With two cost rows plus TOTAL, removing one leaves one cost row and the old
                    ' TOTAL row. The code below replaces that TOTAL row with one for the remaining
                    ' cost.
                    lstCostosElegidos.Rows.Remove(lstCostosElegidos.SelectedRows(0))

                    ' Sumador de Monto

                    For Each fila As DataGridViewRow In lstCostosElegidos.Rows
                        TotalSug += Val(Replace(fila.Cells(3).Value, ",", "."))
                        TotalReal += Val(Replace(fila.Cells(4).Value, ",", "."))
                    Next

                    ' Same rule as the stored branch: the old TOTAL row is removed only when it is
                    ' last.
                    If lstCostosElegidos.RowCount > 0 AndAlso Convert.ToString(lstCostosElegidos.Rows(lstCostosElegidos.RowCount - 1).Cells(3).Value).StartsWith("TOTAL") Then
                        lstCostosElegidos.Rows.Remove(lstCostosElegidos.Rows(lstCostosElegidos.RowCount - 1))
                    End If

                    If lstCostosElegidos.RowCount > 0 Then
                        lstCostosElegidos.Rows.Add("", "", "", "TOTAL: " & TotalSug, "TOTAL: " & TotalReal)
                    End If
                End If

        Else
            MessageBox.Show("No hay fila seleccionada", "", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

    End Sub


    ''' <summary>
    ''' Adds the selected cost, with the same column mapping as the Enter handler.
    ''' </summary>
    Private Sub lstLista_DoubleClick(sender As Object, e As EventArgs) Handles lstLista.DoubleClick
        agregarCostos(lstLista.Items(lstLista.SelectedIndices(0)).SubItems(0).Text,
                      lstLista.Items(lstLista.SelectedIndices(0)).SubItems(1).Text,
                      lstLista.Items(lstLista.SelectedIndices(0)).SubItems(2).Text,
                      lstLista.Items(lstLista.SelectedIndices(0)).SubItems(3).Text)
    End Sub

    ''' <summary>
    ''' Switches the combo between remitos that were not sent and the full list for this form. The
    ''' grid and r stay as they were.
    ''' </summary>
    Private Sub chkPendientesEnviar_CheckedChanged(sender As Object, e As EventArgs) Handles chkPendientesEnviar.CheckedChanged
        Cursor.Current = Cursors.WaitCursor
        Dim pRemito As New pRemitoPena

        If chkPendientesEnviar.Checked Then
            ' Replaces the whole list, so cargarCombo below rebuilds both the items and the
            ' autocomplete source from it.
            listaRemitos = pRemito.obtenerRemitosSinEnviar()
        Else
            listaRemitos = pRemito.obtenerRemitos("", "", "", "", "", "DESDEADJUNTARCOSTO")
        End If

        ' Only the combo is refilled. The remito shown on the form is reloaded only when an item
        ' is picked.
        cargarCombo()
    End Sub
End Class
