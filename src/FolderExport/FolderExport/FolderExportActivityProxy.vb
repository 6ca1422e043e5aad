' Designer-side proxy for the folder export workflow activity: it holds six configurable values
' (DestinationOptions, FileNamingConflict, ImageOptions, LicenseDialog, Success, ReturnMessage) in
' private fields and exposes them through the designer framework's name-based contract.
' GetPropertyNames, GetProperty and SetProperty route by the name constants, Publish hands the
' values on, and ReadProperties and WriteProperties persist them as XML, each deferring other
' names to the base class. Every setter raises OnPropertyChanged only when the value actually
' changes. Initialize subscribes to the workflow's ActivityPropertyChanged event and Uninitialize
' unsubscribes, so the two must be paired.
Imports DocumentProcessor90
Imports Laserfiche.Repository

Namespace FolderExport.FolderExport

    ''' <summary>
    ''' These attributes bind the proxy to the FolderExportActivity runtime type and load the
    ''' designer icon from a fixed absolute path. They also make DestinationOptions the default
    ''' property and supply the keywords, category, description and display name shown when picking
    ''' the activity.
    ''' </summary>
    <Laserfiche.Custom.Activities.Design.ActivityImageAttribute(
        "C:\Altador\Toolkit\FolderExport\FolderExport.ico", True), Laserfiche.Custom.Activities.Design.ActivityTypeAttribute(GetType(FolderExportActivity)),
     System.ComponentModel.DefaultPropertyAttribute("DestinationOptions"),
     Laserfiche.Custom.Activities.Design.ActivityKeywordsAttribute({"folder", "export"}),
     System.ComponentModel.CategoryAttribute("Altador Toolkit"),
     System.ComponentModel.DescriptionAttribute(
         "Custom workflow activity to export the contents of a Laserfiche folder to a specified path.  Version 9.0.7  Copyright 2016 Altador LLC"),
     System.ComponentModel.DisplayNameAttribute("Folder Export")>
    Public Class FolderExportActivityProxy
        Inherits Laserfiche.Custom.Activities.CustomSingleEntryActivityProxy
        Implements Laserfiche.Workflow.ComponentModel.IWorkflowNotifyTarget


#Region "IActivityProxyEx properties"

        ''' <summary> 
        ''' The name of the property 'DestinationOptions' exposed by this activity.
        ''' </summary> 

#Region "DestinationOptions"

        ''' <summary>
        ''' Each name constant is the key shared by GetPropertyNames, GetProperty, SetProperty,
        ''' Publish, serialization and validation, so its text must stay identical in all of them.
        ''' </summary>
        Protected Const DestinationOptionsPropertyName As String = "DestinationOptions"
        ''' <summary> 
        ''' Data store for the property 'DestinationOptions'. 
        ''' </summary> 

        Private _DestinationOptions As Object = String.Empty

        ''' <summary> 
        ''' The value assigned to this property will be serialized by 
        ''' UWL into the configuration of the object this activity points to. 
        ''' Right now the parser cannot properly serialize enumerations, so 
        ''' we declare those as objects (and store the string representation). 
        ''' </summary> 
        <Laserfiche.Custom.Activities.Design.CustomEditControlAttribute(GetType(DestinationOptionsControl)),
         Laserfiche.Custom.Activities.Design.SortIndexAttribute(12),
         System.ComponentModel.DisplayNameAttribute("Destination Options")>
        Public Property DestinationOptions() As Object
            Get
                Return _DestinationOptions
            End Get
            Set(ByVal value As Object)
                ' Object.Equals treats two Nothing values as equal and otherwise defers to the
                ' stored value's Equals, so reassigning the same string raises no change
                ' notification; oldValue is captured before the field is overwritten so the event
                ' reports both values.
                If Not Object.Equals(_DestinationOptions, value) Then
                    Dim oldValue As Object = _DestinationOptions
                    _DestinationOptions = value
                    OnPropertyChanged(DestinationOptionsPropertyName, oldValue, value)
                End If
            End Set
        End Property

#End Region

