Imports FacturacionElectronica

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>The windows, opened as the program opens them (needs a display: the test command starts Xvfb).</summary>
Public Class FormulariosTests
    ''' <summary>Closes the first modal window of type T that the action opens, and returns it.</summary>
    Friend Shared Function CerrarDialogo(Of T As Form)(accion As Action) As T
        Dim abierto As T = Nothing
        Dim reloj As New Timer With {.Interval = 100}
        AddHandler reloj.Tick, Sub()
                                   abierto = Application.OpenForms.OfType(Of T)().FirstOrDefault()
                                   If abierto IsNot Nothing Then reloj.Stop() : abierto.Close()
                               End Sub
        reloj.Start()
        accion()
        reloj.Dispose()
        Return abierto
    End Function

    <Fact>
    Sub VentanaPrincipalMuestraLaVersion()
        Using form As New formFacturacionElectronica(False)
            form.Show()
            Dim version = GetType(formFacturacionElectronica).Assembly.GetName().Version
            Assert.Equal("Versión: " & version.ToString(), form.Label2.Text)
            Assert.Equal("Iniciar", form.btn_consultaAutomatica.Text)
        End Using
    End Sub

    <Fact>
    Sub ProcesosAccesoAbreSuVentana()
        Using form As New formFacturacionElectronica(False)
            form.Show()
            Dim acceso = CerrarDialogo(Of ConfigurarAcceso)(Sub() form.AccesoToolStripMenuItem.PerformClick())
            Assert.NotNull(acceso)
            Assert.Equal(New Drawing.Size(397, 300), acceso.ClientSize)
        End Using
    End Sub
End Class
