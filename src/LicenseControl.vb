' Opens a modal license dialog, either when the host asks to edit the property or when the setup
' label is clicked. The mouse enter and leave handlers switch that label between a darker and a
' lighter blue background to show hover.
Imports System.Drawing
Imports Laserfiche.UI
Imports Laserfiche.UI.EditPanel
Public Class LicenseControl
    Inherits EditPanelControlBase

    Public Sub New()
        InitializeComponent()
    End Sub

    Public Overrides Sub EditProperty()
        ShowLicenseDialog()
    End Sub

    Protected Sub ShowLicenseDialog()
        Try
            ' Using disposes the dialog once it closes; errors from creating or showing it go to a
            ' message box.
            Using dialog As LicenseDialog = New LicenseDialog()
                dialog.ShowDialog()
            End Using
        Catch ex As Exception
            LfMessageBox.Show(ex.Message, "Error", LfMessageBoxConfiguration.Ok)
        End Try
    End Sub

    Private Sub lblSetup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblSetup.Click
        Me.EditProperty()
    End Sub

    Private Sub lblSetup_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblSetup.MouseEnter
        Me.lblSetup.BackColor = Color.FromArgb(184, 209, 248)
    End Sub

    Private Sub lblSetup_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblSetup.MouseLeave
        Me.lblSetup.BackColor = Color.FromArgb(219, 235, 253)
    End Sub
End Class
