' Stand-in for the repository's document renderer, which cannot be had here. It writes an
' electronic document's own bytes, and an image document's pages rotated and scaled, saved with
' System.Drawing as TIFF, BMP, JPEG or PNG. Annotations, sticky notes and redactions are not
' drawn: a document here has none.
Imports System.Drawing
Imports System.Drawing.Imaging
Imports LFSO90Lib

Namespace DocumentProcessor90

    Public Enum Document_Format
        DOCUMENT_FORMAT_TIFFG4
        DOCUMENT_FORMAT_TIFFJPEG
        DOCUMENT_FORMAT_TIFFLZW
        DOCUMENT_FORMAT_BMP
        DOCUMENT_FORMAT_JPEG
        DOCUMENT_FORMAT_PNG
        DOCUMENT_FORMAT_ELECTRONICFILE
    End Enum

    Public Enum Image_Rotation_Amount
        ROTATION_DEGREES_0
        ROTATION_DEGREES_90
        ROTATION_DEGREES_180
        ROTATION_DEGREES_270
    End Enum

    Public Class DocumentExporter

        Private ReadOnly _pages As New List(Of Integer)

        Public Property Annotate As Boolean
        Public Property IncludeStickyNotes As Boolean
        Public Property BlackoutRedactions As Boolean
        ''' <summary>10000 is 100%.</summary>
        Public Property Scale As Integer = 10000
        Public Property Rotation As Image_Rotation_Amount
        Public Property Format As Document_Format
        Public Property SourceDocument As LFDocument

        ''' <summary>Adds the marked pages; without any, the whole document is exported.</summary>
        Public Sub AddSourcePages(pages As LFDocumentPages)
            SourceDocument = pages.Document
            _pages.AddRange(pages.Marked)
        End Sub

        Public Sub ExportToFile(path As String)
            If Format = Document_Format.DOCUMENT_FORMAT_ELECTRONICFILE Then
                IO.File.Copy(SourceDocument.DiskPath, path, True)
                Return
            End If
            Dim pageNumbers As IEnumerable(Of Integer) = If(_pages.Count > 0, _pages, Enumerable.Range(1, SourceDocument.PageCount))
            Dim images As List(Of Bitmap) = pageNumbers.Select(AddressOf RenderPage).ToList()
            Try
                Select Case Format
                    Case Document_Format.DOCUMENT_FORMAT_BMP : images(0).Save(path, ImageFormat.Bmp)
                    Case Document_Format.DOCUMENT_FORMAT_JPEG : images(0).Save(path, ImageFormat.Jpeg)
                    Case Document_Format.DOCUMENT_FORMAT_PNG : images(0).Save(path, ImageFormat.Png)
                    Case Else : SaveTiff(images, path)
                End Select
            Finally
                images.ForEach(Sub(image) image.Dispose())
            End Try
        End Sub

        Private Function RenderPage(pageNumber As Integer) As Bitmap
            Using page As Bitmap = SourceDocument.GetPage(pageNumber)
                page.RotateFlip(CType(Rotation, RotateFlipType))
                Return New Bitmap(page, Math.Max(1, page.Width * Scale \ 10000), Math.Max(1, page.Height * Scale \ 10000))
            End Using
        End Function

        Private Shared Sub SaveTiff(images As List(Of Bitmap), path As String)
            Dim codec As ImageCodecInfo = ImageCodecInfo.GetImageEncoders().First(Function(c) c.FormatID = ImageFormat.Tiff.Guid)
            Dim parameters As New EncoderParameters(1)
            parameters.Param(0) = New EncoderParameter(Encoder.SaveFlag, CLng(EncoderValue.MultiFrame))
            images(0).Save(path, codec, parameters)
            For Each image As Bitmap In images.Skip(1)
                parameters.Param(0) = New EncoderParameter(Encoder.SaveFlag, CLng(EncoderValue.FrameDimensionPage))
                images(0).SaveAdd(image, parameters)
            Next
            parameters.Param(0) = New EncoderParameter(Encoder.SaveFlag, CLng(EncoderValue.Flush))
            images(0).SaveAdd(parameters)
        End Sub

    End Class

End Namespace
