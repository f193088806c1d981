<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAdjuntarCosto
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If components IsNot Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAdjuntarCosto))
        Me.label1 = New System.Windows.Forms.Label()
        Me.cboRemito = New System.Windows.Forms.ComboBox()
        Me.lstLista = New System.Windows.Forms.ListView()
        Me.lstCostosElegidos = New System.Windows.Forms.DataGridView()
        Me.idCosto = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Código = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Documento = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Monto = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Monto_Real = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.idC = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.COMENTARIO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cmdGenerar = New System.Windows.Forms.Button()
        Me.button1 = New System.Windows.Forms.Button()
        Me.groupBox1 = New System.Windows.Forms.GroupBox()
        Me.txtCodigoCosto = New System.Windows.Forms.TextBox()
        Me.label2 = New System.Windows.Forms.Label()
        Me.cmdVerRto = New System.Windows.Forms.Button()
        Me.cmdActualizar = New System.Windows.Forms.Button()
        Me.lblCte = New System.Windows.Forms.Label()
        Me.pctEnviado = New System.Windows.Forms.PictureBox()
        Me.chkPendientesEnviar = New System.Windows.Forms.CheckBox()
        Me.label3 = New System.Windows.Forms.Label()
        CType(Me.lstCostosElegidos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.groupBox1.SuspendLayout()
        CType(Me.pctEnviado, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'label1
        '
        Me.label1.Location = New System.Drawing.Point(14, 59)
        Me.label1.Name = "label1"
        Me.label1.Size = New System.Drawing.Size(62, 23)
        Me.label1.TabIndex = 0
        Me.label1.Text = "REMITO:"
        '
        'cboRemito
        '
        Me.cboRemito.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.cboRemito.BackColor = System.Drawing.SystemColors.Info
        Me.cboRemito.FormattingEnabled = True
        Me.cboRemito.Location = New System.Drawing.Point(82, 56)
        Me.cboRemito.Name = "cboRemito"
        Me.cboRemito.Size = New System.Drawing.Size(161, 21)
        Me.cboRemito.TabIndex = 0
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
        'lstCostosElegidos
        '
        Me.lstCostosElegidos.AllowUserToAddRows = False
        Me.lstCostosElegidos.AllowUserToDeleteRows = False
        Me.lstCostosElegidos.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.lstCostosElegidos.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.idCosto, Me.Código, Me.Documento, Me.Monto, Me.Monto_Real, Me.idC, Me.COMENTARIO})
        Me.lstCostosElegidos.Location = New System.Drawing.Point(451, 84)
        Me.lstCostosElegidos.Name = "lstCostosElegidos"
        Me.lstCostosElegidos.Size = New System.Drawing.Size(553, 289)
        Me.lstCostosElegidos.TabIndex = 20
        '
        'idCosto
        '
        DataGridViewCellStyle9.ForeColor = System.Drawing.Color.Gray
        Me.idCosto.DefaultCellStyle = DataGridViewCellStyle9
        Me.idCosto.HeaderText = "id"
        Me.idCosto.MinimumWidth = 2
        Me.idCosto.Name = "idCosto"
        Me.idCosto.ReadOnly = True
        Me.idCosto.Width = 2
        '
        'Código
        '
        DataGridViewCellStyle10.ForeColor = System.Drawing.Color.Gray
        DataGridViewCellStyle10.SelectionBackColor = System.Drawing.Color.White
        Me.Código.DefaultCellStyle = DataGridViewCellStyle10
        Me.Código.HeaderText = "CÓDIGO"
        Me.Código.Name = "Código"
        Me.Código.ReadOnly = True
        Me.Código.Width = 80
        '
        'Documento
        '
        DataGridViewCellStyle11.ForeColor = System.Drawing.Color.Gray
        Me.Documento.DefaultCellStyle = DataGridViewCellStyle11
        Me.Documento.FillWeight = 350.0!
        Me.Documento.HeaderText = "COSTO"
        Me.Documento.Name = "Documento"
        Me.Documento.ReadOnly = True
        '
        'Monto
        '
        DataGridViewCellStyle12.ForeColor = System.Drawing.Color.Gray
        Me.Monto.DefaultCellStyle = DataGridViewCellStyle12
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
        DataGridViewCellStyle13.ForeColor = System.Drawing.Color.Gray
        Me.idC.DefaultCellStyle = DataGridViewCellStyle13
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
        'cmdGenerar
        '
        Me.cmdGenerar.BackColor = System.Drawing.Color.White
        Me.cmdGenerar.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.cmdGenerar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdGenerar.Location = New System.Drawing.Point(34, 465)
        Me.cmdGenerar.Name = "cmdGenerar"
        Me.cmdGenerar.Size = New System.Drawing.Size(172, 43)
        Me.cmdGenerar.TabIndex = 25
        Me.cmdGenerar.Text = "ENVIAR ORDEN DE FACTURACION"
        Me.cmdGenerar.UseVisualStyleBackColor = False
        '
        'button1
        '
        Me.button1.BackColor = System.Drawing.Color.White
        Me.button1.BackgroundImage = CType(resources.GetObject("button1.BackgroundImage"), System.Drawing.Image)
        Me.button1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.button1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.button1.Location = New System.Drawing.Point(451, 379)
        Me.button1.Name = "button1"
        Me.button1.Size = New System.Drawing.Size(141, 43)
        Me.button1.TabIndex = 26
        Me.button1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.button1.UseVisualStyleBackColor = False
        '
        'groupBox1
        '
        Me.groupBox1.Controls.Add(Me.txtCodigoCosto)
        Me.groupBox1.Controls.Add(Me.label2)
        Me.groupBox1.Controls.Add(Me.lstLista)
        Me.groupBox1.Location = New System.Drawing.Point(14, 85)
        Me.groupBox1.Name = "groupBox1"
        Me.groupBox1.Size = New System.Drawing.Size(410, 374)
        Me.groupBox1.TabIndex = 27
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
        'cmdVerRto
        '
        Me.cmdVerRto.BackColor = System.Drawing.Color.White
        Me.cmdVerRto.BackgroundImage = CType(resources.GetObject("cmdVerRto.BackgroundImage"), System.Drawing.Image)
        Me.cmdVerRto.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.cmdVerRto.Location = New System.Drawing.Point(249, 48)
        Me.cmdVerRto.Name = "cmdVerRto"
        Me.cmdVerRto.Size = New System.Drawing.Size(48, 28)
        Me.cmdVerRto.TabIndex = 28
        Me.cmdVerRto.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdVerRto.UseVisualStyleBackColor = False
        '
        'cmdActualizar
        '
        Me.cmdActualizar.BackColor = System.Drawing.Color.White
        Me.cmdActualizar.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.cmdActualizar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdActualizar.Location = New System.Drawing.Point(240, 465)
        Me.cmdActualizar.Name = "cmdActualizar"
        Me.cmdActualizar.Size = New System.Drawing.Size(172, 43)
        Me.cmdActualizar.TabIndex = 29
        Me.cmdActualizar.Text = "GUARDAR / ACTUALIZAR"
        Me.cmdActualizar.UseVisualStyleBackColor = False
        '
        'lblCte
        '
        Me.lblCte.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCte.Location = New System.Drawing.Point(440, 53)
        Me.lblCte.Name = "lblCte"
        Me.lblCte.Size = New System.Drawing.Size(238, 23)
        Me.lblCte.TabIndex = 30
        Me.lblCte.Text = "_"
        '
        'pctEnviado
        '
        Me.pctEnviado.BackgroundImage = CType(resources.GetObject("pctEnviado.BackgroundImage"), System.Drawing.Image)
        Me.pctEnviado.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.pctEnviado.Location = New System.Drawing.Point(303, 48)
        Me.pctEnviado.Name = "pctEnviado"
        Me.pctEnviado.Size = New System.Drawing.Size(59, 42)
        Me.pctEnviado.TabIndex = 31
        Me.pctEnviado.TabStop = False
        Me.pctEnviado.Visible = False
        '
        'chkPendientesEnviar
        '
        Me.chkPendientesEnviar.Location = New System.Drawing.Point(82, 18)
        Me.chkPendientesEnviar.Name = "chkPendientesEnviar"
        Me.chkPendientesEnviar.Size = New System.Drawing.Size(201, 24)
        Me.chkPendientesEnviar.TabIndex = 32
        Me.chkPendientesEnviar.Text = "SOLO PENDIENTES DE ENVIAR"
        Me.chkPendientesEnviar.UseVisualStyleBackColor = True
        '
        'label3
        '
        Me.label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label3.Location = New System.Drawing.Point(368, 54)
        Me.label3.Name = "label3"
        Me.label3.Size = New System.Drawing.Size(66, 23)
        Me.label3.TabIndex = 33
        Me.label3.Text = "CLIENTE: "
        '
        'frmAdjuntarCosto
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1017, 540)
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
        Me.Name = "frmAdjuntarCosto"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Adjuntar Costo"
        CType(Me.lstCostosElegidos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.groupBox1.ResumeLayout(False)
        Me.groupBox1.PerformLayout()
        CType(Me.pctEnviado, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents label3 As System.Windows.Forms.Label
    Private WithEvents chkPendientesEnviar As System.Windows.Forms.CheckBox
    Private WithEvents txtCodigoCosto As System.Windows.Forms.TextBox
    Private WithEvents label2 As System.Windows.Forms.Label
    Private WithEvents pctEnviado As System.Windows.Forms.PictureBox
    Private WithEvents COMENTARIO As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents lblCte As System.Windows.Forms.Label
    Private WithEvents cmdActualizar As System.Windows.Forms.Button
    Private WithEvents idC As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents Monto_Real As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents cmdVerRto As System.Windows.Forms.Button
    Private WithEvents Código As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents groupBox1 As System.Windows.Forms.GroupBox
    Private WithEvents button1 As System.Windows.Forms.Button
    Private WithEvents idCosto As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents Monto As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents cmdGenerar As System.Windows.Forms.Button
    Private WithEvents Documento As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents lstCostosElegidos As System.Windows.Forms.DataGridView
    Private WithEvents lstLista As System.Windows.Forms.ListView
    Public WithEvents cboRemito As System.Windows.Forms.ComboBox
    Private WithEvents label1 As System.Windows.Forms.Label
End Class
