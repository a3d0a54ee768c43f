' Designer-side proxy for a workflow activity that hands a document's sticky note text and a count
' back to the workflow as tokens. It keeps four values (options, license dialog, text and count)
' in backing fields. Each setter raises a change notification only when the value actually
' differs. The framework reaches these values by string name through GetPropertyNames, GetProperty
' and SetProperty, copies them to the runtime activity in Publish, saves and loads them as XML,
' and checks them in ValidateProperty. Options carries a serialized ActivityOptions string, which
' validation turns back into an object.
Imports System.Runtime.InteropServices

Imports System.Xml
Imports Laserfiche.RepositoryAccess
Imports Laserfiche.Workflow.ComponentModel
Imports Laserfiche.Workflow.Activities.Custom
Imports Laserfiche.Workflow.Activities.Design
Imports System.ComponentModel
Imports Laserfiche.Custom.Activities
Imports Laserfiche.Custom.Activities.Design

Namespace RetrieveStickyNoteText.RetrieveStickyNoteText
    ''' <summary>
    ''' Proxy class for: Retrieve Sticky Note Text (RetrieveStickyNoteTextActivity)
    ''' </summary>
    <ActivityType(GetType(RetrieveStickyNoteTextActivity))> _
    <DisplayName("Retrieve Sticky Note Text")> _
    <Description("Custom workflow activity to return the document sticky note text as a token.  Version 10.0.0  Copyright 2013-2018 Altador LLC.")> _
    <Category("Altador Toolkit")> _
    <DynamicActivityImage("RetrieveStickyNoteText.ico", True)> _
    <ActivityKeywords(New String() {"sticky", "note", "retrieve"})> _
    <DefaultProperty("Options")> _
    Public Class RetrieveStickyNoteTextActivityProxy
        Inherits CustomSingleEntryActivityProxy

#Region "Property Names"

        ''' <summary>
        ''' These names are the keys shared by lookup, change notification, publishing, XML
        ''' serialization and validation, so a renamed constant would no longer match values already
        ''' written under the old name.
        ''' </summary>
        Protected Const OptionsPropertyName As String = "Options"
        Protected Const LicenseDialogPropertyName As String = "LicenseDialog"
        Protected Const TextPropertyName As String = "Text"
        Protected Const CountPropertyName As String = "Count"

#End Region

#Region "Property Fields"

        ''' <summary>
        ''' Unset values stay Nothing or 0, but Options is later converted with CStr and
        ''' deserialized, so it is expected to hold a string.
        ''' </summary>
        Private _Options As Object = Nothing
        Private _LicenseDialog As Object = Nothing
        Private _Text As Object = Nothing
        Private _Count As Integer = 0

#End Region

