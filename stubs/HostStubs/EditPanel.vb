' Stand-in for the workflow designer's property-panel controls: the editor base class that the
' designer fills with a property's value, its text box with a token button, and its message box.
Imports System.Windows.Forms

Namespace Laserfiche.ComponentModel

    Public Class PropertyValueChangedEventArgs
        Inherits EventArgs
        Public Sub New(oldValue As Object, newValue As Object)
            Me.OldValue = oldValue
            Me.NewValue = newValue
        End Sub
        Public ReadOnly Property OldValue As Object
        Public ReadOnly Property NewValue As Object
    End Class

End Namespace

Namespace Laserfiche.UI

    Public Enum LfMessageBoxConfiguration
        Ok
        DefaultOK
    End Enum

    Public NotInheritable Class LfMessageBox
        Public Shared Function Show(text As String, caption As String, configuration As LfMessageBoxConfiguration) As DialogResult
            Return MessageBox.Show(text, caption, MessageBoxButtons.OK)
        End Function
    End Class

End Namespace

Namespace Laserfiche.UI.EditPanel

    ''' <summary>An editor in the designer's property panel. The host sets Value and Context and listens to ValueChanged.</summary>
    Public Class EditPanelControlBase
        Inherits UserControl

        Private _value As Object
        Private _context As Object

        Public Event ValueChanged As EventHandler(Of Laserfiche.ComponentModel.PropertyValueChangedEventArgs)

        Public Property Value As Object
            Get
                Return _value
            End Get
            Set(value As Object)
                If Object.Equals(_value, value) Then Return
                Dim e As New Laserfiche.ComponentModel.PropertyValueChangedEventArgs(_value, value)
                _value = value
                OnValueChanged(e)
                RaiseEvent ValueChanged(Me, e)
            End Set
        End Property

        Public Property Context As Object
            Get
                Return _context
            End Get
            Set(value As Object)
                _context = value
                OnContextChanged()
            End Set
        End Property

        Protected Overridable Sub OnValueChanged(e As Laserfiche.ComponentModel.PropertyValueChangedEventArgs)
        End Sub

        Protected Overridable Sub OnContextChanged()
        End Sub

        ''' <summary>Called by the host when the panel opens.</summary>
        Public Overridable Shadows Sub Load()
        End Sub

        Public Overridable Sub Save()
        End Sub

        ''' <summary>The panel's edit command.</summary>
        Public Overridable Sub EditProperty()
        End Sub

    End Class

End Namespace

Namespace Laserfiche.Custom.Activities.UI

    ''' <summary>A text box for token-aware text: Value follows the text and ValueChanged tells each change.</summary>
    Public Class TextboxEditControl
        Inherits Laserfiche.UI.EditPanel.EditPanelControlBase

        Private ReadOnly _textBox As New TextBox With {.Dock = DockStyle.Fill}

        Public Sub New()
            Controls.Add(_textBox)
            AddHandler _textBox.TextChanged, Sub() Value = _textBox.Text
        End Sub

        Public Overrides Property Text As String
            Get
                Return _textBox.Text
            End Get
            Set(value As String)
                _textBox.Text = value
            End Set
        End Property

        Public Property MaxLength As Integer
            Get
                Return _textBox.MaxLength
            End Get
            Set(value As Integer)
                _textBox.MaxLength = value
            End Set
        End Property

        Public Property [ReadOnly] As Boolean
            Get
                Return _textBox.ReadOnly
            End Get
            Set(value As Boolean)
                _textBox.ReadOnly = value
            End Set
        End Property

        Public Property ShowTokenButton As Boolean
        Public Property IsValid As Boolean
        Public Property ValidationMessage As String
        Public Property Provider As Object
        Public Property RightToLeftLayout As Boolean
        Public Property SupportsGoToDefinition As Boolean
        Public Property Theme As Object
        Public Property TypeConverter As Object
        Public Property UITypeEditor As Object

    End Class

End Namespace
