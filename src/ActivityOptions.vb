''' <summary>
''' The step's settings that the Options panel edits: which notes to read, and from which pages.
''' Stored in the proxy's and the activity's Options as ObjectSerializer's text.
''' </summary>
Public Class ActivityOptions

    Public Property IsPublic As Boolean = True
    Public Property IsProtected As Boolean = False
    Public Property AllPages As Boolean = True

    ''' <summary>
    ''' Pages such as "1,3, 5-12", read when AllPages is off. It may hold tokens.
    ''' </summary>
    Public Property PageRangeText As String = String.Empty

End Class
