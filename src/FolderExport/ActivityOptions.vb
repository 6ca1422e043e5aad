Namespace FolderExport

    ''' <summary>
    ''' The settings that one run of FolderExportActivityModule works with.
    ''' </summary>
    Public Class ActivityOptions
        Public Property DestinationOptions As DestinationOptions
        Public Property ImageOptions As ImageOptions
        Public Property NameConflictStrategy As String
        ''' <summary>
        ''' The index in each folder's FullPath where the part recreated under the destination begins.
        ''' </summary>
        Public Property SpliceLocation As Integer
    End Class

End Namespace
