''' <summary>
''' Collects a timbrado, a 13-character receipt number and a document type, checks their lengths and
''' passes them to Procesos.InutilizarComprobante, which reports back through a message-box
''' callback. Loading the form clears both text boxes and fills the type combo with the values of
''' Evdevia.Utils.Documentos_id, and the later cast of SelectedItem depends on that binding.
''' Validation failures are reported through formFacturacionElectronica.Notificar and return focus
''' to the box that failed. Enter and the arrow keys move focus along the chain clear button,
''' timbrado, number, send button.
''' </summary>
Public Class InutilizacionDeComprobantes_sinFiltros
    Private Sub InutilizacionDeComprobantes_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Runs when the form loads, so the combo is bound before any send can read its selection.
        LimpiarCampos()
    End Sub

    Function InutilizarComprobantes() As String
        Return Nothing
    End Function

    Sub LimpiarCampos()
        txt_NroComprobante.Text = ""
        txt_timbrado.Text = ""
        ' Binding to the enum values makes each combo item a Documentos_id, which
        ' InutilizarComprobante later unboxes with DirectCast.
        cbTipoComprobante.DataSource = [Enum].GetValues(GetType(Evdevia.Utils.Documentos_id))
    End Sub

    Private Sub btn_enviar_Click(sender As Object, e As EventArgs) Handles btn_enviar.Click
        InutilizarComprobante()

    End Sub

    ''' <summary>
    ''' The number is checked first, then the timbrado. The first failing check notifies, focuses
    ''' that box and exits, so Procesos is reached only when both checks pass.
    ''' </summary>
    Private Sub InutilizarComprobante()


        If txt_NroComprobante.Text IsNot "" Then
            ' The number must be exactly 13 characters, which the dashes added below split into
            ' groups of three, three and seven.
            If txt_NroComprobante.Text.Length <> 13 Then
                formFacturacionElectronica.Notificar("Favor agregue una numeracion válida")
                txt_NroComprobante.Focus()
                Exit Sub
            End If
        Else
            formFacturacionElectronica.Notificar("Favor agregue una numeracion válida")
            txt_NroComprobante.Focus()
            Exit Sub
        End If

        If txt_timbrado.Text IsNot "" Then
            ' Only the timbrado's length of 8 characters is checked, not its content.
            If txt_timbrado.Text.Length <> 8 Then
                formFacturacionElectronica.Notificar("Favor agregue un timbrado válido")
                txt_timbrado.Focus()
                Exit Sub

            End If
        Else
            formFacturacionElectronica.Notificar("Favor agregue un timbrado válido")
            txt_timbrado.Focus()
            Exit Sub
        End If

        ' Messages passed back by Procesos appear in a modal box with only an OK button.
        Dim mostrarMensaje As Action(Of String) = Sub(mensaje As String) MsgBox(mensaje, MsgBoxStyle.OkOnly)
        Dim procesos As New Procesos
        Dim tipoComprobante As Evdevia.Utils.Documentos_id = DirectCast(cbTipoComprobante.SelectedItem, Evdevia.Utils.Documentos_id)
        ' The dashes go in over two steps. "0010010000123" becomes "001-0010000123" after
        ' Insert(3), then "001-001-0000123" after Insert(7), an index counted after the first dash
        ' is in place.
        procesos.InutilizarComprobante(txt_timbrado.Text, tipoComprobante, txt_NroComprobante.Text.Insert(3, "-").Insert(7, "-"), mostrarMensaje)



    End Sub

    ''' <summary>
    ''' Unlike LimpiarCampos, this leaves the document type combo unchanged.
    ''' </summary>
    Sub Limpiar()
        txt_NroComprobante.Text = ""
        txt_timbrado.Text = ""
    End Sub


    Private Sub txt_timbrado_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_timbrado.KeyPress
        Dim codigoTecla As Short = Asc(e.KeyChar)
        ' Key code 13 is Enter. It moves focus to the number box rather than submitting.
        If codigoTecla = 13 Then
            txt_NroComprobante.Focus
        End If
    End Sub

    Private Sub txt_timbrado_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_timbrado.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                btn_limpiar.Focus
            Case Keys.Down
                txt_NroComprobante.Focus
        End Select
    End Sub

    Private Sub txt_NroComprobanteHasta_KeyDown(sender As Object, e As KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up
                txt_NroComprobante.Focus
            Case Keys.Down
                btn_enviar.Focus
        End Select
    End Sub

    Private Sub txt_NroComprobanteHasta_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim codigoTecla As Short = Asc(e.KeyChar)
        If codigoTecla = 13 Then
            btn_enviar.Focus
        End If
    End Sub

    Private Sub txt_NroComprobanteHasta_Validated(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub txt_timbrado_TextChanged(sender As Object, e As EventArgs) Handles txt_timbrado.TextChanged

    End Sub

    Private Sub txt_NroComprobante_TextChanged(sender As Object, e As EventArgs) Handles txt_NroComprobante.TextChanged

    End Sub

    Private Sub txt_NroComprobante_Validated(sender As Object, e As EventArgs) Handles txt_NroComprobante.Validated
        If txt_NroComprobante.Text IsNot "" Then
            ' Rechecks the 13-character length when the box is left, notifying and refocusing on a
            ' mismatch without sending anything.
            If txt_NroComprobante.Text.Length <> 13 Then
                formFacturacionElectronica.Notificar("Favor agregue una numeracion válida")
                txt_NroComprobante.Focus()
            End If
        End If
    End Sub

    Private Sub txt_NroComprobante_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_NroComprobante.KeyDown
        ' Up and Down mirror the Enter navigation, so the keyboard alone can walk the form.
        Select Case e.KeyCode
            Case Keys.Up
                txt_timbrado.Focus
            Case Keys.Down
                btn_enviar.Focus
        End Select
    End Sub

    Private Sub txt_NroComprobante_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NroComprobante.KeyPress
        Dim codigoTecla As Short = Asc(e.KeyChar)
        If codigoTecla = 13 Then
            btn_enviar.Focus
        End If
    End Sub

    Private Sub btn_limpiar_Click(sender As Object, e As EventArgs) Handles btn_limpiar.Click
        Limpiar()
    End Sub

    Private Sub cbTipoComprobante_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbTipoComprobante.SelectedIndexChanged

    End Sub

End Class
