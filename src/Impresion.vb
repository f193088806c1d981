Imports System.Drawing.Printing

Public Class Impresion

    ''' <summary>
    ''' Draws the text on the page inside its margins, wrapping long lines.
    ''' </summary>
    Public Sub imprimirPaste(ByVal texto As String, ByVal e As PrintPageEventArgs)
        Using fuente As New Font("Arial", 10)
            e.Graphics.DrawString(texto, fuente, Brushes.Black, e.MarginBounds)
        End Using
        e.HasMorePages = False
    End Sub
End Class
