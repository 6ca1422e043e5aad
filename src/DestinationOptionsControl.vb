' Edits a destination setting whose Value holds a serialized DestinationOptions string, kept in
' step with a folder text box, a clear checkbox and two radio-button groups. When Value or Context
' changes, UpdatePropertyPane deserializes Value and pushes each field into the controls. When the
' user edits a control, its handler calls Save, which reads every control back and re-serializes
' into Value. The Updating flag is raised while controls are being filled, so their change events
' don't save a partly loaded state.
Imports Laserfiche.Custom.Activities
Imports Laserfiche.Custom.Activities.UI
Imports Laserfiche.UI
Partial Public Class DestinationOptionsControl
    ''' <summary>
    ''' Set only around the control fill in UpdatePropertyPane; every handler checks it before
    ''' calling Save.
    ''' </summary>
    Private Updating As Boolean = False

    Public Sub New()
        InitializeComponent()
    End Sub

    Public Overrides Sub Load()
        MyBase.Load()
    End Sub


    Protected Overrides Sub OnValueChanged(ByVal e As Laserfiche.ComponentModel.PropertyValueChangedEventArgs)
        MyBase.OnValueChanged(e)
        UpdatePropertyPane()
    End Sub

    Protected Overrides Sub OnContextChanged()
        MyBase.OnContextChanged()
        ' The folder box is given the current context before the token button is shown.
        Me.uiFolderTextBox.Context = Me.Context
        Me.uiFolderTextBox.ShowTokenButton = True
        UpdatePropertyPane()
    End Sub

    Public Overrides Sub Save()
        ' A new object is built from the whole UI on each save, so every field is rewritten, not
        ' just the edited one; a group with no checked button keeps the default from New.
        Dim dest = New DestinationOptions
        With dest
            .Folder = uiFolderTextBox.Text
            .ClearPath = uiClearCheckBox.Checked
            ' Select Case True runs the first Case whose expression is True, mapping the checked
            ' button to its enum value.
            Select Case True
                Case uiCreateRadioButton.Checked
                    .CreatePath = DestinationFolderOptions.Create
                Case uiCreateAndWarnRadioButton.Checked
                    .CreatePath = DestinationFolderOptions.CreateAndWarn
                Case uiTerminateRadioButton.Checked
                    .CreatePath = DestinationFolderOptions.Terminate
            End Select
            Select Case True
                Case uiOption1RadioButton.Checked
                    .AdjustPath = StartingFolderOptions.MakeAsSubFolder
                Case uiOption2RadioButton.Checked
                    .AdjustPath = StartingFolderOptions.MakeAsRoot
                Case uiOption3RadioButton.Checked
                    .AdjustPath = StartingFolderOptions.UseFullPath
            End Select
        End With
        Me.Value = ObjectSerializer.Serialize(dest)
    End Sub

    Protected Sub UpdatePropertyPane()
        Try
            ' A failure here or below is caught and shown in a message box.
            Dim options = ObjectSerializer.Deserialize(Of DestinationOptions)(CType(Me.Value, String))
            Updating = True

            uiFolderTextBox.Text = options.Folder

            uiClearCheckBox.Checked = options.ClearPath

            ' Checking one radio button unchecks its siblings; an enum value with no matching Case
            ' leaves the previous selection.
            Select Case options.CreatePath
                Case DestinationFolderOptions.Create
                    uiCreateRadioButton.Checked = True
                Case DestinationFolderOptions.CreateAndWarn
                    uiCreateAndWarnRadioButton.Checked = True
                Case DestinationFolderOptions.Terminate
                    uiTerminateRadioButton.Checked = True
            End Select


            Select Case options.AdjustPath
                Case StartingFolderOptions.MakeAsSubFolder
                    uiOption1RadioButton.Checked = True
                Case StartingFolderOptions.MakeAsRoot
                    uiOption2RadioButton.Checked = True
                Case StartingFolderOptions.UseFullPath
                    uiOption3RadioButton.Checked = True
            End Select
            Updating = False
        Catch ex As Exception
            LfMessageBox.Show(ex.Message, "Error", LfMessageBoxConfiguration.DefaultOK)
        End Try
    End Sub

    ''' <summary>
    ''' Handles LostFocus as well as ValueChanged, so leaving the box also saves its current text.
    ''' </summary>
    Private Sub uiFolderTextBox_ValueChanged(sender As Object, e As System.EventArgs) Handles uiFolderTextBox.LostFocus, uiFolderTextBox.ValueChanged
        If Not Updating Then
            Save()
        End If
    End Sub

    Private Sub uiCreateRadioButton_CheckedChanged(sender As Object, e As System.EventArgs) Handles uiCreateRadioButton.CheckedChanged, uiCreateAndWarnRadioButton.CheckedChanged, uiTerminateRadioButton.CheckedChanged
        ' CheckedChanged fires on both the button being cleared and the one being set; testing
        ' sender.checked saves once, from the newly checked button.
        If Not Updating And sender.checked Then
            Save()
        End If
    End Sub

    Private Sub uiClearCheckBox_CheckedChanged(sender As Object, e As System.EventArgs) Handles uiClearCheckBox.CheckedChanged
        If Not Updating Then
            Save()
        End If
    End Sub

    Private Sub uiOption1RadioButton_CheckedChanged(sender As Object, e As System.EventArgs) Handles uiOption1RadioButton.CheckedChanged, uiOption2RadioButton.CheckedChanged, uiOption3RadioButton.CheckedChanged
        If Not Updating And sender.checked Then
            Save()
        End If
    End Sub

End Class
