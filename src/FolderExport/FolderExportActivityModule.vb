' Exports a Laserfiche folder tree to a file-system folder, running as the task module that the
' workflow activity's SetTaskOptions feeds and whose ActivityResults ProcessResults reads back.
' OnExecute opens a connection, checks the license, rebuilds the destination, image and
' name-conflict options from the option bag, validates the destination, picks a splice offset and
' hands the start folder to ProcessFolder. ProcessFolder mirrors each Laserfiche folder as a
' directory and routes each document to ExportPDF, ExportDocument or ExportPages by image format,
' or exports its electronic file. Exports consult ResolveFileName about an existing file first,
' except that an image document with no pages gets a zero-byte file from ExportEmptyDocument. All
' messages go into one ActivityResults object, which OnExecute adds to results at the end.
#Region "Imports statements"

Imports Laserfiche.Custom.Activities
Imports Laserfiche.Custom.Activities.CustomActivityExtensions
Imports Laserfiche.Base
Imports LMA90 = FolderExport.LicenseModule
Imports Laserfiche.Custom.Activities.com.laserfiche.sdk
Imports DocumentProcessor90
Imports PdfExporter90


#End Region

Namespace FolderExport
Partial Public Class FolderExportActivity

    ''' <summary>
    ''' Nested inside FolderExportActivity so it can read that class's private property-name
    ''' constants when it unpacks the option bag.
    ''' </summary>
    Public Class FolderExportActivityModule
        Inherits CustomTaskModuleBase

