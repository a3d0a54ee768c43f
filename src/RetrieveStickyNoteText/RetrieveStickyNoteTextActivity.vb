Imports Laserfiche.Custom.Activities
Imports System.Workflow.ComponentModel
Imports System.IO
Imports System.Reflection
Imports LogicNP.CryptoLicensing
Imports Laserfiche.RepositoryAccess

Namespace RetrieveStickyNoteText
''' <summary>
''' Workflow step that collects sticky-note text from the pages of the starting document and returns
''' it in Text, with the number of notes in Count.
''' </summary>
Public Class RetrieveStickyNoteTextActivity
    Inherits CustomSingleEntryActivity

#Region "Output Params"

    ''' <summary>
    ''' Holds the serialized ActivityOptions as a string. Execute converts it with CStr and
    ''' deserializes it on every run.
    ''' </summary>
    Private _options As Object = String.Empty
    Private _text As Object = String.Empty
    Private _count As Integer = 0
    Private _licenseDialog As Object = Nothing

#End Region

#Region "Constructors"

    ''' <summary>
    ''' The shared constructor runs before any instance exists, so the resolver is registered before
    ''' Execute first touches CryptoLicensing types.
    ''' </summary>
    Shared Sub New()
        AddHandler AppDomain.CurrentDomain.AssemblyResolve, AddressOf CurrentDomain_AssemblyResolve
    End Sub

#End Region

#Region "Methods"

    ''' <summary>
    ''' Resolves the CryptoLicense .dll
    ''' </summary>
    ''' <param name="sender">provided by .NET framework.  Original sender of event</param>
    ''' <param name="args">Provided by .NET framework.  Information about the event</param>
    ''' <returns>The Assembly for the CryptoLicense .dll</returns>
    ''' <remarks> 
    ''' Ensures that the CryptoLicense assembly is loaded for proper calls to CreateLicense() 
    ''' </remarks>
    Public Shared Function CurrentDomain_AssemblyResolve(ByVal sender As Object, _
      ByVal args As ResolveEventArgs) As Assembly
        Dim name As String

        ' Only the CryptoLicensing request is handled here. Every other assembly falls through to
        ' Nothing.
        If args.Name.Contains("LogicNP.CryptoLicensing") = True Then
            ' Look for CryptoLicensing embedded resource
            For Each name In Assembly.GetExecutingAssembly().GetManifestResourceNames()
                ' Matched by suffix because manifest resource names carry a namespace prefix.
                If (name.EndsWith("LogicNP.CryptoLicensing.dll")) Then
                    Using manifestStream As Stream = Assembly.GetExecutingAssembly(). _
                    GetManifestResourceStream(name)
                        Dim data(CInt(manifestStream.Length)) As Byte
                        manifestStream.Read(data, 0, data.Length)
                        ' Loaded from bytes, so the resulting assembly has no file location on disk.
                        Return Assembly.Load(data)
                    End Using
                End If
            Next
        End If

        ' Nothing tells the runtime this handler could not supply the assembly.
        Return Nothing
    End Function

#End Region

#Region "Activity Properties"

    Public Property Options As Object
        Get
            Return _options
        End Get
        Set(ByVal value As Object)
            _options = value
        End Set
    End Property

    ''' <summary>
    ''' Notes joined by newlines. This is an empty string when no note matched.
    ''' </summary>
    Public Property Text As Object
        Get
            Return _text
        End Get
        Set(ByVal value As Object)
            _text = value
        End Set
    End Property

    Public Property Count As Integer
        Get
            Return _count
        End Get
        Set(ByVal value As Integer)
            _count = value
        End Set
    End Property

    Public Property LicenseDialog As Object
        Get
            Return _licenseDialog
        End Get
        Set(ByVal value As Object)
            _licenseDialog = value
        End Set
    End Property

#End Region

