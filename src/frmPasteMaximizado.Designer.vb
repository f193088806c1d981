<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPasteMaximizado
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPasteMaximizado))
        Me.cmdImprPaste = New System.Windows.Forms.Button()
        Me.txtPasteMaximizado = New System.Windows.Forms.RichTextBox()
        Me.printDocument1 = New System.Drawing.Printing.PrintDocument()
        Me.SuspendLayout()
        '
        'cmdImprPaste
        '
        Me.cmdImprPaste.BackgroundImage = CType(resources.GetObject("cmdImprPaste.BackgroundImage"), System.Drawing.Image)
        Me.cmdImprPaste.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.cmdImprPaste.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdImprPaste.Location = New System.Drawing.Point(434, 538)
        Me.cmdImprPaste.Name = "cmdImprPaste"
        Me.cmdImprPaste.Size = New System.Drawing.Size(134, 26)
        Me.cmdImprPaste.TabIndex = 80
        Me.cmdImprPaste.UseVisualStyleBackColor = True
        '
        'txtPasteMaximizado
        '
        Me.txtPasteMaximizado.Location = New System.Drawing.Point(26, 43)
        Me.txtPasteMaximizado.Name = "txtPasteMaximizado"
        Me.txtPasteMaximizado.Size = New System.Drawing.Size(942, 489)
        Me.txtPasteMaximizado.TabIndex = 79
        Me.txtPasteMaximizado.Text = ""
        '
        'frmPasteMaximizado
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1014, 601)
        Me.Controls.Add(Me.cmdImprPaste)
        Me.Controls.Add(Me.txtPasteMaximizado)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmPasteMaximizado"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Pedido"
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents cmdImprPaste As System.Windows.Forms.Button
    Private WithEvents txtPasteMaximizado As System.Windows.Forms.RichTextBox
    Private WithEvents printDocument1 As System.Drawing.Printing.PrintDocument
End Class
