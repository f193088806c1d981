''' <summary>
''' Dialog for editing a record's note. On load it copies the note from the open record form of the
''' active system. Generar saves the text to that record, refreshes the matching list, shows the
''' has-note label, writes a PDF and closes.
''' </summary>
Public Class frmActa
    Private Sub cmdGenerar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGenerar.Click
        Cursor.Current = Cursors.WaitCursor
        Dim remito As Remito
        ' Any value other than "DALROZA" uses the Pena note system.
        If sistemaRemito = "DALROZA" Then

            ' The label is updated before the fetch and save, so it already holds the new text if
            ' either call throws.
            frmRemito.lblComentarioActa.Text = txtTexto.Text

            Dim pRemito As New pRemito
            remito = pRemito.obtenerRemitoPorId(frmRemito.txtId.Text, False)
            ' modificarRemito and the PDF find the note by Numero.
            remito.Numero = frmRemito.txtId.Text
            remito.ComentarioActa = txtTexto.Text
            pRemito.modificarRemito(remito)
            frmListaRemitos.traerDatos()
            frmRemito.lblTieneActa.Visible = True
        Else
            frmRemitoPena.lblComentarioActa.Text = txtTexto.Text
            Dim pRemitoPena As New pRemitoPena

            remito = pRemitoPena.obtenerRemitoPorId(frmRemitoPena.txtId.Text)

            remito.ComentarioActa = txtTexto.Text
            pRemitoPena.modificarRemito(remito)

            ' Numero is set here only after modificarRemito has saved, so only the PDF sees it.
            remito.Numero = frmRemitoPena.txtId.Text
            frmListaRemitosPena.traerDatos()
            frmRemitoPena.lblTieneActa.Visible = True
        End If

        Dim u As New Utilidades

        u.crearPDFActa(remito)
        Me.Close()

    End Sub

    Private Sub frmActa_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If sistemaRemito = "DALROZA" Then
            ' The label kept by Generar lets the dialog reopen with the last saved text.
            txtTexto.Text = frmRemito.lblComentarioActa.Text
        Else
            txtTexto.Text = frmRemitoPena.lblComentarioActa.Text
        End If
    End Sub
End Class