#Region "FileNamingConflict"

        Protected Const FileNamingConflictPropertyName As String = "FileNamingConflict"

        ''' <summary>
        ''' Starts with the text OVERWRITE as its stored value rather than an empty string; it is
        ''' kept as Object and edited through FilenameConflictControl.
        ''' </summary>
        Private _FileNamingConflict As Object = "OVERWRITE"

        <Laserfiche.Custom.Activities.Design.CustomEditControlAttribute(GetType(FilenameConflictControl)),
         Laserfiche.Custom.Activities.Design.SortIndexAttribute(14),
         System.ComponentModel.DisplayNameAttribute("If Destination File Exists")>
        Public Property FileNamingConflict As Object
            Get
                Return _FileNamingConflict
            End Get
            Set
                ' Same change check as DestinationOptions: only a differing value updates the
                ' field and notifies.
                If Not Object.Equals(_FileNamingConflict, value) Then
                    Dim oldValue As Object = _FileNamingConflict
                    _FileNamingConflict = value
                    OnPropertyChanged(FileNamingConflictPropertyName, oldValue, value)
                End If
            End Set
        End Property

#End Region

#Region "ImageOptions"

        Protected Const ImageOptionsPropertyName As String = "ImageOptions"

        ''' <summary>
        ''' Starts as an empty string like DestinationOptions and is edited through
        ''' ImageOptionsControl, declared as Object for the serialization reason given on
        ''' DestinationOptions.
        ''' </summary>
        Private _ImageOptions As Object = String.Empty


        <Laserfiche.Custom.Activities.Design.CustomEditControlAttribute(GetType(ImageOptionsControl)),
         Laserfiche.Custom.Activities.Design.SortIndexAttribute(16),
         System.ComponentModel.DisplayNameAttribute("Image Options")>
        Public Property ImageOptions() As Object
            Get
                Return _ImageOptions
            End Get
            Set(ByVal value As Object)
                If Not Object.Equals(_ImageOptions, value) Then
                    Dim oldValue As Object = _ImageOptions
                    _ImageOptions = value
                    OnPropertyChanged(ImageOptionsPropertyName, oldValue, value)
                End If
            End Set
        End Property

#End Region

#Region "LicenseDialog"

        Protected Const LicenseDialogPropertyName As String = "LicenseDialog"

        ''' <summary>
        ''' Unlike the other Object-typed properties this one starts as Nothing; it is still
        ''' persisted and published alongside them.
        ''' </summary>
        Private _LicenseDialog As Object = Nothing


        <Laserfiche.Custom.Activities.Design.SortIndexAttribute(18),
         System.ComponentModel.DisplayNameAttribute("License Dialog"),
         Laserfiche.Custom.Activities.Design.CustomEditControlAttribute(GetType(LicenseControl))>
        Public Property LicenseDialog As Object
            Get
                Return _LicenseDialog
            End Get
            Set
                If Not Object.Equals(_LicenseDialog, value) Then
                    Dim oldValue As Object = _LicenseDialog
                    _LicenseDialog = value
                    OnPropertyChanged(LicenseDialogPropertyName, oldValue, value)
                End If
            End Set
        End Property

#End Region

#Region "Success"

        ''' <summary>
        ''' The name of the property 'Success' exposed by this activity.
        ''' </summary>
        Protected Const SuccessPropertyName As String = "Success"

        ''' <summary>
        ''' Data store for the property 'Success'.
        ''' </summary>
        Private _Success As Boolean = False

        ''' <summary>
        ''' Browsable(False) hides Success from the property grid, while AdvertiseToken publishes it
        ''' as the token Success that later workflow steps can read.
        ''' </summary>
        <Laserfiche.Custom.Activities.Design.SortIndexAttribute(18),
         System.ComponentModel.DisplayNameAttribute("Success"),
         System.ComponentModel.Browsable(False),
         Laserfiche.Custom.Activities.Design.AdvertiseTokenAttribute("Success"),
         Laserfiche.Custom.Activities.Design.CheckboxAttribute("Check this box")>
        Public Property Success() As Boolean
            Get
                Return _Success
            End Get
            Set(ByVal value As Boolean)
                ' Boolean.Equals compares by value, so assigning the current value again is a
                ' no-op.
                If Not _Success.Equals(value) Then
                    Dim oldValue As Boolean = _Success
                    _Success = value
                    OnPropertyChanged(SuccessPropertyName, oldValue, value)
                End If
            End Set
        End Property

#End Region

#Region "ReturnMessage"

        ''' <summary>
        ''' The name of the property 'ReturnMessage' exposed by this activity.
        ''' </summary>
        Protected Const ReturnMessagePropertyName As String = "ReturnMessage"

        ''' <summary>
        ''' Data store for the property 'ReturnMessage'.
        ''' </summary>
        Private _ReturnMessage As String = String.Empty

        ''' <summary>
        ''' Hidden like Success and advertised as the token Return Message, letting the outcome text
        ''' be consumed by later steps.
        ''' </summary>
        <Laserfiche.Custom.Activities.Design.SortIndexAttribute(20),
         Laserfiche.Custom.Activities.Design.AdvertiseTokenAttribute("Return Message"),
         Laserfiche.Custom.Activities.Design.TextboxAttribute(),
         System.ComponentModel.DisplayNameAttribute("Return Message"),
         System.ComponentModel.Browsable(False)>
        Public Property ReturnMessage() As String
            Get
                Return _ReturnMessage
            End Get
            Set(ByVal value As String)
                ' Object.Equals on two strings compares their characters, so an equal but separate
                ' string instance does not trigger a notification.
                If Not Object.Equals(_ReturnMessage, value) Then
                    Dim oldValue As String = _ReturnMessage
                    _ReturnMessage = value
                    OnPropertyChanged(ReturnMessagePropertyName, oldValue, value)
                End If
            End Set
        End Property

#End Region


        ''' <summary>
        ''' EntryInformation is overridden only to attach attributes: the default entry selector,
        ''' permission to bind it to tokens, its label and a sort position after all the custom
        ''' properties; get and set pass straight to the base class.
        ''' </summary>
        <Laserfiche.Custom.Activities.Design.UseDefaultEntrySelectionEditControlAttribute,
         Laserfiche.Custom.Activities.Design.AllowBindingAttribute(True),
         System.ComponentModel.DisplayNameAttribute("Entry"),
         Laserfiche.Custom.Activities.Design.SortIndexAttribute(80)>
        Public Overrides Property EntryInformation As Laserfiche.Workflow.ComponentModel.EntryInformation82
            Get
                Return MyBase.EntryInformation
            End Get
            Set(ByVal value As Laserfiche.Workflow.ComponentModel.EntryInformation82)
                MyBase.EntryInformation = value
            End Set
        End Property

