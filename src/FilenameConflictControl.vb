' Maps a string value of OVERWRITE, NEWER, SKIP or RENAME onto four radio buttons and back. When
' the value or context changes, UpdatePropertyPane checks the matching button. When the user
' checks a button, Save writes that button's string into Value.
Imports Laserfiche.ComponentModel
Imports Laserfiche.UI
Imports Laserfiche.UI.EditPanel

Public Class FilenameConflictControl
    Inherits EditPanelControlBase

    ''' <summary>
    ''' True while UpdatePropertyPane sets buttons, so the resulting CheckedChanged events do not
    ''' write back through Save.
    ''' </summary>
    Private Updating As Boolean = False

    Public Overrides Sub Load()
        MyBase.Load()
    End Sub

    Protected Overrides Sub OnValueChanged(ByVal e As PropertyValueChangedEventArgs)
        MyBase.OnValueChanged(e)
        UpdatePropertyPane()
    End Sub

    Protected Overrides Sub OnContextChanged()
        MyBase.OnContextChanged()
        UpdatePropertyPane()
    End Sub

    Public Overrides Sub Save()
        ' Takes the first checked button in this order. If none is checked, Value keeps its
        ' previous string.
        Select Case True
            Case uiOverwriteRadioButton.Checked
                Value = "OVERWRITE"
            Case uiNewerRadioButton.Checked
                Value = "NEWER"
            Case uiSkipRadioButton.Checked
                Value = "SKIP"
            Case uiRenameRadioButton.Checked
                Value = "RENAME"
        End Select
    End Sub

    Protected Sub UpdatePropertyPane()
        Try
            Updating = True
            ' Any other string matches no case and leaves the buttons as they were.
            Select Case Value
                Case "OVERWRITE"
                    uiOverwriteRadioButton.Checked = True
                Case "NEWER"
                    uiNewerRadioButton.Checked = True
                Case "SKIP"
                    uiSkipRadioButton.Checked = True
                Case "RENAME"
                    uiRenameRadioButton.Checked = True
            End Select
            Updating = False
        Catch ex As Exception
            LfMessageBox.Show(ex.Message, "Error", LfMessageBoxConfiguration.Ok)
        End Try
    End Sub

    Private Sub uiOverwriteRadioButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiOverwriteRadioButton.CheckedChanged, uiSkipRadioButton.CheckedChanged, uiRenameRadioButton.CheckedChanged, uiNewerRadioButton.CheckedChanged
        ' A switch raises CheckedChanged for both the cleared and the newly checked button.
        ' Testing the sender's checked state saves only once, for the new choice.
        If Not Updating AndAlso sender.checked Then
            Save()
        End If
    End Sub
End Class
