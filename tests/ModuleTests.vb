' Job 7: the export behind the licence check. The stand-in licence always refuses, so these tests
' call the module's own steps in the order OnExecute does: ValidatePath, the SpliceLocation that
' AdjustPath gives, then ProcessFolder, over a repository directory that each test makes.
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Reflection
Imports FolderExport
Imports FolderExport.FolderExport
Imports Xunit

''' <summary>
''' xUnit makes a new instance for each test, so each test gets its own random temp root with repo
''' and out beneath it, and Dispose deletes that whole tree.
''' </summary>
Public Class ModuleTests
    Implements IDisposable

    Private ReadOnly _root As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    Private ReadOnly _module As New FolderExportActivity.FolderExportActivityModule()

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(_root, True)
    End Sub

    ''' <summary>
    ''' Only the parent folders are created; the caller writes the file itself.
    ''' </summary>
    Private Function InRepository(relativePath As String) As String
        Dim file As String = Path.Combine(_root, "repo", relativePath)
        Directory.CreateDirectory(Path.GetDirectoryName(file))
        Return file
    End Function

    ''' <summary>
    ''' With no parts this is the destination root itself.
    ''' </summary>
    Private Function Output(ParamArray parts As String()) As String
        Return Path.Combine({_root, "out"}.Concat(parts).ToArray())
    End Function

    ''' <summary>A one-page image, or the two-page TIFF in data/.</summary>
    Private Sub MakeImage(relativePath As String, pages As Integer)
        ' The two-page TIFF is copied from the data folder beside the test assembly; any other
        ' count gives a blank 200 by 100 bitmap saved as a one-page TIFF.
        If pages = 2 Then
            File.Copy(Path.Combine(Path.GetDirectoryName(New Uri(GetType(ModuleTests).Assembly.CodeBase).LocalPath), "data", "TwoPages.tif"), InRepository(relativePath))
        Else
            Call New Bitmap(200, 100).Save(InRepository(relativePath), ImageFormat.Tiff)
        End If
    End Sub

    ''' <summary>
    ''' The module's steps are non-public instance methods, so they are found and called through
    ''' reflection.
    ''' </summary>
    Private Function CallModule(name As String, ParamArray args As Object()) As Object
        Return GetType(FolderExportActivity.FolderExportActivityModule).GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(_module, args)
    End Function

    Private Function ValidatePath(destination As DestinationOptions, results As ActivityResults) As Boolean
        Return CBool(CallModule("ValidatePath", destination, results))
    End Function

    ''' <summary>
    ''' The defaults export into out, render images as PNG and overwrite on name clashes.
    ''' </summary>
    Private Function Export(startPath As String, Optional destination As DestinationOptions = Nothing, Optional imageOptions As ImageOptions = Nothing, Optional strategy As String = "OVERWRITE") As ActivityResults
        Dim results As New ActivityResults()
        Dim options As New ActivityOptions With {
            .DestinationOptions = If(destination, New DestinationOptions With {.Folder = Output()}),
            .ImageOptions = If(imageOptions, New ImageOptions With {.Format = "PNG (color/grayscale)"}),
            .NameConflictStrategy = strategy}
        ' LFDatabase is opened over the repo directory, and the start folder is found by its
        ' repository path, such as \Docs.
        Dim folder As LFSO90Lib.LFFolder = New LFSO90Lib.LFDatabase(Path.Combine(_root, "repo")).GetEntryByPath(startPath)
        ' ValidatePath must succeed first, as in OnExecute, because it creates or clears the
        ' destination that ProcessFolder writes into.
        Assert.True(ValidatePath(options.DestinationOptions, results))
        ' SpliceLocation is where the folder's full path is cut: for \Clients\Acme,
        ' MakeAsSubFolder gives 8 and keeps \Acme, MakeAsRoot gives 13 and keeps nothing, and
        ' UseFullPath gives 0 and keeps the whole path.
        Select Case options.DestinationOptions.AdjustPath
            Case StartingFolderOptions.MakeAsSubFolder : options.SpliceLocation = folder.FullPath.LastIndexOf("\")
            Case StartingFolderOptions.MakeAsRoot : options.SpliceLocation = folder.FullPath.Length
            Case StartingFolderOptions.UseFullPath : options.SpliceLocation = 0
        End Select
        CallModule("ProcessFolder", folder, options, results)
        Return results
    End Function

    <Fact>
    Public Sub StartingFolderOptions_PlaceTheFolderTreeUnderTheDestination()
        File.WriteAllText(InRepository("Clients/Acme/Sub/notes.txt"), "n")
        Dim expected As New Dictionary(Of StartingFolderOptions, String()) From {
            {StartingFolderOptions.MakeAsSubFolder, {"Acme", "Sub", "notes.txt"}},
            {StartingFolderOptions.MakeAsRoot, {"Sub", "notes.txt"}},
            {StartingFolderOptions.UseFullPath, {"Clients", "Acme", "Sub", "notes.txt"}}}
        For Each pair As KeyValuePair(Of StartingFolderOptions, String()) In expected
            ' ClearPath empties the destination on each pass; without it the previous layout's
            ' copy of notes.txt would remain and break the single-file check.
            Export("\Clients\Acme", New DestinationOptions With {.Folder = Output(), .AdjustPath = pair.Key, .ClearPath = True})
            Assert.Equal({Output(pair.Value)}, Directory.GetFiles(Output(), "*", SearchOption.AllDirectories))
        Next
    End Sub

    <Fact>
    Public Sub ValidatePath_CreatesWarnsRefusesOrClearsTheDestination()
        Dim results As New ActivityResults()
        ' Create makes the missing folder without any warning.
        Assert.True(ValidatePath(New DestinationOptions With {.Folder = Output("a"), .CreatePath = DestinationFolderOptions.Create}, results))
        Assert.True(Directory.Exists(Output("a")))
        Assert.Empty(results.WarningList)

        ' The same results object is passed to every call, so a list holding exactly one entry
        ' here shows that Create added none and CreateAndWarn added one.
        Assert.True(ValidatePath(New DestinationOptions With {.Folder = Output("b"), .CreatePath = DestinationFolderOptions.CreateAndWarn}, results))
        Assert.True(Directory.Exists(Output("b")))
        Assert.Equal({"Export destination folder '" & Output("b") & "' was created."}, results.WarningList)

        ' Terminate refuses a missing folder and creates nothing.
        Assert.False(ValidatePath(New DestinationOptions With {.Folder = Output("c"), .CreatePath = DestinationFolderOptions.Terminate}, results))
        Assert.False(Directory.Exists(Output("c")))

        Directory.CreateDirectory(Output("a", "old"))
        File.WriteAllText(Output("a", "old", "old.txt"), "old")
        ' Clearing removes the folder itself along with its contents, and the call still returns
        ' True.
        Assert.True(ValidatePath(New DestinationOptions With {.Folder = Output("a"), .ClearPath = True}, results))
        Assert.False(Directory.Exists(Output("a")))
    End Sub

    <Fact>
    Public Sub ImageDocuments_ExportInEveryFormatWithRotationAndScale()
        MakeImage("Docs/Scan.tif", 2)
        MakeImage("Docs/Single.tif", 1)
        ' The multi-page formats, PDF and TIFF, keep one file per document; BMP, JPEG and PNG
        ' write one file per page, named "Name, Page n", when a document has more than one page,
        ' and keep the plain name otherwise.
        Dim expected As New Dictionary(Of String, String()) From {
            {"PDF (color/grayscale)", {"Scan.pdf", "Single.pdf"}},
            {"TIFF Group IV (B&W only)", {"Scan.tif", "Single.tif"}},
            {"TIFF JPEG (color/grayscale)", {"Scan.tif", "Single.tif"}},
            {"TIFF-LZW (color/grayscale)", {"Scan.tif", "Single.tif"}},
            {"BMP (color/grayscale)", {"Scan, Page 1.bmp", "Scan, Page 2.bmp", "Single.bmp"}},
            {"JPEG (color/grayscale)", {"Scan, Page 1.jpg", "Scan, Page 2.jpg", "Single.jpg"}},
            {"PNG (color/grayscale)", {"Scan, Page 1.png", "Scan, Page 2.png", "Single.png"}}}
        For Each pair As KeyValuePair(Of String, String()) In expected
            Dim options As New ImageOptions With {.Format = pair.Key, .ImageRotation = "90 degrees", .ImageScale = 5000}
            ' ClearPath gives each format an empty folder, so the listing holds only that pass's
            ' files.
            Assert.Empty(Export("\Docs", New DestinationOptions With {.Folder = Output(), .ClearPath = True}, options).ErrorList)
            Assert.Equal(pair.Value.Select(Function(name) Output("Docs", name)), Directory.GetFiles(Output("Docs")).OrderBy(Function(name) name))
        Next
        ' The expected 50 by 100 reflects the quarter turn and the 5000 scale, which halves each
        ' side.
        Using page As Image = Image.FromFile(Output("Docs", "Scan, Page 2.png"))
            Assert.Equal(New Size(50, 100), page.Size)
        End Using

        ' These runs use no rotation or scale and check that the TIFF keeps both pages as frames
        ' and that the PDF's page tree counts two pages.
        Export("\Docs", New DestinationOptions With {.Folder = Output(), .ClearPath = True}, New ImageOptions With {.Format = "TIFF-LZW (color/grayscale)"})
        Using tiff As Image = Image.FromFile(Output("Docs", "Scan.tif"))
            Assert.Equal(2, tiff.GetFrameCount(FrameDimension.Page))
        End Using
        Export("\Docs", New DestinationOptions With {.Folder = Output(), .ClearPath = True}, New ImageOptions With {.Format = "PDF (color/grayscale)"})
        Dim pdf As String = File.ReadAllText(Output("Docs", "Scan.pdf"))
        Assert.StartsWith("%PDF-", pdf)
        Assert.Contains("/Count 2", pdf)
    End Sub

    <Fact>
    Public Sub ElectronicAndPagelessDocuments_ExportAsTheirBytesOrAnEmptyFile()
        ' Report.pdf, Data.json and Log are exported as their own bytes under their own names, and
        ' the name without an extension comes out with a trailing dot, as Log.
        File.WriteAllText(InRepository("Docs/Report.pdf"), "report bytes")
        File.WriteAllText(InRepository("Docs/Data.json"), "{}")
        File.WriteAllText(InRepository("Docs/Blank.tif"), "")
        File.WriteAllText(InRepository("Docs/Log"), "log")

        Dim results As ActivityResults = Export("\Docs")

        Assert.Equal("report bytes", File.ReadAllText(Output("Docs", "Report.pdf")))
        Assert.Equal("{}", File.ReadAllText(Output("Docs", "Data.json")))
        Assert.Equal("log", File.ReadAllText(Output("Docs", "Log.")))
        ' A zero-byte TIFF has no pages, so a zero-byte file is written under the image format's
        ' extension, PNG here, and this is the only error reported.
        Assert.Equal(0, New FileInfo(Output("Docs", "Blank.png")).Length)
        Dim message As String = Assert.Single(results.ErrorList)
        Assert.Matches("^Document ID \d+ has no pages\.  A zero byte file was exported to '.*Blank\.png' instead\.$", message)
    End Sub

    <Fact>
    Public Sub NameConflicts_FollowTheStrategy()
        Dim document As String = InRepository("Docs/notes.txt")
        File.WriteAllText(document, "new")
        Directory.CreateDirectory(Output("Docs"))
        Dim existing As String = Output("Docs", "notes.txt")

        File.WriteAllText(existing, "old")
        ' SKIP keeps the existing file, and RENAME writes beside it under a numbered name, notes
        ' (1).txt.
        Export("\Docs", strategy:="SKIP")
        Assert.Equal("old", File.ReadAllText(existing))

        Export("\Docs", strategy:="RENAME")
        Assert.Equal("old", File.ReadAllText(existing))
        Assert.Equal("new", File.ReadAllText(Output("Docs", "notes (1).txt")))

        ' NEWER replaces only when the document was written after the existing copy: an old write
        ' time leaves the copy alone, and a time a day ahead replaces it whatever the clock says.
        File.SetLastWriteTime(document, New Date(2000, 1, 1))
        Export("\Docs", strategy:="NEWER")
        Assert.Equal("old", File.ReadAllText(existing))

        File.SetLastWriteTime(document, Date.Now.AddDays(1))
        Export("\Docs", strategy:="NEWER")
        Assert.Equal("new", File.ReadAllText(existing))

        ' The existing file is reset to old so that OVERWRITE is seen to replace it.
        File.WriteAllText(existing, "old")
        Export("\Docs", strategy:="OVERWRITE")
        Assert.Equal("new", File.ReadAllText(existing))
    End Sub

    <Fact>
    Public Sub AFailingDocument_IsReportedWithItsIdAndTheRestIsExported()
        ' A .png whose bytes are not an image fails to render: its error names the document ID,
        ' nothing is written for it, and the next document still exports, with PNG appended to its
        ' full name, as Photo.jpeg.png.
        File.WriteAllText(InRepository("Docs/Broken.png"), "not an image")
        MakeImage("Docs/Photo.jpeg", 1)

        Dim results As ActivityResults = Export("\Docs")

        Assert.Matches("^Error exporting document ID \d+\. ", Assert.Single(results.ErrorList))
        Assert.True(File.Exists(Output("Docs", "Photo.jpeg.png")))
        Assert.False(File.Exists(Output("Docs", "Broken.png")))
    End Sub

End Class
