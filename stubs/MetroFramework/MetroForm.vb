' Stand-in for MetroFramework's MetroForm: a plain Windows Forms window, without the Metro styling.
Namespace Forms
    Public Class MetroForm
        Inherits System.Windows.Forms.Form
    End Class
End Namespace
