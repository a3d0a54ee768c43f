' Plays the workflow designer and the workflow server for the step, through the stand-ins in stubs/:
'   Example.exe design STEP.xml
'   Example.exe run STEP.xml REPOSITORY.xml ENTRY-ID [NAME=VALUE ...]
Imports System.ComponentModel
Imports System.Drawing
Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports System.Workflow.ComponentModel
Imports Laserfiche.Custom.Activities.Design
Imports Laserfiche.RepositoryAccess
Imports Laserfiche.UI.EditPanel
Imports Laserfiche.Workflow.Activities.Custom
Imports Laserfiche.Workflow.Activities.Design
Imports RetrieveStickyNoteText.RetrieveStickyNoteText
Imports RetrieveStickyNoteText.RetrieveStickyNoteText.RetrieveStickyNoteText

''' <summary>
''' Edits and runs one step's proxy from the command line. "design" loads the proxy from its XML
''' file, or keeps its defaults if the file is missing. It then shows one panel for each property
''' that has a CustomEditControl attribute, and saves the proxy back after the window closes. "run"
''' loads the same file, publishes it to a new activity and executes it against an entry of an XML
''' repository. It prints the status, Text, Count and tracked errors. Main returns 1 for an
''' unrecognised command line, else 0.
''' </summary>
Module Program

    Function Main(ByVal args As String()) As Integer
        ' The length test comes first, and AndAlso skips args(0) when the array is empty.
        If args.Length = 2 AndAlso args(0) = "design" Then
            Design(args(1))
        ElseIf args.Length >= 4 AndAlso args(0) = "run" Then
            ' CInt throws on a non-numeric entry id. Every argument after the fourth becomes a
            ' token.
            Run(args(1), args(2), CInt(args(3)), args.Skip(4))
        Else
            Console.WriteLine("Usage: Example.exe design STEP.xml")
            Console.WriteLine("       Example.exe run STEP.xml REPOSITORY.xml ENTRY-ID [NAME=VALUE ...]")
            Return 1
        End If
        Return 0
    End Function

    ''' <summary>
    ''' The step's proxy, read from the step file where that file exists.
    ''' </summary>
    Private Function OpenStep(ByVal stepFile As String) As RetrieveStickyNoteTextActivityProxy
        Dim proxy As New RetrieveStickyNoteTextActivityProxy
        If File.Exists(stepFile) Then DesignerHost.Read(proxy, stepFile)
        Return proxy
    End Function

    Private Sub PrintValidationErrors(ByVal proxy As RetrieveStickyNoteTextActivityProxy)
        For Each message As String In DesignerHost.Validate(proxy)
            Console.WriteLine("Validation error: " & message)
        Next
    End Sub

    Private Function DisplayName(ByVal member As MemberInfo) As String
        ' The member must carry a DisplayName attribute, since the cast result is dereferenced
        ' directly.
        Return CType(Attribute.GetCustomAttribute(member, GetType(DisplayNameAttribute)), DisplayNameAttribute).DisplayName
    End Function

    ''' <summary>
    ''' The designer: a window holding the proxy's property panels. When it closes, the step's
    ''' validation errors are printed and the proxy is written to the step file.
    ''' </summary>
    Private Sub Design(ByVal stepFile As String)
        Dim proxy As RetrieveStickyNoteTextActivityProxy = OpenStep(stepFile)
        Dim proxyType As Type = proxy.GetType
        Dim image As DynamicActivityImageAttribute = _
          Attribute.GetCustomAttribute(proxyType, GetType(DynamicActivityImageAttribute))
        Dim window As New Form With {.Text = DisplayName(proxyType), _
          .Icon = New Icon(proxyType.Assembly.GetManifestResourceStream(image.ImageName))}
        Dim top As Integer = 8
        Dim width As Integer = 0
        For Each [property] As PropertyInfo In proxyType.GetProperties
            Dim editor As CustomEditControlAttribute = _
              Attribute.GetCustomAttribute([property], GetType(CustomEditControlAttribute))
            ' Only properties with a CustomEditControl attribute get a panel, so Text, Count and
            ' EntryInformation are skipped.
            If editor Is Nothing Then Continue For
            Dim panel As EditPanelControlBase = Activator.CreateInstance(editor.ControlType)
            ' Setting Context runs the panel's OnContextChanged, which binds it to this proxy
            ' property.
            panel.Context = New EditContext(proxy, [property].Name)
            Dim label As New Label With {.Text = DisplayName([property]), .Location = New Point(8, top), .AutoSize = True}
            panel.Location = New Point(16, top + 20)
            ' Each label sits 20 pixels above its panel, with 12 pixels between pairs. From top 8,
            ' a 100-pixel panel starts at 28, ends at 128, and the next label starts at 140.
            top = panel.Bottom + 12
            width = Math.Max(width, panel.Right + 8)
            window.Controls.AddRange({label, panel})
            ' The lambda captures this iteration's panel, so each panel is notified when the
            ' window first shows.
            AddHandler window.Shown, Sub() panel.NotifyPanelShown()
        Next
        window.ClientSize = New Size(width, top)
        ' This blocks until the window closes, so validation and saving see every edit made in the
        ' panels.
        Application.Run(window)
        PrintValidationErrors(proxy)
        DesignerHost.Write(proxy, stepFile)
        Console.WriteLine("Wrote " & stepFile)
    End Sub

    ''' <summary>
    ''' The server: publishes the step to a new activity and runs it on the starting entry.
    ''' </summary>
    Private Sub Run(ByVal stepFile As String, ByVal repositoryFile As String, ByVal entryId As Integer, _
      ByVal tokens As IEnumerable(Of String))
        Dim proxy As RetrieveStickyNoteTextActivityProxy = OpenStep(stepFile)
        ' Errors are only printed, and the run goes on.
        PrintValidationErrors(proxy)
        Dim activity As RetrieveStickyNoteTextActivity = New WorkflowProxyPublisher().Publish(proxy)
        Dim context As New ActivityExecutionContext(New Session(repositoryFile), entryId, tokens.ToDictionary( _
          Function(token) token.Split("="c)(0), Function(token) token.Substring(token.IndexOf("="c) + 1)))
        Console.WriteLine("Status: " & context.ExecuteActivity(activity).ToString)
        ' Text and Count are read after execution because Execute is what sets them.
        Console.WriteLine("Text: " & activity.Text)
        Console.WriteLine("Count: " & activity.Count)
        For Each message As String In activity.TrackedErrors
            Console.WriteLine("Tracked error: " & message)
        Next
    End Sub

End Module
