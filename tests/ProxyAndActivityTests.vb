' Jobs 5 and 6: the proxy as the designer uses it, and the activity as the server runs it.
Imports System.Reflection
Imports System.Workflow.ComponentModel
Imports FolderExport
Imports FolderExport.FolderExport
Imports FolderExport.FolderExport.FolderExport
Imports Laserfiche.Custom.Activities
Imports Laserfiche.Workflow.ComponentModel
Imports Xunit

Public Class ProxyAndActivityTests

    Private Shared Function Destination(folder As String) As String
        Return ObjectSerializer.Serialize(New DestinationOptions With {.Folder = folder})
    End Function

    ''' <summary>
    ''' Reflection is needed because SetTaskOptions and ProcessResults are protected members that
    ''' the server's Execute calls.
    ''' </summary>
    Private Shared Function CallProtected(target As Object, name As String, ParamArray args As Object()) As Object
        Return target.GetType().GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, args)
    End Function

    <Fact>
    Public Sub Proxy_KeepsItsPropertiesThroughXmlAndPublishesThemToTheActivity()
        Dim proxy As New FolderExportActivityProxy()
        Dim values As New Dictionary(Of String, Object) From {
            {"DestinationOptions", Destination("C:\Out")}, {"FileNamingConflict", "RENAME"},
            {"ImageOptions", ObjectSerializer.Serialize(New ImageOptions With {.Format = "PNG (color/grayscale)"})},
            {"LicenseDialog", "seen"}, {"Success", True}, {"ReturnMessage", "done"}}
        ' SetProperty returns True for each of the six known names.
        For Each pair As KeyValuePair(Of String, Object) In values
            Assert.True(proxy.SetProperty(pair.Key, pair.Value))
        Next
        proxy.EntryInformation = New EntryInformation82 With {.Id = 7}
        ' GetPropertyNames lists EntryInformation first, then these six in this order.
        Assert.Equal({"EntryInformation"}.Concat(values.Keys), proxy.GetPropertyNames())

        Dim file As String = IO.Path.GetTempFileName()
        ' The XML round trip through a temp file must bring back every value and the entry ID.
        proxy.WriteXml(file)
        Dim reloaded As New FolderExportActivityProxy()
        reloaded.ReadXml(file)
        For Each pair As KeyValuePair(Of String, Object) In values
            Assert.Equal(pair.Value, reloaded.GetProperty(pair.Key))
        Next
        Assert.Equal(7, reloaded.EntryInformation.Id)

        Dim activity As New FolderExportActivity()
        ' PublishTo copies the proxy's values and entry onto a real activity.
        reloaded.PublishTo(activity)
        Assert.Equal(values("DestinationOptions"), activity.DestinationOptions)
        Assert.Equal("RENAME", activity.FileNamingConflict)
        Assert.Equal(values("ImageOptions"), activity.ImageOptions)
        Assert.Equal(7, activity.EntryInformation.Id)
    End Sub

    <Fact>
    Public Sub Proxy_ReportsAnEmptyFolderOnlyAndRenamesTokensInDestinationOptionsOnly()
        Dim proxy As New FolderExportActivityProxy()
        ' An unset destination gives exactly one message.
        Assert.Equal({"The folder path cannot be empty."}, proxy.Validate())

        proxy.DestinationOptions = Destination("C:\Out\%(Old)")
        proxy.FileNamingConflict = "%(Old)"
        ' A token in the folder path is accepted, and the conflict value is not checked.
        Assert.Empty(proxy.Validate())

        ' RenameToken rewrites %(Old) inside the serialized destination but leaves
        ' FileNamingConflict as it is.
        proxy.RenameToken("Old", "New")
        Assert.Equal("C:\Out\%(New)", ObjectSerializer.Deserialize(Of DestinationOptions)(CStr(proxy.DestinationOptions)).Folder)
        Assert.Equal("%(Old)", proxy.FileNamingConflict)
    End Sub

    <Fact>
    Public Sub Activity_ResolvesTokensAndDropsTheTrailingBackslashBeforeTheOptionsBag()
        Dim activity As New FolderExportActivity With {.DestinationOptions = Destination("C:\Out\%(Client)\"), .FileNamingConflict = "SKIP"}
        Dim context As New ActivityExecutionContext()
        context.Tokens("Client") = "Acme"
        Dim options As New CustomTaskOptions()
        ' SetTaskOptions resolves %(Client) with the run's tokens and then trims the trailing
        ' backslash, so C:\Out\%(Client)\ becomes C:\Out\Acme\ and then C:\Out\Acme; the conflict
        ' choice goes into the bag under the key FilenameConflict.
        CallProtected(activity, "SetTaskOptions", context, options)

        Assert.Equal("C:\Out\Acme", ObjectSerializer.Deserialize(Of DestinationOptions)(CStr(options.GetProperty("DestinationOptions"))).Folder)
        Assert.Equal("SKIP", options.GetProperty("FilenameConflict"))
    End Sub

    <Fact>
    Public Sub Activity_RunRefusesWithoutALicenceAndWritesNothing()
        Dim root As String = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())
        IO.Directory.CreateDirectory(IO.Path.Combine(root, "repo", "Docs"))
        IO.File.WriteAllText(IO.Path.Combine(root, "repo", "Docs", "a.txt"), "a")
        Dim repository As New LFSO90Lib.LFDatabase(IO.Path.Combine(root, "repo"))
        Dim activity As New FolderExportActivity With {
            .DestinationOptions = Destination(IO.Path.Combine(root, "out")),
            .EntryInformation = New EntryInformation82 With {.Id = repository.GetEntryByPath("\Docs").ID}}

        ' Execute fills the options bag with the repository and entry, runs a new task module and
        ' hands its results to ProcessResults; the module refuses before anything is written, so
        ' the out folder is never created.
        activity.Execute(New ActivityExecutionContext With {.Repository = repository})

        Assert.False(activity.Success)
        Assert.Equal("This activity is not licensed or the evaluation period is over.", activity.ReturnMessage)
        ' The refusal is tracked exactly once, as an error.
        Assert.Equal({"Error: " & activity.ReturnMessage}, activity.TrackedMessages)
        Assert.False(IO.Directory.Exists(IO.Path.Combine(root, "out")))
    End Sub

    <Fact>
    Public Sub Activity_ProcessResultsJoinsErrorsAndTracksEveryMessage()
        Dim activity As New FolderExportActivity()
        Dim results As New ActivityResults With {.Success = True}
        results.InformationList.Add("info")
        results.WarningList.Add("warn")
        results.ErrorList.AddRange({"one", "two"})
        ' The list is wrapped the same way Execute wraps the module's results.
        CallProtected(activity, "ProcessResults", New ActivityExecutionContext(), New CustomTaskResults(New List(Of Object) From {results}))

        Assert.True(activity.Success)
        ' Success is copied, the errors are joined with "; ", and every message is tracked in
        ' order: information, then warnings, then errors.
        Assert.Equal("one; two", activity.ReturnMessage)
        Assert.Equal({"Information: info", "Warning: warn", "Error: one", "Error: two"}, activity.TrackedMessages)
    End Sub

End Class
