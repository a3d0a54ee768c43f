' Edit panel that round-trips an ActivityOptions object through the serialized Value string. When
' the panel is shown or its context changes and Context is set, UpdatePanel deserializes Value and
' loads the controls. Each control's change handler calls SaveValue, which writes the control
' states back into Value. The _availableForEdit flag lets those handlers save only after a
' complete load.
Imports Laserfiche.UI.EditPanel
Public Class OptionsControl
    Inherits EditPanelControlBase

    Private _options As ActivityOptions
    ''' <summary>
    ''' Stays False if UpdatePanel throws, so handlers never save over Value after a failed load.
    ''' </summary>
    Private _availableForEdit As Boolean = False

    Public Overrides Sub NotifyPanelShown()
        UpdatePanel()
    End Sub

    Protected Overrides Sub OnContextChanged()
        UpdatePanel()
    End Sub

    Private Sub TypeCheckBox_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PublicTypeCheckBox.Click, ProtectedTypeCheckBox.Click
        If _availableForEdit = True Then
            SaveValue()
        End If
    End Sub

    Private Sub SomePagesRadioButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SomePagesRadioButton.CheckedChanged
        If _availableForEdit = True Then
            SaveValue()
        End If
        ' Runs outside the flag check, so the page range box follows the radio state during
        ' loading as well as editing.
        PageRangeTextboxEditControl.Enabled = sender.checked
    End Sub

    Private Sub PageRangeTextboxEditControl_ValueChanged(ByVal sender As System.Object, ByVal e As Laserfiche.ComponentModel.PropertyValueChangedEventArgs) Handles PageRangeTextboxEditControl.ValueChanged
        If _availableForEdit = True Then
            SaveValue()
        End If
    End Sub

    Private Sub UpdatePanel()
        If (Not Context Is Nothing) Then
            Me.SuspendLayout()
            Try
                ' Cleared before the options are read and the controls are set, because setting
                ' them raises change events whose handlers would otherwise save a half-loaded state
                ' back into Value.
                _availableForEdit = False
                _options = ObjectSerializer.Deserialize(Of ActivityOptions)(Value)

                PageRangeTextboxEditControl.ShowTokenButton = True
                PageRangeTextboxEditControl.Context = Context

                AllPagesRadioButton.Checked = _options.AllPages
                SomePagesRadioButton.Checked = Not _options.AllPages

                PageRangeTextboxEditControl.Value = _options.PageRangeText

                PublicTypeCheckBox.Checked = _options.IsPublic
                ProtectedTypeCheckBox.Checked = _options.IsProtected

                _availableForEdit = True
            Catch ex As Exception
                ' The flag stays False here, leaving the panel effectively read-only until a later
                ' load succeeds.
                Laserfiche.UI.LfMessageBox.Show(ex.Message, "Error", Laserfiche.UI.LfMessageBoxConfiguration.Error)
            End Try
            ' Runs after both success and failure, so layout is always resumed once Context is
            ' set.
            Me.ResumeLayout()
        End If
    End Sub

    Private Sub SaveValue()
        With _options
            .IsPublic = PublicTypeCheckBox.Checked
            .IsProtected = ProtectedTypeCheckBox.Checked
            .PageRangeText = PageRangeTextboxEditControl.Value.ToString
            ' Only the all-pages radio is stored, because "some pages" is always its complement.
            .AllPages = AllPagesRadioButton.Checked
        End With
        Value = ObjectSerializer.Serialize(_options)
    End Sub
End Class
