' Stand-in for the document repository server and its client library, which cannot be had here: a
' working repository over a local directory. Directories are folders; FullPath is "\" for the root
' and "\A\B" below it. Files are documents: an image file is an image document whose pages are its
' frames (a zero-byte one has none); any other file is an electronic document without pages.
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.IO

Namespace LFSO90Lib

    Public Enum Entry_Type
        FOLDER_ENTRY_TYPE
        FILE_DOCUMENT_ENTRY_TYPE
    End Enum

    Public Interface ILFEntry
        ReadOnly Property ID As Integer
        ReadOnly Property EntryType As Entry_Type
    End Interface

    Public Interface ILFCollection
        Inherits IEnumerable
    End Interface

    Public Interface ILFDatabase
        Function GetEntryByID(id As Integer) As ILFEntry
    End Interface

    ''' <summary>The repository whose root folder is a directory on disk. An entry's ID is fixed the first time it is seen.</summary>
    Public Class LFDatabase
        Implements ILFDatabase

        Private ReadOnly _root As String
        Private ReadOnly _paths As New List(Of String)

        Public Sub New(rootDirectory As String)
            _root = Path.GetFullPath(rootDirectory)
        End Sub

        Public Function GetEntryByID(id As Integer) As ILFEntry Implements ILFDatabase.GetEntryByID
            If id < 1 OrElse id > _paths.Count Then Throw New ArgumentException("Entry ID " & id & " does not exist.")
            Return EntryAt(_paths(id - 1))
        End Function

        ''' <summary>The host's lookup: the entry at a repository path such as "\A\B".</summary>
        Public Function GetEntryByPath(fullPath As String) As ILFEntry
            Dim diskPath As String = Path.Combine(_root, fullPath.Trim("\"c).Replace("\"c, Path.DirectorySeparatorChar))
            If Not Directory.Exists(diskPath) AndAlso Not File.Exists(diskPath) Then Throw New ArgumentException("Entry '" & fullPath & "' does not exist.")
            Return EntryAt(diskPath.TrimEnd(Path.DirectorySeparatorChar))
        End Function

        Friend Function EntryAt(diskPath As String) As ILFEntry
            Dim id As Integer = _paths.IndexOf(diskPath) + 1
            If id = 0 Then
                _paths.Add(diskPath)
                id = _paths.Count
            End If
            If Directory.Exists(diskPath) Then Return New LFFolder(Me, diskPath, id, "\" & diskPath.Substring(_root.Length).TrimStart(Path.DirectorySeparatorChar).Replace(Path.DirectorySeparatorChar, "\"c))
            Return New LFDocument(diskPath, id)
        End Function

    End Class

    Public Class LFFolder
        Implements ILFEntry

        Private ReadOnly _database As LFDatabase
        Private ReadOnly _diskPath As String

        Friend Sub New(database As LFDatabase, diskPath As String, id As Integer, fullPath As String)
            _database = database
            _diskPath = diskPath
            Me.ID = id
            Me.FullPath = fullPath
        End Sub

        Public ReadOnly Property ID As Integer Implements ILFEntry.ID
        Public ReadOnly Property FullPath As String

        Public ReadOnly Property EntryType As Entry_Type Implements ILFEntry.EntryType
            Get
                Return Entry_Type.FOLDER_ENTRY_TYPE
            End Get
        End Property

        Public Function GetChildren() As ILFCollection
            Dim children As New EntryCollection()
            For Each child As String In Directory.GetDirectories(_diskPath).OrderBy(Function(p) p).Concat(Directory.GetFiles(_diskPath).OrderBy(Function(p) p))
                children.Add(_database.EntryAt(child))
            Next
            Return children
        End Function

        Private Class EntryCollection
            Inherits List(Of ILFEntry)
            Implements ILFCollection
        End Class

    End Class

    Public Class LFDocument
        Implements ILFEntry, IDisposable

        Friend Shared ReadOnly ImageExtensions As String() = {".tif", ".tiff", ".png", ".jpg", ".jpeg", ".bmp", ".gif"}

        Friend ReadOnly DiskPath As String
        Private _image As Image

        Friend Sub New(diskPath As String, id As Integer)
            Me.DiskPath = diskPath
            Me.ID = id
            ElectFile = New LFElectronicFile(If(ImageExtensions.Contains(Path.GetExtension(diskPath).ToLowerInvariant()), Nothing, Path.GetExtension(diskPath).TrimStart("."c)))
            Pages = New LFDocumentPages(Me)
        End Sub

        Public ReadOnly Property ID As Integer Implements ILFEntry.ID
        Public ReadOnly Property ElectFile As LFElectronicFile
        Public ReadOnly Property Pages As LFDocumentPages

        Public ReadOnly Property EntryType As Entry_Type Implements ILFEntry.EntryType
            Get
                Return Entry_Type.FILE_DOCUMENT_ENTRY_TYPE
            End Get
        End Property

        Public ReadOnly Property Name As String
            Get
                Return Path.GetFileName(DiskPath)
            End Get
        End Property

        Public ReadOnly Property LastChanged As Date
            Get
                Return File.GetLastWriteTime(DiskPath)
            End Get
        End Property

        ''' <summary>The image's frames; an electronic document or a zero-byte image has none.</summary>
        Public ReadOnly Property PageCount As Integer
            Get
                If Not ElectFile.IsEmpty OrElse New FileInfo(DiskPath).Length = 0 Then Return 0
                Return LoadedImage().GetFrameCount(New FrameDimension(LoadedImage().FrameDimensionsList(0)))
            End Get
        End Property

        ''' <summary>Page 1 and up, as a bitmap of its own.</summary>
        Friend Function GetPage(pageNumber As Integer) As Bitmap
            Dim image As Image = LoadedImage()
            image.SelectActiveFrame(New FrameDimension(image.FrameDimensionsList(0)), pageNumber - 1)
            Return New Bitmap(image)
        End Function

        ''' <summary>The image file, read once and kept until Dispose.</summary>
        Private Function LoadedImage() As Image
            If _image Is Nothing Then _image = Image.FromStream(New MemoryStream(File.ReadAllBytes(DiskPath)))
            Return _image
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            If _image IsNot Nothing Then _image.Dispose()
            _image = Nothing
        End Sub

    End Class

    Public Class LFElectronicFile
        Friend Sub New(extension As String)
            Me.Extension = extension
        End Sub

        Public ReadOnly Property Extension As String

        Public ReadOnly Property IsEmpty As Boolean
            Get
                Return Extension Is Nothing
            End Get
        End Property
    End Class

    ''' <summary>The pages of a document, of which some are marked for an export. Indexes run from 1.</summary>
    Public Class LFDocumentPages
        Friend ReadOnly Document As LFDocument
        Friend ReadOnly Marked As New List(Of Integer)

        Friend Sub New(document As LFDocument)
            Me.Document = document
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return Document.PageCount
            End Get
        End Property

        Public Sub UnmarkAllPages()
            Marked.Clear()
        End Sub

        Public Sub MarkPageByIndex(index As Integer)
            If index < 1 OrElse index > Count Then Throw New ArgumentOutOfRangeException(NameOf(index))
            Marked.Add(index)
        End Sub
    End Class

End Namespace