#End Region


#Region "IWorkflowNotifyTarget Members"


#Region "OnActivityAdded"

        ''' <summary>
        ''' The five IWorkflowNotifyTarget handlers are empty but required by the interface; they
        ''' are Overridable so a derived proxy can react to the activity being added, moved,
        ''' removed, copied or updated.
        ''' </summary>
        Public Overridable Sub OnActivityAdded(workflow As Laserfiche.Workflow.ComponentModel.IWorkflow, activity As Laserfiche.Workflow.ComponentModel.IActivityProxyEx) Implements Laserfiche.Workflow.ComponentModel.IWorkflowNotifyTarget.OnActivityAdded

        End Sub

#End Region

#Region "OnActivityMoved"

        Public Overridable Sub OnActivityMoved(workflow As Laserfiche.Workflow.ComponentModel.IWorkflow, activity As Laserfiche.Workflow.ComponentModel.IActivityProxyEx, previousParent As Laserfiche.Workflow.ComponentModel.ICompositeActivityProxyEx, previousIndex As Integer) Implements Laserfiche.Workflow.ComponentModel.IWorkflowNotifyTarget.OnActivityMoved

        End Sub

#End Region

#Region "OnActivityRemoved"

        Public Overridable Sub OnActivityRemoved(workflow As Laserfiche.Workflow.ComponentModel.IWorkflow, activity As Laserfiche.Workflow.ComponentModel.IActivityProxyEx, previousParent As Laserfiche.Workflow.ComponentModel.ICompositeActivityProxyEx, previousIndex As Integer) Implements Laserfiche.Workflow.ComponentModel.IWorkflowNotifyTarget.OnActivityRemoved

        End Sub

#End Region

#Region "OnActivityCopied"

        Public Overridable Sub OnActivityCopied(workflow As Laserfiche.Workflow.ComponentModel.IWorkflow, source As Laserfiche.Workflow.ComponentModel.IActivityProxyEx, copy As Laserfiche.Workflow.ComponentModel.IActivityProxyEx) Implements Laserfiche.Workflow.ComponentModel.IWorkflowNotifyTarget.OnActivityCopied

        End Sub

#End Region

#Region "OnActivityUpdated"

        Public Overridable Sub OnActivityUpdated(workflow As Laserfiche.Workflow.ComponentModel.IWorkflow, activity As Laserfiche.Workflow.ComponentModel.IActivityProxyEx, reason As String) Implements Laserfiche.Workflow.ComponentModel.IWorkflowNotifyTarget.OnActivityUpdated

        End Sub

#End Region


#End Region


#Region "IActivityProxyEx Overrides"

#Region "OnTokenRenamed"

        ''' <summary>
        ''' Base handling runs first; then DestinationOptions, the only property examined here, is
        ''' scanned for the renamed token.
        ''' </summary>
        Protected Overrides Sub OnTokenRenamed(oldName As String, newName As String, source As Object, part As String, data As Object)
            MyBase.OnTokenRenamed(oldName, newName, source, part, data)
            Dim resultValue As String

            ' hasChanged collects results from every rename check so the activity summary is
            ' refreshed once, and only when some property text actually changed.
            Dim hasChanged As Boolean = False

            'addtional code to rename tokens must be added to the function below 
            If TryUpdateNameOfTokens(DestinationOptions, oldName, newName, part, data, resultValue) Then
                ' Goes through the property setter, so the rename also raises OnPropertyChanged
                ' before the designer is told to refresh that property.
                DestinationOptions = resultValue
                NotifyPropertyRefresh(DestinationOptionsPropertyName, False, True, True)
                hasChanged = True
            End If

            If hasChanged Then
                RefreshActivitySummary()
            End If

        End Sub

#End Region

#Region "Initialize"

        ''' <summary>
        ''' Initialize is called as the activity is frst created and when the process definition is loaded. The default implementation hooks up the IActivityNotifyTarget notifications.
        ''' </summary>
        Public Overrides Sub Initialize(workflow As Laserfiche.Workflow.ComponentModel.IWorkflow)
            ' Base initialization comes first; the Nothing guard skips subscribing when no
            ' workflow is supplied.
            MyBase.Initialize(workflow)
            If Not Object.Equals(workflow, Nothing) Then
                ' The subscription is undone in Uninitialize with the same AddressOf target, which
                ' is what lets RemoveHandler find and detach this delegate.
                AddHandler workflow.ActivityPropertyChanged, AddressOf Workflow_ActivityPropertyChanged
            End If
        End Sub

