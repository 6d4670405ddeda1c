<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ConfigurarAcceso
    Inherits MetroFramework.Forms.MetroForm

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.SuspendLayout()
        '
        'ConfigurarAcceso
        '
        Me.ClientSize = New System.Drawing.Size(397, 300)
        Me.Name = "ConfigurarAcceso"
        Me.ResumeLayout(False)

    End Sub
End Class
