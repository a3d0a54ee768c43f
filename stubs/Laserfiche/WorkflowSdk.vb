' Stand-in for the workflow designer's and workflow server's SDK (host programs that can't be had
' here, and Mono's System.Workflow.ComponentModel.dll is empty): the base classes, attributes and
' host services that the step uses, in plain working form, with the hosts' part of publishing,
' checking, saving and running a step.
Imports System.Collections.ObjectModel
Imports System.Text.RegularExpressions
Imports System.Workflow.ComponentModel
Imports System.Xml
Imports Laserfiche.Custom.Activities
Imports Laserfiche.Custom.Activities.Design
Imports Laserfiche.RepositoryAccess
Imports Laserfiche.Workflow.ComponentModel
Imports Laserfiche.Workflow.Activities.Custom
Imports Laserfiche.Workflow.Activities.Design

Namespace System.Workflow.ComponentModel

    Public Enum ActivityExecutionStatus
        Closed
    End Enum

    ''' <summary>
    ''' What the workflow server hands to Execute: the repository session, the workflow's starting
    ''' entry and its tokens.
    ''' </summary>
    Public Class ActivityExecutionContext

        Public Sub New(ByVal session As Session, ByVal entryId As Integer, ByVal tokens As IDictionary(Of String, String))
            Me.Session = session
            Me.EntryId = entryId
            Me.Tokens = tokens
        End Sub

        Public ReadOnly Property Session As Session
        Public ReadOnly Property EntryId As Integer
        Public ReadOnly Property Tokens As IDictionary(Of String, String)

        Public Function OpenConnectionRA92() As ConnectionWrapper
            Return New ConnectionWrapper(Session)
        End Function

        ''' <summary>
        ''' Replaces each %(Name) with the value of that token. An unknown token stays as written.
        ''' </summary>
        Public Function ResolveTokensInText(ByVal text As String) As String
            Return Regex.Replace(text, "%\(([^)]*)\)", _
              Function(token) If(Tokens.ContainsKey(token.Groups(1).Value), Tokens(token.Groups(1).Value), token.Value))
        End Function

        ''' <summary>
        ''' Runs the activity as the workflow server does.
        ''' </summary>
        Public Function ExecuteActivity(ByVal activity As CustomSingleEntryActivity) As ActivityExecutionStatus
            Return activity.Execute(Me)
        End Function

    End Class

End Namespace

