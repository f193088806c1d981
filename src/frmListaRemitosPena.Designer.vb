<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmListaRemitosPena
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
        Me.lstLista = New System.Windows.Forms.ListView()
        Me.SuspendLayout()
        '
        'lstLista
        '
        Me.lstLista.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstLista.FullRowSelect = True
        Me.lstLista.GridLines = True
        Me.lstLista.View = System.Windows.Forms.View.Details
        Me.lstLista.Location = New System.Drawing.Point(0, 0)
        Me.lstLista.Name = "lstLista"
        Me.lstLista.Size = New System.Drawing.Size(900, 500)
        Me.lstLista.TabIndex = 0
        '
        'frmListaRemitosPena
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(900, 500)
        Me.Controls.Add(Me.lstLista)
        Me.Name = "frmListaRemitosPena"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Remitos PENA"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents lstLista As System.Windows.Forms.ListView
End Class
