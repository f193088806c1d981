<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRemitoPena
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblId = New System.Windows.Forms.Label()
        Me.txtId = New System.Windows.Forms.TextBox()
        Me.lblSres = New System.Windows.Forms.Label()
        Me.txtSres = New System.Windows.Forms.TextBox()
        Me.lblFecha = New System.Windows.Forms.Label()
        Me.txtFecha = New System.Windows.Forms.DateTimePicker()
        Me.lblTipo = New System.Windows.Forms.Label()
        Me.cboTipo = New System.Windows.Forms.ComboBox()
        Me.lblDua = New System.Windows.Forms.Label()
        Me.txtDua = New System.Windows.Forms.TextBox()
        Me.lblDomicilio = New System.Windows.Forms.Label()
        Me.txtDomicilio = New System.Windows.Forms.TextBox()
        Me.lblDestino = New System.Windows.Forms.Label()
        Me.txtDestino = New System.Windows.Forms.TextBox()
        Me.lblBultos = New System.Windows.Forms.Label()
        Me.txtBultos = New System.Windows.Forms.TextBox()
        Me.lblUnidades = New System.Windows.Forms.Label()
        Me.txtUnidades = New System.Windows.Forms.TextBox()
        Me.lblValor = New System.Windows.Forms.Label()
        Me.txtValor = New System.Windows.Forms.TextBox()
        Me.lblCont = New System.Windows.Forms.Label()
        Me.txtCont = New System.Windows.Forms.TextBox()
        Me.lblReferencia = New System.Windows.Forms.Label()
        Me.txtReferencia = New System.Windows.Forms.TextBox()
        Me.lblPsto = New System.Windows.Forms.Label()
        Me.txtPsto = New System.Windows.Forms.TextBox()
        Me.lblHoraEntrada = New System.Windows.Forms.Label()
        Me.txtHoraEntrada = New System.Windows.Forms.TextBox()
        Me.lblHoraSalida = New System.Windows.Forms.Label()
        Me.txtHoraSalida = New System.Windows.Forms.TextBox()
        Me.lblPersonalCarga = New System.Windows.Forms.Label()
        Me.txtPersonalCarga = New System.Windows.Forms.TextBox()
        Me.lblPersonalPiso = New System.Windows.Forms.Label()
        Me.txtPersonalPiso = New System.Windows.Forms.TextBox()
        Me.lblTrasbordo = New System.Windows.Forms.Label()
        Me.txtTrasbordo = New System.Windows.Forms.TextBox()
        Me.lblElevador = New System.Windows.Forms.Label()
        Me.txtElevador = New System.Windows.Forms.TextBox()
        Me.lblTiempoCarga = New System.Windows.Forms.Label()
        Me.txtTiempoCarga = New System.Windows.Forms.TextBox()
        Me.lblHorasTrabajadas = New System.Windows.Forms.Label()
        Me.txtHorasTrabajadas = New System.Windows.Forms.TextBox()
        Me.lblPersonal = New System.Windows.Forms.Label()
        Me.txtPersonal = New System.Windows.Forms.TextBox()
        Me.lblMateriales = New System.Windows.Forms.Label()
        Me.txtMateriales = New System.Windows.Forms.TextBox()
        Me.lblTransporte = New System.Windows.Forms.Label()
        Me.txtTransporte = New System.Windows.Forms.TextBox()
        Me.lblMatricula = New System.Windows.Forms.Label()
        Me.txtMatricula = New System.Windows.Forms.TextBox()
        Me.lblRemolque = New System.Windows.Forms.Label()
        Me.txtRemolque = New System.Windows.Forms.TextBox()
        Me.lblNombre = New System.Windows.Forms.Label()
        Me.txtNombre = New System.Windows.Forms.TextBox()
        Me.lblHabilitacion = New System.Windows.Forms.Label()
        Me.txtHabilitacion = New System.Windows.Forms.TextBox()
        Me.lblHoraHabilitacion = New System.Windows.Forms.Label()
        Me.txtHoraHabilitacion = New System.Windows.Forms.TextBox()
        Me.lblFactura = New System.Windows.Forms.Label()
        Me.txtFactura = New System.Windows.Forms.TextBox()
        Me.lblDescripcion = New System.Windows.Forms.Label()
        Me.txtDescripcion = New System.Windows.Forms.TextBox()
        Me.lblDetalle = New System.Windows.Forms.Label()
        Me.txtDetalle = New System.Windows.Forms.TextBox()
        Me.lblTareas = New System.Windows.Forms.Label()
        Me.txtTareas = New System.Windows.Forms.TextBox()
        Me.lblPaste = New System.Windows.Forms.Label()
        Me.txtPaste = New System.Windows.Forms.TextBox()
        Me.lblTieneActa = New System.Windows.Forms.Label()
        Me.lblComentarioActa = New System.Windows.Forms.Label()
        Me.cmdActa = New System.Windows.Forms.Button()
        Me.cmdDescripcion = New System.Windows.Forms.Button()
        Me.cmdPaste = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblId
        '
        Me.lblId.AutoSize = True
        Me.lblId.Location = New System.Drawing.Point(12, 15)
        Me.lblId.Name = "lblId"
        Me.lblId.Size = New System.Drawing.Size(106, 13)
        Me.lblId.TabIndex = 0
        Me.lblId.Text = "N°"
        '
        'txtId
        '
        Me.txtId.Location = New System.Drawing.Point(122, 12)
        Me.txtId.Name = "txtId"
        Me.txtId.Size = New System.Drawing.Size(170, 20)
        Me.txtId.TabIndex = 1
        '
        'lblSres
        '
        Me.lblSres.AutoSize = True
        Me.lblSres.Location = New System.Drawing.Point(312, 15)
        Me.lblSres.Name = "lblSres"
        Me.lblSres.Size = New System.Drawing.Size(106, 13)
        Me.lblSres.TabIndex = 2
        Me.lblSres.Text = "Sres."
        '
        'txtSres
        '
        Me.txtSres.Location = New System.Drawing.Point(422, 12)
        Me.txtSres.Name = "txtSres"
        Me.txtSres.Size = New System.Drawing.Size(170, 20)
        Me.txtSres.TabIndex = 3
        '
        'lblFecha
        '
        Me.lblFecha.AutoSize = True
        Me.lblFecha.Location = New System.Drawing.Point(612, 15)
        Me.lblFecha.Name = "lblFecha"
        Me.lblFecha.Size = New System.Drawing.Size(106, 13)
        Me.lblFecha.TabIndex = 4
        Me.lblFecha.Text = "Fecha"
        '
        'txtFecha
        '
        Me.txtFecha.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.txtFecha.Location = New System.Drawing.Point(722, 12)
        Me.txtFecha.Name = "txtFecha"
        Me.txtFecha.Size = New System.Drawing.Size(170, 20)
        Me.txtFecha.TabIndex = 5
        '
        'lblTipo
        '
        Me.lblTipo.AutoSize = True
        Me.lblTipo.Location = New System.Drawing.Point(12, 43)
        Me.lblTipo.Name = "lblTipo"
        Me.lblTipo.Size = New System.Drawing.Size(106, 13)
        Me.lblTipo.TabIndex = 6
        Me.lblTipo.Text = "Tipo"
        '
        'cboTipo
        '
        Me.cboTipo.Location = New System.Drawing.Point(122, 40)
        Me.cboTipo.Name = "cboTipo"
        Me.cboTipo.Size = New System.Drawing.Size(170, 20)
        Me.cboTipo.TabIndex = 7
        '
        'lblDua
        '
        Me.lblDua.AutoSize = True
        Me.lblDua.Location = New System.Drawing.Point(312, 43)
        Me.lblDua.Name = "lblDua"
        Me.lblDua.Size = New System.Drawing.Size(106, 13)
        Me.lblDua.TabIndex = 8
        Me.lblDua.Text = "DUA"
        '
        'txtDua
        '
        Me.txtDua.Location = New System.Drawing.Point(422, 40)
        Me.txtDua.Name = "txtDua"
        Me.txtDua.Size = New System.Drawing.Size(170, 20)
        Me.txtDua.TabIndex = 9
        '
        'lblDomicilio
        '
        Me.lblDomicilio.AutoSize = True
        Me.lblDomicilio.Location = New System.Drawing.Point(612, 43)
        Me.lblDomicilio.Name = "lblDomicilio"
        Me.lblDomicilio.Size = New System.Drawing.Size(106, 13)
        Me.lblDomicilio.TabIndex = 10
        Me.lblDomicilio.Text = "Domicilio"
        '
        'txtDomicilio
        '
        Me.txtDomicilio.Location = New System.Drawing.Point(722, 40)
        Me.txtDomicilio.Name = "txtDomicilio"
        Me.txtDomicilio.Size = New System.Drawing.Size(170, 20)
        Me.txtDomicilio.TabIndex = 11
        '
        'lblDestino
        '
        Me.lblDestino.AutoSize = True
        Me.lblDestino.Location = New System.Drawing.Point(12, 71)
        Me.lblDestino.Name = "lblDestino"
        Me.lblDestino.Size = New System.Drawing.Size(106, 13)
        Me.lblDestino.TabIndex = 12
        Me.lblDestino.Text = "Destino"
        '
        'txtDestino
        '
        Me.txtDestino.Location = New System.Drawing.Point(122, 68)
        Me.txtDestino.Name = "txtDestino"
        Me.txtDestino.Size = New System.Drawing.Size(170, 20)
        Me.txtDestino.TabIndex = 13
        '
        'lblBultos
        '
        Me.lblBultos.AutoSize = True
        Me.lblBultos.Location = New System.Drawing.Point(312, 71)
        Me.lblBultos.Name = "lblBultos"
        Me.lblBultos.Size = New System.Drawing.Size(106, 13)
        Me.lblBultos.TabIndex = 14
        Me.lblBultos.Text = "Bultos"
        '
        'txtBultos
        '
        Me.txtBultos.Location = New System.Drawing.Point(422, 68)
        Me.txtBultos.Name = "txtBultos"
        Me.txtBultos.Size = New System.Drawing.Size(170, 20)
        Me.txtBultos.TabIndex = 15
        '
        'lblUnidades
        '
        Me.lblUnidades.AutoSize = True
        Me.lblUnidades.Location = New System.Drawing.Point(612, 71)
        Me.lblUnidades.Name = "lblUnidades"
        Me.lblUnidades.Size = New System.Drawing.Size(106, 13)
        Me.lblUnidades.TabIndex = 16
        Me.lblUnidades.Text = "Unidades"
        '
        'txtUnidades
        '
        Me.txtUnidades.Location = New System.Drawing.Point(722, 68)
        Me.txtUnidades.Name = "txtUnidades"
        Me.txtUnidades.Size = New System.Drawing.Size(170, 20)
        Me.txtUnidades.TabIndex = 17
        '
        'lblValor
        '
        Me.lblValor.AutoSize = True
        Me.lblValor.Location = New System.Drawing.Point(12, 99)
        Me.lblValor.Name = "lblValor"
        Me.lblValor.Size = New System.Drawing.Size(106, 13)
        Me.lblValor.TabIndex = 18
        Me.lblValor.Text = "Valor"
        '
        'txtValor
        '
        Me.txtValor.Location = New System.Drawing.Point(122, 96)
        Me.txtValor.Name = "txtValor"
        Me.txtValor.Size = New System.Drawing.Size(170, 20)
        Me.txtValor.TabIndex = 19
        '
        'lblCont
        '
        Me.lblCont.AutoSize = True
        Me.lblCont.Location = New System.Drawing.Point(312, 99)
        Me.lblCont.Name = "lblCont"
        Me.lblCont.Size = New System.Drawing.Size(106, 13)
        Me.lblCont.TabIndex = 20
        Me.lblCont.Text = "Cont."
        '
        'txtCont
        '
        Me.txtCont.Location = New System.Drawing.Point(422, 96)
        Me.txtCont.Name = "txtCont"
        Me.txtCont.Size = New System.Drawing.Size(170, 20)
        Me.txtCont.TabIndex = 21
        '
        'lblReferencia
        '
        Me.lblReferencia.AutoSize = True
        Me.lblReferencia.Location = New System.Drawing.Point(612, 99)
        Me.lblReferencia.Name = "lblReferencia"
        Me.lblReferencia.Size = New System.Drawing.Size(106, 13)
        Me.lblReferencia.TabIndex = 22
        Me.lblReferencia.Text = "Referencia"
        '
        'txtReferencia
        '
        Me.txtReferencia.Location = New System.Drawing.Point(722, 96)
        Me.txtReferencia.Name = "txtReferencia"
        Me.txtReferencia.Size = New System.Drawing.Size(170, 20)
        Me.txtReferencia.TabIndex = 23
        '
        'lblPsto
        '
        Me.lblPsto.AutoSize = True
        Me.lblPsto.Location = New System.Drawing.Point(12, 127)
        Me.lblPsto.Name = "lblPsto"
        Me.lblPsto.Size = New System.Drawing.Size(106, 13)
        Me.lblPsto.TabIndex = 24
        Me.lblPsto.Text = "Psto."
        '
        'txtPsto
        '
        Me.txtPsto.Location = New System.Drawing.Point(122, 124)
        Me.txtPsto.Name = "txtPsto"
        Me.txtPsto.Size = New System.Drawing.Size(170, 20)
        Me.txtPsto.TabIndex = 25
        '
        'lblHoraEntrada
        '
        Me.lblHoraEntrada.AutoSize = True
        Me.lblHoraEntrada.Location = New System.Drawing.Point(312, 127)
        Me.lblHoraEntrada.Name = "lblHoraEntrada"
        Me.lblHoraEntrada.Size = New System.Drawing.Size(106, 13)
        Me.lblHoraEntrada.TabIndex = 26
        Me.lblHoraEntrada.Text = "Hora entrada"
        '
        'txtHoraEntrada
        '
        Me.txtHoraEntrada.Location = New System.Drawing.Point(422, 124)
        Me.txtHoraEntrada.Name = "txtHoraEntrada"
        Me.txtHoraEntrada.Size = New System.Drawing.Size(170, 20)
        Me.txtHoraEntrada.TabIndex = 27
        '
        'lblHoraSalida
        '
        Me.lblHoraSalida.AutoSize = True
        Me.lblHoraSalida.Location = New System.Drawing.Point(612, 127)
        Me.lblHoraSalida.Name = "lblHoraSalida"
        Me.lblHoraSalida.Size = New System.Drawing.Size(106, 13)
        Me.lblHoraSalida.TabIndex = 28
        Me.lblHoraSalida.Text = "Hora salida"
        '
        'txtHoraSalida
        '
        Me.txtHoraSalida.Location = New System.Drawing.Point(722, 124)
        Me.txtHoraSalida.Name = "txtHoraSalida"
        Me.txtHoraSalida.Size = New System.Drawing.Size(170, 20)
        Me.txtHoraSalida.TabIndex = 29
        '
        'lblPersonalCarga
        '
        Me.lblPersonalCarga.AutoSize = True
        Me.lblPersonalCarga.Location = New System.Drawing.Point(12, 155)
        Me.lblPersonalCarga.Name = "lblPersonalCarga"
        Me.lblPersonalCarga.Size = New System.Drawing.Size(106, 13)
        Me.lblPersonalCarga.TabIndex = 30
        Me.lblPersonalCarga.Text = "Personal carga"
        '
        'txtPersonalCarga
        '
        Me.txtPersonalCarga.Location = New System.Drawing.Point(122, 152)
        Me.txtPersonalCarga.Name = "txtPersonalCarga"
        Me.txtPersonalCarga.Size = New System.Drawing.Size(170, 20)
        Me.txtPersonalCarga.TabIndex = 31
        '
        'lblPersonalPiso
        '
        Me.lblPersonalPiso.AutoSize = True
        Me.lblPersonalPiso.Location = New System.Drawing.Point(312, 155)
        Me.lblPersonalPiso.Name = "lblPersonalPiso"
        Me.lblPersonalPiso.Size = New System.Drawing.Size(106, 13)
        Me.lblPersonalPiso.TabIndex = 32
        Me.lblPersonalPiso.Text = "Personal piso"
        '
        'txtPersonalPiso
        '
        Me.txtPersonalPiso.Location = New System.Drawing.Point(422, 152)
        Me.txtPersonalPiso.Name = "txtPersonalPiso"
        Me.txtPersonalPiso.Size = New System.Drawing.Size(170, 20)
        Me.txtPersonalPiso.TabIndex = 33
        '
        'lblTrasbordo
        '
        Me.lblTrasbordo.AutoSize = True
        Me.lblTrasbordo.Location = New System.Drawing.Point(612, 155)
        Me.lblTrasbordo.Name = "lblTrasbordo"
        Me.lblTrasbordo.Size = New System.Drawing.Size(106, 13)
        Me.lblTrasbordo.TabIndex = 34
        Me.lblTrasbordo.Text = "Trasbordo"
        '
        'txtTrasbordo
        '
        Me.txtTrasbordo.Location = New System.Drawing.Point(722, 152)
        Me.txtTrasbordo.Name = "txtTrasbordo"
        Me.txtTrasbordo.Size = New System.Drawing.Size(170, 20)
        Me.txtTrasbordo.TabIndex = 35
        '
        'lblElevador
        '
        Me.lblElevador.AutoSize = True
        Me.lblElevador.Location = New System.Drawing.Point(12, 183)
        Me.lblElevador.Name = "lblElevador"
        Me.lblElevador.Size = New System.Drawing.Size(106, 13)
        Me.lblElevador.TabIndex = 36
        Me.lblElevador.Text = "Uso elevador"
        '
        'txtElevador
        '
        Me.txtElevador.Location = New System.Drawing.Point(122, 180)
        Me.txtElevador.Name = "txtElevador"
        Me.txtElevador.Size = New System.Drawing.Size(170, 20)
        Me.txtElevador.TabIndex = 37
        '
        'lblTiempoCarga
        '
        Me.lblTiempoCarga.AutoSize = True
        Me.lblTiempoCarga.Location = New System.Drawing.Point(312, 183)
        Me.lblTiempoCarga.Name = "lblTiempoCarga"
        Me.lblTiempoCarga.Size = New System.Drawing.Size(106, 13)
        Me.lblTiempoCarga.TabIndex = 38
        Me.lblTiempoCarga.Text = "Tiempo carga"
        '
        'txtTiempoCarga
        '
        Me.txtTiempoCarga.Location = New System.Drawing.Point(422, 180)
        Me.txtTiempoCarga.Name = "txtTiempoCarga"
        Me.txtTiempoCarga.Size = New System.Drawing.Size(170, 20)
        Me.txtTiempoCarga.TabIndex = 39
        '
        'lblHorasTrabajadas
        '
        Me.lblHorasTrabajadas.AutoSize = True
        Me.lblHorasTrabajadas.Location = New System.Drawing.Point(612, 183)
        Me.lblHorasTrabajadas.Name = "lblHorasTrabajadas"
        Me.lblHorasTrabajadas.Size = New System.Drawing.Size(106, 13)
        Me.lblHorasTrabajadas.TabIndex = 40
        Me.lblHorasTrabajadas.Text = "Horas trabajadas"
        '
        'txtHorasTrabajadas
        '
        Me.txtHorasTrabajadas.Location = New System.Drawing.Point(722, 180)
        Me.txtHorasTrabajadas.Name = "txtHorasTrabajadas"
        Me.txtHorasTrabajadas.Size = New System.Drawing.Size(170, 20)
        Me.txtHorasTrabajadas.TabIndex = 41
        '
        'lblPersonal
        '
        Me.lblPersonal.AutoSize = True
        Me.lblPersonal.Location = New System.Drawing.Point(12, 211)
        Me.lblPersonal.Name = "lblPersonal"
        Me.lblPersonal.Size = New System.Drawing.Size(106, 13)
        Me.lblPersonal.TabIndex = 42
        Me.lblPersonal.Text = "Personal"
        '
        'txtPersonal
        '
        Me.txtPersonal.Location = New System.Drawing.Point(122, 208)
        Me.txtPersonal.Name = "txtPersonal"
        Me.txtPersonal.Size = New System.Drawing.Size(170, 20)
        Me.txtPersonal.TabIndex = 43
        '
        'lblMateriales
        '
        Me.lblMateriales.AutoSize = True
        Me.lblMateriales.Location = New System.Drawing.Point(312, 211)
        Me.lblMateriales.Name = "lblMateriales"
        Me.lblMateriales.Size = New System.Drawing.Size(106, 13)
        Me.lblMateriales.TabIndex = 44
        Me.lblMateriales.Text = "Materiales"
        '
        'txtMateriales
        '
        Me.txtMateriales.Location = New System.Drawing.Point(422, 208)
        Me.txtMateriales.Name = "txtMateriales"
        Me.txtMateriales.Size = New System.Drawing.Size(170, 20)
        Me.txtMateriales.TabIndex = 45
        '
        'lblTransporte
        '
        Me.lblTransporte.AutoSize = True
        Me.lblTransporte.Location = New System.Drawing.Point(612, 211)
        Me.lblTransporte.Name = "lblTransporte"
        Me.lblTransporte.Size = New System.Drawing.Size(106, 13)
        Me.lblTransporte.TabIndex = 46
        Me.lblTransporte.Text = "Transporte"
        '
        'txtTransporte
        '
        Me.txtTransporte.Location = New System.Drawing.Point(722, 208)
        Me.txtTransporte.Name = "txtTransporte"
        Me.txtTransporte.Size = New System.Drawing.Size(170, 20)
        Me.txtTransporte.TabIndex = 47
        '
        'lblMatricula
        '
        Me.lblMatricula.AutoSize = True
        Me.lblMatricula.Location = New System.Drawing.Point(12, 239)
        Me.lblMatricula.Name = "lblMatricula"
        Me.lblMatricula.Size = New System.Drawing.Size(106, 13)
        Me.lblMatricula.TabIndex = 48
        Me.lblMatricula.Text = "Matrícula"
        '
        'txtMatricula
        '
        Me.txtMatricula.Location = New System.Drawing.Point(122, 236)
        Me.txtMatricula.Name = "txtMatricula"
        Me.txtMatricula.Size = New System.Drawing.Size(170, 20)
        Me.txtMatricula.TabIndex = 49
        '
        'lblRemolque
        '
        Me.lblRemolque.AutoSize = True
        Me.lblRemolque.Location = New System.Drawing.Point(312, 239)
        Me.lblRemolque.Name = "lblRemolque"
        Me.lblRemolque.Size = New System.Drawing.Size(106, 13)
        Me.lblRemolque.TabIndex = 50
        Me.lblRemolque.Text = "Remolque"
        '
        'txtRemolque
        '
        Me.txtRemolque.Location = New System.Drawing.Point(422, 236)
        Me.txtRemolque.Name = "txtRemolque"
        Me.txtRemolque.Size = New System.Drawing.Size(170, 20)
        Me.txtRemolque.TabIndex = 51
        '
        'lblNombre
        '
        Me.lblNombre.AutoSize = True
        Me.lblNombre.Location = New System.Drawing.Point(612, 239)
        Me.lblNombre.Name = "lblNombre"
        Me.lblNombre.Size = New System.Drawing.Size(106, 13)
        Me.lblNombre.TabIndex = 52
        Me.lblNombre.Text = "Nombre"
        '
        'txtNombre
        '
        Me.txtNombre.Location = New System.Drawing.Point(722, 236)
        Me.txtNombre.Name = "txtNombre"
        Me.txtNombre.Size = New System.Drawing.Size(170, 20)
        Me.txtNombre.TabIndex = 53
        '
        'lblHabilitacion
        '
        Me.lblHabilitacion.AutoSize = True
        Me.lblHabilitacion.Location = New System.Drawing.Point(12, 267)
        Me.lblHabilitacion.Name = "lblHabilitacion"
        Me.lblHabilitacion.Size = New System.Drawing.Size(106, 13)
        Me.lblHabilitacion.TabIndex = 54
        Me.lblHabilitacion.Text = "Habilitación"
        '
        'txtHabilitacion
        '
        Me.txtHabilitacion.Location = New System.Drawing.Point(122, 264)
        Me.txtHabilitacion.Name = "txtHabilitacion"
        Me.txtHabilitacion.Size = New System.Drawing.Size(170, 20)
        Me.txtHabilitacion.TabIndex = 55
        '
        'lblHoraHabilitacion
        '
        Me.lblHoraHabilitacion.AutoSize = True
        Me.lblHoraHabilitacion.Location = New System.Drawing.Point(312, 267)
        Me.lblHoraHabilitacion.Name = "lblHoraHabilitacion"
        Me.lblHoraHabilitacion.Size = New System.Drawing.Size(106, 13)
        Me.lblHoraHabilitacion.TabIndex = 56
        Me.lblHoraHabilitacion.Text = "Hora habilitación"
        '
        'txtHoraHabilitacion
        '
        Me.txtHoraHabilitacion.Location = New System.Drawing.Point(422, 264)
        Me.txtHoraHabilitacion.Name = "txtHoraHabilitacion"
        Me.txtHoraHabilitacion.Size = New System.Drawing.Size(170, 20)
        Me.txtHoraHabilitacion.TabIndex = 57
        '
        'lblFactura
        '
        Me.lblFactura.AutoSize = True
        Me.lblFactura.Location = New System.Drawing.Point(612, 267)
        Me.lblFactura.Name = "lblFactura"
        Me.lblFactura.Size = New System.Drawing.Size(106, 13)
        Me.lblFactura.TabIndex = 58
        Me.lblFactura.Text = "Factura"
        '
        'txtFactura
        '
        Me.txtFactura.Location = New System.Drawing.Point(722, 264)
        Me.txtFactura.Name = "txtFactura"
        Me.txtFactura.Size = New System.Drawing.Size(170, 20)
        Me.txtFactura.TabIndex = 59
        '
        'lblDescripcion
        '
        Me.lblDescripcion.AutoSize = True
        Me.lblDescripcion.Location = New System.Drawing.Point(12, 301)
        Me.lblDescripcion.Name = "lblDescripcion"
        Me.lblDescripcion.Size = New System.Drawing.Size(106, 13)
        Me.lblDescripcion.TabIndex = 60
        Me.lblDescripcion.Text = "Descripción"
        '
        'txtDescripcion
        '
        Me.txtDescripcion.Multiline = True
        Me.txtDescripcion.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtDescripcion.Location = New System.Drawing.Point(122, 298)
        Me.txtDescripcion.Name = "txtDescripcion"
        Me.txtDescripcion.Size = New System.Drawing.Size(720, 54)
        Me.txtDescripcion.TabIndex = 61
        '
        'lblDetalle
        '
        Me.lblDetalle.AutoSize = True
        Me.lblDetalle.Location = New System.Drawing.Point(12, 361)
        Me.lblDetalle.Name = "lblDetalle"
        Me.lblDetalle.Size = New System.Drawing.Size(106, 13)
        Me.lblDetalle.TabIndex = 62
        Me.lblDetalle.Text = "Detalle"
        '
        'txtDetalle
        '
        Me.txtDetalle.Multiline = True
        Me.txtDetalle.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtDetalle.Location = New System.Drawing.Point(122, 358)
        Me.txtDetalle.Name = "txtDetalle"
        Me.txtDetalle.Size = New System.Drawing.Size(720, 54)
        Me.txtDetalle.TabIndex = 63
        '
        'lblTareas
        '
        Me.lblTareas.AutoSize = True
        Me.lblTareas.Location = New System.Drawing.Point(12, 421)
        Me.lblTareas.Name = "lblTareas"
        Me.lblTareas.Size = New System.Drawing.Size(106, 13)
        Me.lblTareas.TabIndex = 64
        Me.lblTareas.Text = "Tareas realizadas"
        '
        'txtTareas
        '
        Me.txtTareas.Multiline = True
        Me.txtTareas.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtTareas.Location = New System.Drawing.Point(122, 418)
        Me.txtTareas.Name = "txtTareas"
        Me.txtTareas.Size = New System.Drawing.Size(720, 54)
        Me.txtTareas.TabIndex = 65
        '
        'lblPaste
        '
        Me.lblPaste.AutoSize = True
        Me.lblPaste.Location = New System.Drawing.Point(12, 481)
        Me.lblPaste.Name = "lblPaste"
        Me.lblPaste.Size = New System.Drawing.Size(106, 13)
        Me.lblPaste.TabIndex = 66
        Me.lblPaste.Text = "Pedido"
        '
        'txtPaste
        '
        Me.txtPaste.Multiline = True
        Me.txtPaste.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtPaste.Location = New System.Drawing.Point(122, 478)
        Me.txtPaste.Name = "txtPaste"
        Me.txtPaste.Size = New System.Drawing.Size(720, 54)
        Me.txtPaste.TabIndex = 67
        '
        'lblTieneActa
        '
        Me.lblTieneActa.AutoSize = True
        Me.lblTieneActa.ForeColor = System.Drawing.Color.Red
        Me.lblTieneActa.Visible = False
        Me.lblTieneActa.Location = New System.Drawing.Point(12, 546)
        Me.lblTieneActa.Name = "lblTieneActa"
        Me.lblTieneActa.Size = New System.Drawing.Size(70, 13)
        Me.lblTieneActa.TabIndex = 68
        Me.lblTieneActa.Text = "Tiene acta"
        '
        'lblComentarioActa
        '
        Me.lblComentarioActa.AutoSize = True
        Me.lblComentarioActa.Location = New System.Drawing.Point(122, 546)
        Me.lblComentarioActa.Name = "lblComentarioActa"
        Me.lblComentarioActa.Size = New System.Drawing.Size(500, 13)
        Me.lblComentarioActa.TabIndex = 69
        Me.lblComentarioActa.Text = ""
        '
        'cmdActa
        '
        Me.cmdActa.Location = New System.Drawing.Point(440, 542)
        Me.cmdActa.Name = "cmdActa"
        Me.cmdActa.Size = New System.Drawing.Size(140, 25)
        Me.cmdActa.TabIndex = 70
        Me.cmdActa.Text = "Acta"
        Me.cmdActa.UseVisualStyleBackColor = True
        '
        'cmdDescripcion
        '
        Me.cmdDescripcion.Location = New System.Drawing.Point(590, 542)
        Me.cmdDescripcion.Name = "cmdDescripcion"
        Me.cmdDescripcion.Size = New System.Drawing.Size(140, 25)
        Me.cmdDescripcion.TabIndex = 71
        Me.cmdDescripcion.Text = "Ampliar descripción"
        Me.cmdDescripcion.UseVisualStyleBackColor = True
        '
        'cmdPaste
        '
        Me.cmdPaste.Location = New System.Drawing.Point(740, 542)
        Me.cmdPaste.Name = "cmdPaste"
        Me.cmdPaste.Size = New System.Drawing.Size(140, 25)
        Me.cmdPaste.TabIndex = 72
        Me.cmdPaste.Text = "Ampliar pedido"
        Me.cmdPaste.UseVisualStyleBackColor = True
        '
        'frmRemitoPena
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(924, 582)
        Me.Controls.Add(Me.lblId)
        Me.Controls.Add(Me.txtId)
        Me.Controls.Add(Me.lblSres)
        Me.Controls.Add(Me.txtSres)
        Me.Controls.Add(Me.lblFecha)
        Me.Controls.Add(Me.txtFecha)
        Me.Controls.Add(Me.lblTipo)
        Me.Controls.Add(Me.cboTipo)
        Me.Controls.Add(Me.lblDua)
        Me.Controls.Add(Me.txtDua)
        Me.Controls.Add(Me.lblDomicilio)
        Me.Controls.Add(Me.txtDomicilio)
        Me.Controls.Add(Me.lblDestino)
        Me.Controls.Add(Me.txtDestino)
        Me.Controls.Add(Me.lblBultos)
        Me.Controls.Add(Me.txtBultos)
        Me.Controls.Add(Me.lblUnidades)
        Me.Controls.Add(Me.txtUnidades)
        Me.Controls.Add(Me.lblValor)
        Me.Controls.Add(Me.txtValor)
        Me.Controls.Add(Me.lblCont)
        Me.Controls.Add(Me.txtCont)
        Me.Controls.Add(Me.lblReferencia)
        Me.Controls.Add(Me.txtReferencia)
        Me.Controls.Add(Me.lblPsto)
        Me.Controls.Add(Me.txtPsto)
        Me.Controls.Add(Me.lblHoraEntrada)
        Me.Controls.Add(Me.txtHoraEntrada)
        Me.Controls.Add(Me.lblHoraSalida)
        Me.Controls.Add(Me.txtHoraSalida)
        Me.Controls.Add(Me.lblPersonalCarga)
        Me.Controls.Add(Me.txtPersonalCarga)
        Me.Controls.Add(Me.lblPersonalPiso)
        Me.Controls.Add(Me.txtPersonalPiso)
        Me.Controls.Add(Me.lblTrasbordo)
        Me.Controls.Add(Me.txtTrasbordo)
        Me.Controls.Add(Me.lblElevador)
        Me.Controls.Add(Me.txtElevador)
        Me.Controls.Add(Me.lblTiempoCarga)
        Me.Controls.Add(Me.txtTiempoCarga)
        Me.Controls.Add(Me.lblHorasTrabajadas)
        Me.Controls.Add(Me.txtHorasTrabajadas)
        Me.Controls.Add(Me.lblPersonal)
        Me.Controls.Add(Me.txtPersonal)
        Me.Controls.Add(Me.lblMateriales)
        Me.Controls.Add(Me.txtMateriales)
        Me.Controls.Add(Me.lblTransporte)
        Me.Controls.Add(Me.txtTransporte)
        Me.Controls.Add(Me.lblMatricula)
        Me.Controls.Add(Me.txtMatricula)
        Me.Controls.Add(Me.lblRemolque)
        Me.Controls.Add(Me.txtRemolque)
        Me.Controls.Add(Me.lblNombre)
        Me.Controls.Add(Me.txtNombre)
        Me.Controls.Add(Me.lblHabilitacion)
        Me.Controls.Add(Me.txtHabilitacion)
        Me.Controls.Add(Me.lblHoraHabilitacion)
        Me.Controls.Add(Me.txtHoraHabilitacion)
        Me.Controls.Add(Me.lblFactura)
        Me.Controls.Add(Me.txtFactura)
        Me.Controls.Add(Me.lblDescripcion)
        Me.Controls.Add(Me.txtDescripcion)
        Me.Controls.Add(Me.lblDetalle)
        Me.Controls.Add(Me.txtDetalle)
        Me.Controls.Add(Me.lblTareas)
        Me.Controls.Add(Me.txtTareas)
        Me.Controls.Add(Me.lblPaste)
        Me.Controls.Add(Me.txtPaste)
        Me.Controls.Add(Me.lblTieneActa)
        Me.Controls.Add(Me.lblComentarioActa)
        Me.Controls.Add(Me.cmdActa)
        Me.Controls.Add(Me.cmdDescripcion)
        Me.Controls.Add(Me.cmdPaste)
        Me.Name = "frmRemitoPena"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Remito PENA"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblId As System.Windows.Forms.Label
    Friend WithEvents txtId As System.Windows.Forms.TextBox
    Friend WithEvents lblSres As System.Windows.Forms.Label
    Friend WithEvents txtSres As System.Windows.Forms.TextBox
    Friend WithEvents lblFecha As System.Windows.Forms.Label
    Friend WithEvents txtFecha As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblTipo As System.Windows.Forms.Label
    Friend WithEvents cboTipo As System.Windows.Forms.ComboBox
    Friend WithEvents lblDua As System.Windows.Forms.Label
    Friend WithEvents txtDua As System.Windows.Forms.TextBox
    Friend WithEvents lblDomicilio As System.Windows.Forms.Label
    Friend WithEvents txtDomicilio As System.Windows.Forms.TextBox
    Friend WithEvents lblDestino As System.Windows.Forms.Label
    Friend WithEvents txtDestino As System.Windows.Forms.TextBox
    Friend WithEvents lblBultos As System.Windows.Forms.Label
    Friend WithEvents txtBultos As System.Windows.Forms.TextBox
    Friend WithEvents lblUnidades As System.Windows.Forms.Label
    Friend WithEvents txtUnidades As System.Windows.Forms.TextBox
    Friend WithEvents lblValor As System.Windows.Forms.Label
    Friend WithEvents txtValor As System.Windows.Forms.TextBox
    Friend WithEvents lblCont As System.Windows.Forms.Label
    Friend WithEvents txtCont As System.Windows.Forms.TextBox
    Friend WithEvents lblReferencia As System.Windows.Forms.Label
    Friend WithEvents txtReferencia As System.Windows.Forms.TextBox
    Friend WithEvents lblPsto As System.Windows.Forms.Label
    Friend WithEvents txtPsto As System.Windows.Forms.TextBox
    Friend WithEvents lblHoraEntrada As System.Windows.Forms.Label
    Friend WithEvents txtHoraEntrada As System.Windows.Forms.TextBox
    Friend WithEvents lblHoraSalida As System.Windows.Forms.Label
    Friend WithEvents txtHoraSalida As System.Windows.Forms.TextBox
    Friend WithEvents lblPersonalCarga As System.Windows.Forms.Label
    Friend WithEvents txtPersonalCarga As System.Windows.Forms.TextBox
    Friend WithEvents lblPersonalPiso As System.Windows.Forms.Label
    Friend WithEvents txtPersonalPiso As System.Windows.Forms.TextBox
    Friend WithEvents lblTrasbordo As System.Windows.Forms.Label
    Friend WithEvents txtTrasbordo As System.Windows.Forms.TextBox
    Friend WithEvents lblElevador As System.Windows.Forms.Label
    Friend WithEvents txtElevador As System.Windows.Forms.TextBox
    Friend WithEvents lblTiempoCarga As System.Windows.Forms.Label
    Friend WithEvents txtTiempoCarga As System.Windows.Forms.TextBox
    Friend WithEvents lblHorasTrabajadas As System.Windows.Forms.Label
    Friend WithEvents txtHorasTrabajadas As System.Windows.Forms.TextBox
    Friend WithEvents lblPersonal As System.Windows.Forms.Label
    Friend WithEvents txtPersonal As System.Windows.Forms.TextBox
    Friend WithEvents lblMateriales As System.Windows.Forms.Label
    Friend WithEvents txtMateriales As System.Windows.Forms.TextBox
    Friend WithEvents lblTransporte As System.Windows.Forms.Label
    Friend WithEvents txtTransporte As System.Windows.Forms.TextBox
    Friend WithEvents lblMatricula As System.Windows.Forms.Label
    Friend WithEvents txtMatricula As System.Windows.Forms.TextBox
    Friend WithEvents lblRemolque As System.Windows.Forms.Label
    Friend WithEvents txtRemolque As System.Windows.Forms.TextBox
    Friend WithEvents lblNombre As System.Windows.Forms.Label
    Friend WithEvents txtNombre As System.Windows.Forms.TextBox
    Friend WithEvents lblHabilitacion As System.Windows.Forms.Label
    Friend WithEvents txtHabilitacion As System.Windows.Forms.TextBox
    Friend WithEvents lblHoraHabilitacion As System.Windows.Forms.Label
    Friend WithEvents txtHoraHabilitacion As System.Windows.Forms.TextBox
    Friend WithEvents lblFactura As System.Windows.Forms.Label
    Friend WithEvents txtFactura As System.Windows.Forms.TextBox
    Friend WithEvents lblDescripcion As System.Windows.Forms.Label
    Friend WithEvents txtDescripcion As System.Windows.Forms.TextBox
    Friend WithEvents lblDetalle As System.Windows.Forms.Label
    Friend WithEvents txtDetalle As System.Windows.Forms.TextBox
    Friend WithEvents lblTareas As System.Windows.Forms.Label
    Friend WithEvents txtTareas As System.Windows.Forms.TextBox
    Friend WithEvents lblPaste As System.Windows.Forms.Label
    Friend WithEvents txtPaste As System.Windows.Forms.TextBox
    Friend WithEvents lblTieneActa As System.Windows.Forms.Label
    Friend WithEvents lblComentarioActa As System.Windows.Forms.Label
    Friend WithEvents cmdActa As System.Windows.Forms.Button
    Friend WithEvents cmdDescripcion As System.Windows.Forms.Button
    Friend WithEvents cmdPaste As System.Windows.Forms.Button
End Class
