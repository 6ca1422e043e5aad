' Enumerations for how a destination folder is handled and how the starting folder is placed.
Imports DocumentProcessor90

Public Module Enums
    Public Enum DestinationFolderOptions

        Create = 1
        CreateAndWarn = 2
        Terminate = 3
    End Enum
    Public Enum StartingFolderOptions

        MakeAsSubFolder = 1
        MakeAsRoot = 2
        UseFullPath = 3
    End Enum
End Module
