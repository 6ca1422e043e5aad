''' <summary>
''' Opened by LicenseControl. Shows the licence status that CreateLicense reports; its button closes it.
''' </summary>
Public Class LicenseDialog

    Public Sub New()
        InitializeComponent()
        Me.uiStatusLabel.Text = "License status: " & LicenseModule.CreateLicense().Status.ToString()
    End Sub

End Class
