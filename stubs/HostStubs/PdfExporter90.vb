' Stand-in for the repository's PDF exporter, which cannot be had here: it writes a small valid PDF
' with one blank letter-size page per document page. Layers and redaction options are kept but not
' drawn: a document here has no annotations or redactions.
Imports System.Text
Imports LFSO90Lib

Namespace PdfExporter90

    Public Enum DocumentLayers
        DOCUMENT_LAYERS_IMAGES = 1
        DOCUMENT_LAYERS_ANNOTATIONS = 2
    End Enum

    Public Enum RedactionOptions
        RedactionOptionsShow
        RedactionOptionsPaintBlack
    End Enum

    Public Class ExportOptions
        Private _layers As Integer
        Private _redactionOption As Integer

        Public Sub SetLayers(layers As Integer)
            _layers = layers
        End Sub

        Public Sub SetRedactionOption(redactionOption As Integer)
            _redactionOption = redactionOption
        End Sub
    End Class

    Public Class PdfExporter
        Private ReadOnly _options As ExportOptions

        Public Sub New(options As ExportOptions)
            _options = options
        End Sub

        Public Function ExportPages(document As LFDocument) As Byte()
            Dim pageCount As Integer = document.PageCount
            Dim objects As New List(Of String) From {
                "<< /Type /Catalog /Pages 2 0 R >>",
                "<< /Type /Pages /Kids [" & String.Join(" ", Enumerable.Range(3, pageCount).Select(Function(n) n & " 0 R")) & "] /Count " & pageCount & " >>"}
            For page As Integer = 1 To pageCount
                objects.Add("<< /Type /Page /Parent 2 0 R /MediaBox [0 0 612 792] >>")
            Next
            Dim pdf As New StringBuilder("%PDF-1.4" & vbLf)
            Dim offsets As New List(Of Integer)
            For index As Integer = 0 To objects.Count - 1
                offsets.Add(pdf.Length)
                pdf.Append(index + 1 & " 0 obj" & vbLf & objects(index) & vbLf & "endobj" & vbLf)
            Next
            Dim xref As Integer = pdf.Length
            pdf.Append("xref" & vbLf & "0 " & objects.Count + 1 & vbLf & "0000000000 65535 f " & vbLf)
            offsets.ForEach(Sub(offset) pdf.Append(offset.ToString("0000000000") & " 00000 n " & vbLf))
            pdf.Append("trailer" & vbLf & "<< /Size " & objects.Count + 1 & " /Root 1 0 R >>" & vbLf & "startxref" & vbLf & xref & vbLf & "%%EOF" & vbLf)
            Return Encoding.ASCII.GetBytes(pdf.ToString())
        End Function
    End Class

End Namespace
