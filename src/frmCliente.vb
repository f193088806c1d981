' Maintains clients on a form. On load it lays out three ListViews, lists all clients and loads
' the cost catalog into combos. Selecting a row copies it into the edit fields and stores its Id
' in id. Saving then updates that client, or inserts a new one when id is empty. Each client
' carries two cost lists, egreso and ingreso, which the user builds in their own ListViews. On
' save these lists are serialized to JSON arrays keyed by column header. When a row is selected
' they are parsed back by property order. The shared fields id, p and listaCostos connect the
' handlers.
Imports Newtonsoft.Json.Linq
Public Class frmCliente
    ''' <summary>
    ''' The key's character code is passed to SoloNumeros. A result of 0 marks the key as handled,
    ''' so the character never reaches txtKm.
    ''' </summary>
    Private Sub txtKm_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtKm.KeyPress
        Dim caracter As Int16 = Asc(e.KeyChar)
        Dim utilidades As New Utilidades
        caracter = utilidades.SoloNumeros(caracter)
        If caracter = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Holds the Id text of the row loaded by seleccionar. When it is non-empty, CmdIngresarClick
    ''' updates that client. When it is empty, it inserts a new one. The save and delete paths reset
    ''' it to "".
    ''' </summary>
    Dim id As String
    ''' <summary>
    ''' Shared pCliente used for listing, updating and deleting clients.
    ''' </summary>
    Dim p As New pCliente
    ''' <summary>
    ''' Completed by both completarCodigosAlmacenaje and cargarComboCostos, and Load runs the second
    ''' one last. After load it therefore holds the full ListarCostos result. Both cost lookups and
    ''' cboCodAlma_SelectedIndexChanged search it.
    ''' </summary>
    Dim listaCostos As New List(Of Costo)
    Dim listaCostosEgreso As New List(Of Costo)
    Dim listaCostosIngreso As New List(Of Costo)

    ''' <summary>
    ''' The Cliente is built, and both cost ListViews are serialized, before any validation. Either
    ''' branch then saves the same object.
    ''' </summary>
    Public Sub CmdIngresarClick(sender As Object, e As EventArgs) Handles cmdIngresar.Click
        Dim cliente As New Cliente(txtNombre.Text, txtDireccion.Text, txtTelefono.Text, txtMail.Text, txtMailRecibo.Text, txtMensaje.Text, txtKm.Text, txtDirDoc.Text, txtCiudad.Text, cboCodAlma.Text, txtAlmaCotizado.Text, txtSeguroCotizado.Text, txtCanon.Text, chkAlmacenamiento.Checked, chkCanon.Checked,
                                   ListViewToJson(lstListaCostosEgreso).ToString, ListViewToJson(lstListaCostosIngreso).ToString)
        If id <> "" Then
            If txtNombre.Text <> "" Then
                'agrego servicio a la bd
                p.modificarCliente(id, cliente)
                'limpio variable id
                id = ""
                'Actualizo la lista
                listarClientes("")
                'limpio campos
                vaciarCampos()
                MsgBox("Se modificó cliente")
            Else
                MessageBox.Show("Debe indicar un nombre", "", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Else
            If txtNombre.Text <> "" Then
                ' The local p declared below hides the field p for the rest of this block.
                Dim validacion As New Cliente
                Dim p As New pCliente
                ' The duplicate check is by name only. A client is inserted only when
                ' obtenerCliente returns Nothing for the typed name.
                validacion = p.obtenerCliente(txtNombre.Text)
                If validacion Is Nothing Then
                    'agrego servicio a la bd
                    p.ingresarCliente(cliente)
                    'Actualizo la lista
                    listarClientes("")
                    'limpio campos
                    vaciarCampos()
                    ' Refreshes the client combo on frmRemito's default instance so the new client
                    ' can be chosen there.
                    frmRemito.cargarComboClientes()
                Else
                    MessageBox.Show("Ya existe ese cliente", "", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            Else
                MessageBox.Show("Debe indicar un nombre", "", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End If

    End Sub
    ''' <summary>
    ''' The order of values must match the columns of diseñoLista and the sub-item indices read in
    ''' seleccionar. Index 0 is Id, 13 and 14 are the flags, 15 is egreso JSON and 16 is ingreso
    ''' JSON. The list is cleared first, so each call replaces the whole view.
    ''' </summary>
    Public Sub listarClientes(nombre As String)
        lstLista.Items.Clear()
        Dim clientes As New List(Of Cliente)

        ' The load and save paths pass "" to get every client. CmdBuscarClick passes the search
        ' text.
        clientes = p.ListarClientes(nombre)

        Dim item As ListViewItem

        For i As Integer = 0 To clientes.Count - 1
            item = lstLista.Items.Add(clientes(i).propId)
            item.SubItems.Add(clientes(i).propNombre)
            item.SubItems.Add(clientes(i).propMail)
            item.SubItems.Add(clientes(i).propDireccion)
            item.SubItems.Add(clientes(i).propTelefono)
            item.SubItems.Add(clientes(i).propMensaje)
            item.SubItems.Add(clientes(i).propKm)
            item.SubItems.Add(clientes(i).propDirDoc)
            item.SubItems.Add(clientes(i).Ciudad)
            item.SubItems.Add(clientes(i).CodigoAlma)
            item.SubItems.Add(clientes(i).AlmaCotizado)
            item.SubItems.Add(clientes(i).SeguroCotizado)
            item.SubItems.Add(clientes(i).ImporteCanon)
            ' The flags are shown as "SI"/"NO" text, and seleccionar maps only an exact "SI" back
            ' to checked.
            If clientes(i).Almacenamiento = True Then
                item.SubItems.Add("SI")
            Else
                item.SubItems.Add("NO")
            End If

            If clientes(i).Canon = True Then
                item.SubItems.Add("SI")
            Else
                item.SubItems.Add("NO")
            End If

            item.SubItems.Add(clientes(i).costosPersonalizadosEgreso)
            item.SubItems.Add(clientes(i).costosPersonalizadosIngreso)
        Next

        ' Stripes every other row starting at 0. With five clients, rows 0, 2 and 4 turn light
        ' blue.
        For i As Integer = 0 To lstLista.Items.Count - 1 Step 2
            lstLista.Items(i).BackColor = Color.LightBlue
        Next

    End Sub

    ''' <summary>
    ''' Appends the cost picked in cboCostoEgreso as four values: code, description, the typed
    ''' amount as raw text, and Id. These line up with the four columns of diseñoListaCostosEgreso,
    ''' so ListViewToJson later writes them under the keys Costo, Descripcion, Monto and Id.
    ''' </summary>
    Public Sub listarCostosEgreso()
        Dim item As ListViewItem
        ' The combo text has the form "Codigo-Descripcion|Id" built in cargarComboCostos, and the
        ' cost is found by that text, so a '-' inside the code or description does no harm. Text
        ' that names no cost adds nothing.
        Dim costo As Costo = listaCostos.Find(Function(c) c.Codigo + "-" + c.Descripcion + "|" + c.Id.ToString() = cboCostoEgreso.Text)
        If costo Is Nothing Then Return

        item = lstListaCostosEgreso.Items.Add(costo.Codigo)
        item.SubItems.Add(costo.Descripcion)
        item.SubItems.Add(txtMontoEgreso.Text)
        item.SubItems.Add(costo.Id.ToString())
        ' Restripes lstLista, the client list, rather than the cost list just changed.
        For i As Integer = 0 To lstLista.Items.Count - 1 Step 2
            lstLista.Items(i).BackColor = Color.LightBlue
        Next

    End Sub

    ''' <summary>
    ''' Does the same as listarCostosEgreso, using cboCostoIngreso, txtMontoIngreso and the ingreso
    ''' list. A cost with Codigo "A1", Descripcion "Flete" and Id 7 is found when the combo text is
    ''' "A1-Flete|7".
    ''' </summary>
    Public Sub listarCostosIngreso()
        Dim item As ListViewItem
        Dim costo As Costo = listaCostos.Find(Function(c) c.Codigo + "-" + c.Descripcion + "|" + c.Id.ToString() = cboCostoIngreso.Text)
        If costo Is Nothing Then Return

        item = lstListaCostosIngreso.Items.Add(costo.Codigo)
        item.SubItems.Add(costo.Descripcion)
        item.SubItems.Add(txtMontoIngreso.Text)
        item.SubItems.Add(costo.Id.ToString())
        For i As Integer = 0 To lstLista.Items.Count - 1 Step 2
            lstLista.Items(i).BackColor = Color.LightBlue
        Next
    End Sub

    ''' <summary>
    ''' Width 0 hides the Id, CI and CE columns while their values stay readable by seleccionar.
    ''' There are seventeen columns, one for each value listarClientes adds per row.
    ''' </summary>
    Public Sub diseñoLista()
        lstLista.Columns.Add("Id", 0, HorizontalAlignment.Center)
        lstLista.Columns.Add("Nombre", 150, HorizontalAlignment.Center)
        lstLista.Columns.Add("Mail", 150, HorizontalAlignment.Center)
        lstLista.Columns.Add("Direccion", 150, HorizontalAlignment.Center)
        lstLista.Columns.Add("Teléfono", 150, HorizontalAlignment.Center)
        lstLista.Columns.Add("Mensaje", 200, HorizontalAlignment.Center)
        lstLista.Columns.Add("Km", 100, HorizontalAlignment.Center)
        lstLista.Columns.Add("Dir. Doc.", 100, HorizontalAlignment.Center)
        lstLista.Columns.Add("Ciudad", 100, HorizontalAlignment.Center)
        lstLista.Columns.Add("Cod alma", 100, HorizontalAlignment.Center)
        lstLista.Columns.Add("Alma cotiz", 100, HorizontalAlignment.Center)
        lstLista.Columns.Add("Seguro cotiz", 100, HorizontalAlignment.Center)
        lstLista.Columns.Add("Importe Canon", 100, HorizontalAlignment.Center)
        lstLista.Columns.Add("Almacenamiento", 100, HorizontalAlignment.Center)
        lstLista.Columns.Add("Canon", 100, HorizontalAlignment.Center)
        lstLista.Columns.Add("CI", 0, HorizontalAlignment.Center)
        lstLista.Columns.Add("CE", 0, HorizontalAlignment.Center)
        lstLista.GridLines = True
        lstLista.MultiSelect = False
        lstLista.FullRowSelect = True
        lstLista.View = View.Details
    End Sub

    ''' <summary>
    ''' These headers become the JSON keys in ListViewToJson, so renaming one changes the stored
    ''' keys. JsonToListView reads values back by position, so the column order must stay fixed.
    ''' </summary>
    Public Sub diseñoListaCostosEgreso()
        lstListaCostosEgreso.Columns.Add("Costo", 100, HorizontalAlignment.Center)
        lstListaCostosEgreso.Columns.Add("Descripcion", 100, HorizontalAlignment.Center)
        lstListaCostosEgreso.Columns.Add("Monto", 100, HorizontalAlignment.Center)
        lstListaCostosEgreso.Columns.Add("Id", 0, HorizontalAlignment.Center)

        lstListaCostosEgreso.GridLines = True
        lstListaCostosEgreso.MultiSelect = False
        lstListaCostosEgreso.FullRowSelect = True
        lstListaCostosEgreso.View = View.Details
    End Sub

    ''' <summary>
    ''' The headers and order mirror the egreso list, since both lists go through the same JSON
    ''' functions.
    ''' </summary>
    Public Sub diseñoListaCostosIngreso()
        lstListaCostosIngreso.Columns.Add("Costo", 100, HorizontalAlignment.Center)
        lstListaCostosIngreso.Columns.Add("Descripcion", 100, HorizontalAlignment.Center)
        lstListaCostosIngreso.Columns.Add("Monto", 100, HorizontalAlignment.Center)
        lstListaCostosIngreso.Columns.Add("Id", 0, HorizontalAlignment.Center)
        lstListaCostosIngreso.GridLines = True
        lstListaCostosIngreso.MultiSelect = False
        lstListaCostosIngreso.FullRowSelect = True
        lstListaCostosIngreso.View = View.Details
    End Sub

    ''' <summary>
    ''' The layouts come first so lstLista has its columns before rows are added. cargarComboCostos
    ''' runs after completarCodigosAlmacenaje and leaves listaCostos holding the full catalog.
    ''' </summary>
    Public Sub FrmClienteLoad(sender As Object, e As EventArgs) Handles MyBase.Load

        diseñoListaCostosEgreso()
        diseñoListaCostosIngreso()
        diseñoLista()
        listarClientes("")
        completarCodigosAlmacenaje()
        cargarComboCostos()
    End Sub
    ''' <summary>
    ''' Fills cboCodAlma with the codes returned for "ALMACENAJE". The assignment to listaCostos is
    ''' replaced later in Load.
    ''' </summary>
    Public Sub completarCodigosAlmacenaje()
        Dim p As New pCosto
        listaCostos = p.obtenerCostosPorNombre("ALMACENAJE")
        For i As Integer = 0 To listaCostos.Count - 1
            cboCodAlma.Items.Add(listaCostos(i).Codigo)
        Next
    End Sub

    Public Sub cargarComboCostos()
        Dim p As New pCosto
        listaCostos = p.ListarCostos()
        ' The first cost is preset only when there is one. The preset text skips the null-Codigo
        ' filter applied below.
        If listaCostos.Count > 0 Then
            cboCostoEgreso.Text = listaCostos.Item(0).Codigo + "-" + listaCostos.Item(0).Descripcion + "|" + listaCostos(0).Id.ToString()
            cboCostoIngreso.Text = listaCostos.Item(0).Codigo + "-" + listaCostos.Item(0).Descripcion + "|" + listaCostos(0).Id.ToString()
        End If
        ' Costs whose Codigo is Nothing get no combo entry.
        For i As Integer = 0 To listaCostos.Count - 1
            If listaCostos.Item(i).Codigo IsNot Nothing Then
                cboCostoEgreso.Items.Add(listaCostos(i).Codigo + "-" + listaCostos(i).Descripcion + "|" + listaCostos(i).Id.ToString())
                cboCostoIngreso.Items.Add(listaCostos(i).Codigo + "-" + listaCostos(i).Descripcion + "|" + listaCostos(i).Id.ToString())
            End If

        Next

    End Sub
    ''' <summary>
    ''' Deletes by the Id in sub-item 0 of the selected row. A False result from eliminarCliente is
    ''' reported as the row being linked to another record. On success only that row leaves the
    ''' view, and there is no reload.
    ''' </summary>
    Public Sub CmdEliminarClick(sender As Object, e As EventArgs) Handles cmdEliminar.Click
        Dim resultado As DialogResult
        If lstLista.SelectedItems.Count = 0 Then
            MessageBox.Show("No hay items seleccionados", "", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            resultado = MessageBox.Show("Realmente desea eliminar el registro?", "", MessageBoxButtons.YesNo, MessageBoxIcon.Question)

            If resultado = DialogResult.Yes Then

                Dim eliminado As Boolean
                eliminado = p.eliminarCliente(lstLista.Items(lstLista.SelectedIndices(0)).SubItems(0).Text)
                If eliminado = True Then
                    lstLista.SelectedItems(0).Remove()
                    MessageBox.Show("Registro eliminado", "", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ' Cleared so the next save inserts a new client.
                    id = ""
                    'limpio campos
                    vaciarCampos()
                Else
                    MessageBox.Show("Error! no se puede eliminar ya que esta asociado a otro registro", "", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Only loads the selected row into the fields. The change is saved by CmdIngresarClick, since
    ''' seleccionar sets id.
    ''' </summary>
    Public Sub CmdModificarClick(sender As Object, e As EventArgs) Handles cmdModificar.Click
        seleccionar()

    End Sub
    ''' <summary>
    ''' Copies the selected row into the fields by sub-item position. It stores the row's Id in id,
    ''' which switches the next save to an update. txtMailRecibo has no column in the list and is
    ''' not set here.
    ''' </summary>
    Public Sub seleccionar()
        If lstLista.Items.Count <> 0 Then
            If lstLista.SelectedItems.Count = 0 Then
                MessageBox.Show("No hay items seleccionados", "", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                id = lstLista.Items(lstLista.SelectedIndices(0)).SubItems(0).Text
                txtNombre.Text = lstLista.Items(lstLista.SelectedIndices(0)).SubItems(1).Text
                txtMail.Text = lstLista.Items(lstLista.SelectedIndices(0)).SubItems(2).Text
                txtDireccion.Text = lstLista.Items(lstLista.SelectedIndices(0)).SubItems(3).Text
                txtTelefono.Text = lstLista.Items(lstLista.SelectedIndices(0)).SubItems(4).Text
                txtMensaje.Text = lstLista.Items(lstLista.SelectedIndices(0)).SubItems(5).Text
                txtKm.Text = lstLista.Items(lstLista.SelectedIndices(0)).SubItems(6).Text
                txtDirDoc.Text = lstLista.Items(lstLista.SelectedIndices(0)).SubItems(7).Text
                txtCiudad.Text = lstLista.Items(lstLista.SelectedIndices(0)).SubItems(8).Text
                cboCodAlma.Text = lstLista.Items(lstLista.SelectedIndices(0)).SubItems(9).Text
                txtAlmaCotizado.Text = lstLista.Items(lstLista.SelectedIndices(0)).SubItems(10).Text
                txtSeguroCotizado.Text = lstLista.Items(lstLista.SelectedIndices(0)).SubItems(11).Text
                txtCanon.Text = lstLista.Items(lstLista.SelectedIndices(0)).SubItems(12).Text

                ' Any text other than exactly "SI" unchecks the box.
                If lstLista.Items(lstLista.SelectedIndices(0)).SubItems(13).Text = "SI" Then
                    chkAlmacenamiento.Checked = True
                Else
                    chkAlmacenamiento.Checked = False
                End If

                If lstLista.Items(lstLista.SelectedIndices(0)).SubItems(14).Text = "SI" Then
                    chkCanon.Checked = True
                Else
                    chkCanon.Checked = False
                End If

                ' JsonToListView empties each cost list first, so no rows of a previously selected
                ' client stay.
                JsonToListView(lstLista.Items(lstLista.SelectedIndices(0)).SubItems(15).Text, lstListaCostosEgreso)
                JsonToListView(lstLista.Items(lstLista.SelectedIndices(0)).SubItems(16).Text, lstListaCostosIngreso)

            End If
        Else
            MessageBox.Show("No hay registros en la lista", "", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds a cost ListView from a stored JSON array. Property names are ignored: each object's
    ''' first value becomes the item text and the rest become sub-items in property order. For
    ''' example, {"Costo":"A1","Descripcion":"Flete","Monto":"150","Id":"7"} gives the row A1,
    ''' Flete, 150, 7.
    ''' </summary>
    Public Sub JsonToListView(jsonStr As String, lstView As ListView)
        ' An empty value, unparsable JSON and an empty array all return after the clear and
        ' leave the list empty.
        lstView.Items.Clear()
        If String.IsNullOrEmpty(jsonStr) Then Return

        Dim jsonArray As JArray
        Try
            jsonArray = JArray.Parse(jsonStr)
        Catch ex As Exception
            Return
        End Try
        If jsonArray.Count = 0 Then Return

        For Each jToken In jsonArray
            ' An array element that is not an object makes this cast throw, and that happens
            ' outside the Try above.
            Dim jObj = CType(jToken, JObject)
            Dim item As New ListViewItem
            Dim isFirst As Boolean = True
            For Each jProp In jObj.Properties
                If isFirst Then
                    item.Text = jProp.Value.ToString
                    isFirst = False
                Else
                    item.SubItems.Add(jProp.Value.ToString)
                End If
            Next
            lstView.Items.Add(item)
        Next

    End Sub
    ''' <summary>
    ''' Lists only the clients ListarClientes returns for the search text.
    ''' </summary>
    Public Sub CmdBuscarClick(sender As Object, e As EventArgs) Handles cmdBuscar.Click
        listarClientes(txtBuscar.Text)
    End Sub

    ''' <summary>
    ''' Resets the inputs and both cost lists. txtKm goes back to "0" rather than empty. id is left
    ''' unchanged, so callers clear it themselves.
    ''' </summary>
    Public Sub vaciarCampos()
        txtNombre.Text = "" : txtMail.Text = "" : txtMailRecibo.Text = "" : txtTelefono.Text = "" : txtDireccion.Text = ""
        txtMensaje.Text = "" : txtKm.Text = "0" : txtCiudad.Text = "" : txtDirDoc.Text = "" : txtAlmaCotizado.Text = "" : cboCodAlma.Text = "" : txtCanon.Text = "" : txtSeguroCotizado.Text = ""
        chkAlmacenamiento.Checked = False
        chkCanon.Checked = False

        lstListaCostosEgreso.Items.Clear()
        lstListaCostosIngreso.Items.Clear()
    End Sub
    ''' <summary>
    ''' These handlers strip leading whitespace as it is typed. The reassigned text has none, so a
    ''' repeated pass changes nothing.
    ''' </summary>
    Public Sub TxtNombreTextChanged(sender As Object, e As EventArgs) Handles txtNombre.TextChanged
        txtNombre.Text = txtNombre.Text.TrimStart()
    End Sub
    Public Sub TxtMailTextChanged(sender As Object, e As EventArgs) Handles txtMail.TextChanged
        txtMail.Text = txtMail.Text.TrimStart()
    End Sub
    Public Sub TxtDireccionTextChanged(sender As Object, e As EventArgs) Handles txtDireccion.TextChanged
        txtDireccion.Text = txtDireccion.Text.TrimStart()
    End Sub
    Public Sub TxtTelefonoTextChanged(sender As Object, e As EventArgs) Handles txtTelefono.TextChanged
        txtTelefono.Text = txtTelefono.Text.TrimStart()
    End Sub
    Public Sub TxtBuscarTextChanged(sender As Object, e As EventArgs) Handles txtBuscar.TextChanged
        txtBuscar.Text = txtBuscar.Text.TrimStart()
    End Sub

    ''' <summary>
    ''' A double-click loads the row just as the Modificar button does.
    ''' </summary>
    Private Sub lstLista_DoubleClick(sender As Object, e As EventArgs) Handles lstLista.DoubleClick
        seleccionar()
    End Sub

    ''' <summary>
    ''' Looks up the chosen code in listaCostos and shows its description and amount. The loop does
    ''' not stop at a match, so with repeated codes the last one wins. A code with no match leaves
    ''' both fields as they were.
    ''' </summary>
    Private Sub cboCodAlma_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboCodAlma.SelectedIndexChanged
        For i As Integer = 0 To listaCostos.Count - 1
            If cboCodAlma.Text = listaCostos(i).Codigo Then
                Me.lblCostoNombre.Text = listaCostos(i).Descripcion
                txtAlmaCotizado.Text = listaCostos(i).Monto
            End If
        Next
    End Sub

    ''' <summary>
    ''' Clicking only appends a row, and nothing is stored until the client is saved.
    ''' </summary>
    Private Sub cmdAgregarEgreso_Click(sender As Object, e As EventArgs) Handles cmdAgregarEgreso.Click
        listarCostosEgreso()
    End Sub

    Private Sub cmdAgregarIngreso_Click(sender As Object, e As EventArgs) Handles cmdAgregarIngreso.Click
        listarCostosIngreso()
    End Sub

    ''' <summary>
    ''' Turns each row into an object that maps the header of column i to sub-item i. Every row
    ''' therefore needs no more sub-items than there are columns, and header texts must be unique
    ''' for JObject.Add. An empty list gives an empty array, which JsonToListView reads back as an
    ''' empty list.
    ''' </summary>
    Public Function ListViewToJson(listaCostos As ListView) As JArray
        Dim jsonArray As New JArray()
        For Each item As ListViewItem In listaCostos.Items
            Dim jsonObject As New JObject()
            For i As Integer = 0 To item.SubItems.Count - 1
                jsonObject.Add(listaCostos.Columns(i).Text, item.SubItems(i).Text)
            Next
            jsonArray.Add(jsonObject)
        Next
        Return jsonArray
    End Function

    ''' <summary>
    ''' Removes the first selected egreso row from the view. The removal is stored only when the
    ''' client is next saved.
    ''' </summary>
    Private Sub button2_Click(sender As Object, e As EventArgs) Handles button2.Click
        If lstListaCostosEgreso.SelectedIndices.Count > 0 Then
            Dim selectedIndex As Integer = lstListaCostosEgreso.SelectedIndices(0)
            lstListaCostosEgreso.Items.RemoveAt(selectedIndex)
        End If
    End Sub

    ''' <summary>
    ''' Removes the first selected ingreso row, and like the egreso removal it is stored only on the
    ''' next save.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If lstListaCostosIngreso.SelectedIndices.Count > 0 Then
            Dim selectedIndex As Integer = lstListaCostosIngreso.SelectedIndices(0)
            lstListaCostosIngreso.Items.RemoveAt(selectedIndex)
        End If
    End Sub
End Class