#Region "Activity Execution"

    ''' <summary>
    ''' Returns Closed after tracking the error on any failure. Only a successful run reaches
    ''' MyBase.Execute.
    ''' </summary>
    Protected Overrides Function Execute(ByVal executionContext As ActivityExecutionContext) As ActivityExecutionStatus

        Using myConnection As ConnectionWrapper = executionContext.OpenConnectionRA92

            Dim license As CryptoLicense = Nothing
            Dim sourceDocInfo As DocumentInfo = Nothing
            ' Licence, entry type, page range and token errors all land in the Catch below rather
            ' than faulting the workflow.
            Try

                'Create activity license
                license = ActivityLicense.CreateLicense

                Dim session As Session = myConnection.Connection
                Dim options As ActivityOptions = ObjectSerializer.Deserialize(Of ActivityOptions)(CStr(Me.Options))
                Dim startingEntry As LaserficheEntryInfo = Me.GetEntryInformation(executionContext)
                Dim pageRange As PageRange
                Dim stickyNotes As New List(Of String)

                'Check if activity has been licensed
                If license.Status <> LicenseStatus.Valid Then
                    Throw New Exception("This activity is not licensed or the evaluation period is over.")
                End If
                'Get starting document information
                If Entry.GetEntryInfo(startingEntry.Id, session).EntryType <> EntryType.Document Then
                    ' Folders and other non-document entries are rejected before any page access.
                    Throw New Exception("Starting entry must be a document.")
                Else
                    sourceDocInfo = Document.GetDocumentInfo(startingEntry.Id, session)
                End If
                'Get page range
                If options.AllPages Then
                    ' Pages are numbered from 1, so a 5-page document gives the range 1 to 5.
                    pageRange = New PageRange(1, sourceDocInfo.PageCount)
                Else
                    ' Tokens are resolved only when the text contains a percent sign. Otherwise
                    ' the text is parsed as written.
                    If options.PageRangeText.Contains("%") Then
                        ' Only the local deserialized copy changes. Me.Options keeps the
                        ' unresolved text.
                        options.PageRangeText = executionContext.ResolveTokensInText(options.PageRangeText)
                    End If
                    pageRange = New PageRange(options.PageRangeText)
                End If
                'Go through each page in the specified page range
                For Each page As PageInfo In sourceDocInfo.GetPageInfos
                    ' Pages are walked in document order and filtered by the range, so output
                    ' follows page order whatever order the range lists.
                    If pageRange.ContainsPage(page.PageNumber) Then
                        'Retrieve page annotations
                        Dim annos As List(Of AnnotationBase) = page.GetAnnotations
                        For Each anno As AnnotationBase In annos
                            ' Only note annotations are collected. Every other annotation type is
                            ' ignored.
                            If anno.AnnotationType = AnnotationType.Note Then
                                Dim stkyNt As NoteAnnotation = anno
                                ' The two branches split on IsProtected, so a note is added at
                                ' most once even with both flags set. With neither flag set
                                ' nothing is collected and Count is 0.
                                If options.IsPublic = True And anno.IsProtected = False Then
                                    'Add sticky note text to list
                                    stickyNotes.Add(stkyNt.Text)
                                ElseIf options.IsProtected = True And anno.IsProtected = True Then
                                    'Add sticky note text to list
                                    stickyNotes.Add(stkyNt.Text)
                                End If
                            End If
                        Next
                    End If
                Next
                'Get sticky note count and concatenate text
                Me.Text = String.Join(Environment.NewLine, stickyNotes.ToArray)
                ' Count is the number of joined entries, including notes with empty text. For
                ' example, notes "a", "b" and "c" give a Count of 3.
                Me.Count = stickyNotes.Count
                'Dispose objects
                license.Dispose()
                sourceDocInfo.Dispose()

            Catch ex As Exception
                'Dispose objects that were created before the failure
                If license IsNot Nothing Then license.Dispose()
                If sourceDocInfo IsNot Nothing Then sourceDocInfo.Dispose()
                Me.TrackError(ex)
                ' This path skips MyBase.Execute.
                Return ActivityExecutionStatus.Closed
            End Try

        End Using

        'By default sub classes do not need to override the execute
        'function, but if they choose to, they must call the
        'base execute method in their execute method.
        Return MyBase.Execute(executionContext)

    End Function

#End Region

End Class
End Namespace