#End Region

#Region "Uninitialize"

        Public Overrides Sub Uninitialize(workflow As Laserfiche.Workflow.ComponentModel.IWorkflow)
            MyBase.Uninitialize(workflow)
            If Not Object.Equals(workflow, Nothing) Then
                ' Without this removal the workflow's event would keep a delegate referencing this
                ' proxy after it is uninitialized.
                RemoveHandler workflow.ActivityPropertyChanged, AddressOf Workflow_ActivityPropertyChanged
            End If
        End Sub

#End Region

#Region "GetPropertyNames"

        Public Overrides Function GetPropertyNames() As System.Collections.ObjectModel.ReadOnlyCollection(Of String)
            ' Starts from the base class names so inherited properties remain listed; any new
            ' property must be added here and in GetProperty, SetProperty, Publish,
            ' ReadProperties, WriteProperties and ValidateProperty.
            Dim list As New List(Of String)(MyBase.GetPropertyNames)

            list.Add(DestinationOptionsPropertyName)
            list.Add(FileNamingConflictPropertyName)
            list.Add(ImageOptionsPropertyName)
            list.Add(LicenseDialogPropertyName)

            list.Add(SuccessPropertyName)
            list.Add(ReturnMessagePropertyName)



            ' AsReadOnly wraps the list, so callers cannot add or remove names from the returned
            ' collection.
            Return list.AsReadOnly
        End Function

#End Region

#Region "GetProperty"

        Public Overrides Function GetProperty(propertyName As String) As Object
            ' Each name is tested in turn; a name matching none of the six constants is passed to
            ' the base class.
            If propertyName = DestinationOptionsPropertyName Then
                Return DestinationOptions
            End If

            If propertyName = FileNamingConflictPropertyName Then
                Return FileNamingConflict
            End If

            If propertyName = ImageOptionsPropertyName Then
                Return ImageOptions
            End If

            If propertyName = LicenseDialogPropertyName Then
                Return LicenseDialog
            End If

            If propertyName = SuccessPropertyName Then
                Return Success
            End If

            If propertyName = ReturnMessagePropertyName Then
                Return ReturnMessage
            End If


            Return MyBase.GetProperty(propertyName)
        End Function

