Imports System.Globalization
Imports System.IO
Imports iTextSharp.text
Imports iTextSharp.text.pdf

''' <summary>
''' Writes the PDF of a delivery note with its costs, the file that EnvioMail attaches.
''' </summary>
Public Class GeneracionPDF

    ''' <summary>
    ''' The PDF folder beside IxraTec.exe, made when missing. The acta PDFs of Utilidades go here too.
    ''' </summary>
    Public Shared Function carpetaPDF() As String
        Dim carpeta As String = Path.Combine(Path.GetDirectoryName(GetType(GeneracionPDF).Assembly.Location), "PDF")
        Directory.CreateDirectory(carpeta)
        Return carpeta
    End Function

    ''' <summary>
    ''' Returns the path of the file written. Real amounts are text with a decimal comma ("12,5").
    ''' </summary>
    Public Function crearPDF(ByVal r As Remito, ByVal listaCostos As List(Of CostoRemito)) As String
        Dim archivo As String = Path.Combine(carpetaPDF(), "Remito_" & sistemaRemito & "_" & r.Id & ".pdf")
        Dim culturaMonto As New CultureInfo("es-ES")
        Dim total As Double = 0

        Dim documento As New Document(PageSize.A4)
        Using salida As New FileStream(archivo, FileMode.Create)
            PdfWriter.GetInstance(documento, salida)
            documento.Open()
            documento.Add(New Paragraph("REMITO " & sistemaRemito & " N°: " & r.Id, FontFactory.GetFont(FontFactory.HELVETICA_BOLD, 14)))
            documento.Add(New Paragraph("Cliente: " & r.Sres))
            documento.Add(New Paragraph("DUA: " & r.Dua))
            documento.Add(New Paragraph("Fecha: " & r.Fecha.ToString("dd/MM/yyyy")))
            documento.Add(New Paragraph("Tipo: " & r.Tipo))
            documento.Add(New Paragraph("Bultos: " & r.Bultos))
            documento.Add(New Paragraph("Unidades: " & r.Unidades))
            documento.Add(New Paragraph("Descripción: " & r.Descripcion))
            documento.Add(New Paragraph(" "))

            Dim tabla As New PdfPTable(4)
            tabla.WidthPercentage = 100
            tabla.AddCell("Código")
            tabla.AddCell("Costo")
            tabla.AddCell("Monto sugerido")
            tabla.AddCell("Monto real")
            For Each costo As CostoRemito In listaCostos
                tabla.AddCell(costo.CodigoCosto & "")
                tabla.AddCell(costo.Costo & "")
                tabla.AddCell(costo.Monto & "")
                tabla.AddCell(costo.MontoReal & "")
                If costo.MontoReal <> "" Then
                    total += Double.Parse(costo.MontoReal, culturaMonto)
                End If
            Next
            documento.Add(tabla)
            documento.Add(New Paragraph("TOTAL: " & total.ToString("N2", culturaMonto)))
            documento.Close()
        End Using

        Return archivo
    End Function
End Class