#Region "Module methods"

        ''' <summary>
        ''' Failures inside the Try, including the license, start-entry and destination checks,
        ''' become Success = False plus the exception message rather than escaping, and the single
        ''' ActivityResults is still handed back.
        ''' </summary>
        Protected Overrides Sub OnExecute(ByVal options As CustomTaskOptions, ByVal results As List(Of Object))

            ' Every helper receives this one object, so information, warnings and errors from all
            ' folder levels end up in the same lists that ProcessResults reads through
            ' GetFirstResult.
            Dim activityResults As New ActivityResults()

            ' The Try sits inside the Using, so the connection is disposed after the export
            ' whether it finished or a caught exception ended it.
            Using connection As ConnectionWrapper = OpenConnection90(options.AuthenticationInformation)

                Try
                    'Create license
                    Dim cryptoLicense As LogicNP.CryptoLicensing.CryptoLicense = LMA90.CreateLicense()

                    'Specify database
                    Dim database As LFSO90Lib.ILFDatabase = DirectCast(connection.Database,LFSO90Lib.ILFDatabase)

                    'Create a new Activity Options
                    Dim activityOptions As New ActivityOptions()

                    ' A license that is not Valid stops the run before any option is read or any
                    ' file is touched.
                    If cryptoLicense.Status <> LogicNP.CryptoLicensing.LicenseStatus.Valid Then
                        Throw New Exception("This activity is not licensed or the evaluation period is over.")
                    End If
                    ' Evaluation licenses still run; the only difference is an information message
                    ' carrying the license status.
                    If cryptoLicense.IsEvaluationLicense Then
                        activityResults.InformationList.Add("The evaluation license for this activity is: " + cryptoLicense.Status.ToString)
                    End If

                    'Deserialize Destination and Image options and the name conflict strategy from incoming options.
                    With activityOptions
                        ' The activity stored this as serialized text after resolving "%" tokens
                        ' and trimming one trailing backslash, so Folder is joined directly to a
                        ' FullPath that begins with "\".
                        .DestinationOptions = ObjectSerializer.Deserialize(Of DestinationOptions)(options.GetProperty(FolderExportActivity.DestinationOptionsPropertyName))
                        .ImageOptions = ObjectSerializer.Deserialize(Of ImageOptions)(options.GetProperty(FolderExportActivity.ImageOptionsPropertyName))
                        ' Kept as a plain string; ResolveFileName matches "SKIP", "RENAME",
                        ' "OVERWRITE" and "NEWER", and any other value leaves the result True, as
                        ' OVERWRITE does.
                        .NameConflictStrategy = options.GetProperty(FolderExportActivity.FilenameConflictPropertyName)
                    End With

                    'Validate the starting point
                    If database.GetEntryByID(options.PrimaryEntry.Id).EntryType <> LFSO90Lib.Entry_Type.FOLDER_ENTRY_TYPE Then
                        ' Thrown into the Catch below, so a start entry that is not a folder
                        ' yields Success = False with this message and no export at all.
                        Throw New Exception("Starting entry must be a Laserfiche folder.")
                    End If

                    'Primary entry is a Laserfiche folder
                    Dim lfFolder As LFSO90Lib.LFFolder = database.GetEntryByID(options.PrimaryEntry.Id)

                    'Validate destination Path
                    If Not ValidatePath(activityOptions.DestinationOptions, activityResults) Then
                        ' ValidatePath may already have added a more specific error from an
                        ' exception; this message is added after it, and ProcessResults joins both
                        ' with "; ".
                        Throw New Exception("Folder path '" & activityOptions.DestinationOptions.Folder & "' does not exist.")
                    End If

                    'Based on AdjustPath setting, adjust path splice location
                    Select Case activityOptions.DestinationOptions.AdjustPath
                        ' Example with destination "C:\Out" and a start folder whose FullPath is
                        ' "\Clients\Acme". MakeAsSubFolder keeps "\Acme", giving "C:\Out\Acme\".
                        ' MakeAsRoot keeps an empty string, giving "C:\Out\". UseFullPath keeps the
                        ' whole path, giving "C:\Out\Clients\Acme\". Any other value leaves
                        ' SpliceLocation as ActivityOptions sets it.
                        Case StartingFolderOptions.MakeAsSubFolder '"Include starting folder"
                            ' ProcessFolder cuts every folder's FullPath at this same index, so
                            ' the offset measured on the start folder decides how much of each
                            ' deeper path is dropped.
                            activityOptions.SpliceLocation = lfFolder.FullPath.LastIndexOf("\")
                        Case StartingFolderOptions.MakeAsRoot '"Adjust to current folder level"
                            activityOptions.SpliceLocation = lfFolder.FullPath.Length
                        Case StartingFolderOptions.UseFullPath '"Do not adjust path"
                            activityOptions.SpliceLocation = 0
                    End Select

                    'Execute the specified actions 
                    'Note: All operations are executed recursively at this level.
                    ProcessFolder(lfFolder, activityOptions, activityResults)

                    ' Reached once ProcessFolder returns; document failures are caught inside it,
                    ' so Success can be True while ErrorList still holds per-document errors.
                    activityResults.Success = True

                Catch ex As Exception
                    'If an error occurs return the error an set success to false
                    activityResults.Success = False
                    activityResults.ErrorList.Add(ex.Message)
                End Try
            End Using

            ' Added after the Using ends, so the results reach the activity even when the Catch
            ' handled a failure.
            results.Add(activityResults)

        End Sub

        ''' <summary>
        ''' Walks the tree depth first, creating each folder's directory before handling its
        ''' children, so an empty Laserfiche folder still appears as an empty directory.
        ''' </summary>
        Private Sub ProcessFolder(ByVal lfFolder As LFSO90Lib.LFFolder, ByVal activityOptions As ActivityOptions, ByRef activityResults As ActivityResults)

            'Get the collection of child entries for this folder
            Dim children As LFSO90Lib.ILFCollection = lfFolder.GetChildren()

            ' Example: destination "C:\Out" and SpliceLocation 8 from start folder
            ' "\Clients\Acme"; subfolder "\Clients\Acme\Sub" gives Substring(8) = "\Acme\Sub", so
            ' the result is "C:\Out\Acme\Sub" and a "\" is appended next.
            Dim exportFolder As String = activityOptions.DestinationOptions.Folder & lfFolder.FullPath.Substring(activityOptions.SpliceLocation)
            If Not exportFolder.EndsWith("\") Then
                exportFolder = exportFolder & "\"
            End If
            ' CreateDirectory also builds missing parents, and it recreates the destination that
            ' ValidatePath removed when ClearPath is set.
            If Not IO.Directory.Exists(exportFolder) Then
                IO.Directory.CreateDirectory(exportFolder)
            End If


            ' Entries that are neither folders nor electronic-file documents match no Case below
            ' and are passed over without a message.
            For Each lfEntry As LFSO90Lib.ILFEntry In children

                Select Case lfEntry.EntryType

                    Case LFSO90Lib.Entry_Type.FOLDER_ENTRY_TYPE 'Subfolder entry

                        ' The recursive call shares the same options and results, so errors from
                        ' every depth land in one list.
                        ProcessFolder(lfEntry, activityOptions, activityResults)

                    Case LFSO90Lib.Entry_Type.FILE_DOCUMENT_ENTRY_TYPE 'Document entry

                        Dim lfDocument As LFSO90Lib.LFDocument = lfEntry
                        ' Only a base name is built here; each exporter appends its own extension.
                        Dim exportFileName As String = lfDocument.Name

                        Try

                            'Replace invalid characters
                            For Each c As Char In IO.Path.GetInvalidFileNameChars
                                ' Example: "Q1/Q2: Plan" becomes "Q1Q2 Plan"; a name made only of
                                ' invalid characters ends up empty.
                                exportFileName = exportFileName.Replace(c, "")
                            Next

                            'Remove the existing file extension, if any
                            If exportFileName.Contains(".") AndAlso exportFileName.LastIndexOf(".") = (exportFileName.Length - 4) Then
                                ' Only a dot exactly four characters from the end counts as an
                                ' extension. "Report.pdf" becomes "Report", while "Photo.jpeg" and
                                ' "Log" are left as they are.
                                exportFileName = exportFileName.Substring(0, exportFileName.LastIndexOf("."))
                            End If

                            'Determine if the document has an electronic file or is an image document
                            If lfDocument.ElectFile.IsEmpty Then

                                'The document is not an electronic file. It is a multi-page Laserfiche document.  So, check to see what we are exporting it as.
                                Select Case activityOptions.ImageOptions.Format

                                    ' Format is matched as exact text; any unlisted value reaches
                                    ' Case Else, so the image document is skipped without any
                                    ' message.
                                    Case "PDF (color/grayscale)"
                                        ExportPDF(lfDocument, exportFolder, exportFileName, ".pdf", activityOptions, activityResults)

                                    Case "TIFF Group IV (B&W only)"
                                        ' The TIFF formats write the whole document into one file
                                        ' through a single ExportToFile call.
                                        ExportDocument(lfDocument, exportFolder, exportFileName, ".tif", Document_Format.DOCUMENT_FORMAT_TIFFG4, activityOptions, activityResults, True)

                                    Case "TIFF JPEG (color/grayscale)"
                                        ExportDocument(lfDocument, exportFolder, exportFileName, ".tif", Document_Format.DOCUMENT_FORMAT_TIFFJPEG, activityOptions, activityResults, True)

                                    Case "TIFF-LZW (color/grayscale)"
                                        ExportDocument(lfDocument, exportFolder, exportFileName, ".tif", Document_Format.DOCUMENT_FORMAT_TIFFLZW, activityOptions, activityResults, True)

                                    Case "BMP (color/grayscale)"
                                        ' BMP, JPEG and PNG go through ExportPages, which writes
                                        ' one file per page.
                                        ExportPages(lfDocument, exportFolder, exportFileName, ".bmp", Document_Format.DOCUMENT_FORMAT_BMP, activityOptions, activityResults, True)

                                    Case "JPEG (color/grayscale)"
                                        ExportPages(lfDocument, exportFolder, exportFileName, ".jpg", Document_Format.DOCUMENT_FORMAT_JPEG, activityOptions, activityResults, True)

                                    Case "PNG (color/grayscale)"
                                        ExportPages(lfDocument, exportFolder, exportFileName, ".png", Document_Format.DOCUMENT_FORMAT_PNG, activityOptions, activityResults, True)

                                    Case Else

                                        'No export, do not do anything

                                End Select

                            Else

                                'Document is only an electronic file.  So, export the electronic file.
                                ExportDocument(lfDocument, exportFolder, exportFileName, "." & lfDocument.ElectFile.Extension, Document_Format.DOCUMENT_FORMAT_ELECTRONICFILE, activityOptions, activityResults, False)

                            End If


                        Catch ex As Exception
                            'Track skipped documents as an error
                            activityResults.ErrorList.Add("Error exporting document ID " & lfDocument.ID.ToString() & ". " & ex.Message)
                            ' A failed document is recorded with its ID, released, and the loop moves
                            ' to the next entry, so one bad document does not stop the folder.
                            If (Not lfDocument Is Nothing) Then lfDocument.Dispose()
                            Continue For
                        End Try

                        ' The success path disposes here; the Catch disposes on its own and uses
                        ' Continue For, so this line is never reached after a failure.
                        If (Not lfDocument Is Nothing) Then lfDocument.Dispose()

                End Select

            Next

        End Sub

        ''' <summary>
        ''' Returns False instead of throwing. An access error's own message goes to ErrorList first;
        ''' OnExecute turns any False into the "does not exist" message. With ClearPath set, an existing
        ''' destination folder is deleted with its contents and True is returned; ProcessFolder
        ''' recreates it.
        ''' </summary>
        Private Function ValidatePath(ByVal destinationOptions As DestinationOptions, ByRef results As ActivityResults) As Boolean

            Dim pathsValid As Boolean = False

            Try
                If IO.Directory.Exists(destinationOptions.Folder) Then
                    If destinationOptions.ClearPath Then
                        DeleteDirectory(destinationOptions.Folder)
                    End If
                    pathsValid = True
                Else
                    ' Create creates silently, CreateAndWarn creates and adds a warning, and
                    ' Terminate refuses. Any other value also leaves pathsValid False.
                    If destinationOptions.CreatePath = DestinationFolderOptions.Create Then 'Automatically
                        IO.Directory.CreateDirectory(destinationOptions.Folder)
                        pathsValid = True
                    ElseIf destinationOptions.CreatePath = DestinationFolderOptions.CreateAndWarn Then 'Ask once
                        IO.Directory.CreateDirectory(destinationOptions.Folder)
                        ' The warning is passed on to TrackWarning by ProcessResults, while the
                        ' export carries on.
                        results.WarningList.Add("Export destination folder '" & destinationOptions.Folder & "' was created.")
                        pathsValid = True
                    ElseIf destinationOptions.CreatePath = DestinationFolderOptions.Terminate Then 'Do not create
                        pathsValid = False
                    End If
                End If

            Catch ex As Exception
                results.ErrorList.Add(ex.Message)
                pathsValid = False
            End Try

            Return pathsValid

        End Function

        ''' <summary>
        ''' Deletes files first, then each subdirectory through this same method, then the directory
        ''' itself, because Directory.Delete without the recursive flag fails on a directory that
        ''' still has contents.
        ''' </summary>
        Private Sub DeleteDirectory(ByVal path As String)

            If IO.Directory.Exists(path) Then

                Dim fileEntry As String
                For Each fileEntry In IO.Directory.GetFiles(path)
                    IO.File.Delete(fileEntry)
                Next

                Dim subDirEntry As String
                For Each subDirEntry In IO.Directory.GetDirectories(path)
                    DeleteDirectory(subDirEntry)
                Next

                IO.Directory.Delete(path)

            End If

        End Sub

        ''' <summary>
        ''' The whole PDF is produced as one byte array in memory and then written to disk in a
        ''' single write.
        ''' </summary>
        Private Sub ExportPDF(ByVal docX As LFSO90Lib.LFDocument, ByVal filePath As String, ByVal fileName As String, ByVal [extension] As String, ByVal activityOptions As ActivityOptions, ByRef activityResults As ActivityResults)

            'No Pages, Export Zero Byte File.
            If docX.PageCount = 0 Then
                ExportEmptyDocument(docX, filePath, fileName, [extension], activityResults)
                Exit Sub
            End If

            'Resolve filename conflicts
            If Not ResolveFileName(filePath, fileName, [extension], docX.LastChanged, activityOptions.NameConflictStrategy) Then
                Exit Sub
            End If

            'Create PDF Export Options Object
            Dim pdfExportOptions As New PdfExporter90.ExportOptions()
            ' Images are always included; the annotation layer value is added only when
            ' IncludeAnnotations is set.
            Dim layers As Integer = CInt(PdfExporter90.DocumentLayers.DOCUMENT_LAYERS_IMAGES + IIf(activityOptions.ImageOptions.IncludeAnnotations, PdfExporter90.DocumentLayers.DOCUMENT_LAYERS_ANNOTATIONS, 0))
            Dim exportLocation As String = filePath & fileName
            ' The EndsWith test keeps the extension from being doubled when the name already ends
            ' with it, for example "Scan.pdf" where stripping left it intact.
            If Not exportLocation.EndsWith([extension]) Then exportLocation = exportLocation & [extension]

            pdfExportOptions.SetLayers(layers)
            ' Redactions are either painted black or left visible, chosen by BlackoutRedactions.
            pdfExportOptions.SetRedactionOption(CInt(IIf(activityOptions.ImageOptions.BlackoutRedactions, PdfExporter90.RedactionOptions.RedactionOptionsPaintBlack, PdfExporter90.RedactionOptions.RedactionOptionsShow)))
            Dim pdfExporter As New PdfExporter90.PdfExporter(pdfExportOptions)

            Dim pdfData As Byte() = pdfExporter.ExportPages(docX)
            ' FileMode.Create replaces an existing file, which is what OVERWRITE and a passing
            ' NEWER check rely on.
            Dim fileStream As New IO.FileStream(exportLocation, IO.FileMode.Create)
            fileStream.Write(pdfData, 0, pdfData.Length)
            fileStream.Close()
            fileStream.Dispose()

            pdfExporter = Nothing

        End Sub

        ''' <summary>
        ''' writeEmptyFile is True for the TIFF formats and False for electronic files, so an
        ''' electronic document with no pages still has its file exported.
        ''' </summary>
        Private Sub ExportDocument(ByVal docX As LFSO90Lib.LFDocument, ByVal filePath As String, ByVal fileName As String, ByVal [extension] As String, ByVal exportFormat As DocumentProcessor90.Document_Format, ByVal activityOptions As ActivityOptions, ByRef activityResults As ActivityResults, ByVal writeEmptyFile As Boolean)

            'No Pages, Export Zero Byte File.
            If docX.PageCount = 0 And writeEmptyFile Then
                ExportEmptyDocument(docX, filePath, fileName, [extension], activityResults)
                Exit Sub
            End If

            'Resolve filename conflicts
            If Not ResolveFileName(filePath, fileName, [extension], docX.LastChanged, activityOptions.NameConflictStrategy) Then
                Exit Sub
            End If

            'Export the document.
            Dim docExporter As DocumentProcessor90.DocumentExporter
            docExporter = New DocumentProcessor90.DocumentExporter()

            Dim exportLocation As String = filePath & fileName
            If Not exportLocation.EndsWith([extension]) Then exportLocation = exportLocation & [extension]

            docExporter.Annotate = activityOptions.ImageOptions.IncludeAnnotations
            docExporter.IncludeStickyNotes = activityOptions.ImageOptions.IncludeStickyNotes
            docExporter.BlackoutRedactions = activityOptions.ImageOptions.BlackoutRedactions
            docExporter.Scale = activityOptions.ImageOptions.ImageScale

            ' Rotation is matched as text; any unlisted value falls back to no rotation.
            Select Case activityOptions.ImageOptions.ImageRotation
                Case "No rotation"
                    docExporter.Rotation = DocumentProcessor90.Image_Rotation_Amount.ROTATION_DEGREES_0
                Case "90 degrees"
                    docExporter.Rotation = DocumentProcessor90.Image_Rotation_Amount.ROTATION_DEGREES_90
                Case "180 degrees"
                    docExporter.Rotation = DocumentProcessor90.Image_Rotation_Amount.ROTATION_DEGREES_180
                Case "270 degrees"
                    docExporter.Rotation = DocumentProcessor90.Image_Rotation_Amount.ROTATION_DEGREES_270
                Case Else
                    docExporter.Rotation = DocumentProcessor90.Image_Rotation_Amount.ROTATION_DEGREES_0
            End Select



            docExporter.Format = exportFormat

            ' Setting SourceDocument exports every page of the document into the single file at
            ' exportLocation.
            docExporter.SourceDocument = docX
            docExporter.ExportToFile(exportLocation)

            docExporter = Nothing

        End Sub

        ''' <summary>
        ''' Pages are exported one at a time, each to its own file, with options applied freshly for
        ''' every page.
        ''' </summary>
        Private Sub ExportPages(ByVal docX As LFSO90Lib.LFDocument, ByVal filePath As String, ByVal fileName As String, ByVal [extension] As String, ByVal format As DocumentProcessor90.Document_Format, ByVal activityOptions As ActivityOptions, ByRef activityResults As ActivityResults, ByVal writeEmptyFile As Boolean)

            'No Pages, Export Zero Byte File
            If docX.PageCount = 0 And writeEmptyFile Then
                ExportEmptyDocument(docX, filePath, fileName, [extension], activityResults)
                Exit Sub
            End If

            Dim lfPages As LFSO90Lib.LFDocumentPages = docX.Pages
            Dim baseFileName As String = fileName
            For currentPage As Integer = 1 To lfPages.Count

                ' Reset each pass because ResolveFileName may have rewritten fileName ByRef while
                ' handling a conflict on the previous page.
                fileName = baseFileName
                ' Example: "Scan" with 3 pages gives "Scan, Page 1", "Scan, Page 2", "Scan, Page
                ' 3"; a one-page document keeps "Scan".
                If docX.PageCount > 1 Then
                    fileName = fileName & ", Page " & currentPage.ToString
                End If

                If Not ResolveFileName(filePath, fileName, [extension], docX.LastChanged, activityOptions.NameConflictStrategy) Then
                    ' A SKIP or failed NEWER check drops only this page; the remaining pages are
                    ' still exported.
                    Continue For
                End If

                Dim docExporter As DocumentProcessor90.DocumentExporter
                docExporter = New DocumentProcessor90.DocumentExporter()

                Dim exportLocation As String = filePath & fileName
                If Not exportLocation.EndsWith([extension]) Then exportLocation = exportLocation & [extension]

                docExporter.Annotate = activityOptions.ImageOptions.IncludeAnnotations
                docExporter.IncludeStickyNotes = activityOptions.ImageOptions.IncludeStickyNotes
                docExporter.BlackoutRedactions = activityOptions.ImageOptions.BlackoutRedactions
                docExporter.Scale = activityOptions.ImageOptions.ImageScale

                Select Case activityOptions.ImageOptions.ImageRotation
                    Case "No rotation"
                        docExporter.Rotation = DocumentProcessor90.Image_Rotation_Amount.ROTATION_DEGREES_0
                    Case "90 degrees"
                        docExporter.Rotation = DocumentProcessor90.Image_Rotation_Amount.ROTATION_DEGREES_90
                    Case "180 degrees"
                        docExporter.Rotation = DocumentProcessor90.Image_Rotation_Amount.ROTATION_DEGREES_180
                    Case "270 degrees"
                        docExporter.Rotation = DocumentProcessor90.Image_Rotation_Amount.ROTATION_DEGREES_270
                    Case Else
                        docExporter.Rotation = DocumentProcessor90.Image_Rotation_Amount.ROTATION_DEGREES_0
                End Select

                docExporter.Format = format

                ' Clearing all marks first leaves exactly one marked page, the current one, for
                ' AddSourcePages to pick up.
                lfPages.UnmarkAllPages()
                lfPages.MarkPageByIndex(currentPage)
                docExporter.AddSourcePages(lfPages)
                docExporter.ExportToFile(exportLocation)

                docExporter = Nothing

            Next

        End Sub

        ''' <summary>
        ''' Does not call ResolveFileName, so File.Create replaces any existing file whatever the
        ''' conflict strategy is.
        ''' </summary>
        Private Sub ExportEmptyDocument(ByVal docX As LFSO90Lib.LFDocument, ByVal filePath As String, ByVal fileName As String, ByVal [extension] As String, ByRef activityResults As ActivityResults)
            Dim exportLocation As String = filePath & fileName
            If Not exportLocation.EndsWith([extension]) Then exportLocation = exportLocation & [extension]
            Dim fileStream As IO.FileStream = IO.File.Create(exportLocation)
            ' GetBytes on an empty string returns no bytes, so the file stays at zero length.
            Dim info As Byte() = New System.Text.UTF8Encoding(True).GetBytes("")
            fileStream.Write(info, 0, info.Length)
            fileStream.Close()
            ' Recorded as an error, so it appears in ReturnMessage even though a file was written.
            activityResults.ErrorList.Add("Document ID " & docX.ID & " has no pages.  A zero byte file was exported to '" & exportLocation & "' instead.")
        End Sub

        ''' <summary>
        ''' Returns False when the caller should skip this file; under RENAME it also rewrites
        ''' fileName ByRef to the free name.
        ''' </summary>
        Private Function ResolveFileName(ByVal filePath As String, ByRef fileName As String, ByVal [extension] As String, ByVal docDate As Date, ByVal strategy As String) As Boolean
            Dim resolved As Boolean = True

            Dim exportLocation As String = filePath & fileName
            If Not exportLocation.EndsWith([extension]) Then exportLocation = exportLocation & [extension]
            If IO.File.Exists(exportLocation) Then

                Select Case strategy
                    Case "SKIP"
                        resolved = False
                    Case "RENAME"
                        Dim newName As String = ""
                        ' Example: with "Report.pdf" and "Report (1).pdf" present, count 1 is
                        ' taken, count 2 is free, and the name becomes "Report (2)".
                        For count As Integer = 1 To 10000
                            newName = fileName & " (" & count.ToString() & ")"
                            If IO.File.Exists(filePath & newName & [extension]) Then
                                Continue For
                            End If
                            Exit For
                        Next
                        If String.IsNullOrEmpty(newName) Then
                            resolved = False
                            Throw New Exception("Unable to rename file '" & filePath & fileName & ".")
                        End If
                        fileName = newName
                        resolved = True
                    Case "OVERWRITE"
                        resolved = True
                    Case "NEWER"
                        ' The existing file's creation time is compared with the document's
                        ' LastChanged; an older document keeps the file, while an equal or newer
                        ' one lets it be overwritten.
                        Dim exportDate As DateTime = IO.File.GetCreationTime(exportLocation)
                        If docDate < exportDate Then
                            resolved = False
                        Else
                            resolved = True
                        End If
                End Select
            End If

            Return resolved
        End Function

#End Region

    End Class

End Class
End Namespace
