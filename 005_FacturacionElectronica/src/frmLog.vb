''' <summary>
''' Form that only runs its designer setup; its load handler does nothing.
''' </summary>
Public Class frmLog

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub frmLog_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub
End Class
