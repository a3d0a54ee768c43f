<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LicenseControl
    Inherits Laserfiche.UI.EditPanel.EditPanelControlBase

    'UserControl overrides dispose to clean up the component list.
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
        Me.LicenseButton = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'LicenseButton
        '
        Me.LicenseButton.Location = New System.Drawing.Point(0, 0)
        Me.LicenseButton.Name = "LicenseButton"
        Me.LicenseButton.Size = New System.Drawing.Size(120, 23)
        Me.LicenseButton.TabIndex = 0
        Me.LicenseButton.Text = "License..."
        Me.LicenseButton.UseVisualStyleBackColor = True
        '
        'LicenseControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.LicenseButton)
        Me.Name = "LicenseControl"
        Me.Size = New System.Drawing.Size(206, 26)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LicenseButton As System.Windows.Forms.Button

End Class
