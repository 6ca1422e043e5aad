''' <summary>
''' The Destination Options setting. DestinationOptionsControl stores it serialized by
''' ObjectSerializer, and the activity's module reads it back from the options bag. The two options
''' start at their first values, because XmlSerializer cannot write an enum value of 0.
''' </summary>
Public Class DestinationOptions
    Public Property Folder As String
    Public Property ClearPath As Boolean
    Public Property CreatePath As DestinationFolderOptions = DestinationFolderOptions.Create
    Public Property AdjustPath As StartingFolderOptions = StartingFolderOptions.MakeAsSubFolder
End Class
