Imports FacturacionElectronica

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>The windows, opened as the program opens them (needs a display: the test command starts Xvfb).</summary>
Public Class FormulariosTests
    <Fact>
    Sub VentanaPrincipalMuestraLaVersion()
        EnVentanas(Sub()
            Using form As New formFacturacionElectronica(False)
                form.Show()
                Dim version = GetType(formFacturacionElectronica).Assembly.GetName().Version
                ' The label shows "Versión: " followed by the assembly version, and automatic mode
                ' starts stopped, with its button reading "Iniciar".
                Assert.Equal("Versión: " & version.ToString(), form.Label2.Text)
                Assert.Equal("Iniciar", form.btn_consultaAutomatica.Text)
            End Using
        End Sub)
    End Sub

    <Fact>
    Sub ProcesosAccesoAbreSuVentana()
        EnVentanas(Sub()
            Using form As New formFacturacionElectronica(False)
                form.Show()
                Using dialogos As New Dialogos()
                    form.AccesoToolStripMenuItem.PerformClick()
                    ' The menu item must open exactly one dialog, a ConfigurarAcceso with a 397 by
                    ' 300 client area.
                    Dim acceso = Assert.IsType(Of ConfigurarAcceso)(Assert.Single(dialogos.Vistos))
                    Assert.Equal(New Drawing.Size(397, 300), acceso.ClientSize)
                End Using
            End Using
        End Sub)
    End Sub

    ''' <summary>
    ''' Either answer shows exactly one question. No leaves the log text as it was, and Yes empties
    ''' it.
    ''' </summary>
    <Theory>
    <InlineData(DialogResult.No, "EnvioDE: Factura - 1")>
    <InlineData(DialogResult.Yes, "")>
    Sub LimpiarLogPreguntaAntesDeBorrar(respuesta As DialogResult, queda As String)
        EnVentanas(Sub()
            Using form As New formFacturacionElectronica(False), dialogos As New Dialogos(respuesta)
                form.Show()
                form.log_consultas.AppendText("EnvioDE: Factura - 1")
                form.btn_limpiarLog.PerformClick()
                Assert.Single(dialogos.Vistos)
                Assert.Equal(queda, form.log_consultas.Text)
            End Using
        End Sub)
    End Sub
End Class
