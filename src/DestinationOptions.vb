''' <summary>
''' The Destination Options setting. DestinationOptionsControl stores it serialized by
''' ObjectSerializer, and the activity's module reads it back from the options bag.
''' </summary>
Public Class DestinationOptions
    Public Property Folder As String
    Public Property ClearPath As Boolean
    Public Property CreatePath As DestinationFolderOptions
    Public Property AdjustPath As StartingFolderOptions
End Class
