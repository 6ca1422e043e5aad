' Stand-in for the workflow designer's SDK (the host program that loads the activity's proxy).
' It holds the attributes the designer reads, the workflow interfaces, and a proxy base class that
' does the base's part for its own property, EntryInformation, plus the public calls by which a
' host saves and loads the proxy as XML, validates it, publishes it and renames a token.
Imports System.Collections.ObjectModel
Imports System.Xml
Imports System.Xml.Serialization
Imports Laserfiche.Workflow.ComponentModel

Namespace Laserfiche.Custom.Activities.Design

    <AttributeUsage(AttributeTargets.Class)>
    Public Class ActivityImageAttribute
        Inherits Attribute
        Public Sub New(path As String, embedded As Boolean)
            Me.Path = path
            Me.Embedded = embedded
        End Sub
        Public ReadOnly Property Path As String
        Public ReadOnly Property Embedded As Boolean
    End Class

    <AttributeUsage(AttributeTargets.Class)>
    Public Class ActivityTypeAttribute
        Inherits Attribute
        Public Sub New(activityType As Type)
            Me.ActivityType = activityType
        End Sub
        Public ReadOnly Property ActivityType As Type
    End Class

    <AttributeUsage(AttributeTargets.Class)>
    Public Class ActivityKeywordsAttribute
        Inherits Attribute
        Public Sub New(keywords As String())
            Me.Keywords = keywords
        End Sub
        Public ReadOnly Property Keywords As String()
    End Class

    <AttributeUsage(AttributeTargets.Property)>
    Public Class CustomEditControlAttribute
        Inherits Attribute
        Public Sub New(controlType As Type)
            Me.ControlType = controlType
        End Sub
        Public ReadOnly Property ControlType As Type
    End Class

    <AttributeUsage(AttributeTargets.Property)>
    Public Class SortIndexAttribute
        Inherits Attribute
        Public Sub New(index As Integer)
            Me.Index = index
        End Sub
        Public ReadOnly Property Index As Integer
    End Class

    <AttributeUsage(AttributeTargets.Property)>
    Public Class AdvertiseTokenAttribute
        Inherits Attribute
        Public Sub New(tokenName As String)
            Me.TokenName = tokenName
        End Sub
        Public ReadOnly Property TokenName As String
    End Class

    <AttributeUsage(AttributeTargets.Property)>
    Public Class CheckboxAttribute
        Inherits Attribute
        Public Sub New(text As String)
            Me.Text = text
        End Sub
        Public ReadOnly Property Text As String
    End Class

    <AttributeUsage(AttributeTargets.Property)>
    Public Class TextboxAttribute
        Inherits Attribute
    End Class

    <AttributeUsage(AttributeTargets.Property)>
    Public Class UseDefaultEntrySelectionEditControlAttribute
        Inherits Attribute
    End Class

    <AttributeUsage(AttributeTargets.Property)>
    Public Class AllowBindingAttribute
        Inherits Attribute
        Public Sub New(allow As Boolean)
            Me.Allow = allow
        End Sub
        Public ReadOnly Property Allow As Boolean
    End Class

End Namespace

Namespace Laserfiche.Workflow.ComponentModel

    Public Interface IActivityProxyEx
    End Interface

    Public Interface ICompositeActivityProxyEx
        Inherits IActivityProxyEx
    End Interface

    Public Interface IWorkflow
        Event ActivityPropertyChanged As EventHandler(Of PropertyChangedEventArgs)
    End Interface

    Public Interface IWorkflowNotifyTarget
        Sub OnActivityAdded(workflow As IWorkflow, activity As IActivityProxyEx)
        Sub OnActivityMoved(workflow As IWorkflow, activity As IActivityProxyEx, previousParent As ICompositeActivityProxyEx, previousIndex As Integer)
        Sub OnActivityRemoved(workflow As IWorkflow, activity As IActivityProxyEx, previousParent As ICompositeActivityProxyEx, previousIndex As Integer)
        Sub OnActivityCopied(workflow As IWorkflow, source As IActivityProxyEx, copy As IActivityProxyEx)
        Sub OnActivityUpdated(workflow As IWorkflow, activity As IActivityProxyEx, reason As String)
    End Interface

    Public Interface IWorkflowProxyPublisher
        Sub AssignToProperty(proxy As Object, propertyName As String, value As Object)
    End Interface

    Public Interface IValidationErrorCollection
        Sub AddError(message As String)
    End Interface

    ''' <summary>Names the entry an activity starts from, by its repository ID.</summary>
    Public Class EntryInformation82
        Public Property Id As Integer
    End Class

    Public Class PropertyChangedEventArgs
        Inherits EventArgs
        Public Sub New(propertyName As String, oldValue As Object, newValue As Object)
            Me.PropertyName = propertyName
            Me.OldValue = oldValue
            Me.NewValue = newValue
        End Sub
        Public ReadOnly Property PropertyName As String
        Public ReadOnly Property OldValue As Object
        Public ReadOnly Property NewValue As Object
    End Class

    ''' <summary>Writes each property as an element of its own name holding the XML-serialized value.</summary>
    Public NotInheritable Class PropertySerializer
        Public Shared Sub Serialize(Of T)(value As T, writer As XmlWriter, propertyName As String)
            writer.WriteStartElement(propertyName)
            Call New XmlSerializer(GetType(T)).Serialize(writer, value)
            writer.WriteEndElement()
        End Sub

        ''' <summary>Reads the element at the reader's position; a missing element gives the default value.</summary>
        Public Shared Function Deserialize(Of T)(reader As XmlReader, propertyName As String) As T
            If reader.MoveToContent() <> XmlNodeType.Element OrElse reader.Name <> propertyName Then Return Nothing
            reader.ReadStartElement(propertyName)
            Dim value As T = CType(New XmlSerializer(GetType(T)).Deserialize(reader), T)
            reader.ReadEndElement()
            Return value
        End Function
    End Class

End Namespace

Namespace Laserfiche.Custom.Activities

    Public MustInherit Class CustomSingleEntryActivityProxy
        Implements IActivityProxyEx

        Private Const EntryInformationPropertyName As String = "EntryInformation"

        ''' <summary>Raised for every property change and refresh, so that the host can redraw and revalidate.</summary>
        Public Event PropertyChanged As EventHandler(Of PropertyChangedEventArgs)

        Public Overridable Property EntryInformation As EntryInformation82

        Public Overridable Sub Initialize(workflow As IWorkflow)
        End Sub

        Public Overridable Sub Uninitialize(workflow As IWorkflow)
        End Sub

        Public Overridable Function GetPropertyNames() As ReadOnlyCollection(Of String)
            Return New List(Of String) From {EntryInformationPropertyName}.AsReadOnly()
        End Function

        Public Overridable Function GetProperty(propertyName As String) As Object
            Return If(propertyName = EntryInformationPropertyName, EntryInformation, Nothing)
        End Function

        Public Overridable Function SetProperty(propertyName As String, value As Object) As Boolean
            If propertyName <> EntryInformationPropertyName Then Return False
            EntryInformation = CType(value, EntryInformation82)
            Return True
        End Function

        Public Overridable Sub Publish(publisher As IWorkflowProxyPublisher)
            publisher.AssignToProperty(Me, EntryInformationPropertyName, EntryInformation)
        End Sub

        Protected Overridable Sub ReadProperties(reader As XmlReader)
            EntryInformation = PropertySerializer.Deserialize(Of EntryInformation82)(reader, EntryInformationPropertyName)
        End Sub

        Protected Overridable Sub WriteProperties(writer As XmlWriter)
            PropertySerializer.Serialize(EntryInformation, writer, EntryInformationPropertyName)
        End Sub

        ''' <summary>The starting entry is picked by the host's own entry picker, so the base has no rule of its own.</summary>
        Protected Overridable Sub ValidateProperty(propertyName As String, collection As IValidationErrorCollection)
        End Sub

        Protected Overridable Sub OnTokenRenamed(oldName As String, newName As String, source As Object, part As String, data As Object)
        End Sub

        Protected Overridable Sub OnPropertyChanged(propertyName As String, oldValue As Object, newValue As Object)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName, oldValue, newValue))
        End Sub

        Protected Sub NotifyPropertyRefresh(propertyName As String, refreshValue As Boolean, refreshEditor As Boolean, revalidate As Boolean)
            Dim value As Object = GetProperty(propertyName)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName, value, value))
        End Sub

        Protected Sub RefreshActivitySummary()
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(Nothing, Nothing, Nothing))
        End Sub

        ''' <summary>Rewrites the token %(oldName) as %(newName) in a text value; True when anything changed.</summary>
        Protected Function TryUpdateNameOfTokens(value As Object, oldName As String, newName As String, part As String, data As Object, ByRef result As String) As Boolean
            Dim text As String = TryCast(value, String)
            If text Is Nothing OrElse Not text.Contains("%(" & oldName & ")") Then Return False
            result = text.Replace("%(" & oldName & ")", "%(" & newName & ")")
            Return True
        End Function

        ' The host's calls.

        Public Sub WriteXml(path As String)
            Using writer As XmlWriter = XmlWriter.Create(path, New XmlWriterSettings With {.Indent = True})
                writer.WriteStartElement("Activity")
                WriteProperties(writer)
                writer.WriteEndElement()
            End Using
        End Sub

        Public Sub ReadXml(path As String)
            Using reader As XmlReader = XmlReader.Create(path, New XmlReaderSettings With {.IgnoreWhitespace = True})
                reader.ReadStartElement("Activity")
                ReadProperties(reader)
            End Using
        End Sub

        Public Function Validate() As List(Of String)
            Dim errors As New ErrorList()
            For Each name As String In GetPropertyNames()
                ValidateProperty(name, errors)
            Next
            Return errors
        End Function

        Public Sub RenameToken(oldName As String, newName As String)
            OnTokenRenamed(oldName, newName, Me, Nothing, Nothing)
        End Sub

        ''' <summary>Publishes into the activity that the server will run: each value goes to the activity's property of the same name.</summary>
        Public Sub PublishTo(activity As Object)
            Publish(New PropertyPublisher(activity))
        End Sub

        Private Class ErrorList
            Inherits List(Of String)
            Implements IValidationErrorCollection
            Public Sub AddError(message As String) Implements IValidationErrorCollection.AddError
                Add(message)
            End Sub
        End Class

        Private Class PropertyPublisher
            Implements IWorkflowProxyPublisher
            Private ReadOnly _activity As Object
            Public Sub New(activity As Object)
                _activity = activity
            End Sub
            Public Sub AssignToProperty(proxy As Object, propertyName As String, value As Object) Implements IWorkflowProxyPublisher.AssignToProperty
                _activity.GetType().GetProperty(propertyName).SetValue(_activity, value)
            End Sub
        End Class

    End Class

End Namespace
