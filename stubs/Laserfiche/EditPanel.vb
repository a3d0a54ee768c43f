' Stand-in for the workflow designer's property-panel controls and message box (a host program
' that can't be had here), in plain Windows Forms.
Imports System.Windows.Forms
Imports Laserfiche.Custom.Activities.Design
Imports Laserfiche.UI.EditPanel

Namespace Laserfiche.ComponentModel

    Public Class PropertyValueChangedEventArgs
        Inherits EventArgs
    End Class

End Namespace

Namespace Laserfiche.UI.EditPanel

    ''' <summary>
    ''' What a property panel edits: one property of one proxy.
    ''' </summary>
    Public Class EditContext

        Public Sub New(ByVal proxy As CustomSingleEntryActivityProxy, ByVal propertyName As String)
            Me.Proxy = proxy
            Me.PropertyName = propertyName
        End Sub

        Public ReadOnly Property Proxy As CustomSingleEntryActivityProxy
        Public ReadOnly Property PropertyName As String

    End Class

    ''' <summary>
    ''' Base of a property panel. Value reads and writes the proxy property that Context names.
    ''' </summary>
    Public Class EditPanelControlBase
        Inherits UserControl

        Private _context As EditContext

        Public Property Context As EditContext
            Get
                Return _context
            End Get
            Set(ByVal value As EditContext)
                _context = value
                OnContextChanged()
            End Set
        End Property

        Public Property Value As Object
            Get
                Return Context.Proxy.GetProperty(Context.PropertyName)
            End Get
            Set(ByVal value As Object)
                Context.Proxy.SetProperty(Context.PropertyName, value)
            End Set
        End Property

        ''' <summary>
        ''' Called by the designer each time it shows the panel.
        ''' </summary>
        Public Overridable Sub NotifyPanelShown()
        End Sub

        Protected Overridable Sub OnContextChanged()
        End Sub

    End Class

End Namespace

Namespace Laserfiche.Custom.Activities.UI

    ''' <summary>
    ''' A text box whose Value is its text. ValueChanged follows each change of the text.
    ''' </summary>
    Public Class TextboxEditControl
        Inherits UserControl

        Private WithEvents _textBox As New TextBox With {.Dock = DockStyle.Fill}

        Public Event ValueChanged(ByVal sender As Object, ByVal e As Laserfiche.ComponentModel.PropertyValueChangedEventArgs)

        Public Sub New()
            Controls.Add(_textBox)
        End Sub

        Public Property Context As EditContext
        Public Property IsValid As Boolean
        Public Property Provider As Object
        Public Property RightToLeftLayout As Boolean
        Public Property ShowTokenButton As Boolean
        Public Property SupportsGoToDefinition As Boolean
        Public Property Theme As Object
        Public Property TypeConverter As Object
        Public Property UITypeEditor As Object
        Public Property ValidationMessage As String

        Public Property MaxLength As Integer
            Get
                Return _textBox.MaxLength
            End Get
            Set(ByVal value As Integer)
                _textBox.MaxLength = value
            End Set
        End Property

        Public Property [ReadOnly] As Boolean
            Get
                Return _textBox.ReadOnly
            End Get
            Set(ByVal value As Boolean)
                _textBox.ReadOnly = value
            End Set
        End Property

        Public Property Value As Object
            Get
                Return _textBox.Text
            End Get
            Set(ByVal value As Object)
                _textBox.Text = CStr(value)
            End Set
        End Property

        Private Sub TextBox_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles _textBox.TextChanged
            RaiseEvent ValueChanged(Me, New Laserfiche.ComponentModel.PropertyValueChangedEventArgs)
        End Sub

    End Class

End Namespace

Namespace Laserfiche.UI

    Public Enum LfMessageBoxConfiguration
        OK
        YesNo
        [Error]
    End Enum

    ''' <summary>
    ''' The designer's message box, shown as a Windows Forms message box.
    ''' </summary>
    Public Class LfMessageBox

        ''' <summary>
        ''' Set by a test alone: answers each message, given its text, in place of the user.
        ''' </summary>
        Public Shared TestAnswer As Func(Of String, DialogResult)

        Public Shared Function Show(ByVal text As String, ByVal caption As String, _
          ByVal configuration As LfMessageBoxConfiguration) As DialogResult
            If TestAnswer IsNot Nothing Then Return TestAnswer(text)
            Select Case configuration
                Case LfMessageBoxConfiguration.YesNo
                    Return MessageBox.Show(text, caption, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                Case LfMessageBoxConfiguration.Error
                    Return MessageBox.Show(text, caption, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Case Else
                    Return MessageBox.Show(text, caption)
            End Select
        End Function

    End Class

End Namespace