Namespace Laserfiche.Custom.Activities

    Public Class LaserficheEntryInfo

        Public Sub New(ByVal id As Integer)
            Me.Id = id
        End Sub

        Public ReadOnly Property Id As Integer

    End Class

    ''' <summary>
    ''' The step's connection to the repository.
    ''' </summary>
    Public Class ConnectionWrapper
        Implements IDisposable

        Public Sub New(ByVal connection As Session)
            Me.Connection = connection
        End Sub

        Public ReadOnly Property Connection As Session

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub

    End Class

    ''' <summary>
    ''' Base of a run-time step that works on the workflow's starting entry.
    ''' </summary>
    Public MustInherit Class CustomSingleEntryActivity

        ''' <summary>
        ''' The messages of the errors that TrackError recorded, for the host to read.
        ''' </summary>
        Public ReadOnly Property TrackedErrors As New List(Of String)

        Protected Friend Overridable Function Execute(ByVal executionContext As ActivityExecutionContext) As ActivityExecutionStatus
            Return ActivityExecutionStatus.Closed
        End Function

        Protected Function GetEntryInformation(ByVal executionContext As ActivityExecutionContext) As LaserficheEntryInfo
            Return New LaserficheEntryInfo(executionContext.EntryId)
        End Function

        Protected Sub TrackError(ByVal ex As Exception)
            TrackedErrors.Add(ex.Message)
        End Sub

    End Class

End Namespace

Namespace Laserfiche.Workflow.ComponentModel

    ''' <summary>
    ''' The entry that a step's Entry property names.
    ''' </summary>
    Public Class EntryInformation82
    End Class

    Public Interface IValidationErrorCollection
        Sub AddError(ByVal message As String)
    End Interface

    ''' <summary>
    ''' The designer's list of validation errors.
    ''' </summary>
    Public Class ValidationErrorList
        Inherits List(Of String)
        Implements IValidationErrorCollection

        Public Sub AddError(ByVal message As String) Implements IValidationErrorCollection.AddError
            Add(message)
        End Sub

    End Class

    ''' <summary>
    ''' Writes each property as one XML element, an empty one for Nothing, and reads them back in
    ''' the order written.
    ''' </summary>
    Public Class PropertySerializer

        Public Shared Sub Serialize(Of T)(ByVal value As T, ByVal writer As XmlWriter, ByVal name As String)
            writer.WriteStartElement(name)
            If value Is Nothing Then
                writer.WriteEndElement()
            Else
                writer.WriteString(Convert.ToString(value))
                writer.WriteFullEndElement()
            End If
        End Sub

        Public Shared Function Deserialize(Of T)(ByVal reader As XmlReader, ByVal name As String) As T
            reader.MoveToContent()
            Dim isNothing As Boolean = reader.IsEmptyElement
            Dim text As String = reader.ReadElementString(name)
            If isNothing Then Return Nothing
            Return CType(Convert.ChangeType(text, GetType(T)), T)
        End Function

    End Class

End Namespace

Namespace Laserfiche.Workflow.Activities.Design

    Public Interface IWorkflowProxyPublisher
        Sub AssignToProperty(ByVal proxy As CustomSingleEntryActivityProxy, ByVal propertyName As String, ByVal value As Object)
    End Interface

    ''' <summary>
    ''' The host's publisher: creates the activity that a proxy's ActivityType names and sets each
    ''' property that the proxy assigns on it by name.
    ''' </summary>
    Public Class WorkflowProxyPublisher
        Implements IWorkflowProxyPublisher

        Private _activity As Object

        Public Function Publish(ByVal proxy As CustomSingleEntryActivityProxy) As Object
            Dim activityType As ActivityTypeAttribute = _
              Attribute.GetCustomAttribute(proxy.GetType, GetType(ActivityTypeAttribute))
            _activity = Activator.CreateInstance(activityType.ActivityType)
            proxy.Publish(Me)
            Return _activity
        End Function

        Public Sub AssignToProperty(ByVal proxy As CustomSingleEntryActivityProxy, ByVal propertyName As String, _
          ByVal value As Object) Implements IWorkflowProxyPublisher.AssignToProperty
            _activity.GetType.GetProperty(propertyName).SetValue(_activity, value, Nothing)
        End Sub

    End Class

    ''' <summary>
    ''' The designer's part: checking a proxy, and saving it to a file and reading it back.
    ''' </summary>
    Public Class DesignerHost

        ''' <summary>
        ''' The errors that ValidateProperty gives for each of the proxy's property names.
        ''' </summary>
        Public Shared Function Validate(ByVal proxy As CustomSingleEntryActivityProxy) As ValidationErrorList
            Dim errors As New ValidationErrorList
            For Each name As String In proxy.GetPropertyNames
                proxy.ValidateProperty(name, errors)
            Next
            Return errors
        End Function

        Public Shared Sub Write(ByVal proxy As CustomSingleEntryActivityProxy, ByVal fileName As String)
            Using writer As XmlWriter = XmlWriter.Create(fileName, New XmlWriterSettings With {.Indent = True})
                writer.WriteStartElement("Step")
                proxy.WriteProperties(writer)
                writer.WriteEndElement()
            End Using
        End Sub

        Public Shared Sub Read(ByVal proxy As CustomSingleEntryActivityProxy, ByVal fileName As String)
            Using reader As XmlReader = XmlReader.Create(fileName)
                reader.ReadStartElement("Step")
                proxy.ReadProperties(reader)
            End Using
        End Sub

    End Class

End Namespace

Namespace Laserfiche.Custom.Activities.Design

    ''' <summary>
    ''' Base of a step's design-time proxy: the properties that the designer shows and stores.
    ''' </summary>
    Public MustInherit Class CustomSingleEntryActivityProxy

        Private Const EntryInformationPropertyName As String = "EntryInformation"

        Public Overridable Property EntryInformation As EntryInformation82

        Public Overridable Function GetPropertyNames() As ReadOnlyCollection(Of String)
            Return New List(Of String) From {EntryInformationPropertyName}.AsReadOnly()
        End Function

        Public Overridable Function GetProperty(ByVal propertyName As String) As Object
            If propertyName = EntryInformationPropertyName Then Return EntryInformation
            Return Nothing
        End Function

        Public Overridable Function SetProperty(ByVal propertyName As String, ByVal value As Object) As Boolean
            If propertyName <> EntryInformationPropertyName Then Return False
            EntryInformation = value
            Return True
        End Function

        Public Overridable Sub Publish(ByVal publisher As IWorkflowProxyPublisher)
        End Sub

        Protected Friend Overridable Sub ReadProperties(ByVal reader As XmlReader)
        End Sub

        Protected Friend Overridable Sub WriteProperties(ByVal writer As XmlWriter)
        End Sub

        Protected Friend Overridable Sub ValidateProperty(ByVal propertyName As String, ByVal collection As IValidationErrorCollection)
        End Sub

        Protected Overridable Sub OnPropertyChanged(ByVal propertyName As String, ByVal oldValue As Object, ByVal newValue As Object)
        End Sub

    End Class

End Namespace

Namespace Laserfiche.Workflow.Activities.Custom

    ''' <summary>
    ''' The run-time activity that the proxy publishes to.
    ''' </summary>
    Public Class ActivityTypeAttribute
        Inherits Attribute

        Public Sub New(ByVal value As Type)
            ActivityType = value
        End Sub

        Public ReadOnly Property ActivityType As Type

    End Class

    ''' <summary>
    ''' The name of the step's icon among its dll's embedded resources.
    ''' </summary>
    Public Class DynamicActivityImageAttribute
        Inherits Attribute

        Public Sub New(ByVal imageName As String, ByVal embedded As Boolean)
            Me.ImageName = imageName
        End Sub

        Public ReadOnly Property ImageName As String

    End Class

    ''' <summary>
    ''' The property panel that edits the property.
    ''' </summary>
    Public Class CustomEditControlAttribute
        Inherits Attribute

        Public Sub New(ByVal value As Type)
            ControlType = value
        End Sub

        Public ReadOnly Property ControlType As Type

    End Class

    Public Class ActivityKeywordsAttribute
        Inherits Attribute

        Public Sub New(ByVal keywords As String())
        End Sub

    End Class

    Public Class SortIndexAttribute
        Inherits Attribute

        Public Sub New(ByVal index As Integer)
        End Sub

    End Class

    Public Class AdvertiseTokenAttribute
        Inherits Attribute

        Public Sub New(ByVal tokenName As String)
        End Sub

    End Class

    Public Class NumericUpDownAttribute
        Inherits Attribute

        Public Sub New(ByVal valueType As Type, ByVal minimum As Object, ByVal maximum As Object, ByVal increment As ULong)
        End Sub

    End Class

    Public Class AllowBindingAttribute
        Inherits Attribute

        Public Sub New(ByVal allow As Boolean)
        End Sub

    End Class

    Public Class UseDefaultEntrySelectionEditControlAttribute
        Inherits Attribute
    End Class

End Namespace
