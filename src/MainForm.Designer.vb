<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainForm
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
        Me.cmdClientes = New System.Windows.Forms.Button()
        Me.cmdCostos = New System.Windows.Forms.Button()
        Me.cmdAdjuntarCostos = New System.Windows.Forms.Button()
        Me.cmdRemitos = New System.Windows.Forms.Button()
        Me.cmdPendientes = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'cmdClientes
        '
        Me.cmdClientes.Location = New System.Drawing.Point(30, 12)
        Me.cmdClientes.Name = "cmdClientes"
        Me.cmdClientes.Size = New System.Drawing.Size(200, 35)
        Me.cmdClientes.TabIndex = 0
        Me.cmdClientes.Text = "Clientes"
        Me.cmdClientes.UseVisualStyleBackColor = True
        '
        'cmdCostos
        '
        Me.cmdCostos.Location = New System.Drawing.Point(30, 57)
        Me.cmdCostos.Name = "cmdCostos"
        Me.cmdCostos.Size = New System.Drawing.Size(200, 35)
        Me.cmdCostos.TabIndex = 1
        Me.cmdCostos.Text = "Costos"
        Me.cmdCostos.UseVisualStyleBackColor = True
        '
        'cmdAdjuntarCostos
        '
        Me.cmdAdjuntarCostos.Location = New System.Drawing.Point(30, 102)
        Me.cmdAdjuntarCostos.Name = "cmdAdjuntarCostos"
        Me.cmdAdjuntarCostos.Size = New System.Drawing.Size(200, 35)
        Me.cmdAdjuntarCostos.TabIndex = 2
        Me.cmdAdjuntarCostos.Text = "Adjuntar costos"
        Me.cmdAdjuntarCostos.UseVisualStyleBackColor = True
        '
        'cmdRemitos
        '
        Me.cmdRemitos.Location = New System.Drawing.Point(30, 147)
        Me.cmdRemitos.Name = "cmdRemitos"
        Me.cmdRemitos.Size = New System.Drawing.Size(200, 35)
        Me.cmdRemitos.TabIndex = 3
        Me.cmdRemitos.Text = "Remitos"
        Me.cmdRemitos.UseVisualStyleBackColor = True
        '
        'cmdPendientes
        '
        Me.cmdPendientes.Location = New System.Drawing.Point(30, 192)
        Me.cmdPendientes.Name = "cmdPendientes"
        Me.cmdPendientes.Size = New System.Drawing.Size(200, 35)
        Me.cmdPendientes.TabIndex = 4
        Me.cmdPendientes.Text = "Pendientes de facturación"
        Me.cmdPendientes.UseVisualStyleBackColor = True
        '
        'MainForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(260, 237)
        Me.Controls.Add(Me.cmdClientes)
        Me.Controls.Add(Me.cmdCostos)
        Me.Controls.Add(Me.cmdAdjuntarCostos)
        Me.Controls.Add(Me.cmdRemitos)
        Me.Controls.Add(Me.cmdPendientes)
        Me.Name = "MainForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "IxraTec"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents cmdClientes As System.Windows.Forms.Button
    Friend WithEvents cmdCostos As System.Windows.Forms.Button
    Friend WithEvents cmdAdjuntarCostos As System.Windows.Forms.Button
    Friend WithEvents cmdRemitos As System.Windows.Forms.Button
    Friend WithEvents cmdPendientes As System.Windows.Forms.Button
End Class
