''' <summary>
''' A PENA note, filled by frmAdjuntarCostoPena.cmdVerRto_Click. frmActa and the two maximized
''' editors read and write its controls.
''' </summary>
Public Class frmRemitoPena

    Private Sub cmdActa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdActa.Click
        frmActa.Show()
    End Sub

    Private Sub cmdDescripcion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDescripcion.Click
        frmDescripcionMaximizado.Show()
    End Sub

    Private Sub cmdPaste_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPaste.Click
        frmPasteMaximizado.Show()
    End Sub
End Class
