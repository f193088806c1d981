Public Class frmActa
    Private Sub txtGenerar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGenerar.Click
        Cursor.Current = Cursors.WaitCursor
        Dim rem0 As Remito
        ' Any value other than "DALROZA" uses the Pena note system.
        If sistemaRemito = "DALROZA" Then

            frmRemito.lblComentarioActa.Text = txtTexto.Text

            Dim n As New pRemito
            rem0 = n.obtenerRemitoPorId(frmRemito.txtId.Text, False)
            ' modificarRemito and the PDF find the note by Numero.
            rem0.Numero = frmRemito.txtId.Text
            rem0.ComentarioActa = txtTexto.Text
            n.modificarRemito(rem0)
            ' Refreshed after the save so the list shows the new comment.
            frmListaRemitos.traerDatos()
            frmRemito.lblTieneActa.Visible = True
        Else
            frmRemitoPena.lblComentarioActa.Text = txtTexto.Text
            Dim rem1 As New pRemitoPena

            rem0 = rem1.obtenerRemitoPorId(frmRemitoPena.txtId.Text)

            rem0.ComentarioActa = txtTexto.Text
            rem1.modificarRemito(rem0)

            ' Set after the save, so the id reaches only the PDF and is not stored as the note
            ' number.
            rem0.Numero = frmRemitoPena.txtId.Text
            frmListaRemitosPena.traerDatos()
            frmRemitoPena.lblTieneActa.Visible = True
        End If

        Dim u As New Utilidades

        u.crearPDFActa(rem0)
        Me.Close()

    End Sub

    ''' <summary>
    ''' Starts from the open note's comment, so reopening edits the saved text.
    ''' </summary>
    Private Sub frmActa_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If sistemaRemito = "DALROZA" Then
            txtTexto.Text = frmRemito.lblComentarioActa.Text
        Else
            txtTexto.Text = frmRemitoPena.lblComentarioActa.Text
        End If
    End Sub
End Class
