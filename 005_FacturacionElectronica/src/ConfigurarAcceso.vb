' Dialog form built on MetroFramework's styled window base class.
Imports MetroFramework.Forms

Public Class ConfigurarAcceso
    Inherits MetroForm

    Public Sub New()
        InitializeComponent()
    End Sub
End Class
