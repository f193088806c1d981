<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCosto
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCosto))
        Me.label1 = New System.Windows.Forms.Label()
        Me.txtDescripcion = New System.Windows.Forms.TextBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.lstLista = New System.Windows.Forms.ListView()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtBuscar = New System.Windows.Forms.TextBox()
        Me.cmdBuscar = New System.Windows.Forms.Button()
        Me.cmdEliminar = New System.Windows.Forms.Button()
        Me.cmdIngresar = New System.Windows.Forms.Button()
        Me.txtMonto = New System.Windows.Forms.TextBox()
        Me.label2 = New System.Windows.Forms.Label()
        Me.txtCodigo = New System.Windows.Forms.TextBox()
        Me.label3 = New System.Windows.Forms.Label()
        Me.button1 = New System.Windows.Forms.Button()
        Me.label4 = New System.Windows.Forms.Label()
        Me.txtOrdinal = New System.Windows.Forms.TextBox()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'label1
        '
        Me.label1.Location = New System.Drawing.Point(24, 15)
        Me.label1.Name = "label1"
        Me.label1.Size = New System.Drawing.Size(100, 23)
        Me.label1.TabIndex = 0
        Me.label1.Text = "Descripción: "
        '
        'txtDescripcion
        '
        Me.txtDescripcion.BackColor = System.Drawing.SystemColors.Info
        Me.txtDescripcion.Location = New System.Drawing.Point(99, 12)
        Me.txtDescripcion.Name = "txtDescripcion"
        Me.txtDescripcion.Size = New System.Drawing.Size(356, 20)
        Me.txtDescripcion.TabIndex = 1
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox2.Controls.Add(Me.lstLista)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.txtBuscar)
        Me.GroupBox2.Controls.Add(Me.cmdBuscar)
        Me.GroupBox2.Controls.Add(Me.cmdEliminar)
        Me.GroupBox2.Location = New System.Drawing.Point(24, 153)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(610, 449)
        Me.GroupBox2.TabIndex = 54
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Costos"
        '
        'lstLista
        '
        Me.lstLista.HideSelection = False
        Me.lstLista.Location = New System.Drawing.Point(11, 93)
        Me.lstLista.Name = "lstLista"
        Me.lstLista.Size = New System.Drawing.Size(571, 332)
        Me.lstLista.TabIndex = 30
        Me.lstLista.UseCompatibleStateImageBehavior = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(11, 36)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(66, 13)
        Me.Label7.TabIndex = 18
        Me.Label7.Text = "Descripción:"
        '
        'txtBuscar
        '
        Me.txtBuscar.BackColor = System.Drawing.SystemColors.Info
        Me.txtBuscar.Location = New System.Drawing.Point(83, 33)
        Me.txtBuscar.Name = "txtBuscar"
        Me.txtBuscar.Size = New System.Drawing.Size(152, 20)
        Me.txtBuscar.TabIndex = 20
        '
        'cmdBuscar
        '
        Me.cmdBuscar.BackgroundImage = CType(resources.GetObject("cmdBuscar.BackgroundImage"), System.Drawing.Image)
        Me.cmdBuscar.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.cmdBuscar.Location = New System.Drawing.Point(260, 25)
        Me.cmdBuscar.Name = "cmdBuscar"
        Me.cmdBuscar.Size = New System.Drawing.Size(111, 34)
        Me.cmdBuscar.TabIndex = 25
        Me.cmdBuscar.Text = "Buscar"
        Me.cmdBuscar.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdBuscar.UseVisualStyleBackColor = True
        '
        'cmdEliminar
        '
        Me.cmdEliminar.BackgroundImage = CType(resources.GetObject("cmdEliminar.BackgroundImage"), System.Drawing.Image)
        Me.cmdEliminar.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.cmdEliminar.Location = New System.Drawing.Point(9, 452)
        Me.cmdEliminar.Name = "cmdEliminar"
        Me.cmdEliminar.Size = New System.Drawing.Size(114, 32)
        Me.cmdEliminar.TabIndex = 35
        Me.cmdEliminar.Text = "Eliminar"
        Me.cmdEliminar.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdEliminar.UseVisualStyleBackColor = True
        '
        'cmdIngresar
        '
        Me.cmdIngresar.BackgroundImage = CType(resources.GetObject("cmdIngresar.BackgroundImage"), System.Drawing.Image)
        Me.cmdIngresar.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.cmdIngresar.Location = New System.Drawing.Point(99, 119)
        Me.cmdIngresar.Name = "cmdIngresar"
        Me.cmdIngresar.Size = New System.Drawing.Size(132, 28)
        Me.cmdIngresar.TabIndex = 10
        Me.cmdIngresar.Text = "Guardar"
        Me.cmdIngresar.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdIngresar.UseVisualStyleBackColor = True
        '
        'txtMonto
        '
        Me.txtMonto.BackColor = System.Drawing.SystemColors.Info
        Me.txtMonto.Location = New System.Drawing.Point(99, 38)
        Me.txtMonto.Name = "txtMonto"
        Me.txtMonto.Size = New System.Drawing.Size(356, 20)
        Me.txtMonto.TabIndex = 5
        '
        'label2
        '
        Me.label2.Location = New System.Drawing.Point(24, 41)
        Me.label2.Name = "label2"
        Me.label2.Size = New System.Drawing.Size(100, 23)
        Me.label2.TabIndex = 56
        Me.label2.Text = "Monto: "
        '
        'txtCodigo
        '
        Me.txtCodigo.BackColor = System.Drawing.SystemColors.Info
        Me.txtCodigo.Location = New System.Drawing.Point(99, 67)
        Me.txtCodigo.Name = "txtCodigo"
        Me.txtCodigo.Size = New System.Drawing.Size(356, 20)
        Me.txtCodigo.TabIndex = 6
        '
        'label3
        '
        Me.label3.Location = New System.Drawing.Point(24, 70)
        Me.label3.Name = "label3"
        Me.label3.Size = New System.Drawing.Size(100, 23)
        Me.label3.TabIndex = 58
        Me.label3.Text = "Código: "
        '
        'button1
        '
        Me.button1.BackgroundImage = CType(resources.GetObject("button1.BackgroundImage"), System.Drawing.Image)
        Me.button1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.button1.Location = New System.Drawing.Point(24, 610)
        Me.button1.Name = "button1"
        Me.button1.Size = New System.Drawing.Size(123, 42)
        Me.button1.TabIndex = 59
        Me.button1.Text = "ELIMINAR"
        Me.button1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.button1.UseVisualStyleBackColor = True
        '
        'label4
        '
        Me.label4.Location = New System.Drawing.Point(24, 96)
        Me.label4.Name = "label4"
        Me.label4.Size = New System.Drawing.Size(100, 23)
        Me.label4.TabIndex = 61
        Me.label4.Text = "Ordinal: "
        '
        'txtOrdinal
        '
        Me.txtOrdinal.BackColor = System.Drawing.SystemColors.Info
        Me.txtOrdinal.Location = New System.Drawing.Point(99, 93)
        Me.txtOrdinal.Name = "txtOrdinal"
        Me.txtOrdinal.Size = New System.Drawing.Size(356, 20)
        Me.txtOrdinal.TabIndex = 7
        '
        'frmCosto
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(663, 670)
        Me.Controls.Add(Me.txtOrdinal)
        Me.Controls.Add(Me.label4)
        Me.Controls.Add(Me.button1)
        Me.Controls.Add(Me.txtCodigo)
        Me.Controls.Add(Me.label3)
        Me.Controls.Add(Me.txtMonto)
        Me.Controls.Add(Me.label2)
        Me.Controls.Add(Me.cmdIngresar)
        Me.Controls.Add(Me.txtDescripcion)
        Me.Controls.Add(Me.label1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmCosto"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Costos"
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents txtOrdinal As System.Windows.Forms.TextBox
    Private label4 As System.Windows.Forms.Label
    Private WithEvents button1 As System.Windows.Forms.Button
    Private label3 As System.Windows.Forms.Label
    Private WithEvents txtCodigo As System.Windows.Forms.TextBox
    Private label2 As System.Windows.Forms.Label
    Private WithEvents txtMonto As System.Windows.Forms.TextBox
    Friend WithEvents cmdIngresar As System.Windows.Forms.Button
    Friend WithEvents cmdEliminar As System.Windows.Forms.Button
    Friend WithEvents cmdBuscar As System.Windows.Forms.Button
    Friend WithEvents txtBuscar As System.Windows.Forms.TextBox
    Friend Label7 As System.Windows.Forms.Label
    Friend WithEvents lstLista As System.Windows.Forms.ListView
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Private WithEvents txtDescripcion As System.Windows.Forms.TextBox
    Private label1 As System.Windows.Forms.Label
End Class
