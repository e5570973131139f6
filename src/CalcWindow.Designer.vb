<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CalcWindow
    Inherits Form

    Private Sub InitializeComponent()
        Me.Output = New TextBox()
        Me.Input = New TextBox()
        Me.Script = New AxMSScriptControl.AxScriptControl()
        Me.SuspendLayout()
        '
        'Output
        '
        Me.Output.Dock = DockStyle.Fill
        Me.Output.Font = New Font(FontFamily.GenericMonospace, 10)
        Me.Output.Multiline = True
        Me.Output.ReadOnly = True
        Me.Output.ScrollBars = ScrollBars.Vertical
        Me.Output.TabIndex = 1
        '
        'Input
        '
        Me.Input.Dock = DockStyle.Bottom
        Me.Input.TabIndex = 0
        '
        'CalcWindow
        '
        Me.ClientSize = New Size(480, 320)
        Me.Controls.Add(Me.Output)
        Me.Controls.Add(Me.Input)
        Me.Text = "CalcPP"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents Output As TextBox
    Friend WithEvents Input As TextBox
    Friend Script As AxMSScriptControl.AxScriptControl
End Class
