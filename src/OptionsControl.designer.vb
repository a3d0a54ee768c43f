<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class OptionsControl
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
        Me.Label3 = New System.Windows.Forms.Label
        Me.SomePagesRadioButton = New System.Windows.Forms.RadioButton
        Me.AllPagesRadioButton = New System.Windows.Forms.RadioButton
        Me.Label2 = New System.Windows.Forms.Label
        Me.ProtectedTypeCheckBox = New System.Windows.Forms.CheckBox
        Me.PublicTypeCheckBox = New System.Windows.Forms.CheckBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.PageRangeTextboxEditControl = New Laserfiche.Custom.Activities.UI.TextboxEditControl
        Me.SuspendLayout()
        '
        'Label3
        '
        Me.Label3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label3.Location = New System.Drawing.Point(31, 129)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(174, 48)
        Me.Label3.TabIndex = 19
        Me.Label3.Text = "Enter page numbers and/or page ranges separated by commas and slashes.  For examp" & _
            "le; 1,3, 5-12"
        '
        'SomePagesRadioButton
        '
        Me.SomePagesRadioButton.AutoSize = True
        Me.SomePagesRadioButton.Location = New System.Drawing.Point(16, 106)
        Me.SomePagesRadioButton.Name = "SomePagesRadioButton"
        Me.SomePagesRadioButton.Size = New System.Drawing.Size(58, 17)
        Me.SomePagesRadioButton.TabIndex = 17
        Me.SomePagesRadioButton.Text = "Pages:"
        Me.SomePagesRadioButton.UseVisualStyleBackColor = True
        '
        'AllPagesRadioButton
        '
        Me.AllPagesRadioButton.AutoSize = True
        Me.AllPagesRadioButton.Checked = True
        Me.AllPagesRadioButton.Location = New System.Drawing.Point(16, 83)
        Me.AllPagesRadioButton.Name = "AllPagesRadioButton"
        Me.AllPagesRadioButton.Size = New System.Drawing.Size(68, 17)
        Me.AllPagesRadioButton.TabIndex = 16
        Me.AllPagesRadioButton.TabStop = True
        Me.AllPagesRadioButton.Text = "All pages"
        Me.AllPagesRadioButton.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(-3, 66)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(44, 13)
        Me.Label2.TabIndex = 15
        Me.Label2.Text = "Search:"
        '
        'ProtectedTypeCheckBox
        '
        Me.ProtectedTypeCheckBox.AutoSize = True
        Me.ProtectedTypeCheckBox.Location = New System.Drawing.Point(16, 42)
        Me.ProtectedTypeCheckBox.Name = "ProtectedTypeCheckBox"
        Me.ProtectedTypeCheckBox.Size = New System.Drawing.Size(72, 17)
        Me.ProtectedTypeCheckBox.TabIndex = 14
        Me.ProtectedTypeCheckBox.Text = "Protected"
        Me.ProtectedTypeCheckBox.UseVisualStyleBackColor = True
        '
        'PublicTypeCheckBox
        '
        Me.PublicTypeCheckBox.AutoSize = True
        Me.PublicTypeCheckBox.Checked = True
        Me.PublicTypeCheckBox.CheckState = System.Windows.Forms.CheckState.Checked
        Me.PublicTypeCheckBox.Location = New System.Drawing.Point(16, 19)
        Me.PublicTypeCheckBox.Name = "PublicTypeCheckBox"
        Me.PublicTypeCheckBox.Size = New System.Drawing.Size(55, 17)
        Me.PublicTypeCheckBox.TabIndex = 13
        Me.PublicTypeCheckBox.Text = "Public"
        Me.PublicTypeCheckBox.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(0, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(97, 13)
        Me.Label1.TabIndex = 12
        Me.Label1.Text = "Sticky Note Types:"
        '
        'PageRangeTextboxEditControl
        '
        Me.PageRangeTextboxEditControl.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PageRangeTextboxEditControl.BackColor = System.Drawing.Color.Transparent
        Me.PageRangeTextboxEditControl.Context = Nothing
        Me.PageRangeTextboxEditControl.Enabled = False
        Me.PageRangeTextboxEditControl.IsValid = True
        Me.PageRangeTextboxEditControl.Location = New System.Drawing.Point(77, 106)
        Me.PageRangeTextboxEditControl.Margin = New System.Windows.Forms.Padding(0)
        Me.PageRangeTextboxEditControl.MaxLength = 32767
        Me.PageRangeTextboxEditControl.Name = "PageRangeTextboxEditControl"
        Me.PageRangeTextboxEditControl.Provider = Nothing
        Me.PageRangeTextboxEditControl.ReadOnly = False
        Me.PageRangeTextboxEditControl.RightToLeftLayout = False
        Me.PageRangeTextboxEditControl.ShowTokenButton = False
        Me.PageRangeTextboxEditControl.Size = New System.Drawing.Size(144, 20)
        Me.PageRangeTextboxEditControl.SupportsGoToDefinition = False
        Me.PageRangeTextboxEditControl.TabIndex = 20
        Me.PageRangeTextboxEditControl.Theme = Nothing
        Me.PageRangeTextboxEditControl.TypeConverter = Nothing
        Me.PageRangeTextboxEditControl.UITypeEditor = Nothing
        Me.PageRangeTextboxEditControl.ValidationMessage = Nothing
        Me.PageRangeTextboxEditControl.Value = Nothing
        '
        'OptionsControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PageRangeTextboxEditControl)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.SomePagesRadioButton)
        Me.Controls.Add(Me.AllPagesRadioButton)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.ProtectedTypeCheckBox)
        Me.Controls.Add(Me.PublicTypeCheckBox)
        Me.Controls.Add(Me.Label1)
        Me.Name = "OptionsControl"
        Me.Size = New System.Drawing.Size(206, 172)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents SomePagesRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents AllPagesRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ProtectedTypeCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents PublicTypeCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents PageRangeTextboxEditControl As Laserfiche.Custom.Activities.UI.TextboxEditControl

End Class
