' Cancels an electronic receipt identified by the CDC typed into the form, after a Yes/No
' confirmation. Loading the form and the clear button both run the same reset, which empties the
' CDC box and refills the receipt-type combo from Procesos. The send button asks for confirmation
' and then hands the CDC to a new Procesos instance, along with a callback for user messages.
' Keyboard handlers on the CDC box move focus toward the send or clear buttons.
Imports FacturacionElectronica.Procesos
Public Class CancelacionDeComprobantes
    Private Sub CancelacionDeComprobantes_Load(sender As Object, e As EventArgs) Handles Me.Load
        LimpiarCampos()
    End Sub
    Public Function CancelarComprobante() As Task(Of String)

        ' Procesos receives this callback, so any text it reports is shown to the user in a
        ' message box.
        Dim mensaje As Action(Of String) = Sub(msg) MsgBox(msg)

        Dim proceso As New Procesos()
        proceso.CancelarPorCDC(txt_CDC.Text, mensaje)

    End Function
    Public Sub LimpiarCampos()
        txt_CDC.Text = ""
        ' Setting DataSource to a fresh list replaces whatever items the combo showed before.
        cbTipoComprobante.DataSource = Procesos.CargarCbComprobantes()

    End Sub

    Public Shared Function CargarCbComprobantes() As List(Of String)


        Dim tps As New List(Of String)

        tps.Add("Factura")
        tps.Add("NotaCredito")
        tps.Add("NotaRemision")

        Return tps
    End Function

    Private Sub txt_TipoComprobante_Validated(sender As Object, e As EventArgs)

    End Sub

    Private Sub txt_TipoComprobante_TextChanged(sender As Object, e As EventArgs)

    End Sub

    Private Sub btn_enviar_Click(sender As Object, e As EventArgs) Handles btn_enviar.Click
        Dim Boton As System.Windows.Forms.DialogResult
        Boton = MessageBox.Show("Desea cancelar el registro con CDC: " & txt_CDC.Text.Trim & "?", "Comercial Demo", MessageBoxButtons.YesNo)

        ' Any answer other than Yes closes the prompt without calling Procesos.
        If Boton = System.Windows.Forms.DialogResult.Yes Then

            CancelarComprobante()
        End If

    End Sub

    Private Sub txt_FechaHasta_TextChanged(sender As Object, e As EventArgs)

    End Sub

    Private Sub txt_FechaHasta_KeyPress(sender As Object, e As KeyPressEventArgs)
        Dim AsciiCode As Short = Asc(e.KeyChar)
        If AsciiCode = 13 Then
            txt_CDC.Focus()
        End If
    End Sub

    Private Sub txt_FechaHasta_KeyDown(sender As Object, e As KeyEventArgs)

        Select Case e.KeyCode
            Case Keys.Up
                btn_limpiar.Focus()
            Case Keys.Down
                txt_CDC.Focus()
        End Select
    End Sub

    Private Sub txt_CDC_TextChanged(sender As Object, e As EventArgs) Handles txt_CDC.TextChanged

    End Sub

    Private Sub txt_CDC_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_CDC.KeyDown

        ' The Up and Down arrows move focus between the clear button and the send button.
        Select Case e.KeyCode
            Case Keys.Up
                btn_limpiar.Focus()
            Case Keys.Down
                btn_enviar.Focus()
        End Select

    End Sub

    Private Sub txt_CDC_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_CDC.KeyPress

        Dim AsciiCode As Short = Asc(e.KeyChar)
        ' Enter (character 13) moves focus to the send button, so a second Enter presses it.
        If AsciiCode = 13 Then
            btn_enviar.Focus()
        End If

    End Sub

    Private Sub btn_limpiar_Click(sender As Object, e As EventArgs) Handles btn_limpiar.Click
        LimpiarCampos()
    End Sub
End Class
