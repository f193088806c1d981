<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAdjuntarCostoPena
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAdjuntarCostoPena))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.label3 = New System.Windows.Forms.Label()
        Me.chkPendientesEnviar = New System.Windows.Forms.CheckBox()
        Me.pctEnviado = New System.Windows.Forms.PictureBox()
        Me.lblCte = New System.Windows.Forms.Label()
        Me.cmdActualizar = New System.Windows.Forms.Button()
        Me.cmdVerRto = New System.Windows.Forms.Button()
        Me.button1 = New System.Windows.Forms.Button()
        Me.cmdGenerar = New System.Windows.Forms.Button()
        Me.lstCostosElegidos = New System.Windows.Forms.DataGridView()
        Me.idCosto = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Código = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Documento = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Monto = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Monto_Real = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.idC = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.COMENTARIO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cboRemito = New System.Windows.Forms.ComboBox()
        Me.label1 = New System.Windows.Forms.Label()
        Me.groupBox1 = New System.Windows.Forms.GroupBox()
        Me.txtCodigoCosto = New System.Windows.Forms.TextBox()
        Me.label2 = New System.Windows.Forms.Label()
        Me.lstLista = New System.Windows.Forms.ListView()
        CType(Me.pctEnviado, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lstCostosElegidos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.groupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'label3
        '
        Me.label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label3.Location = New System.Drawing.Point(368, 52)
        Me.label3.Name = "label3"
        Me.label3.Size = New System.Drawing.Size(66, 23)
        Me.label3.TabIndex = 45
        Me.label3.Text = "CLIENTE: "
        '
        'chkPendientesEnviar
        '
        Me.chkPendientesEnviar.Location = New System.Drawing.Point(82, 16)
        Me.chkPendientesEnviar.Name = "chkPendientesEnviar"
        Me.chkPendientesEnviar.Size = New System.Drawing.Size(201, 24)
        Me.chkPendientesEnviar.TabIndex = 44
        Me.chkPendientesEnviar.Text = "SOLO PENDIENTES DE ENVIAR"
        Me.chkPendientesEnviar.UseVisualStyleBackColor = True
        '
        'pctEnviado
        '
        Me.pctEnviado.BackgroundImage = CType(resources.GetObject("pctEnviado.BackgroundImage"), System.Drawing.Image)
        Me.pctEnviado.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.pctEnviado.Location = New System.Drawing.Point(303, 46)
        Me.pctEnviado.Name = "pctEnviado"
        Me.pctEnviado.Size = New System.Drawing.Size(59, 42)
        Me.pctEnviado.TabIndex = 43
        Me.pctEnviado.TabStop = False
        Me.pctEnviado.Visible = False
        '
        'lblCte
        '
        Me.lblCte.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCte.Location = New System.Drawing.Point(440, 51)
        Me.lblCte.Name = "lblCte"
        Me.lblCte.Size = New System.Drawing.Size(238, 23)
        Me.lblCte.TabIndex = 42
        Me.lblCte.Text = "_"
        '
        'cmdActualizar
        '
        Me.cmdActualizar.BackColor = System.Drawing.Color.White
        Me.cmdActualizar.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.cmdActualizar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdActualizar.Location = New System.Drawing.Point(240, 463)
        Me.cmdActualizar.Name = "cmdActualizar"
        Me.cmdActualizar.Size = New System.Drawing.Size(172, 43)
        Me.cmdActualizar.TabIndex = 41
        Me.cmdActualizar.Text = "GUARDAR / ACTUALIZAR"
        Me.cmdActualizar.UseVisualStyleBackColor = False
        '
        'cmdVerRto
        '
        Me.cmdVerRto.BackColor = System.Drawing.Color.White
        Me.cmdVerRto.BackgroundImage = CType(resources.GetObject("cmdVerRto.BackgroundImage"), System.Drawing.Image)
        Me.cmdVerRto.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.cmdVerRto.Location = New System.Drawing.Point(249, 46)
        Me.cmdVerRto.Name = "cmdVerRto"
        Me.cmdVerRto.Size = New System.Drawing.Size(48, 28)
        Me.cmdVerRto.TabIndex = 40
        Me.cmdVerRto.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdVerRto.UseVisualStyleBackColor = False
        '
        'button1
        '
        Me.button1.BackColor = System.Drawing.Color.White
        Me.button1.BackgroundImage = CType(resources.GetObject("button1.BackgroundImage"), System.Drawing.Image)
        Me.button1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.button1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.button1.Location = New System.Drawing.Point(451, 377)
        Me.button1.Name = "button1"
        Me.button1.Size = New System.Drawing.Size(141, 43)
        Me.button1.TabIndex = 38
        Me.button1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.button1.UseVisualStyleBackColor = False
        '
        'cmdGenerar
        '
        Me.cmdGenerar.BackColor = System.Drawing.Color.White
        Me.cmdGenerar.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.cmdGenerar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdGenerar.Location = New System.Drawing.Point(34, 463)
        Me.cmdGenerar.Name = "cmdGenerar"
        Me.cmdGenerar.Size = New System.Drawing.Size(172, 43)
        Me.cmdGenerar.TabIndex = 37
        Me.cmdGenerar.Text = "ENVIAR ORDEN DE FACTURACION"
        Me.cmdGenerar.UseVisualStyleBackColor = False
        '
        'lstCostosElegidos
        '
        Me.lstCostosElegidos.AllowUserToAddRows = False
        Me.lstCostosElegidos.AllowUserToDeleteRows = False
        Me.lstCostosElegidos.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.lstCostosElegidos.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.idCosto, Me.Código, Me.Documento, Me.Monto, Me.Monto_Real, Me.idC, Me.COMENTARIO})
        Me.lstCostosElegidos.Location = New System.Drawing.Point(451, 82)
        Me.lstCostosElegidos.Name = "lstCostosElegidos"
        Me.lstCostosElegidos.Size = New System.Drawing.Size(553, 289)
        Me.lstCostosElegidos.TabIndex = 36
        '
        'idCosto
        '
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.Gray
        Me.idCosto.DefaultCellStyle = DataGridViewCellStyle1
        Me.idCosto.HeaderText = "id"
        Me.idCosto.MinimumWidth = 2
        Me.idCosto.Name = "idCosto"
        Me.idCosto.ReadOnly = True
        Me.idCosto.Width = 2
        '
        'Código
        '
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.Gray
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.White
        Me.Código.DefaultCellStyle = DataGridViewCellStyle2
        Me.Código.HeaderText = "CÓDIGO"
        Me.Código.Name = "Código"
        Me.Código.ReadOnly = True
        Me.Código.Width = 80
        '
        'Documento
        '
        DataGridViewCellStyle3.ForeColor = System.Drawing.Color.Gray
        Me.Documento.DefaultCellStyle = DataGridViewCellStyle3
        Me.Documento.FillWeight = 350.0!
        Me.Documento.HeaderText = "COSTO"
        Me.Documento.Name = "Documento"
        Me.Documento.ReadOnly = True
        '
        'Monto
        '
        DataGridViewCellStyle4.ForeColor = System.Drawing.Color.Gray
        Me.Monto.DefaultCellStyle = DataGridViewCellStyle4
        Me.Monto.HeaderText = "MONTO SUGERIDO"
        Me.Monto.Name = "Monto"
        Me.Monto.ReadOnly = True
        Me.Monto.Width = 90
        '
        'Monto_Real
        '
        Me.Monto_Real.HeaderText = "MONTO REAL"
        Me.Monto_Real.Name = "Monto_Real"
        Me.Monto_Real.Width = 90
        '
        'idC
        '
        DataGridViewCellStyle5.ForeColor = System.Drawing.Color.Gray
        Me.idC.DefaultCellStyle = DataGridViewCellStyle5
        Me.idC.HeaderText = "idC"
        Me.idC.MinimumWidth = 50
        Me.idC.Name = "idC"
        Me.idC.ReadOnly = True
        Me.idC.Visible = False
        Me.idC.Width = 50
        '
        'COMENTARIO
        '
        Me.COMENTARIO.HeaderText = "COMENTARIO"
        Me.COMENTARIO.Name = "COMENTARIO"
        Me.COMENTARIO.Width = 150
        '
        'cboRemito
        '
        Me.cboRemito.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.cboRemito.BackColor = System.Drawing.SystemColors.Info
        Me.cboRemito.FormattingEnabled = True
        Me.cboRemito.Location = New System.Drawing.Point(82, 54)
        Me.cboRemito.Name = "cboRemito"
        Me.cboRemito.Size = New System.Drawing.Size(161, 21)
        Me.cboRemito.TabIndex = 34
        '
        'label1
        '
        Me.label1.Location = New System.Drawing.Point(14, 57)
        Me.label1.Name = "label1"
        Me.label1.Size = New System.Drawing.Size(62, 23)
        Me.label1.TabIndex = 35
        Me.label1.Text = "REMITO:"
        '
        'groupBox1
        '
        Me.groupBox1.Controls.Add(Me.txtCodigoCosto)
        Me.groupBox1.Controls.Add(Me.label2)
        Me.groupBox1.Controls.Add(Me.lstLista)
        Me.groupBox1.Location = New System.Drawing.Point(14, 83)
        Me.groupBox1.Name = "groupBox1"
        Me.groupBox1.Size = New System.Drawing.Size(410, 374)
        Me.groupBox1.TabIndex = 39
        Me.groupBox1.TabStop = False
        Me.groupBox1.Text = "COSTOS:"
        '
        'txtCodigoCosto
        '
        Me.txtCodigoCosto.Enabled = False
        Me.txtCodigoCosto.Location = New System.Drawing.Point(92, 28)
        Me.txtCodigoCosto.Name = "txtCodigoCosto"
        Me.txtCodigoCosto.Size = New System.Drawing.Size(137, 20)
        Me.txtCodigoCosto.TabIndex = 17
        '
        'label2
        '
        Me.label2.Location = New System.Drawing.Point(20, 31)
        Me.label2.Name = "label2"
        Me.label2.Size = New System.Drawing.Size(100, 23)
        Me.label2.TabIndex = 16
        Me.label2.Text = "CODIGO:"
        '
        'lstLista
        '
        Me.lstLista.Enabled = False
        Me.lstLista.HideSelection = False
        Me.lstLista.Location = New System.Drawing.Point(20, 69)
        Me.lstLista.Name = "lstLista"
        Me.lstLista.Size = New System.Drawing.Size(378, 289)
        Me.lstLista.TabIndex = 15
        Me.lstLista.UseCompatibleStateImageBehavior = False
        '
        'frmAdjuntarCostoPena
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1051, 537)
        Me.Controls.Add(Me.label3)
        Me.Controls.Add(Me.chkPendientesEnviar)
        Me.Controls.Add(Me.pctEnviado)
        Me.Controls.Add(Me.lblCte)
        Me.Controls.Add(Me.cmdActualizar)
        Me.Controls.Add(Me.cmdVerRto)
        Me.Controls.Add(Me.button1)
        Me.Controls.Add(Me.cmdGenerar)
        Me.Controls.Add(Me.lstCostosElegidos)
        Me.Controls.Add(Me.cboRemito)
        Me.Controls.Add(Me.label1)
        Me.Controls.Add(Me.groupBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmAdjuntarCostoPena"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Adjuntar Costo"
        CType(Me.pctEnviado, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lstCostosElegidos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.groupBox1.ResumeLayout(False)
        Me.groupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents label3 As System.Windows.Forms.Label
    Private WithEvents chkPendientesEnviar As System.Windows.Forms.CheckBox
    Private WithEvents pctEnviado As System.Windows.Forms.PictureBox
    Private WithEvents lblCte As System.Windows.Forms.Label
    Private WithEvents cmdActualizar As System.Windows.Forms.Button
    Private WithEvents cmdVerRto As System.Windows.Forms.Button
    Private WithEvents button1 As System.Windows.Forms.Button
    Private WithEvents cmdGenerar As System.Windows.Forms.Button
    Private WithEvents lstCostosElegidos As System.Windows.Forms.DataGridView
    Private WithEvents idCosto As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents Código As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents Documento As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents Monto As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents Monto_Real As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents idC As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents COMENTARIO As System.Windows.Forms.DataGridViewTextBoxColumn
    Public WithEvents cboRemito As System.Windows.Forms.ComboBox
    Private WithEvents label1 As System.Windows.Forms.Label
    Private WithEvents groupBox1 As System.Windows.Forms.GroupBox
    Private WithEvents txtCodigoCosto As System.Windows.Forms.TextBox
    Private WithEvents label2 As System.Windows.Forms.Label
    Private WithEvents lstLista As System.Windows.Forms.ListView
End Class
