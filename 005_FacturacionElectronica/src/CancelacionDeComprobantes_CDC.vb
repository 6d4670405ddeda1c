' Windows form whose load event clears the number box and label and binds the type combo box to
' the list from Procesos.CargarCbComprobantes. Key handlers move focus between the fields and
' buttons: Up goes to Limpiar, while Down or Enter moves on toward the number box and then Enviar.
Imports MetroFramework
Public Class CancelacionDeComprobantes_CDC
    Sub New()
        InitializeComponent()


    End Sub

    Private Sub CancelacionDeComprobantes_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        LimpiarCampos()
    End Sub

    Public Function CancelarComprobante() As String

    End Function
    ''' <summary>
    ''' Puts the form back in its empty state and rebinds the combo's list each time it runs,
    ''' starting with the form's Load.
    ''' </summary>
    Sub LimpiarCampos()
        txt_NroComprobante.Text = ""
        lbl_cdc.Text = ""
        cbTipoComprobante.DataSource = Procesos.CargarCbComprobantes()
    End Sub

    ''' <summary>
    ''' Builds a new list on each call, so whatever binds it can change it without affecting other
    ''' callers.
    ''' </summary>
    Shared Function CargarCbComprobantes() As List(Of String)
        Dim lst_tipoComp As New List(Of String)
        lst_tipoComp.Add("Factura")
        lst_tipoComp.Add("NotaCredito")
        lst_tipoComp.Add("NotaRemision")
        Return lst_tipoComp
    End Function
    Private Sub txt_TipoComprobante_Validated(sender As Object, e As EventArgs)

    End Sub

    Private Sub txt_TipoComprobante_TextChanged(sender As Object, e As EventArgs)

    End Sub

    Private Sub btn_enviar_Click(sender As Object, e As EventArgs) Handles btn_enviar.Click

    End Sub

    Private Sub txt_FechaHasta_TextChanged(sender As Object, e As EventArgs)

    End Sub

    Private Sub txt_FechaHasta_KeyPress(sender As Object, e As KeyPressEventArgs)

        Dim KeyAscii As Short = Asc(e.KeyChar)

        ' Asc gives 13 for a carriage return, the same value as Keys.Enter, so Enter moves focus
        ' to the number box.
        If KeyAscii = Keys.Enter Then
            txt_NroComprobante.Focus()
        End If
    End Sub

    Private Sub txt_FechaHasta_KeyDown(sender As Object, e As KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up
                btn_limpiar.Focus()
            Case Keys.Down
                txt_NroComprobante.Focus()
        End Select
    End Sub

    Private Sub txt_NroComprobante_TextChanged(sender As Object, e As EventArgs) Handles txt_NroComprobante.TextChanged

    End Sub

    ''' <summary>
    ''' Up and Down move to Limpiar and Enviar.
    ''' </summary>
    Private Sub txt_NroComprobante_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_NroComprobante.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                btn_limpiar.Focus()
            Case Keys.Down
                btn_enviar.Focus()
        End Select
    End Sub
End Class
