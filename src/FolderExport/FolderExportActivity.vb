#Region "Imports statements"

Imports Laserfiche.Custom.Activities
Imports Laserfiche.Custom.Activities.CustomActivityExtensions
Imports System.Workflow.ComponentModel
Imports System.Workflow.ComponentModel.Serialization
Imports Laserfiche.Workflow.Activities.Common
Imports Laserfiche.Workflow.Activity.Base
Imports LogicNP.CryptoLicensing

#End Region


Namespace FolderExport
Partial Public Class FolderExportActivity
	Inherits CustomSingleEntryTaskActivity

#Region "Activity constants"

    'The property names used to set and get the properties from the options value bag.  

    Private Const DestinationOptionsPropertyName As String = "DestinationOptions" 'This constant is used to hold the property name for the DestinationOptions property.
    ''' <summary>
    ''' These keys link SetTaskOptions to OnExecute and must be identical on both sides.
    ''' </summary>
    Private Const ImageOptionsPropertyName As String = "ImageOptions" 'This constant is used to hold the property name for the ImageOptions property.
    Private Const FilenameConflictPropertyName As String = "FilenameConflict" 'This constant is used to hold the property name for the FilenameConflictStrategy property.
    Private Const LicenseDialogPropertyName As String = "LicenseDialog" 'This constant is used to hold the property name for the LicenseDialog property.
    Private Const SuccessPropertyName As String = "Success" '  This constant is used to hold the property name to return to the designer options bag.
    Private Const ReturnMessagePropertyName As String = "ReturnMessage" ' This constant is used to hold the property name to return to the designer message options bag.

#End Region

#Region "Activity properties"

    Private _imageOptions As Object = String.Empty
    Private _destinationOptions As Object = String.Empty
    ''' <summary>
    ''' Matches the "OVERWRITE" case in ResolveFileName, so an unchanged setting replaces existing
    ''' files.
    ''' </summary>
    Private _filenameConflict As Object = "OVERWRITE"
    Private _success As Boolean = False
    Private _returnMessage As String = String.Empty
    Private _licenseDialog As Object = Nothing

#End Region

	''' <summary>
	''' A shared constructor runs once per AppDomain, so the resolver below is registered only once.
	''' </summary>
	Shared Sub New() 'This code will add a handler for any missing assemblies. 
		AddHandler AppDomain.CurrentDomain.AssemblyResolve, AddressOf CurrentDomain_AssemblyResolve
	End Sub 'New

	''' <summary>
	''' Serves LogicNP.CryptoLicensing from a resource embedded in this assembly when the runtime
	''' cannot find it on disk. Returning Nothing for any other name lets normal resolution
	''' continue.
	''' </summary>
	Public Shared Function CurrentDomain_AssemblyResolve(sender As Object, args As ResolveEventArgs) As System.Reflection.Assembly
		If args.Name.Contains("LogicNP.CryptoLicensing") Then
			Dim embeddedResources As String() = System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceNames()
			For Each resourceName As String In embeddedResources
				If resourceName.EndsWith("LogicNP.CryptoLicensing.dll") Then
					Dim stream As IO.Stream = System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream(resourceName)
					Dim rawAssembly As Byte() = New Byte(CInt(stream.Length)) {}
					stream.Read(rawAssembly, 0, rawAssembly.Length)
					Return System.Reflection.Assembly.Load(rawAssembly)
				End If
			Next
		End If
		Return Nothing
	End Function

    Public Property ImageOptions() As Object
        Get
            Return _imageOptions
        End Get
        Set(ByVal value As Object)
            _imageOptions = value
        End Set
    End Property


    Public Property DestinationOptions() As Object
        Get
            Return _destinationOptions
        End Get
        Set(ByVal value As Object)
            _destinationOptions = value
        End Set
    End Property

    Public Property FileNamingConflict() As Object
        Get
            Return _filenameConflict
        End Get
        Set(ByVal value As Object)
            _filenameConflict = value
        End Set
    End Property

    Public Property Success() As Boolean
        Get
            Return _success
        End Get
        Set(ByVal value As Boolean)
            _success = Value
        End Set
    End Property

    Public Property ReturnMessage() As String
        Get
            Return _returnMessage
        End Get
        Set(ByVal value As String)
            _returnMessage = value
        End Set
    End Property

    Public Property LicenseDialog() As Object
        Get
            Return _licenseDialog
        End Get
        Set(ByVal value As Object)
            _licenseDialog = value
        End Set
    End Property

#Region "Activity overrides"

    'The overrides for the CustomSingleEntryTaskActivity class.

    Public Overrides ReadOnly Property TaskModuleType() As Type
        Get
            ' Tells the base class which module class to run with the options bag.
            Return GetType(FolderExportActivityModule)
        End Get
    End Property

    Protected Overrides ReadOnly Property IsLongRunning As Boolean
        Get

            Return MyBase.IsLongRunning
        End Get
    End Property

    ''' <summary>
    ''' Runs on the workflow side, where tokens can be resolved; the module only receives the
    ''' finished strings.
    ''' </summary>
    Protected Overrides Sub SetTaskOptions(ByVal executionContext As ActivityExecutionContext, ByVal options As CustomTaskOptions)

        Dim currentDestinationOptions As DestinationOptions = ObjectSerializer.Deserialize(Of DestinationOptions)(DestinationOptions)
        ' Token resolution runs only when the folder text contains "%".
        If (currentDestinationOptions.Folder.Contains("%")) Then
            currentDestinationOptions.Folder = Me.ResolveTokensInText(executionContext, currentDestinationOptions.Folder)
        End If
        ' A trailing backslash is removed because ProcessFolder appends the repository path
        ' remainder directly after the folder.
        If currentDestinationOptions.Folder.EndsWith("\") Then
            currentDestinationOptions.Folder = currentDestinationOptions.Folder.Substring(0, currentDestinationOptions.Folder.Length - 1)
        End If
        ' The resolved folder is serialized back before it is placed in the options bag.
        DestinationOptions = ObjectSerializer.Serialize(currentDestinationOptions)

        ' Set the properties.
        options.SetProperty(DestinationOptionsPropertyName, DestinationOptions)
        options.SetProperty(ImageOptionsPropertyName, ImageOptions)
        options.SetProperty(FilenameConflictPropertyName, FileNamingConflict)
        'Do not set license dialog as a property. This property is not crucial for activity execution.
    End Sub

    ''' <summary>
    ''' OnExecute adds exactly one ActivityResults whenever it gets past opening the connection, so
    ''' the first result is the only one.
    ''' </summary>
    Protected Overrides Sub ProcessResults(ByVal executionContext As ActivityExecutionContext, ByVal results As CustomTaskResults)

        ' Get the activity results.
        Dim activityResults As ActivityResults = results.GetFirstResult(Of ActivityResults)()
        'Set the activity results.
        Success = activityResults.Success
        ' Only errors, joined with "; ", reach ReturnMessage. Information and warnings are only
        ' tracked.
        ReturnMessage = String.Join("; ", activityResults.ErrorList)
        For Each infoEvent As String In activityResults.InformationList : TrackInformation(infoEvent) : Next
        For Each warningEvent As String In activityResults.WarningList : TrackWarning(warningEvent) : Next
        For Each errorEvent As String In activityResults.ErrorList : TrackError(errorEvent) : Next

    End Sub

#End Region

End Class
End Namespace
