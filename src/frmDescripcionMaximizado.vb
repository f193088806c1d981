' Lets the description be edited in a larger box: loading copies the text from frmRemitoPena, and
' closing copies it back.
Imports System.Windows.Forms

Public Class frmDescripcionMaximizado
    Public Sub FrmDescripcionMaximizadoFormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        ' This runs however the form is closed, so edits are always copied back.
        frmRemitoPena.txtDescripcion.Text = txtDescripcion.Text
    End Sub

    Private Sub frmDescripcionMaximizado_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtDescripcion.Text = frmRemitoPena.txtDescripcion.Text
    End Sub
End Class
