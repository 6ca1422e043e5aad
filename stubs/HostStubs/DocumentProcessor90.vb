' Stand-in for the repository's document renderer, which cannot be had here. It writes an
' electronic document's own bytes, and an image document's pages rotated and scaled, saved with
' System.Drawing as BMP, JPEG or PNG, or as an uncompressed multi-page TIFF. Annotations, sticky
' notes and redactions are not drawn: a document here has none.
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
            ' Saved through a managed stream, so that the path goes through the runtime's path mapping.
            Using stream As IO.Stream = IO.File.Create(path)
                Select Case Format
                    Case Document_Format.DOCUMENT_FORMAT_BMP : images(0).Save(stream, ImageFormat.Bmp)
                    Case Document_Format.DOCUMENT_FORMAT_JPEG : images(0).Save(stream, ImageFormat.Jpeg)
                    Case Document_Format.DOCUMENT_FORMAT_PNG : images(0).Save(stream, ImageFormat.Png)
                    Case Else : SaveTiff(images, stream)
                End Select
            End Using
            images.ForEach(Sub(image) image.Dispose())
        End Sub

        Private Function RenderPage(pageNumber As Integer) As Bitmap
            Using page As Bitmap = SourceDocument.GetPage(pageNumber)
                page.RotateFlip(CType(Rotation, RotateFlipType))
                Return New Bitmap(page, Math.Max(1, page.Width * Scale \ 10000), Math.Max(1, page.Height * Scale \ 10000))
            End Using
        End Function

        ''' <summary>
        ''' Writes an uncompressed RGB TIFF with one directory a page (the system's image codecs here
        ''' write no multi-page TIFF).
        ''' </summary>
        Private Shared Sub SaveTiff(images As List(Of Bitmap), stream As IO.Stream)
            Using writer As New IO.BinaryWriter(stream, System.Text.Encoding.ASCII, True)
                writer.Write(New Byte() {&H49, &H49, 42, 0})
                Dim nextDirectoryPointer As Long = writer.BaseStream.Position
                writer.Write(0)
                For Each image As Bitmap In images
                    Dim pixels As Byte() = RgbPixels(image)
                    Dim pixelOffset As Long = writer.BaseStream.Position
                    writer.Write(pixels)
                    If writer.BaseStream.Position Mod 2 = 1 Then writer.Write(CByte(0))
                    Dim bitsOffset As Long = writer.BaseStream.Position
                    writer.Write(New Short() {8, 8, 8}.SelectMany(AddressOf BitConverter.GetBytes).ToArray())
                    Dim directoryOffset As Long = writer.BaseStream.Position
                    writer.Seek(CInt(nextDirectoryPointer), IO.SeekOrigin.Begin)
                    writer.Write(CInt(directoryOffset))
                    writer.Seek(CInt(directoryOffset), IO.SeekOrigin.Begin)
                    Dim entries As Integer()() = {
                        New Integer() {256, 4, image.Width}, New Integer() {257, 4, image.Height},
                        New Integer() {258, 3, CInt(bitsOffset), 3}, New Integer() {259, 3, 1}, New Integer() {262, 3, 2},
                        New Integer() {273, 4, CInt(pixelOffset)}, New Integer() {277, 3, 3},
                        New Integer() {278, 4, image.Height}, New Integer() {279, 4, pixels.Length}}
                    writer.Write(CShort(entries.Length))
                    For Each entry As Integer() In entries
                        writer.Write(CShort(entry(0)))
                        writer.Write(CShort(entry(1)))
                        writer.Write(If(entry.Length > 3, entry(3), 1))
                        writer.Write(entry(2))
                    Next
                    nextDirectoryPointer = writer.BaseStream.Position
                    writer.Write(0)
                Next
            End Using
        End Sub

        Private Shared Function RgbPixels(image As Bitmap) As Byte()
            Dim data As BitmapData = image.LockBits(New Rectangle(Point.Empty, image.Size), ImageLockMode.ReadOnly, PixelFormat.Format24bppRgb)
            Dim row(data.Stride - 1) As Byte
            Dim pixels(image.Width * image.Height * 3 - 1) As Byte
            For y As Integer = 0 To image.Height - 1
                Runtime.InteropServices.Marshal.Copy(data.Scan0 + y * data.Stride, row, 0, data.Stride)
                For x As Integer = 0 To image.Width - 1
                    Dim i As Integer = (y * image.Width + x) * 3
                    pixels(i) = row(x * 3 + 2)
                    pixels(i + 1) = row(x * 3 + 1)
                    pixels(i + 2) = row(x * 3)
                Next
            Next
            image.UnlockBits(data)
            Return pixels
        End Function

    End Class

End Namespace
