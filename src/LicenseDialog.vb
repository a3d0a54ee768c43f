Imports System.Windows.Forms
Imports System.ComponentModel
Imports System.Reflection
Imports System.IO
Imports LogicNP.CryptoLicensing
''' <summary>
''' Dialog that shows the licence status and applies a new licence code.
''' </summary>
Public Class LicenseDialog

#Region "Private Data Elements"

    ''' <summary>
    ''' The shared constructor runs before this initializer, so the resolver is in place when
    ''' CreateLicense runs. The licence lives until FormClosed.
    ''' </summary>
    Private _license As CryptoLicense = ActivityLicense.CreateLicense

#End Region

#Region "Constructors"

    ''' <summary>
    ''' Registered here as well so the dialog can create its licence without the activity class
    ''' having been used.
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

        If args.Name.Contains("LogicNP.CryptoLicensing") = True Then
            ' Look for CryptoLicensing embedded resource
            For Each name In Assembly.GetExecutingAssembly().GetManifestResourceNames()
                ' Same suffix match as the activity's resolver.
                If (name.EndsWith("LogicNP.CryptoLicensing.dll")) Then
                    Using manifestStream As Stream = Assembly.GetExecutingAssembly(). _
                    GetManifestResourceStream(name)
                        Dim data(CInt(manifestStream.Length)) As Byte
                        manifestStream.Read(data, 0, data.Length)
                        Return Assembly.Load(data)
                    End Using
                End If
            Next
        End If

        Return Nothing
    End Function

#End Region

#Region "Event Handlers"

    ''' <summary>
    ''' Updates form controls
    ''' </summary>
    ''' <param name="sender">provided by .NET framework.  original sender of event</param>
    ''' <param name="e">Provided by .NET framework.  Event arguments.</param>
    ''' <remarks></remarks>
    Private Sub licenseDialog_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' Status shown on open comes from the licence created when the form was constructed.
        UpdateControls()
    End Sub

    ''' <summary>
    ''' Dispose the license object
    ''' </summary>
    ''' <param name="sender">provided by .NET framework.  Original sender of event</param>
    ''' <param name="e">Provided by .NET framework.  Event arguments.</param>
    ''' <remarks></remarks>
    Private Sub licenseDialog_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles MyBase.FormClosed
        ' The field is not cleared after disposal, so the licence must not be used once the form
        ' has closed.
        If Not IsNothing(_license) Then
            _license.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Closes this form
    ''' </summary>
    ''' <param name="sender">provided by .NET framework.  Original sender of event</param>
    ''' <param name="e">Provided by .NET framework.  Event arguments.</param>
    ''' <remarks></remarks>
    Private Sub CloseButton_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles CloseButton.Click
        ' Closing raises FormClosed, which disposes the licence.
        Me.Close()
    End Sub

    ''' <summary>
    ''' Removes the current license
    ''' </summary>
    ''' <param name="sender">provided by .NET framework.  Original sender of event</param>
    ''' <param name="e">Provided by .NET framework.  Event arguments.</param>
    ''' <remarks></remarks>
    Private Sub RemoveButton_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles RemoveButton.Click
        ' The designer sets this button invisible, so this runs only where it is made visible.
        Try
            'Ask the user if they are serious about this
            If Laserfiche.UI.LfMessageBox.Show("Caution:  Removing the current license " & _
              "code will render the workflow activity inoperable until a new license code " & _
              "is applied.  Are you sure you want to remove the current license code?", _
              "Remove Current License Code", Laserfiche.UI.LfMessageBoxConfiguration.YesNo) = _
              Windows.Forms.DialogResult.Yes Then
                'Remove the current license code
                _license.Remove()
                'Update the form
                UpdateControls()
            End If
        Catch ex As Exception
            Laserfiche.UI.LfMessageBox.Show(ex.Message, "Error", Laserfiche.UI.LfMessageBoxConfiguration.OK)
        End Try
    End Sub

    ''' <summary>
    ''' Applies the new license code and updates controls
    ''' </summary>
    ''' <param name="sender">provided by .NET framework.  Original sender of event</param>
    ''' <param name="e">Provided by .NET framework.  Event arguments.</param>
    ''' <remarks></remarks>
    Private Sub ApplyButton_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles ApplyButton.Click
        Try
            ' Confirmed first because applying replaces the current code.
            If Laserfiche.UI.LfMessageBox.Show("Do you want to apply the new license " & _
            "code over the current code?  Once applied this action cannot be undone.", _
            "Apply New License Code", Laserfiche.UI.LfMessageBoxConfiguration.YesNo) = _
            Windows.Forms.DialogResult.Yes Then
                'Save the new license code to the license file.
                Dim fullPath1 As String = Path.GetDirectoryName(New Uri(Assembly.GetExecutingAssembly(). _
                CodeBase).AbsolutePath) & "\" & _
                "activity.license"
                ' The file is named activity.license and sits in the folder of the assembly's
                ' CodeBase. For example, C:\Act\Step.dll gives C:\Act\activity.license. Mode, path
                ' and code are all set before Save writes the file.
                _license.StorageMode = LicenseStorageMode.ToFile
                _license.FileStoragePath = fullPath1
                _license.LicenseCode = Me.LicenseCodeTextBox.Text
                'Save the license
                If _license.Save = True Then
                    Laserfiche.UI.LfMessageBox.Show("The new license code has been applied.", "", _
                      Laserfiche.UI.LfMessageBoxConfiguration.OK)
                Else
                    Laserfiche.UI.LfMessageBox.Show("Unable to apply the new license code.  Please " & _
                      "contact technical support.", "Error Applying License Code", _
                      Laserfiche.UI.LfMessageBoxConfiguration.OK)
                End If
                'Update form controls
                UpdateControls()
            End If
        Catch ex As Exception
            Laserfiche.UI.LfMessageBox.Show(ex.Message, "Error", Laserfiche.UI.LfMessageBoxConfiguration.OK)
        End Try
    End Sub

    ''' <summary>
    ''' Make Apply button enabled if Code textbox is not empty
    ''' </summary>
    ''' <param name="sender">provided by .NET framework.  Original sender of event</param>
    ''' <param name="e">Provided by .NET framework.  Event arguments.</param>
    ''' <remarks></remarks>
    Private Sub CodeTextBox_TextChanged(ByVal sender As System.Object, ByVal e As EventArgs) _
      Handles LicenseCodeTextBox.TextChanged
        ' Any non-empty text enables Apply, including whitespace only.
        ApplyButton.Enabled = Not String.IsNullOrEmpty(sender.text)
    End Sub

