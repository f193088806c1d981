''' <summary>
''' The DALROZA notes not yet billed, with the total of their costs. frmAdjuntarCosto calls buscar
''' after it saves costs.
''' </summary>
Public Class frmPendienteFacturacion

    ''' <summary>
    ''' Six columns, filled in the same order by the subitems that buscar adds.
    ''' </summary>
    Private Sub frmPendienteFacturacion_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lstLista.Columns.Add("N°", 70, HorizontalAlignment.Center)
        lstLista.Columns.Add("Fecha", 90, HorizontalAlignment.Center)
        lstLista.Columns.Add("Cliente", 220, HorizontalAlignment.Center)
        lstLista.Columns.Add("Tipo", 100, HorizontalAlignment.Center)
        lstLista.Columns.Add("Estado", 110, HorizontalAlignment.Center)
        lstLista.Columns.Add("Total costos", 110, HorizontalAlignment.Center)
        buscar()
    End Sub

    ''' <summary>
    ''' Lists the notes that obtenerRemitosFacturacion returns. The tests expect newest id first,
    ''' recent notes only, and each note gone once actualizarEstadoFacturacion marks it.
    ''' </summary>
    Public Sub buscar()
        Dim p As New pRemito
        Dim lista As List(Of Remito) = p.obtenerRemitosFacturacion()
        Dim item As ListViewItem

        ' Cleared so that the call frmAdjuntarCosto makes after saving costs replaces the rows.
        lstLista.Items.Clear()
        For i As Integer = 0 To lista.Count - 1
            item = lstLista.Items.Add(lista(i).Id)
            item.SubItems.Add(lista(i).Fecha.ToString("dd/MM/yyyy"))
            item.SubItems.Add(lista(i).Sres)
            item.SubItems.Add(lista(i).Tipo)
            item.SubItems.Add(lista(i).Estado)
            ' The Double becomes text with the current culture and no number format, so 150 shows
            ' as "150".
            item.SubItems.Add(lista(i).TotalCostos)
        Next
    End Sub
End Class
