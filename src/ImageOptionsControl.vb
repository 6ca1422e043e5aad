' Edits image export options by round-tripping a serialized ImageOptions object through the
' inherited Value property. When the value or context changes, UpdatePropertyPane deserializes
' Value and fills the controls from it. When the user edits a control, its change handler calls
' Save, which reads every control back and serializes the result into Value. The shared Updating
' flag is raised while the pane is being filled, so change events fired by that filling do not
' save a half-filled pane.
Imports System.ComponentModel
Imports Laserfiche.UI
Imports Laserfiche.UI.EditPanel


Public Class ImageOptionsControl
    Inherits EditPanelControlBase

    Public Sub New()
        MyBase.New()

        ' This call is required by the designer.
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

        UpdatePropertyPane()
    End Sub

    Public Overrides Sub Save()
        Dim options As New ImageOptions()
        With options
            .Format = Me.uiFormatComboBox.Text
            .IncludeAnnotations = Me.uiIncludeAnnotationsCheckBox.Checked
            .IncludeStickyNotes = Me.uiIncludeStickyNotesCheckBox.Checked
            .BlackoutRedactions = Me.uiBlackoutRedactionsCheckBox.Checked
            .ImageRotation = Me.uiRotationComboBox.Text
            ' Scale is stored as the track bar position times 500; for example, position 20 is
            ' saved as 10000.
            .ImageScale = Me.uiScaleTrackBar.Value * 500
        End With

        ' Replaces the whole stored value, so every option is rewritten on each save, not just the
        ' one that changed.
        Value = ObjectSerializer.Serialize(options)
    End Sub

    Protected Sub UpdatePropertyPane()
        Try
            ' Any failure here, such as a Value that does not deserialize, is reported in a
            ' message box by the Catch block rather than thrown.
            Dim options As ImageOptions = ObjectSerializer.Deserialize(Of ImageOptions)(CStr(Value))
            Dim enableRotationAndScale As Boolean = False
            Dim enableAnnotationsAndRedactions As Boolean = False
            Dim enableOther As Boolean = False

            Dim height As Integer = 240
            ' Must be set before any control is touched, or each assignment below would fire a
            ' handler that calls Save on partial state.
            Updating = True

            Me.uiFormatComboBox.Visible = True
            enableAnnotationsAndRedactions = True
            enableOther = True
            'always select a value for format based on defaults, in case the component was loaded from an older version of the Activity
            If String.IsNullOrEmpty(options.Format) Then
                Me.uiFormatComboBox.SelectedItem = "TIFF-LZW (color/grayscale)"
            Else
                Me.uiFormatComboBox.SelectedItem = options.Format
            End If
            'set control states based on selected format
            If uiFormatComboBox.Text = "PDF (color/grayscale)" Then
                enableRotationAndScale = False
                ' PDF disables rotation and scale and shrinks the control to 128 pixels high;
                ' other formats enable them at 240.
                height = 128
            Else
                enableRotationAndScale = True
                height = 240
            End If


            Me.uiIncludeAnnotationsCheckBox.Checked = options.IncludeAnnotations
            Me.uiIncludeStickyNotesCheckBox.Checked = options.IncludeStickyNotes
            Me.uiBlackoutRedactionsCheckBox.Checked = options.BlackoutRedactions
            Me.uiRotationComboBox.Text = options.ImageRotation
            ' Inverse of Save's scaling; CInt rounds half to even, so a stored 10250 gives 20.5
            ' and becomes position 20.
            Me.uiScaleTrackBar.Value = CInt(options.ImageScale / 500)
            ' Percent is position times 5, so position 20 shows "100%".
            Me.uiScaleLabel.Text = (Me.uiScaleTrackBar.Value * 5).ToString() & "%"

            Me.uiIncludeAnnotationsCheckBox.Enabled = enableAnnotationsAndRedactions
            Me.uiIncludeStickyNotesCheckBox.Enabled = enableAnnotationsAndRedactions
            Me.BlackoutRedactionsCheckBox.Enabled = enableOther
            Me.uiRotationComboBox.Enabled = enableRotationAndScale
            Me.uiScaleTrackBar.Enabled = enableRotationAndScale
            Me.uiScaleLabel.Enabled = enableRotationAndScale

            Me.Height = height
            Updating = False
        Catch ex As Exception
            ' Cleared here as well, so a failed load does not leave every later edit unsaved.
            Updating = False
            LfMessageBox.Show(ex.Message, "Error", LfMessageBoxConfiguration.Ok)
        End Try
    End Sub



    ''' <summary>
    ''' Shared guard, true only while UpdatePropertyPane is writing to the controls.
    ''' </summary>
    Dim Updating As Boolean = False

    Private Sub uiTextRadioButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Updating = False Then
            ' sender is an Object, so Checked is resolved late-bound; only the button becoming
            ' checked saves, not the one being cleared.
            If sender.Checked Then
                Save()
            End If
        End If
    End Sub

    Private Sub uiFormatComboBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiFormatComboBox.SelectedIndexChanged
        If Updating = False Then
            Save()
        End If
    End Sub


    Private Sub uiIncludeAnnotationsCheckBox_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiIncludeAnnotationsCheckBox.CheckedChanged
        If Updating = False Then
            Save()
        End If
    End Sub

    Private Sub uiIncludeStickyNotesCheckBox_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiIncludeStickyNotesCheckBox.CheckedChanged
        If Updating = False Then
            Save()
        End If
    End Sub

    Private Sub uiBlackoutRedactionsCheckBox_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiBlackoutRedactionsCheckBox.CheckedChanged
        If Updating = False Then
            Save()
        End If
    End Sub

    Private Sub uiIndicateRedactionsCheckBox_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If Updating = False Then
            Save()
        End If
    End Sub

    Private Sub uiRotationComboBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiRotationComboBox.SelectedIndexChanged
        If Updating = False Then
            Save()
        End If
    End Sub

    Private Sub uiScaleTrackBar_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiScaleTrackBar.Scroll
        If Updating = False Then
            Save()
        End If
        ' Updated outside the guard, so the label follows the thumb even during a pane refresh.
        Me.uiScaleLabel.Text = String.Concat((Me.uiScaleTrackBar.Value * 5).ToString(), "%")
    End Sub

End Class
