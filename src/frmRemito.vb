''' <summary>
''' A DALROZA note, filled by frmAdjuntarCosto.verRemito. frmActa reads txtId and writes the acta
''' labels.
''' </summary>
Public Class frmRemito

    ''' <summary>
    ''' Fills cboSres with the clients' names; frmCliente calls it after adding a client.
    ''' </summary>
    Public Sub cargarComboClientes()
        Dim p As New pCliente
        Dim clientes As List(Of Cliente) = p.ListarClientes("")
        cboSres.Items.Clear()
        For i As Integer = 0 To clientes.Count - 1
            cboSres.Items.Add(clientes(i).propNombre)
        Next
    End Sub

    Private Sub cmdActa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdActa.Click
        frmActa.Show()
    End Sub
End Class
