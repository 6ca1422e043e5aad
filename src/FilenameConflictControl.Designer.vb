<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FilenameConflictControl
    Inherits Laserfiche.UI.EditPanel.EditPanelControlBase

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.uiOverwriteRadioButton = New System.Windows.Forms.RadioButton()
        Me.uiSkipRadioButton = New System.Windows.Forms.RadioButton()
        Me.uiRenameRadioButton = New System.Windows.Forms.RadioButton()
        Me.uiNewerRadioButton = New System.Windows.Forms.RadioButton()
        Me.SuspendLayout()
        '
        'uiOverwriteRadioButton
        '
        Me.uiOverwriteRadioButton.AutoSize = True
        Me.uiOverwriteRadioButton.Location = New System.Drawing.Point(3, 3)
        Me.uiOverwriteRadioButton.Name = "uiOverwriteRadioButton"
        Me.uiOverwriteRadioButton.Size = New System.Drawing.Size(140, 17)
        Me.uiOverwriteRadioButton.TabIndex = 0
        Me.uiOverwriteRadioButton.TabStop = True
        Me.uiOverwriteRadioButton.Text = "Overwrite destination file"
        Me.uiOverwriteRadioButton.UseVisualStyleBackColor = True
        '
        'uiSkipRadioButton
        '
        Me.uiSkipRadioButton.AutoSize = True
        Me.uiSkipRadioButton.Location = New System.Drawing.Point(3, 62)
        Me.uiSkipRadioButton.Name = "uiSkipRadioButton"
        Me.uiSkipRadioButton.Size = New System.Drawing.Size(128, 17)
        Me.uiSkipRadioButton.TabIndex = 2
        Me.uiSkipRadioButton.TabStop = True
        Me.uiSkipRadioButton.Text = "Skip document export"
        Me.uiSkipRadioButton.UseVisualStyleBackColor = True
        '
        'uiRenameRadioButton
        '
        Me.uiRenameRadioButton.AutoSize = True
        Me.uiRenameRadioButton.Location = New System.Drawing.Point(3, 85)
        Me.uiRenameRadioButton.Name = "uiRenameRadioButton"
        Me.uiRenameRadioButton.Size = New System.Drawing.Size(125, 17)
        Me.uiRenameRadioButton.TabIndex = 3
        Me.uiRenameRadioButton.TabStop = True
        Me.uiRenameRadioButton.Text = "Rename exported file"
        Me.uiRenameRadioButton.UseVisualStyleBackColor = True
        '
        'uiNewerRadioButton
        '
        Me.uiNewerRadioButton.AutoSize = True
        Me.uiNewerRadioButton.Location = New System.Drawing.Point(3, 26)
        Me.uiNewerRadioButton.Name = "uiNewerRadioButton"
        Me.uiNewerRadioButton.Size = New System.Drawing.Size(148, 30)
        Me.uiNewerRadioButton.TabIndex = 1
        Me.uiNewerRadioButton.TabStop = True
        Me.uiNewerRadioButton.Text = "Overwrite destination file if" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "document is newer"
        Me.uiNewerRadioButton.UseVisualStyleBackColor = True
        '
        'FilenameConflictControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.uiNewerRadioButton)
        Me.Controls.Add(Me.uiRenameRadioButton)
        Me.Controls.Add(Me.uiSkipRadioButton)
        Me.Controls.Add(Me.uiOverwriteRadioButton)
        Me.Name = "FilenameConflictControl"
        Me.Size = New System.Drawing.Size(202, 105)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents uiOverwriteRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents uiSkipRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents uiRenameRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents uiNewerRadioButton As System.Windows.Forms.RadioButton

End Class
