Imports FacturacionElectronica
Imports Evdevia

''' <summary>Every read of the database, through SQL Server (the TDS stand-in) and through Oracle (the SQLite stand-in).</summary>
Public Class BasesDeDatosTests
    ''' <summary>
    ''' Each case runs once per database kind, using the TipoBase text that Demo.Preparar writes
    ''' into appsettings.json.
    ''' </summary>
    <Theory>
    <InlineData("sqlserver")>
    <InlineData("oracle")>
    Sub PantallaDePendientesCargaAmbasPestanasPorTipo(tipoBase As String)
        EnVentanas(Sub()
            Demo.Preparar(tipoBase)
            Using form As New PendientesDeRespuesta
                form.Show()
                ' On opening, the response tab lists only Factura rows 4 and 5 out of the pending
                ' 4, 5, 7 and 9, which matches the Factura filter case below; choosing NotaCredito
                ' narrows it to 7.
                Assert.Equal({"4", "5"}, Codigos(form.dgvPendientesRespuesta.Rows))
                form.cbTipoComprobante_resp.SelectedItem = "NotaCredito"
                Assert.Equal({"7"}, Codigos(form.dgvPendientesRespuesta.Rows))

                form.TabControl1.SelectedTab = form.pendientesEnvio
                Assert.Equal({"1", "2", "3"}, Codigos(form.dgvPendientesEnvio.Rows))
                form.cbTipoComprobante_env.SelectedItem = "NotaRemision"
                Assert.Equal({"8"}, Codigos(form.dgvPendientesEnvio.Rows))

                ' Mark-all toggles. The first click checks the visible rows and relabels the
                ' button, so CargarSeleccionados returns only the NotaRemision row; the second
                ' click unchecks them, leaving nothing selected.
                form.btnMarcarTodoPendEnv.PerformClick()
                Assert.Equal("Desmarcar Todo", form.btnMarcarTodoPendEnv.Text)
                Assert.Equal({"NotaRemision"}, form.CargarSeleccionados(form.dgvPendientesEnvio).Rows.Cast(Of DataRow).Select(Function(f) CStr(f("TipoMovimiento"))))
                form.btnMarcarTodoPendEnv.PerformClick()
                Assert.Empty(form.CargarSeleccionados(form.dgvPendientesEnvio).Rows)

                ' ExecuteScalar runs an UPDATE here and its result is dropped. After document 9's
                ' NUMEROLOTE is cleared, the refresh lists it next to 8 among the pending
                ' NotaRemision sends.
                Call New Funcion.Funcion().ExecuteScalar("UPDATE DOCUMENTOS_ELECTRONICOS SET NUMEROLOTE = NULL WHERE CODIGO = 9")
                form.btn_refresh_env.PerformClick()
                Assert.Equal({"8", "9"}, Codigos(form.dgvPendientesEnvio.Rows))
            End Using
        End Sub)
    End Sub

    <Theory>
    <InlineData("sqlserver")>
    <InlineData("oracle")>
    Sub ModoAutomaticoLeeAmbasVistasYLaUrlDeLaApi(tipoBase As String)
        Demo.Preparar(tipoBase)
        Dim oracle = tipoBase = "oracle"
        ' Without filters, the views return every type: responses 4, 5, 7, 9 and sends 1, 2, 3, 6,
        ' 8. The _OR functions are the ones read on Oracle.
        Assert.Equal({"4", "5", "7", "9"}, Codigos(If(oracle, Consultas.GetPendientesDeRespuesta_OR(), Consultas.GetPendientesDeRespuesta()).Rows))
        Assert.Equal({"1", "2", "3", "6", "8"}, Codigos(If(oracle, Consultas.GetPendientesDeEnvio_OR(), Consultas.GetPendientesDeEnvio()).Rows))
        ' Funcion picks the database from TipoBase, so this reads URL_API on whichever base was
        ' prepared; it must equal the base URL Demo wrote.
        Assert.Equal("http://127.0.0.1:" & Puerto("API_PORT", "5081") & "/", New Funcion.Funcion().ExecuteScalar("SELECT URL_API FROM VENTASCONFIG"))
    End Sub

    ''' <summary>
    ''' Columns are base, type, from, to, and the expected response and send codes joined by spaces.
    ''' "Otro" matches nothing. From 2026-12-02, Factura keeps 5 of 4, 5 and 2, 3 of 1, 2, 3.
    ''' </summary>
    <Theory>
    <InlineData("sqlserver", "Factura", "", "", "4 5", "1 2 3")>
    <InlineData("sqlserver", "NotaRemision", "", "", "9", "8")>
    <InlineData("oracle", "NotaCredito", "", "", "7", "6")>
    <InlineData("oracle", "Otro", "", "", "", "")>
    <InlineData("sqlserver", "Factura", "2026-12-02", "", "5", "2 3")>
    <InlineData("sqlserver", "", "2026-11-29", "2026-12-02", "7 9", "1 2")>
    <InlineData("oracle", "", "", "2026-11-29", "4 7", "")>
    Sub PendientesFiltranPorTipoYFechas(tipoBase As String, tipo As String, desde As String, hasta As String, respuesta As String, envio As String)
        Demo.Preparar(tipoBase)
        Dim oracle = tipoBase = "oracle"
        Assert.Equal(respuesta, String.Join(" ", Codigos(If(oracle, Consultas.GetPendientesDeRespuesta_OR_F(tipo, desde, hasta), Consultas.GetPendientesDeRespuesta_F(tipo, desde, hasta)).Rows)))
        Assert.Equal(envio, String.Join(" ", Codigos(If(oracle, Consultas.GetPendientesDeEnvio_OR_F(tipo, desde, hasta), Consultas.GetPendientesDeEnvio_F(tipo, desde, hasta)).Rows)))
    End Sub

    <Fact>
    Sub ConfiguracionDeUnaEmpresa()
        Demo.Preparar("sqlserver")
        ' The demo database holds a configuration row for company 1 and none for company 2.
        Assert.Equal(1, Consultas.GetConfiguracion(1).Rows.Count)
        Assert.Equal(0, Consultas.GetConfiguracion(2).Rows.Count)
    End Sub
End Class
