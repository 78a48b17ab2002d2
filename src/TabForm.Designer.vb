<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class TabForm
    Inherits System.Windows.Forms.UserControl

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.RadioURL = New System.Windows.Forms.RadioButton()
        Me.TextAction = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'RadioURL
        '
        Me.RadioURL.AutoSize = True
        Me.RadioURL.Location = New System.Drawing.Point(8, 9)
        Me.RadioURL.Name = "RadioURL"
        Me.RadioURL.Size = New System.Drawing.Size(47, 17)
        Me.RadioURL.TabIndex = 0
        Me.RadioURL.Text = "URL"
        '
        'TextAction
        '
        Me.TextAction.Location = New System.Drawing.Point(64, 8)
        Me.TextAction.Name = "TextAction"
        Me.TextAction.Size = New System.Drawing.Size(200, 20)
        Me.TextAction.TabIndex = 1
        '
        'TabForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.RadioURL)
        Me.Controls.Add(Me.TextAction)
        Me.Name = "TabForm"
        Me.Size = New System.Drawing.Size(272, 36)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents RadioURL As System.Windows.Forms.RadioButton
    Public WithEvents TextAction As System.Windows.Forms.TextBox
End Class
