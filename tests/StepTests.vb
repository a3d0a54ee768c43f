Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports System.Workflow.ComponentModel
Imports Laserfiche.RepositoryAccess
Imports Laserfiche.UI
Imports Laserfiche.UI.EditPanel
Imports Laserfiche.Workflow.Activities.Design
Imports RetrieveStickyNoteText
Imports RetrieveStickyNoteText.RetrieveStickyNoteText
Imports RetrieveStickyNoteText.RetrieveStickyNoteText.RetrieveStickyNoteText
Imports Xunit

' Windows Forms tests share one display: they run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Exercises the sticky-note step through its designer proxy, options panel, saved step file,
''' publishing, execution and licence dialog, with each test building its own objects.
''' </summary>
Public Class StepTests

    ''' <summary>
    ''' These options pass validation because protected notes are chosen and the page range is "2";
    ''' several tests compare round-tripped strings against this exact text.
    ''' </summary>
    Private Shared ReadOnly GoodOptions As String = _
      ObjectSerializer.Serialize(New ActivityOptions With {.IsProtected = True, .AllPages = False, .PageRangeText = "2"})

    ''' <summary>
    ''' Searches the whole control tree and requires exactly one match, so a renamed or duplicated
    ''' control fails here; the Object result lets callers use late-bound members such as Checked
    ''' and Value.
    ''' </summary>
    Private Shared Function Find(ByVal parent As Control, ByVal name As String) As Object
        Return parent.Controls.Find(name, True).Single
    End Function

    ''' <summary>
    ''' Clicks a control as the user's mouse does.
    ''' </summary>
    Private Shared Sub ClickOn(ByVal target As Control)
        ' Control.OnClick is protected and is reached through reflection; Invoke dispatches to the
        ' control's own override, so check boxes and radio buttons change state as they do under a
        ' real click.
        GetType(Control).GetMethod("OnClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(target, {EventArgs.Empty})
    End Sub

    <Fact>
    Public Sub OptionsPanelShowsDefaultsAndStoresEdits()
        Dim proxy As New RetrieveStickyNoteTextActivityProxy
        Using panel As New OptionsControl
            panel.Context = New EditContext(proxy, "Options")
            Dim range = Find(panel, "PageRangeTextboxEditControl")
            ' The defaults are public notes only and all pages, with the range box disabled until
            ' Pages is chosen.
            Assert.Equal({True, False, True, False, False}, {Find(panel, "PublicTypeCheckBox").Checked, _
              Find(panel, "ProtectedTypeCheckBox").Checked, Find(panel, "AllPagesRadioButton").Checked, _
              Find(panel, "SomePagesRadioButton").Checked, range.Enabled})

            ' Each edit flows through the EditContext into proxy.Options, which is read back below
            ' to prove that the panel wrote it.
            ClickOn(Find(panel, "ProtectedTypeCheckBox"))
            ClickOn(Find(panel, "SomePagesRadioButton"))
            range.Value = "1,3, 5-12"
            Dim options = ObjectSerializer.Deserialize(Of ActivityOptions)(proxy.Options)
            ' IsPublic stays True because ticking protected adds a second note type rather than
            ' replacing the first.
            Assert.Equal({True, True, False}, {options.IsPublic, options.IsProtected, options.AllPages})
            Assert.Equal("1,3, 5-12", options.PageRangeText)
            Assert.True(range.Enabled)

            ' Switching back to all pages disables the range box and sets AllPages in the stored
            ' options.
            ClickOn(Find(panel, "AllPagesRadioButton"))
            Assert.False(range.Enabled)
            Assert.True(ObjectSerializer.Deserialize(Of ActivityOptions)(proxy.Options).AllPages)
        End Using
    End Sub

    <Fact>
    Public Sub CheckingTheStepGivesTheProxysOwnErrors()
        Dim proxy As New RetrieveStickyNoteTextActivityProxy
        ' A proxy with no options set yields no errors, and neither do the good options.
        Assert.Empty(DesignerHost.Validate(proxy))
        proxy.Options = GoodOptions
        Assert.Empty(DesignerHost.Validate(proxy))

        ' Each case breaks one rule and expects exactly that one message, so the two rules are
        ' checked independently.
        proxy.Options = ObjectSerializer.Serialize(New ActivityOptions With {.IsPublic = False})
        Assert.Equal({"A sticky note type must be selected."}, DesignerHost.Validate(proxy))
        proxy.Options = ObjectSerializer.Serialize(New ActivityOptions With {.AllPages = False})
        Assert.Equal({"If Pages is selected then a page range must be specified."}, DesignerHost.Validate(proxy))
    End Sub

    <Fact>
    Public Sub SavingAndReopeningTheStepKeepsItsProperties()
        ' GetTempFileName creates the file, so Write replaces an existing empty file.
        Dim stepFile As String = Path.GetTempFileName
        DesignerHost.Write(New RetrieveStickyNoteTextActivityProxy With {.Options = GoodOptions, .Text = "Paid", .Count = 2}, stepFile)
        Dim reopened As New RetrieveStickyNoteTextActivityProxy
        DesignerHost.Read(reopened, stepFile)
        ' The file is deleted before the asserts, so a failing assert leaves nothing behind.
        File.Delete(stepFile)
        Assert.Equal({GoodOptions, "Paid", 2}, {reopened.Options, reopened.Text, reopened.Count})
    End Sub

    <Fact>
    Public Sub PublishingGivesTheActivityTheProxysProperties()
        Dim proxy As New RetrieveStickyNoteTextActivityProxy With {.Options = GoodOptions, .Text = "Paid", .Count = 2}
        Dim activity As RetrieveStickyNoteTextActivity = New WorkflowProxyPublisher().Publish(proxy)
        Assert.Equal({GoodOptions, "Paid", 2}, {activity.Options, activity.Text, activity.Count})
    End Sub

    <Fact>
    Public Sub RunningTheStepStopsAtTheLicenceCheck()
        Dim repository As String = Path.GetTempFileName
        ' This repository holds one document, number 2, with one page and a note reading "Paid",
        ' so the text the step could find is known.
        File.WriteAllText(repository, "<Repository><Document Id=""2""><Page><Note>Paid</Note></Page></Document></Repository>")
        Dim activity As New RetrieveStickyNoteTextActivity
        Dim context As New ActivityExecutionContext(New Session(repository), 2, New Dictionary(Of String, String))
        File.Delete(repository)
        ' The run closes normally even though the licence is refused; the refusal appears in
        ' TrackedErrors instead.
        Assert.Equal(ActivityExecutionStatus.Closed, context.ExecuteActivity(activity))
        Assert.Equal({"This activity is not licensed or the evaluation period is over."}, activity.TrackedErrors)
        ' Text and Count keep their empty and zero values, which shows that no note was read.
        Assert.Equal({"", 0}, {activity.Text, activity.Count})
    End Sub

    ''' <summary>
    ''' LicenseDialog is named by no type here: Mono loads it only once LicenseControl's resolver is in place.
    ''' </summary>
    <Fact>
    Public Sub LicenseDialogAppliesACodeBesideTheStep()
        ' The licence file sits in the folder of the assembly that holds LicenseControl.
        Dim licenseFile As String = Path.Combine(Path.GetDirectoryName(New Uri(GetType(LicenseControl).Assembly.CodeBase).LocalPath), "activity.license")
        Dim messages As New List(Of String)
        Dim shown As New List(Of Object)
        ' The dialog is modal, so ClickOn blocks while it is open; the timer ticks on the dialog's
        ' message loop, which lets the handler act inside it.
        Dim timer As New Timer With {.Interval = 100}
        ' Plays the user in each dialog that the button opens: the first time it applies a code.
        AddHandler timer.Tick, _
          Sub()
              ' The timer is stopped first so that each tick handles exactly one dialog.
              timer.Stop()
              Dim dialog As Form = Application.OpenForms.Cast(Of Form).Single(Function(form) form.Name = "LicenseDialog")
              Try
                  shown.Add(Find(dialog, "LicenseTypeTextBox").Text)
                  ' Only the first opening enters a code; the second opening just records the
                  ' status that the dialog reads back.
                  If shown.Count = 1 Then
                      shown.Add(Find(dialog, "ApplyButton").Enabled)
                      Find(dialog, "LicenseCodeTextBox").Text = "CODE"
                      shown.Add(Find(dialog, "ApplyButton").Enabled)
                      ClickOn(Find(dialog, "ApplyButton"))
                      shown.Add(Find(dialog, "LicenseTypeTextBox").Text)
                  End If
              Catch ex As Exception
                  ' A throw from the tick would not reach the test, so the text is recorded and
                  ' fails the Assert instead.
                  shown.Add(ex.ToString)
              End Try
              ' Closing the dialog ends its modal loop, which lets ClickOn return.
              dialog.Close()
          End Sub
        ' The test starts with no licence file, so the first dialog shows NotFound.
        File.Delete(licenseFile)
        ' Every message box is answered Yes, and its text is kept for the asserts.
        LfMessageBox.TestAnswer = Function(text)
                                      messages.Add(text)
                                      Return DialogResult.Yes
                                  End Function
        Try
            Using window As New Form, panel As New LicenseControl
                window.Controls.Add(panel)
                window.Show()
                For opening As Integer = 1 To 2
                    timer.Start()
                    ClickOn(Find(panel, "LicenseButton"))
                Next
            End Using
            ' First opening: NotFound, Apply disabled with no code, enabled after typing, and
            ' NotVerified once applied; the second opening loads the saved code and is still
            ' NotVerified.
            Assert.Equal({"NotFound", False, True, "NotVerified", "NotVerified"}, shown)
            Assert.Equal("The new license code has been applied.", messages.Last)
            Assert.Equal("CODE", File.ReadAllText(licenseFile))
        Finally
            ' The shared hook is reset and the file removed even when an assert fails, so later
            ' tests see neither.
            LfMessageBox.TestAnswer = Nothing
            File.Delete(licenseFile)
        End Try
    End Sub

End Class
