<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ImageOptionsControl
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
        Me.components = New System.ComponentModel.Container()
        Me.uiIncludeAnnotationsCheckBox = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.uiRotationComboBox = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.uiScaleTrackBar = New System.Windows.Forms.TrackBar()
        Me.uiScaleLabel = New System.Windows.Forms.Label()
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.uiBlackoutRedactionsCheckBox = New System.Windows.Forms.CheckBox()
        Me.BlackoutRedactionsCheckBox = New System.Windows.Forms.CheckBox()
        Me.uiIncludeStickyNotesCheckBox = New System.Windows.Forms.CheckBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.uiFormatComboBox = New System.Windows.Forms.ComboBox()
        CType(Me.uiScaleTrackBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'uiIncludeAnnotationsCheckBox
        '
        Me.uiIncludeAnnotationsCheckBox.AutoSize = True
        Me.uiIncludeAnnotationsCheckBox.Location = New System.Drawing.Point(10, 65)
        Me.uiIncludeAnnotationsCheckBox.Name = "uiIncludeAnnotationsCheckBox"
        Me.uiIncludeAnnotationsCheckBox.Size = New System.Drawing.Size(120, 17)
        Me.uiIncludeAnnotationsCheckBox.TabIndex = 11
        Me.uiIncludeAnnotationsCheckBox.Text = "Include Annotations"
        Me.ToolTip.SetToolTip(Me.uiIncludeAnnotationsCheckBox, "Include annotations in the exported file")
        Me.uiIncludeAnnotationsCheckBox.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(0, 49)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(167, 13)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "Annotations and Redactions"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(0, 140)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(93, 13)
        Me.Label3.TabIndex = 11
        Me.Label3.Text = "Image Rotation"
        '
        'uiRotationComboBox
        '
        Me.uiRotationComboBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiRotationComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.uiRotationComboBox.FormattingEnabled = True
        Me.uiRotationComboBox.Items.AddRange(New Object() {"No rotation", "90 degrees", "180 degrees", "270 degrees"})
        Me.uiRotationComboBox.Location = New System.Drawing.Point(10, 156)
        Me.uiRotationComboBox.Name = "uiRotationComboBox"
        Me.uiRotationComboBox.Size = New System.Drawing.Size(182, 21)
        Me.uiRotationComboBox.TabIndex = 15
        Me.ToolTip.SetToolTip(Me.uiRotationComboBox, "Specifies whether and to what degree the exported file should be rotated")
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(0, 189)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(77, 13)
        Me.Label4.TabIndex = 13
        Me.Label4.Text = "Image Scale"
        '
        'uiScaleTrackBar
        '
        Me.uiScaleTrackBar.Location = New System.Drawing.Point(10, 205)
        Me.uiScaleTrackBar.Maximum = 20
        Me.uiScaleTrackBar.Minimum = 1
        Me.uiScaleTrackBar.Name = "uiScaleTrackBar"
        Me.uiScaleTrackBar.Size = New System.Drawing.Size(103, 45)
        Me.uiScaleTrackBar.TabIndex = 17
        Me.ToolTip.SetToolTip(Me.uiScaleTrackBar, "Specifies the scale of the exported image")
        Me.uiScaleTrackBar.Value = 20
        '
        'uiScaleLabel
        '
        Me.uiScaleLabel.AutoSize = True
        Me.uiScaleLabel.Location = New System.Drawing.Point(119, 215)
        Me.uiScaleLabel.Name = "uiScaleLabel"
        Me.uiScaleLabel.Size = New System.Drawing.Size(33, 13)
        Me.uiScaleLabel.TabIndex = 15
        Me.uiScaleLabel.Text = "100%"
        '
        'uiBlackoutRedactionsCheckBox
        '
        Me.uiBlackoutRedactionsCheckBox.AutoSize = True
        Me.uiBlackoutRedactionsCheckBox.Location = New System.Drawing.Point(10, 111)
        Me.uiBlackoutRedactionsCheckBox.Name = "uiBlackoutRedactionsCheckBox"
        Me.uiBlackoutRedactionsCheckBox.Size = New System.Drawing.Size(130, 17)
        Me.uiBlackoutRedactionsCheckBox.TabIndex = 9
        Me.uiBlackoutRedactionsCheckBox.Text = "Black Out Redactions"
        Me.ToolTip.SetToolTip(Me.uiBlackoutRedactionsCheckBox, "Redactions should be fully blacked out in exported image")
        Me.uiBlackoutRedactionsCheckBox.UseVisualStyleBackColor = True
        '
        'BlackoutRedactionsCheckBox
        '
        Me.BlackoutRedactionsCheckBox.AutoSize = True
        Me.BlackoutRedactionsCheckBox.Location = New System.Drawing.Point(19, 62)
        Me.BlackoutRedactionsCheckBox.Name = "BlackoutRedactionsCheckBox"
        Me.BlackoutRedactionsCheckBox.Size = New System.Drawing.Size(130, 17)
        Me.BlackoutRedactionsCheckBox.TabIndex = 16
        Me.BlackoutRedactionsCheckBox.Text = "Black Out Redactions"
        Me.ToolTip.SetToolTip(Me.BlackoutRedactionsCheckBox, "Redactions should be fully blacked out in exported image")
        Me.BlackoutRedactionsCheckBox.UseVisualStyleBackColor = True
        '
        'uiIncludeStickyNotesCheckBox
        '
        Me.uiIncludeStickyNotesCheckBox.AutoSize = True
        Me.uiIncludeStickyNotesCheckBox.Location = New System.Drawing.Point(10, 88)
        Me.uiIncludeStickyNotesCheckBox.Name = "uiIncludeStickyNotesCheckBox"
        Me.uiIncludeStickyNotesCheckBox.Size = New System.Drawing.Size(124, 17)
        Me.uiIncludeStickyNotesCheckBox.TabIndex = 13
        Me.uiIncludeStickyNotesCheckBox.Text = "Include Sticky Notes"
        Me.ToolTip.SetToolTip(Me.uiIncludeStickyNotesCheckBox, "Include sticky notes in the exported file")
        Me.uiIncludeStickyNotesCheckBox.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(0, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(45, 13)
        Me.Label5.TabIndex = 16
        Me.Label5.Text = "Format"
        '
        'uiFormatComboBox
        '
        Me.uiFormatComboBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiFormatComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.uiFormatComboBox.FormattingEnabled = True
        Me.uiFormatComboBox.Items.AddRange(New Object() {"PDF (color/grayscale)", "TIFF Group IV (B&W only)", "TIFF JPEG (color/grayscale)", "TIFF-LZW (color/grayscale)", "BMP (color/grayscale)", "JPEG (color/grayscale)", "PNG (color/grayscale)"})
        Me.uiFormatComboBox.Location = New System.Drawing.Point(10, 16)
        Me.uiFormatComboBox.Name = "uiFormatComboBox"
        Me.uiFormatComboBox.Size = New System.Drawing.Size(182, 21)
        Me.uiFormatComboBox.TabIndex = 5
        '
        'ImageOptionsControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.uiFormatComboBox)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.uiIncludeStickyNotesCheckBox)
        Me.Controls.Add(Me.uiBlackoutRedactionsCheckBox)
        Me.Controls.Add(Me.uiScaleLabel)
        Me.Controls.Add(Me.uiScaleTrackBar)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.uiRotationComboBox)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.uiIncludeAnnotationsCheckBox)
        Me.Name = "ImageOptionsControl"
        Me.Size = New System.Drawing.Size(202, 240)
        CType(Me.uiScaleTrackBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents uiIncludeAnnotationsCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents uiRotationComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents uiScaleTrackBar As System.Windows.Forms.TrackBar
    Friend WithEvents uiScaleLabel As System.Windows.Forms.Label
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents uiBlackoutRedactionsCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents BlackoutRedactionsCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents uiIncludeStickyNotesCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents uiFormatComboBox As System.Windows.Forms.ComboBox
End Class
