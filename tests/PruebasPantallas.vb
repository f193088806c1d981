Imports System.Drawing.Printing
Imports System.IO
Imports System.Reflection

''' <summary>
''' The screens' jobs, driven the way a user drives them: login, main window, note lists, note
''' views and actas, the maximized editors and print, and attaching costs with their PDF and mail.
''' </summary>
Public Class PruebasPantallas
    Inherits PruebaConBd

    ''' <summary>
    ''' Default instances of the project's forms: a screen that another screen opens through its
    ''' default instance is reached here. Assigning Nothing to one of them makes the next read build
    ''' a fresh form.
    ''' </summary>
    Private Shared ReadOnly Property Formularios As IxraTec.My.MyProject.MyForms
        Get
            Return IxraTec.My.MyProject.Forms
        End Get
    End Property

    ''' <summary>
    ''' Controls.Find with True also searches nested containers, so a control inside a panel or tab
    ''' is found by its name. The first match is taken. If no control has that name, indexing the
    ''' empty result throws; if the match is another type, the cast throws.
    ''' </summary>
    Private Shared Function Buscar(Of T As Control)(ByVal f As Form, ByVal nombre As String) As T
        Return DirectCast(f.Controls.Find(nombre, True)(0), T)
    End Function

    ''' <summary>Raises a control's event the way Windows Forms does, through its On... method.</summary>
    Private Shared Sub Evento(ByVal c As Object, ByVal metodo As String, ByVal e As EventArgs)
        ' Reflection looks up the non-public instance method whose single parameter has the
        ' runtime type of e, for example OnKeyDown with KeyEventArgs. Calling it runs the
        ' control's own handling and raises the event, so the form's handlers run as they would
        ' for real input.
        c.GetType().GetMethod(metodo, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {e.GetType()}, Nothing).Invoke(c, {e})
    End Sub

    ''' <summary>
    ''' The pdftotext tool writes the PDF's text to standard output because the output name is "-".
    ''' The path is quoted so a folder with spaces stays one argument.
    ''' </summary>
    Private Shared Function TextoPdf(ByVal archivo As String) As String
        Dim p = Process.Start(New ProcessStartInfo("pdftotext", """" & archivo & """ -") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        ' Standard output is read to the end before WaitForExit. With the order reversed, a large
        ' output could fill the pipe and leave both processes waiting on each other.
        Dim texto = p.StandardOutput.ReadToEnd()
        p.WaitForExit()
        Return texto
    End Function

    ''' <summary>
    ''' Gives the path the application writes this PDF to and deletes any earlier copy first. A
    ''' later TextoPdf then reads only what the current test produced. File.Delete does nothing if
    ''' the file is absent.
    ''' </summary>
    Private Shared Function Pdf(ByVal nombre As String) As String
        Dim archivo = Path.Combine(GeneracionPDF.carpetaPDF(), nombre)
        File.Delete(archivo)
        Return archivo
    End Function

    ''' <summary>
    ''' Mail drop folder: IXRATEC_MAILDIR when it is set, otherwise /tmp/ixratec-mail. Delivered
    ''' messages are counted and read in its "new" subfolder.
    ''' </summary>
    Private Shared Function CarpetaCorreo() As String
        Return Path.Combine(If(Environment.GetEnvironmentVariable("IXRATEC_MAILDIR"), "/tmp/ixratec-mail"), "new")
    End Function

    <Fact>
    Public Sub Login_abre_la_ventana_de_cada_sistema_y_rechaza_otro_codigo()
        PruebasDatos.NuevoCosto("Flete", "100", "1")
        ' Cleared so that the system name checked after login can only have come from the login
        ' itself.
        sistemaRemito = ""
        ' Each case pairs a login code with the system it selects and with the adjuntar and
        ' note-list screen types that system's main window must open.
        For Each caso In {New With {.Codigo = "5003", .Sistema = "PENA", .Adjuntar = GetType(frmAdjuntarCostoPena), .Remitos = GetType(frmListaRemitosPena)},
                          New With {.Codigo = "41000", .Sistema = "DALROZA", .Adjuntar = GetType(frmAdjuntarCosto), .Remitos = GetType(frmListaRemitos)}}
            Dim login As New frmInicio
            login.Show()
            ' Dialogos records the message boxes shown while it lives. A wrong code must produce
            ' exactly one message and keep the login window visible.
            Using d As New Dialogos()
                login.txtClave.Text = "1234"
                login.cmdIngresar.PerformClick()
                Assert.Equal({"Código incorrecto"}, d.Mensajes.ToArray())
            End Using
            Assert.True(login.Visible)

            login.txtClave.Text = caso.Codigo
            login.cmdIngresar.PerformClick()
            Assert.Equal(caso.Sistema, sistemaRemito)
            Assert.False(login.Visible)
            Dim principal As MainForm = Formularios.MainForm
            Assert.True(principal.Visible)
            Assert.Equal("IxraTec - " & caso.Sistema, principal.Text)
            ' The pending-billing button shows only for DALROZA, so True is expected for that case
            ' and False for PENA.
            Assert.Equal(caso.Sistema = "DALROZA", principal.cmdPendientes.Visible)

            Dim botones As New Dictionary(Of Button, Type) From {
                {principal.cmdClientes, GetType(frmCliente)}, {principal.cmdCostos, GetType(frmCosto)},
                {principal.cmdAdjuntarCostos, caso.Adjuntar}, {principal.cmdRemitos, caso.Remitos}}
            ' Added only when visible, so the PENA pass never expects that screen.
            If principal.cmdPendientes.Visible Then botones.Add(principal.cmdPendientes, GetType(frmPendienteFacturacion))
            For Each boton In botones
                boton.Key.PerformClick()
                ' Single fails if the click opened no form or more than one form of that type.
                ' Closing each form before the next click keeps this check exact.
                Dim abierto = Application.OpenForms.Cast(Of Form)().Single(Function(f) f.GetType() Is boton.Value)
                Assert.True(abierto.Visible)
                abierto.Close()
            Next
            ' Dropped without closing: closing the main window ends the program.
            principal.Hide()
            ' Dropping the default instance makes the next case's login build a new main window
            ' with the other system's title and buttons.
            Formularios.MainForm = Nothing
            login.Dispose()
        Next
    End Sub

    <Fact>
    Public Sub Listas_de_remitos_y_pendientes_muestran_la_base()
        Dim p As New pRemito
        ' Setup: DALROZA note 1 for Ana, a PENA note for Bruno, a cost with real amount 75 on note
        ' 1, and note 1 set to ENVIADO_OF.
        p.ingresarRemito(PruebasDatos.NuevoRemito("Ana", "INGRESO"))
        Call New pRemitoPena().ingresarRemito(PruebasDatos.NuevoRemito("Bruno", "EGRESO"))
        Dim idCosto = PruebasDatos.NuevoCosto("Flete", "100", "1")
        Call New pCostoRemito().ingresarCostoRemito(1, New List(Of CostoRemito) From {New CostoRemito With {.IdCosto = idCosto, .MontoReal = "75"}})
        p.actualizarEstado(New Remito With {.Id = 1, .Estado = "ENVIADO_OF"})

        Dim lista As New frmListaRemitos
        Dim listaPena As New frmListaRemitosPena
        Dim pendientes As New frmPendienteFacturacion
        lista.Show()
        listaPena.Show()
        pendientes.Show()
        ' Columns 0, 2, 3, 4 and 5 hold the id, client, type, DUA and state; column 1 is not
        ' checked.
        Assert.Equal({"1", "Ana", "INGRESO", "DUA-Ana", "ENVIADO_OF"}, {0, 2, 3, 4, 5}.Select(Function(i) lista.lstLista.Items(0).SubItems(i).Text).ToArray())
        Assert.Equal("Bruno", listaPena.lstLista.Items(0).SubItems(2).Text)
        ' The pending screen shows the attached cost's real amount, 75, in column 5.
        Assert.Equal({"1", "Ana", "ENVIADO_OF", "75"}, {0, 2, 4, 5}.Select(Function(i) pendientes.lstLista.Items(0).SubItems(i).Text).ToArray())

        ' These notes are added after the screens loaded. They only appear once traerDatos and
        ' buscar query the database again, which brings each list to two rows.
        p.ingresarRemito(PruebasDatos.NuevoRemito("Carla", "INGRESO"))
        Call New pRemitoPena().ingresarRemito(PruebasDatos.NuevoRemito("Dora", "EGRESO"))
        lista.traerDatos()
        listaPena.traerDatos()
        pendientes.buscar()
        Assert.Equal(2, lista.lstLista.Items.Count)
        Assert.Equal(2, listaPena.lstLista.Items.Count)
        ' After the re-query, the newer note, Carla, heads the pending list.
        Assert.Equal("Carla", pendientes.lstLista.Items(0).SubItems(2).Text)
        lista.Close()
        listaPena.Close()
        pendientes.Close()
    End Sub

    <Fact>
    Public Sub Acta_DALROZA_desde_ver_remito()
        sistemaRemito = "DALROZA"
        Call New pRemito().ingresarRemito(PruebasDatos.NuevoRemito("Ana", "INGRESO"))
        Dim archivo = Pdf("Acta_DALROZA_1.pdf")
        Dim adjuntar As New frmAdjuntarCosto
        ' The note number is typed before Show, so the screen's load works on note 1.
        adjuntar.cboRemito.Text = "1"
        ' Any question the screens ask during this flow is answered No.
        Using New Dialogos("No")
            adjuntar.Show()
            Buscar(Of Button)(adjuntar, "cmdVerRto").PerformClick()
            ' cmdVerRto opens the note view through its default instance, so it is read from
            ' Formularios.
            Dim nota As frmRemito = Formularios.frmRemito
            Assert.True(nota.Visible)
            Assert.Equal({"1", "Ana", "DUA-Ana", "INGRESO"}, {nota.txtId.Text, nota.cboSres.Text, nota.txtDua.Text, nota.cboTipo.Text})

            nota.cmdActa.PerformClick()
            Formularios.frmActa.txtTexto.Text = "Sin faltantes"
            Formularios.frmActa.cmdGenerar.PerformClick()
            ' The acta comment is read back through a list query with empty filters. The first
            ' returned note, note 1, carries it.
            Assert.Equal("Sin faltantes", DirectCast(New pRemito().obtenerRemitos("", "", "", "", "", "DESDEADJUNTARCOSTO"), List(Of Remito))(0).ComentarioActa)
            Assert.True(nota.lblTieneActa.Visible)
            Assert.Equal("Sin faltantes", nota.lblComentarioActa.Text)
            ' The generated acta PDF holds both the comment and the note number.
            Assert.Contains("Sin faltantes", TextoPdf(archivo))
            Assert.Contains("N°: 1", TextoPdf(archivo))
            nota.Close()
            adjuntar.Close()
        End Using
    End Sub

    <Fact>
    Public Sub Acta_PENA_y_editores_maximizados_e_impresion()
        sistemaRemito = "PENA"
        Call New pRemitoPena().ingresarRemito(PruebasDatos.NuevoRemito("Bruno", "EGRESO"))
        Dim archivo = Pdf("Acta_PENA_1.pdf")
        Dim adjuntar As New frmAdjuntarCostoPena
        adjuntar.cboRemito.Text = "1"
        Using New Dialogos("No")
            adjuntar.Show()
            Buscar(Of Button)(adjuntar, "cmdVerRto").PerformClick()
            Dim nota As frmRemitoPena = Formularios.frmRemitoPena
            Assert.Equal({"1", "Bruno", "Cajas"}, {nota.txtId.Text, nota.txtSres.Text, nota.txtDescripcion.Text})

            nota.cmdActa.PerformClick()
            ' A note with no acta yet opens the acta editor with empty text.
            Assert.Equal("", Formularios.frmActa.txtTexto.Text)
            Formularios.frmActa.txtTexto.Text = "Entrega conforme"
            Formularios.frmActa.cmdGenerar.PerformClick()
            Assert.Equal("Entrega conforme", New pRemitoPena().obtenerRemitoPorId("1").ComentarioActa)
            Assert.True(nota.lblTieneActa.Visible)
            Assert.Contains("Entrega conforme", TextoPdf(archivo))

            ' Edits in the maximized description editor flow back into the note's field when the
            ' editor closes.
            nota.cmdDescripcion.PerformClick()
            Dim descripcion As frmDescripcionMaximizado = Formularios.frmDescripcionMaximizado
            Assert.Equal("Cajas", Buscar(Of RichTextBox)(descripcion, "txtDescripcion").Text)
            Buscar(Of RichTextBox)(descripcion, "txtDescripcion").Text = "Cajas y pallets"
            descripcion.Close()
            Assert.Equal("Cajas y pallets", nota.txtDescripcion.Text)

            nota.txtPaste.Text = "Pedido 4455"
            nota.cmdPaste.PerformClick()
            Dim paste As frmPasteMaximizado = Formularios.frmPasteMaximizado
            Dim texto = Buscar(Of RichTextBox)(paste, "txtPasteMaximizado")
            Assert.Equal("Pedido 4455", texto.Text)
            texto.Text = "Pedido 4455: 12 cajas"

            ' The form's own print document draws the page, as its print preview does.
            Dim documento = DirectCast(GetType(frmPasteMaximizado).GetField("_printDocument1", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(paste), PrintDocument)
            ' Margins of 300 by 200 at (50, 50) on a 400 by 300 page, so any ink outside the
            ' margins can be detected.
            Dim margenes As New Rectangle(50, 50, 300, 200)
            Using hoja As New Bitmap(400, 300), g = Graphics.FromImage(hoja)
                g.Clear(Color.White)
                ' Raising PrintPage on the form's print document lets its handler draw the page
                ' onto the bitmap.
                Evento(documento, "OnPrintPage", New PrintPageEventArgs(g, margenes, New Rectangle(0, 0, 400, 300), Nothing))
                ' On the white background, a pixel whose red channel is below 128 counts as ink.
                Dim tinta = Function(x As Integer, y As Integer) hoja.GetPixel(x, y).R < 128
                ' All 120,000 pixels are scanned. Over 100 ink pixels inside the margins and none
                ' outside means the text is drawn and kept within the margin bounds.
                Dim dentro = Enumerable.Range(0, 400).Sum(Function(x) Enumerable.Range(0, 300).Count(Function(y) tinta(x, y) AndAlso margenes.Contains(x, y)))
                Dim fuera = Enumerable.Range(0, 400).Sum(Function(x) Enumerable.Range(0, 300).Count(Function(y) tinta(x, y) AndAlso Not margenes.Contains(x, y)))
                Assert.True(dentro > 100)
                Assert.Equal(0, fuera)
            End Using
            paste.Close()
            ' Text edited in the maximized paste editor returns to the note after the editor
            ' closes.
            Assert.Equal("Pedido 4455: 12 cajas", nota.txtPaste.Text)
            nota.Close()
            adjuntar.Close()
        End Using
    End Sub

    <Fact>
    Public Sub Clientes_costos_por_defecto_seleccion_y_alta_tras_baja()
        ' With no catalogue costs the screen still opens.
        Dim vacio As New frmCliente
        vacio.Show()
        Assert.True(vacio.Visible)
        vacio.Close()
        ' The cost's description contains a '-', code 3, which the combo text below must keep
        ' intact.
        Dim idLargo = PruebasDatos.NuevoCosto("Flete-largo", "10", "3")
        ' A client stored with empty custom cost lists.
        PruebaConBd.Sql("insert into cliente (nombre, almacenaje, canon, costos_personalizados_egreso, costos_personalizados_ingreso) values ('Sin costos', '0', '0', '', '')")
        Dim f As New frmCliente
        f.Show()
        ' A '-' in the description keeps the cost's code, description and id; text naming no cost adds nothing.
        f.cboCostoEgreso.Text = "3-Flete-largo|" & idLargo
        f.txtMontoEgreso.Text = "15"
        f.cmdAgregarEgreso.PerformClick()
        ' The row's sub-items are, in order, code, description, amount and id.
        Assert.Equal({"3", "Flete-largo", "15", idLargo.ToString()}, f.lstListaCostosEgreso.Items(0).SubItems.Cast(Of ListViewItem.ListViewSubItem)().Select(Function(s) s.Text).ToArray())
        f.cboCostoIngreso.Text = "xyz"
        f.cmdAgregarIngreso.PerformClick()
        Assert.Empty(f.lstListaCostosIngreso.Items)

        ' Selects the client row whose column 1 holds the name, then loads it with cmdModificar.
        Dim elegir = Sub(nombre As String)
                         f.lstLista.Items.Cast(Of ListViewItem)().Single(Function(i) i.SubItems(1).Text = nombre).Selected = True
                         f.cmdModificar.PerformClick()
                     End Sub
        ' Any confirmation asked in this block, such as the delete, is answered Yes.
        Using New Dialogos("Yes")
            f.txtNombre.Text = "Con costos"
            ' The new client is saved with the egreso cost added above, so loading it shows
            ' exactly that one cost.
            f.cmdIngresar.PerformClick()
            elegir("Con costos")
            Assert.Single(f.lstListaCostosEgreso.Items)
            ' A client with no stored costs shows none of the previous client's.
            elegir("Sin costos")
            Assert.Empty(f.lstListaCostosEgreso.Items)
            ' After deleting the selected client, a save inserts a new one.
            f.cmdEliminar.PerformClick()
            f.txtNombre.Text = "Nuevo"
            f.cmdIngresar.PerformClick()
        End Using
        Assert.Null(New pCliente().obtenerCliente("Sin costos"))
        Assert.NotNull(New pCliente().obtenerCliente("Nuevo"))
        f.Close()
    End Sub

    <Fact>
    Public Sub SoloNumeros_deja_digitos_y_borrar()
        Dim u As New Utilidades
        ' SoloNumeros returns a key code as a Short: digits '0' (48) and '9' (57) and backspace
        ' (8) come back unchanged, while 'a', '-' and space come back as 0.
        Assert.Equal({48S, 57S, 8S, 0S, 0S, 0S}, {Asc("0"c), Asc("9"c), 8, Asc("a"c), Asc("-"c), Asc(" "c)}.Select(Function(k) u.SoloNumeros(k)).ToArray())
    End Sub

    ''' <summary>
    ''' Saves two costs on a note (one by the list, one by its code and Enter), then sends it from a
    ''' new screen, as a user who comes back to the note does.
    ''' </summary>
    Private Sub AdjuntarYEnviar(Of T As Form)(ByVal sistema As String, ByVal tablaCostos As String, ByVal agregarDeLista As Action(Of ListView), ByVal estado As Func(Of String), ByVal otroRemito As Action)
        ' Costs are code 1 Flete at 100 and code 2 Estiba at 50,5, written with a decimal comma.
        sistemaRemito = sistema
        PruebasDatos.NuevoCosto("Flete", "100", "1")
        PruebasDatos.NuevoCosto("Estiba", "50,5", "2")
        Dim archivo = Pdf("Remito_" & sistema & "_1.pdf")
        Directory.CreateDirectory(CarpetaCorreo())
        ' The count of mails before the flow, so that exactly one new mail can be checked at the
        ' end.
        Dim correos = Directory.GetFiles(CarpetaCorreo()).Length

        Using d As New Dialogos("No")
            ' Built through Activator so one flow serves both systems' adjuntar screens.
            Dim f As Form = Activator.CreateInstance(Of T)()
            Buscar(Of ComboBox)(f, "cboRemito").Text = "1"
            f.Show()
            ' Picked from the list too, as a user does.
            Buscar(Of ComboBox)(f, "cboRemito").SelectedIndex = 0
            Dim grilla = Buscar(Of DataGridView)(f, "lstCostosElegidos")
            ' Each grid row is read as column 2 and column 4, the description and the amount,
            ' joined by '|'.
            Dim filas = Function() grilla.Rows.Cast(Of DataGridViewRow)().Select(Function(x) x.Cells(2).Value & "|" & x.Cells(4).Value).ToArray()
            ' Raises a left-button click on column 1's header, with row index -1 as a header click
            ' carries.
            Evento(grilla, "OnColumnHeaderMouseClick", New DataGridViewCellMouseEventArgs(1, -1, 0, 0, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0)))
            ' The list action adds Flete, the first cost, to the grid; code 2 typed with Enter
            ' adds Estiba.
            agregarDeLista(Buscar(Of ListView)(f, "lstLista"))
            Dim codigo = Buscar(Of TextBox)(f, "txtCodigoCosto")
            ' A code that is not a number adds nothing and stays for correction.
            codigo.Text = "x"
            Evento(codigo, "OnKeyDown", New KeyEventArgs(Keys.Enter))
            Assert.Equal("x", codigo.Text)
            codigo.Text = "2"
            Evento(codigo, "OnKeyDown", New KeyEventArgs(Keys.Enter))
            Assert.Equal("", codigo.Text)
            ' The decimal comma counts, and deleting the selected total row only rebuilds it.
            Assert.Equal({"Flete|100", "Estiba|50,5", "|TOTAL: 150,5"}, filas())
            grilla.ClearSelection()
            ' Row 2 is the total row; deleting it only rebuilds it, so the rows stay the same.
            grilla.Rows(2).Selected = True
            Buscar(Of Button)(f, "button1").PerformClick()
            Assert.Equal({"Flete|100", "Estiba|50,5", "|TOTAL: 150,5"}, filas())
            Buscar(Of Button)(f, "cmdActualizar").PerformClick()
            Assert.Contains("Se adjuntaron correctamente los costos", d.Mensajes)
            ' A second save updates the stored rows instead of storing them again.
            Buscar(Of Button)(f, "cmdActualizar").PerformClick()
            Assert.Equal(2L, PruebaConBd.Sql("select count(*) from " & tablaCostos))
            ' Note 2 is not in the list: typing its number loads it, and saving stores nothing.
            otroRemito()
            Buscar(Of ComboBox)(f, "cboRemito").Text = "2"
            Buscar(Of Button)(f, "cmdActualizar").PerformClick()
            Assert.Equal("Carla", Buscar(Of Label)(f, "lblCte").Text)
            Assert.Empty(filas())
            f.Close()
            Assert.Equal(2L, PruebaConBd.Sql("select count(*) from " & tablaCostos))
            ' The saves have written note 1's PDF. There the total has two decimals, 150,50, while
            ' the grid shows 150,5.
            Dim texto = TextoPdf(archivo)
            For Each parte In {"N°: 1", "Flete", "Estiba", "50,5", "TOTAL: 150,50"}
                Assert.Contains(parte, texto)
            Next
            ' Saving does not send, so the note's state is still empty.
            Assert.Equal("", estado())

            ' A new screen reloads the saved costs from the database and rebuilds the total row.
            f = Activator.CreateInstance(Of T)()
            Buscar(Of ComboBox)(f, "cboRemito").Text = "1"
            f.Show()
            grilla = Buscar(Of DataGridView)(f, "lstCostosElegidos")
            Assert.Equal({"Flete|100", "Estiba|50,5", "|TOTAL: 150,5"}, filas())
            ' A mail that can't go out leaves the note unsent.
            diNotificacionAdjuntoCosto = "no es una direccion"
            Buscar(Of Button)(f, "cmdGenerar").PerformClick()
            ' Restored before the second send. The final check of the mail's To: line reads this
            ' same value.
            diNotificacionAdjuntoCosto = "facturacion@remitos.example"
            Assert.Contains("Destinatarios no válidos", d.Mensajes)
            Assert.Equal("", estado())
            Buscar(Of Button)(f, "cmdGenerar").PerformClick()
            Assert.Equal("ENVIADO_OF", estado())
            ' The sent PDF is closed again, so it can be written anew.
            File.Open(archivo, FileMode.Open, FileAccess.ReadWrite, FileShare.None).Dispose()

            ' Deleting the saved costs one by one leaves no total row behind.
            For i = 1 To 2
                grilla.ClearSelection()
                grilla.Rows(0).Selected = True
                Buscar(Of Button)(f, "button1").PerformClick()
            Next
            Assert.Empty(filas())
            Assert.Equal(0L, PruebaConBd.Sql("select count(*) from " & tablaCostos))
            f.Close()
        End Using
        Dim nuevo = Directory.GetFiles(CarpetaCorreo()).OrderBy(Function(x) File.GetLastWriteTime(x)).Last()
        ' Exactly one new mail exists, so the failed send delivered nothing. The newest file by
        ' write time is that mail.
        Assert.Equal(correos + 1, Directory.GetFiles(CarpetaCorreo()).Length)
        Dim correo = File.ReadAllText(nuevo)
        Assert.Contains("To: " & diNotificacionAdjuntoCosto, correo)
        Assert.Contains("filename=Remito_" & sistema & "_1.pdf", correo)
    End Sub

    <Fact>
    Public Sub Adjuntar_costos_DALROZA_guarda_escribe_pdf_y_envia()
        Call New pRemito().ingresarRemito(PruebasDatos.NuevoRemito("Ana", "INGRESO"))
        AdjuntarYEnviar(Of frmAdjuntarCosto)("DALROZA", "costo_remito",
            Sub(lista) Evento(lista, "OnDoubleClick", EventArgs.Empty),
            Function() New pRemito().obtenerRemitoPorId("1", False).Estado,
            Sub() Call New pRemito().ingresarRemito(PruebasDatos.NuevoRemito("Carla", "INGRESO")))
    End Sub

    <Fact>
    Public Sub Adjuntar_costos_PENA_guarda_escribe_pdf_y_envia()
        ' Both systems have a note numbered 1, in separate tables.
        Call New pRemitoPena().ingresarRemito(PruebasDatos.NuevoRemito("Bruno", "EGRESO"))
        Call New pRemito().ingresarRemito(PruebasDatos.NuevoRemito("Ana", "INGRESO"))
        AdjuntarYEnviar(Of frmAdjuntarCostoPena)("PENA", "costo_remito_pena",
            Sub(lista) Evento(lista, "OnKeyDown", New KeyEventArgs(Keys.Enter)),
            Function() New pRemitoPena().obtenerRemitoPorId("1").Estado,
            Sub() Call New pRemitoPena().ingresarRemito(PruebasDatos.NuevoRemito("Carla", "EGRESO")))
        ' The DALROZA note with the same number keeps its state.
        Assert.Equal("", New pRemito().obtenerRemitoPorId("1", False).Estado)
    End Sub

    <Fact>
    Public Sub Correo_a_direccion_mal_formada_no_se_envia_ni_cambia_el_estado()
        Call New pRemito().ingresarRemito(PruebasDatos.NuevoRemito("Ana", "INGRESO"))
        Dim r As New Remito With {.Id = 1, .Estado = "ENVIADO_OF"}
        Using d As New Dialogos()
            ' Both a malformed and an empty address make enviarMail return False and show
            ' "Destinatarios no válidos" once each.
            Assert.False(New EnvioMail().enviarMail("no es una direccion", "", "", "", "Asunto", "Texto", r))
            Assert.False(New EnvioMail().enviarMail("", "", "", "", "Asunto", "Texto", r))
            Assert.Equal({"Destinatarios no válidos", "Destinatarios no válidos"}, d.Mensajes.ToArray())
        End Using
        ' The ENVIADO_OF state carried by r is not stored when sending fails.
        Assert.Equal("", New pRemito().obtenerRemitoPorId("1", False).Estado)
    End Sub
End Class
