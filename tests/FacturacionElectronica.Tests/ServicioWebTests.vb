Imports FacturacionElectronica
Imports Evdevia

''' <summary>Every job that calls the web API, through the forms and Procesos, against its stand-in.</summary>
Public Class ServicioWebTests
    ''' <summary>
    ''' Codigo is an Integer, so the concatenated SQL holds only digits. Funcion follows TipoBase,
    ''' so this reads ESTADOSET from the prepared base.
    ''' </summary>
    Private Shared Function Estado(codigo As Integer) As Object
        Return New Funcion.Funcion().ExecuteScalar("SELECT ESTADOSET FROM DOCUMENTOS_ELECTRONICOS WHERE CODIGO = " & codigo)
    End Function

    <Fact>
    Sub ModoAutomaticoEnviaYConsultaCadaPendiente()
        EnVentanas(Sub()
            Demo.Preparar("sqlserver")
            ' A period shorter than a pass: the next pass waits for the last one, so no document is consulted twice.
            Dim ajustes = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "appsettings.json")
            IO.File.WriteAllText(ajustes, IO.File.ReadAllText(ajustes).Replace("""Periodo"": ""500""", """Periodo"": ""20"""))
            Using form As New formFacturacionElectronica(False)
                form.Show()
                ' The test waits for the form's start-up run to finish before pressing Iniciar, so
                ' the click starts automatic mode.
                Esperar(Function() Not form.boolEnEjecucion)
                form.btn_consultaAutomatica.PerformClick()
                ' Once both the send of 8 and the query of 9 are logged, at least one full pass
                ' has run; the next click stops automatic mode.
                Esperar(Function() form.log_consultas.Text.Contains("EnvioDE: NotaRemision - 8") AndAlso form.log_consultas.Text.Contains("Consulta de Respuesta: NotaRemision - 9"))
                form.btn_consultaAutomatica.PerformClick()
                Dim largo = -1
                ' The first call only records the length, since largo starts at -1. The wait ends
                ' when the log length has stayed the same across a 500 ms sleep, so no pass is
                ' still writing when the asserts run.
                Esperar(Function()
                            Dim quieto = largo = form.log_consultas.TextLength
                            largo = form.log_consultas.TextLength
                            Threading.Thread.Sleep(500)
                            Return quieto
                        End Function)
                Assert.Equal("Iniciar", form.btn_consultaAutomatica.Text)
                Assert.Contains("EnvioDE: Factura - 1" & vbNewLine & "Numero de Comprobante: 001-001-0000001, estado: Recibido", form.log_consultas.Text)
                Assert.Contains("Consulta de Respuesta: Factura - 4" & vbNewLine & "Numero de Comprobante: 001-001-0000004, estado: Aprobado", form.log_consultas.Text)
                ' Document 5 was rejected, so it waits for resending under the key "Factura-5",
                ' made of its type and code.
                Assert.Contains("Factura-5", form.procesos.ReenvioEnEspera.Keys.Cast(Of String))
                Assert.Equal("Aprobado", Estado(4))
                ' Splitting on the line and subtracting one counts its occurrences. Exactly one
                ' shows that document 9 was queried once, despite the 20 ms period.
                Assert.Equal(1, form.log_consultas.Text.Split({"Consulta de Respuesta: NotaRemision - 9"}, StringSplitOptions.None).Length - 1)
            End Using
        End Sub)
    End Sub

    <Fact>
    Async Function ConsultaRechazadaSeEncolaYSeSaltaUnaVez() As Task
        Demo.Preparar("sqlserver")
        Dim procesos As New Procesos
        Dim pendientes = Consultas.GetPendientesDeRespuesta_F("Factura")
        Dim log As New List(Of String)
        ' First pass: log(0) belongs to document 4 and log(1) to document 5, which is rejected and
        ' queued under "Factura-5".
        Await procesos.ConsultaPendientesDeRespuestaAsync(pendientes, AddressOf log.Add)
        Assert.Equal({"Factura-5"}, procesos.ReenvioEnEspera.Keys.Cast(Of String))
        Assert.Contains("001-001-0000005, estado: Rechazado", log(1))

        log.Clear()
        ' Second pass: the queued document 5 is skipped once and dropped from the queue, so only 4
        ' is logged.
        Await procesos.ConsultaPendientesDeRespuestaAsync(pendientes, AddressOf log.Add)
        Assert.Contains("Consulta de Respuesta: Factura - 4", Assert.Single(log))
        Assert.Empty(procesos.ReenvioEnEspera)

        log.Clear()
        ' Third pass: with the queue empty, both 4 and 5 are queried again, giving two log
        ' entries.
        Await procesos.ConsultaPendientesDeRespuestaAsync(pendientes, AddressOf log.Add)
        Assert.Equal(2, log.Count)
    End Function

    <Fact>
    Sub ConsultaAntesDeEnviarLlegaAlServicio()
        Demo.Preparar("sqlserver")
        ' The call is not waited on, so the test polls ESTADOSET until document 4 reads Aprobado.
        Call New Procesos().consultar("Factura", "4")
        Esperar(Function() "Aprobado".Equals(Estado(4)))
    End Sub

    <Fact>
    Sub EnviarDesdeAmbasPestanasEscribeCadaRespuestaEnSuLog()
        EnVentanas(Sub()
            Demo.Preparar("oracle")
            Using form As New PendientesDeRespuesta
                form.Show()
                form.btnMarcarTodoPendResp.PerformClick()
                form.btn_Enviar_pend_resp.PerformClick()
                ' The send button stays disabled while the sends run. Its return to enabled marks
                ' the end, when both responses are in this tab's log.
                Assert.False(form.btn_Enviar_pend_resp.Enabled)
                Esperar(Function() form.btn_Enviar_pend_resp.Enabled)
                Assert.Contains("Numero de Comprobante: 001-001-0000004, estado: Aprobado", form.log_PendientesRespuesta.Text)
                Assert.Contains("Numero de Comprobante: 001-001-0000005, estado: Rechazado", form.log_PendientesRespuesta.Text)

                form.TabControl1.SelectedTab = form.pendientesEnvio
                ' Only the second send row, document 2, is checked.
                form.dgvPendientesEnvio.Rows(1).Cells(0).Value = True
                form.btn_Enviar_pend_env.PerformClick()
                Assert.False(form.btn_Enviar_pend_env.Enabled)
                Esperar(Function() form.btn_Enviar_pend_env.Enabled)
                ' The send log starts with a line break, then the document line, then its
                ' response; the response log gets no EnvioDE line, so each tab writes only to its
                ' own log.
                Assert.StartsWith(vbNewLine & "EnvioDE: Factura - 2" & vbNewLine & "Numero de Comprobante: 001-001-0000002", form.log_PendientesEnvio.Text)
                Assert.Equal(0, form.log_PendientesRespuesta.Text.Split({"EnvioDE"}, StringSplitOptions.None).Length - 1)
            End Using
        End Sub)
    End Sub

    <Theory>
    <InlineData(DialogResult.No, "Aprobado")>
    <InlineData(DialogResult.Yes, "Cancelado")>
    Sub CancelacionPideConfirmacionYMuestraLaRespuesta(confirmacion As DialogResult, esperado As String)
        EnVentanas(Sub()
            Demo.Preparar("sqlserver")
            ' Dialogos answers the confirmation with the given result and the next dialog with OK.
            ' No shows one dialog and leaves document 10 Aprobado; Yes adds the response box and
            ' cancels it.
            Using form As New CancelacionDeComprobantes, dialogos As New Dialogos(confirmacion, DialogResult.OK)
                form.Show()
                ' A CDC of 44 digits, the length the rejection case below requires.
                form.txt_CDC.Text = "01800123456001001000001022026112017000000109"
                form.btn_enviar.PerformClick()
                Esperar(Function() dialogos.Vistos.Count = If(confirmacion = DialogResult.Yes, 2, 1))
                Assert.Equal("Comercial Demo", dialogos.Vistos(0).Text)
                Assert.Equal(esperado, Estado(10))
            End Using
        End Sub)
    End Sub

    <Fact>
    Async Function CancelacionDeUnCdcQueNoEstaAprobadoSeRechaza() As Task
        Demo.Preparar("sqlserver")
        ' "123" is too short, so the reply is formatted with an empty comprobante number, a
        ' Rechazado state and the 44-digit reason.
        Dim respuesta = Await New Procesos().CancelarPorCDC("123")
        Assert.Equal(vbNewLine & "Cancelacion: 123" & vbNewLine & "Numero de Comprobante: , estado del comprobante: Rechazado" & vbNewLine &
                     "Respuesta: Rechazado: el CDC debe tener 44 digitos" & vbNewLine, respuesta)
    End Function

    ''' <summary>
    ''' The number needs 13 digits and the timbrado 8. An empty, 12-digit or 7-digit value moves
    ''' focus to its field, and no row reaches INUTILIZACIONES.
    ''' </summary>
    <Theory>
    <InlineData("", "12345678", "txt_NroComprobante")>
    <InlineData("001001000012", "12345678", "txt_NroComprobante")>
    <InlineData("0010010000123", "", "txt_timbrado")>
    <InlineData("0010010000123", "1234567", "txt_timbrado")>
    Sub InutilizacionConCamposInvalidosNoEnviaNada(numero As String, timbrado As String, campo As String)
        EnVentanas(Sub()
            Demo.Preparar("sqlserver")
            Using principal As New formFacturacionElectronica(False), form As New InutilizacionDeComprobantes_sinFiltros
                form.Show()
                form.txt_NroComprobante.Text = numero
                form.txt_timbrado.Text = timbrado
                form.btn_enviar.PerformClick()
                Assert.Equal(campo, form.ActiveControl.Name)
                Assert.Equal(0, New Funcion.Funcion().ExecuteScalar("SELECT COUNT(*) FROM INUTILIZACIONES"))
            End Using
        End Sub)
    End Sub

    <Fact>
    Sub InutilizacionEnviaElNumeroConGuiones()
        EnVentanas(Sub()
            Demo.Preparar("sqlserver")
            Using principal As New formFacturacionElectronica(False), form As New InutilizacionDeComprobantes_sinFiltros, dialogos As New Dialogos(DialogResult.OK)
                form.Show()
                form.cbTipoComprobante.SelectedItem = Utils.Documentos_id.NotaCredito
                ' The 13 digits are stored grouped 3-3-7 with dashes, as 001-001-0000123, and
                ' NotaCredito is stored as TIPO "5".
                form.txt_NroComprobante.Text = "0010010000123"
                form.txt_timbrado.Text = "12345678"
                form.btn_enviar.PerformClick()
                Esperar(Function() dialogos.Vistos.Count = 1)
                Assert.Equal("5", New Funcion.Funcion().ExecuteScalar("SELECT TIPO FROM INUTILIZACIONES WHERE TIMBRADO = '12345678' AND NUMERO = '001-001-0000123'"))
            End Using
        End Sub)
    End Sub
End Class