#End Region

#Region "SetProperty"

        ''' <summary>
        ''' Returns True once a name is handled here; assignment goes through the property setters,
        ''' so change notification still applies.
        ''' </summary>
        Public Overrides Function SetProperty(propertyName As String, value As Object) As Boolean
            If propertyName = DestinationOptionsPropertyName Then
                DestinationOptions = value
                Return True
            End If

            If propertyName = FileNamingConflictPropertyName Then
                FileNamingConflict = value
                Return True
            End If

            If propertyName = ImageOptionsPropertyName Then
                ImageOptions = value
                Return True
            End If

            If propertyName = LicenseDialogPropertyName Then
                LicenseDialog = value
                Return True
            End If

            If propertyName = SuccessPropertyName Then
                ' Success needs a Boolean, so the Object value is converted implicitly: a Boolean
                ' or the string True converts, while text that cannot be read as a Boolean throws
                ' InvalidCastException.
                Success = value
                Return True
            End If

            If propertyName = ReturnMessagePropertyName Then
                ' ReturnMessage needs a String; the Object value is converted implicitly in the
                ' same way.
                ReturnMessage = value
                Return True
            End If

            ' Names not handled here are passed to the base class, whose Boolean result is
            ' returned as is.
            Return MyBase.SetProperty(propertyName, value)
        End Function

#End Region

#Region "Publish"

        Public Overrides Sub Publish(publisher As Laserfiche.Workflow.ComponentModel.IWorkflowProxyPublisher)
            ' Base values are published first, then each of the six properties is handed to the
            ' publisher under its name constant with its current value.
            MyBase.Publish(publisher)

            publisher.AssignToProperty(Me, DestinationOptionsPropertyName, DestinationOptions)
            publisher.AssignToProperty(Me, FileNamingConflictPropertyName, FileNamingConflict)
            publisher.AssignToProperty(Me, ImageOptionsPropertyName, ImageOptions)

            publisher.AssignToProperty(Me, LicenseDialogPropertyName, LicenseDialog)

            publisher.AssignToProperty(Me, SuccessPropertyName, Success)
            publisher.AssignToProperty(Me, ReturnMessagePropertyName, ReturnMessage)

        End Sub

#End Region

#Region "ReadProperties"

        Protected Overrides Sub ReadProperties(reader As System.Xml.XmlReader)
            MyBase.ReadProperties(reader)

            ' Values are read in the same order WriteProperties writes them, the four designer
            ' values as Object and the outputs with their real types; each assignment passes
            ' through the setter, so a loaded value that differs from the default raises
            ' OnPropertyChanged.
            DestinationOptions = Laserfiche.Workflow.ComponentModel.PropertySerializer.Deserialize(Of Object)(reader, DestinationOptionsPropertyName)
            FileNamingConflict = Laserfiche.Workflow.ComponentModel.PropertySerializer.Deserialize(Of Object)(reader, FileNamingConflictPropertyName)
            ImageOptions = Laserfiche.Workflow.ComponentModel.PropertySerializer.Deserialize(Of Object)(reader, ImageOptionsPropertyName)
            LicenseDialog = Laserfiche.Workflow.ComponentModel.PropertySerializer.Deserialize(Of Object)(reader, LicenseDialogPropertyName)

            Success = Laserfiche.Workflow.ComponentModel.PropertySerializer.Deserialize(Of Boolean)(reader, SuccessPropertyName)
            ReturnMessage = Laserfiche.Workflow.ComponentModel.PropertySerializer.Deserialize(Of String)(reader, ReturnMessagePropertyName)

        End Sub

#End Region

#Region "WriteProperties"

        Protected Overrides Sub WriteProperties(writer As System.Xml.XmlWriter)
            MyBase.WriteProperties(writer)

            ' Order and names here must match ReadProperties; the Object-typed values are written
            ' as whatever they currently hold.
            Laserfiche.Workflow.ComponentModel.PropertySerializer.Serialize(Of Object)(DestinationOptions, writer, DestinationOptionsPropertyName)
            Laserfiche.Workflow.ComponentModel.PropertySerializer.Serialize(Of Object)(FileNamingConflict, writer, FileNamingConflictPropertyName)
            Laserfiche.Workflow.ComponentModel.PropertySerializer.Serialize(Of Object)(ImageOptions, writer, ImageOptionsPropertyName)

            Laserfiche.Workflow.ComponentModel.PropertySerializer.Serialize(Of Object)(LicenseDialog, writer, LicenseDialogPropertyName)

            ' Success and ReturnMessage use their declared types rather than Object, matching the
            ' types ReadProperties asks for.
            Laserfiche.Workflow.ComponentModel.PropertySerializer.Serialize(Of Boolean)(Success, writer, SuccessPropertyName)
            Laserfiche.Workflow.ComponentModel.PropertySerializer.Serialize(Of String)(ReturnMessage, writer, ReturnMessagePropertyName)

        End Sub