#Region "Properties"

        <DisplayName("Options")> _
        <SortIndex(12)> _
        <CustomEditControl(GetType(OptionsControl))> _
        Public Property Options() As Object
            Get
                Return _Options
            End Get
            Set(ByVal value As Object)
                ' Object.Equals copes with Nothing on either side, so assigning the current value,
                ' including Nothing over Nothing, raises no change notification.
                If Not Object.Equals(_Options, value) Then
                    ' The old value is captured before the field is overwritten so the
                    ' notification can report both old and new values.
                    Dim oldValue = _Options
                    _Options = value
                    OnPropertyChanged(OptionsPropertyName, oldValue, value)
                End If
            End Set
        End Property

        <DisplayName("License Dialog")> _
        <SortIndex(14)> _
        <CustomEditControl(GetType(LicenseControl))> _
        Public Property LicenseDialog() As Object
            Get
                Return _LicenseDialog
            End Get
            Set(ByVal value As Object)
                If Not Object.Equals(_LicenseDialog, value) Then
                    Dim oldValue = _LicenseDialog
                    _LicenseDialog = value
                    OnPropertyChanged(LicenseDialogPropertyName, oldValue, value)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Text and Count are hidden from the property grid but advertised as tokens, so they act
        ''' as outputs for later workflow steps rather than inputs a user edits.
        ''' </summary>
        <DisplayName("Text")> _
        <SortIndex(16)> _
        <AdvertiseToken("Text")> _
        <Browsable(False)> _
        Public Property Text() As Object
            Get
                Return _Text
            End Get
            Set(ByVal value As Object)
                If Not Object.Equals(_Text, value) Then
                    Dim oldValue = _Text
                    _Text = value
                    OnPropertyChanged(TextPropertyName, oldValue, value)
                End If
            End Set
        End Property

        <DisplayName("Count")> _
        <SortIndex(18)> _
        <AdvertiseToken("Count")> _
        <Browsable(False)> _
        <NumericUpDown(GetType(Integer), Nothing, Nothing, 1UL)> _
        Public Property Count() As Integer
            Get
                Return _Count
            End Get
            Set(ByVal value As Integer)
                ' Equals on the Integer gives a plain value compare, so setting 5 over 5 raises
                ' nothing.
                If Not _Count.Equals(value) Then
                    Dim oldValue = _Count
                    _Count = value
                    OnPropertyChanged(CountPropertyName, oldValue, value)
                End If
            End Set
        End Property

        ''' <summary>
        ''' This override only forwards to the base, so it adds the entry-selection editor, the
        ''' binding support and the late sort position without changing storage.
        ''' </summary>
        <DisplayName("Entry")> _
        <SortIndex(80)> _
        <AllowBinding(True)> _
        <UseDefaultEntrySelectionEditControl()> _
        Public Overrides Property EntryInformation() As Laserfiche.Workflow.ComponentModel.EntryInformation82
            Get
                Return MyBase.EntryInformation
            End Get
            Set(ByVal value As Laserfiche.Workflow.ComponentModel.EntryInformation82)
                MyBase.EntryInformation = value
            End Set
        End Property

#End Region

