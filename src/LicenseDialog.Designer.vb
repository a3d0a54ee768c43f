<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LicenseDialog
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.CloseButton = New System.Windows.Forms.Button()
        Me.LicenseTabControl = New System.Windows.Forms.TabControl()
        Me.StatusTabPage = New System.Windows.Forms.TabPage()
        Me.StatusTextBox = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.LicenseTypeTextBox = New System.Windows.Forms.TextBox()
        Me.MaintenanceTabPage = New System.Windows.Forms.TabPage()
        Me.RemoveButton = New System.Windows.Forms.Button()
        Me.ApplyButton = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.LicenseCodeTextBox = New System.Windows.Forms.TextBox()
        Me.SupportTabPage = New System.Windows.Forms.TabPage()
        Me.SupportTextBox = New System.Windows.Forms.TextBox()
        Me.LicenseTabControl.SuspendLayout()
        Me.StatusTabPage.SuspendLayout()
        Me.MaintenanceTabPage.SuspendLayout()
        Me.SupportTabPage.SuspendLayout()
        Me.SuspendLayout()
        '
        'CloseButton
        '
        Me.CloseButton.Location = New System.Drawing.Point(305, 259)
        Me.CloseButton.Name = "CloseButton"
        Me.CloseButton.Size = New System.Drawing.Size(75, 23)
        Me.CloseButton.TabIndex = 11
        Me.CloseButton.Text = "Close"
        Me.CloseButton.UseVisualStyleBackColor = True
        '
        'LicenseTabControl
        '
        Me.LicenseTabControl.Controls.Add(Me.StatusTabPage)
        Me.LicenseTabControl.Controls.Add(Me.MaintenanceTabPage)
        Me.LicenseTabControl.Controls.Add(Me.SupportTabPage)
        Me.LicenseTabControl.Location = New System.Drawing.Point(12, 12)
        Me.LicenseTabControl.Name = "LicenseTabControl"
        Me.LicenseTabControl.SelectedIndex = 0
        Me.LicenseTabControl.Size = New System.Drawing.Size(372, 231)
        Me.LicenseTabControl.TabIndex = 10
        '
        'StatusTabPage
        '
        Me.StatusTabPage.Controls.Add(Me.StatusTextBox)
        Me.StatusTabPage.Controls.Add(Me.Label3)
        Me.StatusTabPage.Controls.Add(Me.Label2)
        Me.StatusTabPage.Controls.Add(Me.LicenseTypeTextBox)
        Me.StatusTabPage.Location = New System.Drawing.Point(4, 22)
        Me.StatusTabPage.Name = "StatusTabPage"
        Me.StatusTabPage.Padding = New System.Windows.Forms.Padding(3)
        Me.StatusTabPage.Size = New System.Drawing.Size(364, 205)
        Me.StatusTabPage.TabIndex = 0
        Me.StatusTabPage.Text = "Status"
        Me.StatusTabPage.UseVisualStyleBackColor = True
        '
        'StatusTextBox
        '
        Me.StatusTextBox.Location = New System.Drawing.Point(22, 77)
        Me.StatusTextBox.Multiline = True
        Me.StatusTextBox.Name = "StatusTextBox"
        Me.StatusTextBox.ReadOnly = True
        Me.StatusTextBox.Size = New System.Drawing.Size(319, 102)
        Me.StatusTextBox.TabIndex = 3
        Me.StatusTextBox.TabStop = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(19, 61)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(80, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "License Status:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(19, 22)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(74, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "License Type:"
        '
        'LicenseTypeTextBox
        '
        Me.LicenseTypeTextBox.Location = New System.Drawing.Point(22, 38)
        Me.LicenseTypeTextBox.Name = "LicenseTypeTextBox"
        Me.LicenseTypeTextBox.ReadOnly = True
        Me.LicenseTypeTextBox.Size = New System.Drawing.Size(319, 20)
        Me.LicenseTypeTextBox.TabIndex = 0
        Me.LicenseTypeTextBox.TabStop = False
        '
        'MaintenanceTabPage
        '
        Me.MaintenanceTabPage.Controls.Add(Me.RemoveButton)
        Me.MaintenanceTabPage.Controls.Add(Me.ApplyButton)
        Me.MaintenanceTabPage.Controls.Add(Me.Label1)
        Me.MaintenanceTabPage.Controls.Add(Me.LicenseCodeTextBox)
        Me.MaintenanceTabPage.Location = New System.Drawing.Point(4, 22)
        Me.MaintenanceTabPage.Name = "MaintenanceTabPage"
        Me.MaintenanceTabPage.Padding = New System.Windows.Forms.Padding(3)
        Me.MaintenanceTabPage.Size = New System.Drawing.Size(364, 205)
        Me.MaintenanceTabPage.TabIndex = 1
        Me.MaintenanceTabPage.Text = "Maintenance"
        Me.MaintenanceTabPage.UseVisualStyleBackColor = True
        '
        'RemoveButton
        '
        Me.RemoveButton.Location = New System.Drawing.Point(22, 163)
        Me.RemoveButton.Name = "RemoveButton"
        Me.RemoveButton.Size = New System.Drawing.Size(75, 23)
        Me.RemoveButton.TabIndex = 3
        Me.RemoveButton.Text = "Remove"
        Me.RemoveButton.UseVisualStyleBackColor = True
        Me.RemoveButton.Visible = False
        '
        'ApplyButton
        '
        Me.ApplyButton.Enabled = False
        Me.ApplyButton.Location = New System.Drawing.Point(266, 163)
        Me.ApplyButton.Name = "ApplyButton"
        Me.ApplyButton.Size = New System.Drawing.Size(75, 23)
        Me.ApplyButton.TabIndex = 5
        Me.ApplyButton.Text = "Apply"
        Me.ApplyButton.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(19, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(100, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "New License Code:"
        '
        'LicenseCodeTextBox
        '
        Me.LicenseCodeTextBox.Location = New System.Drawing.Point(22, 38)
        Me.LicenseCodeTextBox.Multiline = True
        Me.LicenseCodeTextBox.Name = "LicenseCodeTextBox"
        Me.LicenseCodeTextBox.Size = New System.Drawing.Size(319, 119)
        Me.LicenseCodeTextBox.TabIndex = 1
        '
        'SupportTabPage
        '
        Me.SupportTabPage.Controls.Add(Me.SupportTextBox)
        Me.SupportTabPage.Location = New System.Drawing.Point(4, 22)
        Me.SupportTabPage.Name = "SupportTabPage"
        Me.SupportTabPage.Size = New System.Drawing.Size(364, 205)
        Me.SupportTabPage.TabIndex = 2
        Me.SupportTabPage.Text = "Support"
        Me.SupportTabPage.UseVisualStyleBackColor = True
        '
        'SupportTextBox
        '
        Me.SupportTextBox.BackColor = System.Drawing.SystemColors.Window
        Me.SupportTextBox.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.SupportTextBox.Location = New System.Drawing.Point(19, 22)
        Me.SupportTextBox.Multiline = True
        Me.SupportTextBox.Name = "SupportTextBox"
        Me.SupportTextBox.ReadOnly = True
        Me.SupportTextBox.Size = New System.Drawing.Size(321, 163)
        Me.SupportTextBox.TabIndex = 0
        Me.SupportTextBox.Text = "Email info@altador.example to extend your evaluation license or to order a full produc" & _
            "tion license" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'LicenseDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(398, 292)
        Me.Controls.Add(Me.CloseButton)
        Me.Controls.Add(Me.LicenseTabControl)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "LicenseDialog"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "License Information"
        Me.LicenseTabControl.ResumeLayout(False)
        Me.StatusTabPage.ResumeLayout(False)
        Me.StatusTabPage.PerformLayout()
        Me.MaintenanceTabPage.ResumeLayout(False)
        Me.MaintenanceTabPage.PerformLayout()
        Me.SupportTabPage.ResumeLayout(False)
        Me.SupportTabPage.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents CloseButton As System.Windows.Forms.Button
    Friend WithEvents LicenseTabControl As System.Windows.Forms.TabControl
    Friend WithEvents StatusTabPage As System.Windows.Forms.TabPage
    Friend WithEvents StatusTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents LicenseTypeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents MaintenanceTabPage As System.Windows.Forms.TabPage
    Friend WithEvents RemoveButton As System.Windows.Forms.Button
    Friend WithEvents ApplyButton As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents LicenseCodeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents SupportTabPage As System.Windows.Forms.TabPage
    Friend WithEvents SupportTextBox As System.Windows.Forms.TextBox

End Class
