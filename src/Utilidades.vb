Imports System.IO
Imports iTextSharp.text
Imports iTextSharp.text.pdf

Public Class Utilidades

    ''' <summary>
    ''' Returns the key's code for a digit or Backspace, and 0 for any other key, which the caller
    ''' swallows.
    ''' </summary>
    Public Function SoloNumeros(ByVal keyAscii As Int16) As Int16
        If Char.IsDigit(ChrW(keyAscii)) Or keyAscii = 8 Then
            Return keyAscii
        End If
        Return 0
    End Function

    ''' <summary>
    ''' Writes the acta of a note, with its comment at the end, in the folder of the note PDFs. The
    ''' number is the one frmActa sets in Numero. Returns the path of the file.
    ''' </summary>
    Public Function crearPDFActa(ByVal r As Remito) As String
        Dim archivo As String = Path.Combine(GeneracionPDF.carpetaPDF(), "Acta_" & sistemaRemito & "_" & r.Numero & ".pdf")

        Dim documento As New Document(PageSize.A4)
        Using salida As New FileStream(archivo, FileMode.Create)
            PdfWriter.GetInstance(documento, salida)
            documento.Open()
            documento.Add(New Paragraph("ACTA - REMITO " & sistemaRemito & " N°: " & r.Numero, FontFactory.GetFont(FontFactory.HELVETICA_BOLD, 14)))
            documento.Add(New Paragraph("Cliente: " & r.Sres))
            documento.Add(New Paragraph("Fecha: " & r.Fecha.ToString("dd/MM/yyyy")))
            documento.Add(New Paragraph("DUA: " & r.Dua))
            documento.Add(New Paragraph("Tipo: " & r.Tipo))
            documento.Add(New Paragraph(" "))
            documento.Add(New Paragraph(r.ComentarioActa))
            documento.Close()
        End Using

        Return archivo
    End Function
End Class
