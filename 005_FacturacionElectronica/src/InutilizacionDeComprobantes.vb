''' <summary>
''' A form for voiding a range of electronic receipts. It collects a timbrado, a starting and an
''' ending 13-character receipt number and a document type, then sends the request through Procesos.
''' Load clears the fields and fills the type combo. Enter and the arrow keys move focus between the
''' fields in a fixed order. The two Validated handlers check length, a matching expedition point
''' and the order of the range. The send button hands the values to Procesos, which reports back
''' through a message-box callback.
''' </summary>
Public Class InutilizacionDeComprobantes

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' The fields are reset on load so the combo is filled before the user can choose a type.
    ''' </summary>
    Private Sub InutilizacionDeComprobantes_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.LimpiarCampos()
    End Sub

    Public Function InutilizarComprobantes() As String


        Return Nothing
    End Function

    Public Sub LimpiarCampos()
        Me.txt_NroComprobanteDesde.Text = ""
        Me.txt_NroComprobanteHasta.Text = ""
        Me.txt_timbrado.Text = ""
        ' Binding the array from Enum.GetValues makes each combo item a Documentos_id value rather
        ' than a bare index or string.
        Me.cbTipoComprobante.DataSource = [Enum].GetValues(GetType(Evdevia.Utils.Documentos_id))
    End Sub

    Private Sub btn_enviar_Click(sender As Object, e As EventArgs) Handles btn_enviar.Click


        Dim proceso As New Procesos
        ' Val receives the selected enum value and the result is converted back into
        ' Documentos_id.
        Dim tipoComp As Evdevia.Utils.Documentos_id = Val(Me.cbTipoComprobante.SelectedItem)
        ' Only the timbrado, the type and the starting number are passed. The lambda lets Procesos
        ' show its outcome in a MsgBox instead of returning a value here.
        proceso.InutilizarComprobante(Me.txt_timbrado.Text, tipoComp, Me.txt_NroComprobanteDesde.Text, Sub(mensaje) MsgBox(mensaje))
    End Sub

    Private Sub txt_timbrado_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_timbrado.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' Key code 13 is carriage return, so pressing Enter in the timbrado moves focus to the
        ' starting number, much like Tab.
        If KeyAscii = 13 Then
            Me.txt_NroComprobanteDesde.Focus()
        End If
    End Sub

    Private Sub txt_timbrado_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_timbrado.KeyDown
        ' Up and Down give vertical navigation. Up from the timbrado goes to the clear button, and
        ' Down goes to the starting number.
        Select Case e.KeyCode
            Case Keys.Up
                Me.btn_limpiar.Focus()
            Case Keys.Down
                Me.txt_NroComprobanteDesde.Focus()
        End Select
    End Sub

    Private Sub txt_NroComprobanteHasta_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_NroComprobanteHasta.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.txt_NroComprobanteDesde.Focus()
            Case Keys.Down
                Me.btn_enviar.Focus()
        End Select
    End Sub

    Private Sub txt_NroComprobanteHasta_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NroComprobanteHasta.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            Me.btn_enviar.Focus()
        End If
    End Sub


    Private Sub txt_NroComprobanteHasta_Validated(sender As Object, e As EventArgs) Handles txt_NroComprobanteHasta.Validated
        If Me.txt_NroComprobanteHasta.Text IsNot "" Then
            ' A valid number has exactly 13 characters: the first 6 are the expedition point and
            ' the last 7 the sequence.
            If Me.txt_NroComprobanteHasta.Text.Length <> 13 Then
                formFacturacionElectronica.Notificar("Favor agregue una numeracion válida")
                Me.txt_NroComprobanteHasta.Focus()
            End If
            ' The comparison runs only when both numbers have at least 13 characters, so
            ' Substring(6, 7) always has enough text.
            If Me.txt_NroComprobanteDesde.Text IsNot "" AndAlso Me.txt_NroComprobanteDesde.Text.Length >= 13 AndAlso Me.txt_NroComprobanteHasta.Text.Length >= 13 Then
                ' For example, "0010010000015" yields the expedition point "001001" and the
                ' sequence "0000015".
                Dim PuntoExpedicionDesde = Me.txt_NroComprobanteDesde.Text.Substring(0, 6)
                Dim PuntoExpedicionHasta = Me.txt_NroComprobanteHasta.Text.Substring(0, 6)
                If PuntoExpedicionDesde <> PuntoExpedicionHasta Then
                    formFacturacionElectronica.Notificar("Favor verifique que coincidan los puntos de expedicion")
                    Me.txt_NroComprobanteHasta.Focus()
                ElseIf Val(Me.txt_NroComprobanteDesde.Text.Substring(6, 7)) > Val(Me.txt_NroComprobanteHasta.Text.Substring(6, 7)) Then
                    formFacturacionElectronica.Notificar("El comprobante hasta no puede ser menor al desde")
                    Me.txt_NroComprobanteDesde.Focus()
                End If
            End If
        End If
    End Sub

    Private Sub txt_timbrado_TextChanged(sender As Object, e As EventArgs) Handles txt_timbrado.TextChanged

    End Sub

    Private Sub txt_NroComprobanteDesde_TextChanged(sender As Object, e As EventArgs) Handles txt_NroComprobanteDesde.TextChanged

    End Sub

    ''' <summary>
    ''' Mirrors the ending-number check, so the range is verified whichever field the user leaves
    ''' last. On any failure, focus returns to the starting number.
    ''' </summary>
    Private Sub txt_NroComprobanteDesde_Validated(sender As Object, e As EventArgs) Handles txt_NroComprobanteDesde.Validated
        If Me.txt_NroComprobanteDesde.Text IsNot "" Then
            If Me.txt_NroComprobanteDesde.Text.Length <> 13 Then
                formFacturacionElectronica.Notificar("Favor agregue una numeracion válida")
                Me.txt_NroComprobanteDesde.Focus()
            End If
            If Me.txt_NroComprobanteHasta.Text IsNot "" AndAlso Me.txt_NroComprobanteDesde.Text.Length >= 13 AndAlso Me.txt_NroComprobanteHasta.Text.Length >= 13 Then
                Dim PuntoExpedicionDesde = Me.txt_NroComprobanteDesde.Text.Substring(0, 6)
                Dim PuntoExpedicionHasta = Me.txt_NroComprobanteHasta.Text.Substring(0, 6)
                If PuntoExpedicionDesde <> PuntoExpedicionHasta Then
                    formFacturacionElectronica.Notificar("Favor verifique que coincidan los puntos de expedicion")
                    Me.txt_NroComprobanteDesde.Focus()
                ElseIf Val(Me.txt_NroComprobanteDesde.Text.Substring(6, 7)) > Val(Me.txt_NroComprobanteHasta.Text.Substring(6, 7)) Then
                    formFacturacionElectronica.Notificar("El comprobante desde no puede ser menor al hasta")
                    Me.txt_NroComprobanteDesde.Focus()
                End If
            End If
        End If
    End Sub

    Private Sub txt_NroComprobanteDesde_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_NroComprobanteDesde.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.txt_timbrado.Focus()
            Case Keys.Down
                Me.txt_NroComprobanteHasta.Focus()
        End Select
    End Sub

    Private Sub txt_NroComprobanteDesde_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NroComprobanteDesde.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            ' Enter moves on to the ending number, continuing the keyboard order timbrado, start,
            ' end, send.
            Me.txt_NroComprobanteHasta.Focus()
        End If
    End Sub

    Private Sub btn_limpiar_Click(sender As Object, e As EventArgs) Handles btn_limpiar.Click
    End Sub

    Private Sub cbTipoComprobante_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbTipoComprobante.SelectedIndexChanged

    End Sub
End Class
