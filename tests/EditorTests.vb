' Jobs 1 to 4: the four property editors, as the designer panel drives them.
Imports System.Reflection
Imports System.Windows.Forms
Imports FolderExport
Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The editors are built and driven on the test thread, and any modal dialog they open is answered
''' by WhenFormOpens, which polls the open forms on a timer.
''' </summary>
Public Class EditorTests

    ''' <summary>Hands the first open form of type T that matches to handle, once, while a modal call runs.</summary>
    Private Shared Sub WhenFormOpens(Of T As Form)(match As Func(Of T, Boolean), handle As Action(Of T))
        ' A Windows Forms timer ticks through the message loop, and a modal dialog runs its own
        ' loop, so the tick fires while the call that opened the dialog is still blocked; polling
        ' every 100 ms waits until the form is actually open.
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick, Sub()
                                   Dim form As T = Application.OpenForms.OfType(Of T)().FirstOrDefault(match)
                                   If form Is Nothing Then Return
                                   ' Stopping before handle runs keeps the handler to one call,
                                   ' even if handle pumps messages while it closes the form.
                                   timer.Stop()
                                   handle(form)
                               End Sub
        timer.Start()
    End Sub

    <Fact>
    Public Sub DestinationOptionsEditor_SavesEachChoiceAndShowsAStoredValue()
        Dim editor As New DestinationOptionsControl()
        ' Starting from an empty stored value puts the editor in its default state, so every field
        ' read back below comes from the controls set after it.
        editor.Value = String.Empty
        editor.uiFolderTextBox.Text = "C:\Out"
        editor.uiClearCheckBox.Checked = True
        ' The third starting-folder button stands for UseFullPath, as the AdjustPath assertion
        ' below shows.
        editor.uiOption3RadioButton.Checked = True
        editor.uiTerminateRadioButton.Checked = True

        Dim saved As DestinationOptions = ObjectSerializer.Deserialize(Of DestinationOptions)(CStr(editor.Value))
        Assert.Equal("C:\Out", saved.Folder)
        Assert.True(saved.ClearPath)
        Assert.Equal(StartingFolderOptions.UseFullPath, saved.AdjustPath)
        Assert.Equal(DestinationFolderOptions.Terminate, saved.CreatePath)

        Dim reopened As New DestinationOptionsControl()
        ' Assigning the saved string to a new editor must set the same controls, which closes the
        ' loop from value to controls and back.
        reopened.Value = editor.Value
        Assert.Equal("C:\Out", reopened.uiFolderTextBox.Text)
        Assert.True(reopened.uiClearCheckBox.Checked)
        Assert.True(reopened.uiOption3RadioButton.Checked)
        Assert.True(reopened.uiTerminateRadioButton.Checked)
    End Sub

    <Fact>
    Public Sub FilenameConflictEditor_StoresTheCheckedButtonAndShowsAStoredValue()
        Dim editor As New FilenameConflictControl()
        Dim buttons As New Dictionary(Of RadioButton, String) From {
            {editor.uiNewerRadioButton, "NEWER"}, {editor.uiSkipRadioButton, "SKIP"},
            {editor.uiRenameRadioButton, "RENAME"}, {editor.uiOverwriteRadioButton, "OVERWRITE"}}
        For Each pair As KeyValuePair(Of RadioButton, String) In buttons
            ' Each check moves the selection, and Value must report that button's code at once.
            pair.Key.Checked = True
            Assert.Equal(pair.Value, editor.Value)
        Next

        Dim reopened As New FilenameConflictControl()
        reopened.Value = "SKIP"
        Assert.True(reopened.uiSkipRadioButton.Checked)
    End Sub

    <Fact>
    Public Sub ImageOptionsEditor_StartsAtDefaultsSavesEachControlAndShrinksForPdf()
        Dim editor As New ImageOptionsControl()
        editor.Value = String.Empty
        Assert.Equal("TIFF-LZW (color/grayscale)", editor.uiFormatComboBox.Text)
        Assert.Equal("100%", editor.uiScaleLabel.Text)
        ' 240 is the full height for the default TIFF format; after switching to PDF the editor is
        ' expected to shrink to 128.
        Assert.Equal(240, editor.Height)

        editor.uiIncludeAnnotationsCheckBox.Checked = True
        editor.uiIncludeStickyNotesCheckBox.Checked = True
        editor.uiBlackoutRedactionsCheckBox.Checked = True
        editor.uiRotationComboBox.SelectedItem = "90 degrees"
        editor.uiScaleTrackBar.Value = 10
        ' Setting TrackBar.Value in code does not raise Scroll, so the protected OnScroll is
        ' invoked to fire the event that updates the label; track value 10 then shows 50% and is
        ' saved as 5000, that is, hundredths of a percent.
        GetType(TrackBar).GetMethod("OnScroll", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(editor.uiScaleTrackBar, {EventArgs.Empty})
        Assert.Equal("50%", editor.uiScaleLabel.Text)

        Dim saved As ImageOptions = ObjectSerializer.Deserialize(Of ImageOptions)(CStr(editor.Value))
        Assert.True(saved.IncludeAnnotations AndAlso saved.IncludeStickyNotes AndAlso saved.BlackoutRedactions)
        Assert.Equal("90 degrees", saved.ImageRotation)
        Assert.Equal(5000, saved.ImageScale)

        editor.uiFormatComboBox.SelectedItem = "PDF (color/grayscale)"
        Assert.Equal("PDF (color/grayscale)", ObjectSerializer.Deserialize(Of ImageOptions)(CStr(editor.Value)).Format)
        Assert.Equal(128, editor.Height)

        ' A stored scale outside the track bar's range is reported, and later changes still save.
        WhenFormOpens(Of Form)(Function(box) box.Text = "Error", Sub(box) box.Close())
        Dim reopened As New ImageOptionsControl()
        reopened.Value = ObjectSerializer.Serialize(New ImageOptions With {.ImageScale = 20000})
        reopened.uiIncludeAnnotationsCheckBox.Checked = True
        Assert.True(ObjectSerializer.Deserialize(Of ImageOptions)(CStr(reopened.Value)).IncludeAnnotations)
    End Sub

    <Fact>
    Public Sub LicenseEditor_OpensTheLicenceDialogWithTheReportedStatus()
        Dim shownStatus As String = Nothing
        WhenFormOpens(Of LicenseDialog)(Function(dialog) True,
                                        Sub(dialog)
                                            shownStatus = dialog.uiStatusLabel.Text
                                            dialog.uiCloseButton.PerformClick()
                                        End Sub)
        ' EditProperty returns only after the dialog closes, which the handler above does with the
        ' Close button; CryptoLicense.Load never sets Valid, so the label must show some other
        ' status.
        Call New LicenseControl().EditProperty()

        Assert.StartsWith("License status: ", shownStatus)
        Assert.NotEqual("License status: Valid", shownStatus)
    End Sub

End Class
