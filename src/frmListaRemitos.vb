''' <summary>
''' The DALROZA notes, newest first as pRemito lists them for the cost forms. frmActa calls traerDatos
''' after it saves an acta.
''' </summary>
Public Class frmListaRemitos

    ''' <summary>
    ''' The columns are added in code, in the order in which traerDatos adds the subitems, so a new
    ''' column needs its own SubItems.Add at the same position.
    ''' </summary>
    Private Sub frmListaRemitos_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lstLista.Columns.Add("N°", 70, HorizontalAlignment.Center)
        lstLista.Columns.Add("Fecha", 90, HorizontalAlignment.Center)
        lstLista.Columns.Add("Cliente", 200, HorizontalAlignment.Center)
        lstLista.Columns.Add("Tipo", 90, HorizontalAlignment.Center)
        lstLista.Columns.Add("DUA", 110, HorizontalAlignment.Center)
        lstLista.Columns.Add("Estado", 100, HorizontalAlignment.Center)
        lstLista.Columns.Add("Acta", 220, HorizontalAlignment.Center)
        traerDatos()
    End Sub

    ''' <summary>
    ''' Rebuilds the whole list from pRemito. The "DESDEADJUNTARCOSTO" case ignores dates and tipo,
    ''' so the empty filter strings return every DALROZA note.
    ''' </summary>
    Public Sub traerDatos()
        Dim p As New pRemito
        Dim lista As List(Of Remito) = p.obtenerRemitos("", "", "", "", "", "DESDEADJUNTARCOSTO")
        Dim item As ListViewItem

        ' Clearing first lets frmActa call this again after saving an acta without duplicating
        ' rows.
        lstLista.Items.Clear()
        For i As Integer = 0 To lista.Count - 1
            item = lstLista.Items.Add(lista(i).Id)
            item.SubItems.Add(lista(i).Fecha.ToString("dd/MM/yyyy"))
            item.SubItems.Add(lista(i).Sres)
            item.SubItems.Add(lista(i).Tipo)
            item.SubItems.Add(lista(i).Dua)
            item.SubItems.Add(lista(i).Estado)
            item.SubItems.Add(lista(i).ComentarioActa)
        Next
    End Sub
End Class
