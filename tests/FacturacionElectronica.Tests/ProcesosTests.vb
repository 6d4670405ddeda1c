Imports FacturacionElectronica
Imports Evdevia

Public Class ProcesosTests
    ''' <summary>
    ''' Each row gives a response type, the raw API text and the expected message. Envio and
    ''' Consultas print "estado", Cancelacion and Inutilizacion print "estado del comprobante", and
    ''' the _estado types return only the state. Text that is not the expected JSON, such as an
    ''' error line or "{}", comes back as it is plus a line break.
    ''' </summary>
    <Theory>
    <InlineData(Utils.ResponseTypes.EnvioDeResponse, "[{""numeroComprobante"":""001-001-0000001"",""estado"":""Aprobado"",""descripcionResultado"":""Lote recibido""}]",
                "Numero de Comprobante: 001-001-0000001, estado: Aprobado|Respuesta: Lote recibido|")>
    <InlineData(Utils.ResponseTypes.ConsultasResponse, "{""dE_List"":[{""numeroComprobante"":""001-001-0000002"",""estado"":""Rechazado"",""descripcionResultado"":""RUC inexistente""}]}",
                "Numero de Comprobante: 001-001-0000002, estado: Rechazado|Respuesta: RUC inexistente|")>
    <InlineData(Utils.ResponseTypes.CancelacionResponse, "[{""numeroComprobante"":""001-001-0000003"",""estado"":""Cancelado"",""descripcionResultado"":""Evento registrado""}]",
                "Numero de Comprobante: 001-001-0000003, estado del comprobante: Cancelado|Respuesta: Evento registrado|")>
    <InlineData(Utils.ResponseTypes.InutilizacionResponse, "[{""numeroComprobante"":""001-001-0000123"",""estado"":""Inutilizado"",""descripcionResultado"":""Rango inutilizado""}]",
                "Numero de Comprobante: 001-001-0000123, estado del comprobante: Inutilizado|Respuesta: Rango inutilizado|")>
    <InlineData(Utils.ResponseTypes.EnvioDeResponse_estado, "[{""estado"":""Aprobado""}]", "Aprobado")>
    <InlineData(Utils.ResponseTypes.ConsultasResponse_estado, "{""dE_List"":[{""estado"":""Rechazado""}]}", "Rechazado")>
    <InlineData(Utils.ResponseTypes.ConsultasResponse, "No se puede conectar con el servidor", "No se puede conectar con el servidor|")>
    <InlineData(Utils.ResponseTypes.ConsultasResponse, "{}", "{}|")>
    Sub GetResponseMessageFormateaCadaRespuesta(tipo As Utils.ResponseTypes, respuesta As String, esperado As String)
        ' In the expected text, "|" marks each line break of the message.
        Assert.Equal(esperado.Replace("|", vbNewLine), Procesos.GetResponseMessage(respuesta, tipo))
    End Sub

    <Fact>
    Sub InutilizacionEnviaUnArregloConElTipoComoTexto()
        ' The body is a one-item JSON array whose values are all strings, with NotaCredito written
        ' as "5".
        Dim cuerpo = New Ws.ApiCliente("http://127.0.0.1/").SerializeInutilizacion("12345678", Utils.Documentos_id.NotaCredito, "001-001-0000123")
        Assert.Equal("[{""timbrado"":""12345678"",""tipoDocElectronico"":""5"",""numeroComprobante"":""001-001-0000123""}]", cuerpo)
    End Sub

    ''' <summary>
    ''' The match ignores case, so "ORACLE" works, and unknown text such as "firebird" falls back to
    ''' SqlServer.
    ''' </summary>
    <Theory>
    <InlineData("sqlserver", Utils.TipoBase.SqlServer)>
    <InlineData("ORACLE", Utils.TipoBase.Oracle)>
    <InlineData("firebird", Utils.TipoBase.SqlServer)>
    Sub GetTipoBaseLeeElTextoDeLaConfiguracion(texto As String, esperado As Utils.TipoBase)
        Assert.Equal(esperado, Utils.GetTipoBase(texto))
    End Sub
End Class
