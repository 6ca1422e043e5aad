' Stand-in for the workflow server (the host program that runs the activity) and its SDK: the
' execution context of one run, the task activity base with the call by which the server runs it,
' the task module base, the options bag, the results and the repository connection.
Imports System.Text.RegularExpressions
Imports Laserfiche.Workflow.ComponentModel
Imports System.Workflow.ComponentModel

Namespace System.Workflow.ComponentModel

    ''' <summary>What the server knows for one run: the repository to connect to and the token values.</summary>
    Public Class ActivityExecutionContext
        Public Property Repository As Object
        Public Property Tokens As New Dictionary(Of String, String)
    End Class

End Namespace

Namespace Laserfiche.Custom.Activities

    Public MustInherit Class CustomSingleEntryTaskActivity

        Public Property EntryInformation As EntryInformation82

        ''' <summary>What the activity tracked in its run, each line led by its level.</summary>
        Public ReadOnly Property TrackedMessages As New List(Of String)

        Public MustOverride ReadOnly Property TaskModuleType As Type

        Protected Overridable ReadOnly Property IsLongRunning As Boolean
            Get
                Return False
            End Get
        End Property

        Protected MustOverride Sub SetTaskOptions(executionContext As ActivityExecutionContext, options As CustomTaskOptions)

        Protected MustOverride Sub ProcessResults(executionContext As ActivityExecutionContext, results As CustomTaskResults)

        ''' <summary>The server's run: options, then a new task module, then its results.</summary>
        Public Sub Execute(executionContext As ActivityExecutionContext)
            Dim options As New CustomTaskOptions With {.AuthenticationInformation = executionContext.Repository, .PrimaryEntry = EntryInformation}
            SetTaskOptions(executionContext, options)
            Dim results As New List(Of Object)
            DirectCast(Activator.CreateInstance(TaskModuleType), CustomTaskModuleBase).Execute(options, results)
            ProcessResults(executionContext, New CustomTaskResults(results))
        End Sub

        ''' <summary>Replaces each %(Name) with the run's value of that token; an unknown token gives an empty string.</summary>
        Protected Function ResolveTokensInText(executionContext As ActivityExecutionContext, text As String) As String
            Return Regex.Replace(text, "%\(([^)]*)\)", Function(m) If(executionContext.Tokens.ContainsKey(m.Groups(1).Value), executionContext.Tokens(m.Groups(1).Value), ""))
        End Function

        Protected Sub TrackInformation(message As String)
            TrackedMessages.Add("Information: " & message)
        End Sub

        Protected Sub TrackWarning(message As String)
            TrackedMessages.Add("Warning: " & message)
        End Sub

        Protected Sub TrackError(message As String)
            TrackedMessages.Add("Error: " & message)
        End Sub

    End Class

    Public MustInherit Class CustomTaskModuleBase

        Public Sub Execute(options As CustomTaskOptions, results As List(Of Object))
            OnExecute(options, results)
        End Sub

        Protected MustOverride Sub OnExecute(options As CustomTaskOptions, results As List(Of Object))

    End Class

    ''' <summary>The options bag that SetTaskOptions fills and the module reads.</summary>
    Public Class CustomTaskOptions
        Private ReadOnly _properties As New Dictionary(Of String, Object)

        Public Property AuthenticationInformation As Object
        Public Property PrimaryEntry As EntryInformation82

        Public Sub SetProperty(name As String, value As Object)
            _properties(name) = value
        End Sub

        Public Function GetProperty(name As String) As Object
            Dim value As Object = Nothing
            _properties.TryGetValue(name, value)
            Return value
        End Function
    End Class

    Public Class CustomTaskResults
        Private ReadOnly _results As List(Of Object)

        Public Sub New(results As List(Of Object))
            _results = results
        End Sub

        Public Function GetFirstResult(Of T)() As T
            Return _results.OfType(Of T)().FirstOrDefault()
        End Function
    End Class

    Public Class ConnectionWrapper
        Implements IDisposable

        Public Sub New(database As Object)
            Me.Database = database
        End Sub

        Public Property Database As Object

        Public Sub Dispose() Implements IDisposable.Dispose
            Database = Nothing
        End Sub
    End Class

    Public Module CustomActivityExtensions
        ''' <summary>Connects to the repository that the authentication information names.</summary>
        Public Function OpenConnection90(authenticationInformation As Object) As ConnectionWrapper
            If authenticationInformation Is Nothing Then Throw New InvalidOperationException("No repository to connect to.")
            Return New ConnectionWrapper(authenticationInformation)
        End Function
    End Module

End Namespace
