''' <summary>
''' Edits frmRemitoPena's paste text in a larger box: the text is loaded when the form opens,
''' written back when it closes, and printable through a preview whose pages Impresion draws.
''' </summary>
Public Class frmPasteMaximizado

    Public Sub New()

        ' Esta llamada es exigida por el diseñador.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().

    End Sub

    Sub imprimir()
        Dim objView As New PrintPreviewDialog
        With objView
            .Document = Me.printDocument1
            .Document.PrinterSettings.Copies = 1
            .ShowDialog()
        End With
        objView.Dispose()
    End Sub

    Public Sub FrmPasteMaximizadoFormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Copies the text back on every close, so any edits made here replace the original text.
        frmRemitoPena.txtPaste.Text = txtPasteMaximizado.Text
    End Sub

    Private Sub frmPasteMaximizado_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        txtPasteMaximizado.Text = frmRemitoPena.txtPaste.Text
    End Sub

    Private Sub cmdImprPaste_Click(sender As Object, e As EventArgs) Handles cmdImprPaste.Click
        imprimir()
    End Sub

    Private Sub printDocument1_PrintPage(sender As Object, e As System.Drawing.Printing.PrintPageEventArgs) Handles printDocument1.PrintPage
        ' Prints the box's current text, so edits show in the preview before they are copied back.
        Dim objImpresion As New Impresion
        objImpresion.imprimirPaste(txtPasteMaximizado.Text, e)
    End Sub
End Class