#End Region

#Region "Helper Methods"


    ''' <summary>
    ''' Set the license status text
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub UpdateControls()
        Try
            Me.LicenseTypeTextBox.Text = _license.Status.ToString
            If _license.IsEvaluationLicense Then     'Evaluation license
                ' Select Case True takes the first true case, so an execution limit is shown in
                ' preference to a day limit. For example, "7 of 10 executions remaining in
                ' evaluation period."
                Select Case True

                    Case _license.HasMaxExecutions
                        Me.StatusTextBox.Text = _license.RemainingExecutions.ToString + " of " + _
                          _license.MaxExecutions.ToString + " executions remaining in evaluation period."

                    Case _license.HasMaxUsageDays
                        Me.StatusTextBox.Text = _license.RemainingUsageDays.ToString + " of " + _
                          _license.MaxUsageDays.ToString + " usage days remaining in evaluation period."

                    Case Else
                        Me.StatusTextBox.Text = ""
                End Select

            ElseIf Not String.IsNullOrEmpty(_license.UserData) Then
                ' For a non-evaluation licence, the stored user data is shown in place of
                ' remaining usage.
                Me.StatusTextBox.Text = _license.UserData
            Else
                Me.StatusTextBox.Text = ""
            End If
        Catch ex As Exception
            ' Errors are shown, not rethrown, and boxes not yet set keep their earlier text.
            Laserfiche.UI.LfMessageBox.Show(ex.Message, "Error", Laserfiche.UI.LfMessageBoxConfiguration.OK)
        End Try
    End Sub

#End Region

End Class
