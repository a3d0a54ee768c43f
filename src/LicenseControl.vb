''' <summary>
''' Panel for the proxy's License Dialog property: its button opens LicenseDialog.
''' </summary>
Public Class LicenseControl

    ''' <summary>
    ''' Mono loads LicenseDialog's field types, CryptoLicense among them, before the dialog's shared
    ''' constructor registers its resolver, so a resolver is registered here first.
    ''' </summary>
    Shared Sub New()
        AddHandler AppDomain.CurrentDomain.AssemblyResolve, _
          AddressOf RetrieveStickyNoteText.RetrieveStickyNoteTextActivity.CurrentDomain_AssemblyResolve
    End Sub

    Private Sub LicenseButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LicenseButton.Click
        Using dialog As New LicenseDialog
            dialog.ShowDialog(Me)
        End Using
    End Sub

End Class