#Region "Methods"

        Public Overrides Function GetPropertyNames() As System.Collections.ObjectModel.ReadOnlyCollection(Of String)
            ' The base names come first, and then the collection initializer appends the four
            ' names declared here, so the result is the base list extended by this activity's
            ' properties.
            Return New List(Of String)(MyBase.GetPropertyNames()) From {OptionsPropertyName, LicenseDialogPropertyName, TextPropertyName, CountPropertyName}.AsReadOnly()
        End Function

        Public Overrides Function GetProperty(ByVal propertyName As String) As Object
            If propertyName = OptionsPropertyName Then
                Return Options
            ElseIf propertyName = LicenseDialogPropertyName Then
                Return Me.LicenseDialog
            ElseIf propertyName = TextPropertyName Then
                Return Text
            ElseIf propertyName = CountPropertyName Then
                Return Count
            Else
                ' Unrecognised names fall through to the base, which keeps inherited properties
                ' such as the entry reachable through the same entry point.
                Return MyBase.GetProperty(propertyName)
            End If
        End Function

        Public Overrides Function SetProperty(ByVal propertyName As String, ByVal value As Object) As Boolean
            If propertyName = OptionsPropertyName Then
                Options = value
                Return True
            ElseIf propertyName = LicenseDialogPropertyName Then
                Me.LicenseDialog = value
                Return True
            ElseIf propertyName = TextPropertyName Then
                Text = value
                Return True
            ElseIf propertyName = CountPropertyName Then
                ' CInt turns Nothing into 0 and throws an InvalidCastException for text that is
                ' not numeric, such as "abc".
                Count = CInt(value)
                Return True
            Else
                ' The Boolean result tells the caller whether any level of the hierarchy
                ' recognised the name.
                Return MyBase.SetProperty(propertyName, value)
            End If
        End Function

        Public Overrides Sub Publish(ByVal publisher As IWorkflowProxyPublisher)
            ' Base properties are published before this activity's four values, in the same order
            ' as the name list.
            MyBase.Publish(publisher)
            publisher.AssignToProperty(Me, OptionsPropertyName, Options)
            publisher.AssignToProperty(Me, LicenseDialogPropertyName, Me.LicenseDialog)
            publisher.AssignToProperty(Me, TextPropertyName, Text)
            publisher.AssignToProperty(Me, CountPropertyName, Count)
        End Sub

        Protected Overrides Sub ReadProperties(ByVal reader As System.Xml.XmlReader)
            ' Reading follows the same sequence and names as WriteProperties, with base properties
            ' first, so each value is taken from the element it was written under.
            MyBase.ReadProperties(reader)
            Options = PropertySerializer.Deserialize(Of Object)(reader, OptionsPropertyName)
            Me.LicenseDialog = PropertySerializer.Deserialize(Of Object)(reader, LicenseDialogPropertyName)
            Text = PropertySerializer.Deserialize(Of Object)(reader, TextPropertyName)
            ' Count is read as an Integer, matching the Integer it is written as, while the other
            ' three round-trip as Object.
            Count = PropertySerializer.Deserialize(Of Integer)(reader, CountPropertyName)
        End Sub

        Protected Overrides Sub WriteProperties(ByVal writer As System.Xml.XmlWriter)
            MyBase.WriteProperties(writer)
            PropertySerializer.Serialize(Of Object)(Options, writer, OptionsPropertyName)
            PropertySerializer.Serialize(Of Object)(Me.LicenseDialog, writer, LicenseDialogPropertyName)
            PropertySerializer.Serialize(Of Object)(Text, writer, TextPropertyName)
            PropertySerializer.Serialize(Of Integer)(Count, writer, CountPropertyName)
        End Sub

        Protected Overrides Sub ValidateProperty(ByVal propertyName As String, ByVal collection As IValidationErrorCollection)
            ' Base validation always runs first, and then only the validator whose name matches
            ' runs, because each property is validated separately.
            MyBase.ValidateProperty(propertyName, collection)
            If propertyName = OptionsPropertyName Then
                ValidateProperty_Options(collection)
            End If
            If propertyName = LicenseDialogPropertyName Then
                ValidateProperty_LicenseDialog(collection)
            End If
            If propertyName = TextPropertyName Then
                ValidateProperty_Text(collection)
            End If
            If propertyName = CountPropertyName Then
                ValidateProperty_Count(collection)
            End If
        End Sub

        Protected Overridable Sub ValidateProperty_Options(ByVal collection As IValidationErrorCollection)
            ' Options is converted to a string and deserialized into an ActivityOptions object to
            ' read the selected flags.
            Dim settings As ActivityOptions = ObjectSerializer.Deserialize(Of ActivityOptions)(CStr(Options))
            ' With non-short-circuit And, an error is raised only when neither flag is set. For
            ' example, IsPublic False and IsProtected True passes, but both False fails.
            If Not settings.IsPublic And Not settings.IsProtected Then
                collection.AddError("A sticky note type must be selected.")
            End If
            ' For example, AllPages False with PageRangeText "" adds the error. When AllPages is
            ' True, the range is ignored even if it is empty.
            If Not settings.AllPages And String.IsNullOrEmpty(settings.PageRangeText) Then
                collection.AddError("If Pages is selected then a page range must be specified.")
            End If
        End Sub

        ''' <summary>
        ''' No checks run here. The method is Overridable so that a subclass can add rules for the
        ''' license dialog value.
        ''' </summary>
        Protected Overridable Sub ValidateProperty_LicenseDialog(ByVal collection As IValidationErrorCollection)
        End Sub

        ''' <summary>
        ''' No checks run for Text, which is an output token. A subclass can override this method to
        ''' add checks.
        ''' </summary>
        Protected Overridable Sub ValidateProperty_Text(ByVal collection As IValidationErrorCollection)
        End Sub

        ''' <summary>
        ''' No checks run for Count, which is also an output. A subclass can override this method to
        ''' validate it.
        ''' </summary>
        Protected Overridable Sub ValidateProperty_Count(ByVal collection As IValidationErrorCollection)
        End Sub

#End Region

    End Class

End Namespace
