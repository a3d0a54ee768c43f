' Stand-in for the repository's access library (the document repository's server can't be had
' here): a small working replacement that reads a repository from a plain XML file. Folders and
' documents carry an Id; a document's pages hold notes, public or protected, and other
' annotations:
'   <Repository>
'     <Folder Id="1" Name="Invoices">
'       <Document Id="2" Name="Invoice 1">
'         <Page><Note Protected="true">Paid</Note><Highlight /></Page>
'       </Document>
'     </Folder>
'   </Repository>

Namespace Laserfiche.RepositoryAccess

    Public Enum EntryType
        Folder
        Document
    End Enum

    Public Enum AnnotationType
        Note
        Highlight
    End Enum

    ''' <summary>
    ''' A session on the repository that one XML file holds.
    ''' </summary>
    Public Class Session

        Private ReadOnly _repository As XDocument

        Public Sub New(ByVal repositoryFile As String)
            _repository = XDocument.Load(repositoryFile)
        End Sub

        ''' <summary>
        ''' The folder or document with this id. An id that the repository lacks throws.
        ''' </summary>
        Friend Function FindEntry(ByVal id As Integer) As XElement
            Dim found As XElement = _repository.Descendants.FirstOrDefault(Function(entry) entry.@Id = CStr(id))
            If found Is Nothing Then Throw New ArgumentException("The repository has no entry " & id & ".")
            Return found
        End Function

    End Class

    Public Class EntryInfo

        Protected ReadOnly _entry As XElement

        Friend Sub New(ByVal entry As XElement)
            _entry = entry
        End Sub

        Public ReadOnly Property EntryType As EntryType
            Get
                Return [Enum].Parse(GetType(EntryType), _entry.Name.LocalName)
            End Get
        End Property

    End Class

    Public Class Entry

        Public Shared Function GetEntryInfo(ByVal id As Integer, ByVal session As Session) As EntryInfo
            Return New EntryInfo(session.FindEntry(id))
        End Function

    End Class

    Public Class Document

        Public Shared Function GetDocumentInfo(ByVal id As Integer, ByVal session As Session) As DocumentInfo
            Return New DocumentInfo(session.FindEntry(id))
        End Function

    End Class

    Public Class DocumentInfo
        Inherits EntryInfo
        Implements IDisposable

        Friend Sub New(ByVal entry As XElement)
            MyBase.New(entry)
        End Sub

        Public ReadOnly Property PageCount As Integer
            Get
                Return _entry.<Page>.Count
            End Get
        End Property

        ''' <summary>
        ''' The pages in document order, numbered from 1.
        ''' </summary>
        Public Function GetPageInfos() As List(Of PageInfo)
            Return _entry.<Page>.Select(Function(page, index) New PageInfo(page, index + 1)).ToList
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub

    End Class

    Public Class PageInfo

        Private ReadOnly _page As XElement

        Friend Sub New(ByVal page As XElement, ByVal pageNumber As Integer)
            _page = page
            Me.PageNumber = pageNumber
        End Sub

        Public ReadOnly Property PageNumber As Integer

        Public Function GetAnnotations() As List(Of AnnotationBase)
            Return _page.Elements.Select(Function(annotation) _
              If(annotation.Name = "Note", New NoteAnnotation(annotation), New AnnotationBase(annotation))).ToList
        End Function

    End Class

    Public Class AnnotationBase

        Protected ReadOnly _annotation As XElement

        Friend Sub New(ByVal annotation As XElement)
            _annotation = annotation
        End Sub

        Public ReadOnly Property AnnotationType As AnnotationType
            Get
                Return [Enum].Parse(GetType(AnnotationType), _annotation.Name.LocalName)
            End Get
        End Property

        Public ReadOnly Property IsProtected As Boolean
            Get
                Return _annotation.@<Protected> = "true"
            End Get
        End Property

    End Class

    Public Class NoteAnnotation
        Inherits AnnotationBase

        Friend Sub New(ByVal annotation As XElement)
            MyBase.New(annotation)
        End Sub

        Public ReadOnly Property Text As String
            Get
                Return _annotation.Value
            End Get
        End Property

    End Class

    ''' <summary>
    ''' The pages from first to last, or those that text such as "1,3, 5-12" names: page numbers
    ''' and ranges separated by commas or slashes. Text that can't be read throws.
    ''' </summary>
    Public Class PageRange

        Private ReadOnly _ranges As New List(Of Integer())

        Public Sub New(ByVal first As Integer, ByVal last As Integer)
            _ranges.Add({first, last})
        End Sub

        Public Sub New(ByVal text As String)
            For Each part As String In text.Split(","c, "/"c)
                Dim bounds As String() = part.Split("-"c)
                If bounds.Length > 2 Then Throw New FormatException("Page range '" & part & "' can't be read.")
                _ranges.Add({Integer.Parse(bounds(0)), Integer.Parse(bounds(bounds.Length - 1))})
            Next
        End Sub

        Public Function ContainsPage(ByVal pageNumber As Integer) As Boolean
            Return _ranges.Any(Function(range) range(0) <= pageNumber AndAlso pageNumber <= range(1))
        End Function

    End Class

End Namespace
