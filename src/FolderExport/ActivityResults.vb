Namespace FolderExport

    ''' <summary>
    ''' What one run of FolderExportActivityModule reports back to ProcessResults.
    ''' </summary>
    Public Class ActivityResults
        Public Property Success As Boolean
        Public Property ErrorList As New List(Of String)
        Public Property WarningList As New List(Of String)
        Public Property InformationList As New List(Of String)
    End Class

End Namespace
