' The start: this program plays the two hosts that load the activity, which cannot be had here.
' "design" stands in for the workflow designer's property panel, "run" for the workflow server.
'   design FILE.xml
'   run FILE.xml REPOSITORY_DIR START_FOLDER_PATH [Token=value ...]
Imports System.ComponentModel
Imports System.Reflection
Imports System.Windows.Forms
Imports FolderExport.FolderExport.FolderExport
Imports Laserfiche.Custom.Activities
Imports Laserfiche.Custom.Activities.Design
Imports Laserfiche.UI.EditPanel
Imports Laserfiche.Workflow.ComponentModel

Module Program

    ''' <summary>
    ''' Returns the exit code: 0 after the design window closes or after a run that passed
    ''' validation, 1 when validation fails, and 2 for any other arguments, including "design" with
    ''' no file or "run" with fewer than four arguments.
    ''' </summary>
    Function Main(args As String()) As Integer
        If args.Length >= 2 AndAlso args(0) = "design" Then
            Design(args(1))
            Return 0
        End If
        If args.Length >= 4 AndAlso args(0) = "run" Then Return Run(args)
        Console.Error.WriteLine("usage: design FILE.xml | run FILE.xml REPOSITORY_DIR START_FOLDER_PATH [Token=value ...]")
        Return 2
    End Function

    Private Function LoadProxy(file As String) As FolderExportActivityProxy
        Dim proxy As New FolderExportActivityProxy()
        ' A missing file is not an error: the proxy keeps its defaults, and in design mode the
        ' file is first written when the window closes.
        If IO.File.Exists(file) Then proxy.ReadXml(file)
        Return proxy
    End Function

    ''' <summary>The property panel: each property with an editor, in SortIndex order, and the validation errors.</summary>
    Private Sub Design(file As String)
        Dim proxy As FolderExportActivityProxy = LoadProxy(file)
        Dim form As New Form With {.Text = "Folder Export - " & IO.Path.GetFileName(file), .Width = 280, .Height = 860}
        Dim panel As New FlowLayoutPanel With {.Dock = DockStyle.Fill, .FlowDirection = FlowDirection.TopDown, .WrapContents = False, .AutoScroll = True}
        Dim errors As New Label With {.Dock = DockStyle.Bottom, .Height = 40, .ForeColor = Drawing.Color.DarkRed}
        ' Only properties carrying CustomEditControlAttribute get an editor, and each of them must
        ' also carry SortIndexAttribute and DisplayNameAttribute, because both are read without a
        ' check.
        Dim properties = proxy.GetType().GetProperties().
            Where(Function(p) p.GetCustomAttribute(Of CustomEditControlAttribute)() IsNot Nothing).
            OrderBy(Function(p) p.GetCustomAttribute(Of SortIndexAttribute)().Index)
        For Each prop As PropertyInfo In properties
            Dim name As String = prop.Name
            Dim editor = DirectCast(Activator.CreateInstance(prop.GetCustomAttribute(Of CustomEditControlAttribute)().ControlType), EditPanelControlBase)
            panel.Controls.Add(New Label With {.Text = prop.GetCustomAttribute(Of DisplayNameAttribute)().DisplayName, .AutoSize = True, .Font = New Drawing.Font(form.Font, Drawing.FontStyle.Bold)})
            panel.Controls.Add(editor)
            editor.Context = proxy
            editor.Value = proxy.GetProperty(name)
            editor.Load()
            ' name is a fresh local on each pass, so every handler writes back to its own
            ' property.
            AddHandler editor.ValueChanged, Sub() proxy.SetProperty(name, editor.Value)
        Next
        ' Validate is rerun on each PropertyChanged and once before the form opens, so errors in
        ' the loaded file show before any edit; an empty list leaves the label blank.
        Dim showErrors As Action = Sub() errors.Text = String.Join(Environment.NewLine, proxy.Validate())
        AddHandler proxy.PropertyChanged, Sub() showErrors()
        showErrors()
        form.Controls.Add(panel)
        form.Controls.Add(errors)
        ' Edits live only in the proxy until the window closes, and they are saved then whether or
        ' not validation passes.
        AddHandler form.FormClosed, Sub() proxy.WriteXml(file)
        Application.Run(form)
    End Sub

    ''' <summary>The server: validates, publishes into a new activity and runs it against the repository directory.</summary>
    Private Function Run(args As String()) As Integer
        Dim proxy As FolderExportActivityProxy = LoadProxy(args(1))
        Dim errors As List(Of String) = proxy.Validate()
        If errors.Count > 0 Then
            errors.ForEach(Sub(message) Console.WriteLine("Validation error: " & message))
            Return 1
        End If
        Dim repository As New LFSO90Lib.LFDatabase(args(2))
        ' START_FOLDER_PATH is looked up in the repository, and its entry ID becomes the starting
        ' entry the activity works from.
        proxy.EntryInformation = New EntryInformation82 With {.Id = repository.GetEntryByPath(args(3)).ID}
        ' The activity class comes from ActivityTypeAttribute on the proxy type and is built with
        ' its parameterless constructor.
        Dim activityType As Type = proxy.GetType().GetCustomAttribute(Of ActivityTypeAttribute)().ActivityType
        Dim activity = DirectCast(Activator.CreateInstance(activityType), CustomSingleEntryTaskActivity)
        proxy.PublishTo(activity)
        Dim context As New System.Workflow.ComponentModel.ActivityExecutionContext With {.Repository = repository}
        For Each token As String In args.Skip(4)
            ' Each token splits at its first "=", so "Name=a=b" sets Name to "a=b"; an argument
            ' with no "=" makes Substring throw.
            context.Tokens(token.Substring(0, token.IndexOf("="c))) = token.Substring(token.IndexOf("="c) + 1)
        Next
        activity.Execute(context)
        activity.TrackedMessages.ForEach(AddressOf Console.WriteLine)
        ' Exit code is 0 here even when Success is False, so callers must read the printed lines.
        Console.WriteLine("Success: " & CStr(activityType.GetProperty("Success").GetValue(activity)))
        Console.WriteLine("Return Message: " & CStr(activityType.GetProperty("ReturnMessage").GetValue(activity)))
        Return 0
    End Function

End Module
