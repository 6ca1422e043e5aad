''' <summary>
''' The Image Options setting, stored serialized by ObjectSerializer. Format and ImageRotation hold
''' the display texts of ImageOptionsControl's combo boxes.
''' </summary>
Public Class ImageOptions
    Public Property Format As String
    Public Property ImageRotation As String
    Public Property IncludeAnnotations As Boolean
    Public Property IncludeStickyNotes As Boolean
    Public Property BlackoutRedactions As Boolean
    ''' <summary>
    ''' 10000 is 100%, the track bar's 20 steps of 500.
    ''' </summary>
    Public Property ImageScale As Integer = 10000
End Class
