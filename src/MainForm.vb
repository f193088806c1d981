''' <summary>
''' Opened by frmInicio once sistemaRemito is set; each button opens a screen of that system.
''' </summary>
Public Class MainForm

    Private Sub MainForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "IxraTec - " & sistemaRemito
        ' Billing of pending notes exists only for DALROZA.
        cmdPendientes.Visible = (sistemaRemito = "DALROZA")
    End Sub

    ''' <summary>
    ''' frmInicio, the form that Application.Run holds, is only hidden, so the program ends here.
    ''' </summary>
    Private Sub MainForm_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        Application.Exit()
    End Sub

    Private Sub cmdClientes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClientes.Click
        frmCliente.Show()
    End Sub

    Private Sub cmdCostos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCostos.Click
        frmCosto.Show()
    End Sub

    Private Sub cmdAdjuntarCostos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdjuntarCostos.Click
        If sistemaRemito = "DALROZA" Then
            frmAdjuntarCosto.Show()
        Else
            frmAdjuntarCostoPena.Show()
        End If
    End Sub

    Private Sub cmdRemitos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemitos.Click
        If sistemaRemito = "DALROZA" Then
            frmListaRemitos.Show()
        Else
            frmListaRemitosPena.Show()
        End If
    End Sub

    Private Sub cmdPendientes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPendientes.Click
        frmPendienteFacturacion.Show()
    End Sub
End Class