#End Region

#Region "ValidateProperty"

        Protected Overrides Sub ValidateProperty(propertyName As String, collection As Laserfiche.Workflow.ComponentModel.IValidationErrorCollection)
            ' Base validation runs first; the name then selects at most one per-property
            ' validator, and DestinationOptions is the one with an actual check here.
            MyBase.ValidateProperty(propertyName, collection)

            If propertyName = DestinationOptionsPropertyName Then
                ValidateProperty_DestinationOptions(collection)
            End If

            If propertyName = FileNamingConflictPropertyName Then
                ValidateProperty_FileNamingConflict(collection)
            End If

            If propertyName = ImageOptionsPropertyName Then
                ValidateProperty_ImageOptions(collection)
            End If

            If propertyName = LicenseDialogPropertyName Then
                ValidateProperty_LicenseDialog(collection)
            End If


            If propertyName = SuccessPropertyName Then
                ValidateProperty_Success(collection)
            End If

            If propertyName = ReturnMessagePropertyName Then
                ValidateProperty_ReturnMessage(collection)
            End If

        End Sub

#End Region

#End Region


#Region "Class Members"

#Region "DestinationOptions"

        Protected Overridable Sub ValidateProperty_DestinationOptions(collection As Laserfiche.Workflow.ComponentModel.IValidationErrorCollection)
            ' DestinationOptions holds the serialized text of a DestinationOptions object; CStr
            ' turns the stored Object into that string, which ObjectSerializer turns back into the
            ' object so its Folder can be checked.
            Dim options As DestinationOptions = ObjectSerializer.Deserialize(Of DestinationOptions)(CStr(DestinationOptions))
            ' A Nothing or empty Folder both add the same validation error to the collection.
            If String.IsNullOrEmpty(options.Folder) Then
                collection.AddError("The folder path cannot be empty.")
            End If
        End Sub

#End Region

#Region "FileNamingConflict"

        ''' <summary>
        ''' No checks are made for FileNamingConflict, ImageOptions or LicenseDialog; the empty
        ''' Overridable subs leave room for a derived proxy to add them.
        ''' </summary>
        Protected Overridable Sub ValidateProperty_FileNamingConflict(collection As Laserfiche.Workflow.ComponentModel.IValidationErrorCollection)

        End Sub

#End Region

#Region "ImageOptions"

        Protected Overridable Sub ValidateProperty_ImageOptions(collection As Laserfiche.Workflow.ComponentModel.IValidationErrorCollection)

        End Sub

#End Region

#Region "LicenseDialog"

        Protected Overridable Sub ValidateProperty_LicenseDialog(collection As Laserfiche.Workflow.ComponentModel.IValidationErrorCollection)

        End Sub

#End Region

#Region "Success"

        ''' <summary>
        ''' Performs validation when the property 'Success' on this activity has changed.
        ''' </summary>
        Protected Overridable Sub ValidateProperty_Success(collection As Laserfiche.Workflow.ComponentModel.IValidationErrorCollection)
        End Sub

#End Region

#Region "ReturnMessage"

        ''' <summary>
        ''' Performs validation when the property 'ReturnMessage' on this activity has changed.
        ''' </summary>
        Protected Overridable Sub ValidateProperty_ReturnMessage(collection As Laserfiche.Workflow.ComponentModel.IValidationErrorCollection)
        End Sub

#End Region

#Region "Workflow_ActivityPropertyChanged"

        ''' <summary>
        ''' Receives ActivityPropertyChanged from the workflow while subscribed; the body is empty,
        ''' so these events are accepted and ignored.
        ''' </summary>
        Private Sub Workflow_ActivityPropertyChanged(sender As Object, e As Laserfiche.Workflow.ComponentModel.PropertyChangedEventArgs)

        End Sub

#End Region


#End Region

    End Class

End Namespace
