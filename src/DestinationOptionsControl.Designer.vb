Imports Laserfiche.Custom.Activities
Imports Laserfiche.Custom.Activities.UI
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DestinationOptionsControl
    Inherits Laserfiche.UI.EditPanel.EditPanelControlBase

    'UserControl overrides dispose to clean up the component list.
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
        Me.Label2 = New System.Windows.Forms.Label()
        Me.uiFolderTextBox = New TextboxEditControl()
        Me.uiClearCheckBox = New System.Windows.Forms.CheckBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.uiOption3RadioButton = New System.Windows.Forms.RadioButton()
        Me.uiOption2RadioButton = New System.Windows.Forms.RadioButton()
        Me.uiOption1RadioButton = New System.Windows.Forms.RadioButton()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.uiTerminateRadioButton = New System.Windows.Forms.RadioButton()
        Me.uiCreateAndWarnRadioButton = New System.Windows.Forms.RadioButton()
        Me.uiCreateRadioButton = New System.Windows.Forms.RadioButton()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(0, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(95, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Destination Folder:"
        '
        'uiFolderTextBox
        '
        Me.uiFolderTextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiFolderTextBox.BackColor = System.Drawing.Color.Transparent
        Me.uiFolderTextBox.Context = Nothing
        Me.uiFolderTextBox.IsValid = True
        Me.uiFolderTextBox.Location = New System.Drawing.Point(3, 16)
        Me.uiFolderTextBox.Margin = New System.Windows.Forms.Padding(0)
        Me.uiFolderTextBox.MaxLength = 32767
        Me.uiFolderTextBox.Name = "uiFolderTextBox"
        Me.uiFolderTextBox.Provider = Nothing
        Me.uiFolderTextBox.ReadOnly = False
        Me.uiFolderTextBox.RightToLeftLayout = False
        Me.uiFolderTextBox.Size = New System.Drawing.Size(213, 20)
        Me.uiFolderTextBox.SupportsGoToDefinition = False
        Me.uiFolderTextBox.TabIndex = 1
        Me.uiFolderTextBox.Theme = Nothing
        Me.uiFolderTextBox.TypeConverter = Nothing
        Me.uiFolderTextBox.UITypeEditor = Nothing
        Me.uiFolderTextBox.ValidationMessage = Nothing
        Me.uiFolderTextBox.Value = Nothing
        '
        'uiClearCheckBox
        '
        Me.uiClearCheckBox.AutoSize = True
        Me.uiClearCheckBox.Location = New System.Drawing.Point(10, 133)
        Me.uiClearCheckBox.Name = "uiClearCheckBox"
        Me.uiClearCheckBox.Size = New System.Drawing.Size(177, 30)
        Me.uiClearCheckBox.TabIndex = 9
        Me.uiClearCheckBox.Text = "Clear destination folder structure" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "before export"
        Me.uiClearCheckBox.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(0, 44)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(167, 13)
        Me.Label3.TabIndex = 12
        Me.Label3.Text = "If destination folder does not exist:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(0, 175)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(112, 13)
        Me.Label1.TabIndex = 14
        Me.Label1.Text = "Starting folder options:"
        '
        'uiOption3RadioButton
        '
        Me.uiOption3RadioButton.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiOption3RadioButton.Location = New System.Drawing.Point(7, 65)
        Me.uiOption3RadioButton.Name = "uiOption3RadioButton"
        Me.uiOption3RadioButton.Size = New System.Drawing.Size(177, 36)
        Me.uiOption3RadioButton.TabIndex = 15
        Me.uiOption3RadioButton.TabStop = True
        Me.uiOption3RadioButton.Text = "Include the entire starting folder path in destination folder"
        Me.uiOption3RadioButton.UseVisualStyleBackColor = True
        '
        'uiOption2RadioButton
        '
        Me.uiOption2RadioButton.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiOption2RadioButton.Location = New System.Drawing.Point(7, 32)
        Me.uiOption2RadioButton.Name = "uiOption2RadioButton"
        Me.uiOption2RadioButton.Size = New System.Drawing.Size(177, 36)
        Me.uiOption2RadioButton.TabIndex = 13
        Me.uiOption2RadioButton.TabStop = True
        Me.uiOption2RadioButton.Text = "Make starting folder the destination folder"
        Me.uiOption2RadioButton.UseVisualStyleBackColor = True
        '
        'uiOption1RadioButton
        '
        Me.uiOption1RadioButton.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiOption1RadioButton.Location = New System.Drawing.Point(7, 0)
        Me.uiOption1RadioButton.Name = "uiOption1RadioButton"
        Me.uiOption1RadioButton.Size = New System.Drawing.Size(177, 36)
        Me.uiOption1RadioButton.TabIndex = 11
        Me.uiOption1RadioButton.TabStop = True
        Me.uiOption1RadioButton.Text = "Make starting folder a subfolder of destination folder"
        Me.uiOption1RadioButton.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.uiTerminateRadioButton)
        Me.Panel1.Controls.Add(Me.uiCreateAndWarnRadioButton)
        Me.Panel1.Controls.Add(Me.uiCreateRadioButton)
        Me.Panel1.Location = New System.Drawing.Point(3, 60)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(196, 69)
        Me.Panel1.TabIndex = 16
        '
        'uiTerminateRadioButton
        '
        Me.uiTerminateRadioButton.AutoSize = True
        Me.uiTerminateRadioButton.Location = New System.Drawing.Point(7, 46)
        Me.uiTerminateRadioButton.Name = "uiTerminateRadioButton"
        Me.uiTerminateRadioButton.Size = New System.Drawing.Size(122, 17)
        Me.uiTerminateRadioButton.TabIndex = 10
        Me.uiTerminateRadioButton.TabStop = True
        Me.uiTerminateRadioButton.Text = "Terminate the export"
        Me.uiTerminateRadioButton.UseVisualStyleBackColor = True
        '
        'uiCreateAndWarnRadioButton
        '
        Me.uiCreateAndWarnRadioButton.AutoSize = True
        Me.uiCreateAndWarnRadioButton.Location = New System.Drawing.Point(7, 23)
        Me.uiCreateAndWarnRadioButton.Name = "uiCreateAndWarnRadioButton"
        Me.uiCreateAndWarnRadioButton.Size = New System.Drawing.Size(164, 17)
        Me.uiCreateAndWarnRadioButton.TabIndex = 9
        Me.uiCreateAndWarnRadioButton.TabStop = True
        Me.uiCreateAndWarnRadioButton.Text = "Create it and report a warning"
        Me.uiCreateAndWarnRadioButton.UseVisualStyleBackColor = True
        '
        'uiCreateRadioButton
        '
        Me.uiCreateRadioButton.AutoSize = True
        Me.uiCreateRadioButton.Location = New System.Drawing.Point(7, 0)
        Me.uiCreateRadioButton.Name = "uiCreateRadioButton"
        Me.uiCreateRadioButton.Size = New System.Drawing.Size(64, 17)
        Me.uiCreateRadioButton.TabIndex = 8
        Me.uiCreateRadioButton.TabStop = True
        Me.uiCreateRadioButton.Text = "Create it"
        Me.uiCreateRadioButton.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.uiOption2RadioButton)
        Me.Panel2.Controls.Add(Me.uiOption1RadioButton)
        Me.Panel2.Controls.Add(Me.uiOption3RadioButton)
        Me.Panel2.Location = New System.Drawing.Point(3, 191)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(196, 102)
        Me.Panel2.TabIndex = 17
        '
        'DestinationOptionsControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.uiClearCheckBox)
        Me.Controls.Add(Me.uiFolderTextBox)
        Me.Controls.Add(Me.Label2)
        Me.Name = "DestinationOptionsControl"
        Me.Size = New System.Drawing.Size(202, 292)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents uiFolderTextBox As TextboxEditControl
    Friend WithEvents uiClearCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents uiOption3RadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents uiOption2RadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents uiOption1RadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents uiTerminateRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents uiCreateAndWarnRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents uiCreateRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents Panel2 As System.Windows.Forms.Panel

End Class
