Imports System.Globalization

''' <summary>The Fecha date box, typed into as a user in Paraguay (day first) would.</summary>
Public Class FechaTests
    ''' <summary>
    ''' The culture is es-PY unless given, so the box reads day first. The previous culture is
    ''' restored in Finally even when the test fails.
    ''' </summary>
    Private Shared Sub ConFecha(prueba As Action(Of Fecha.Fecha, Button), Optional nombreCultura As String = "es-PY")
        EnVentanas(Sub()
            Dim cultura = Threading.Thread.CurrentThread.CurrentCulture
            Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo(nombreCultura)
            Try
                ' The button is a second focusable control, so a test can move focus off the date
                ' box.
                Using ventana As New Form, fecha As New Fecha.Fecha, boton As New Button With {.Top = 40}
                    ventana.Controls.AddRange({fecha, boton})
                    ventana.Show()
                    prueba(fecha, boton)
                End Using
            Finally
                Threading.Thread.CurrentThread.CurrentCulture = cultura
            End Try
        End Sub)
    End Sub

    <Fact>
    Sub SeparadoresSeEscribenSolosYFechaANSI()
        ConFecha(Sub(fecha, boton)
                     ' Eight bare digits get their slashes added: 01122026 becomes 01/12/2026, and
                     ' FechaANSI gives yyyyMMdd followed by a midnight time.
                     Esperar(Function() Teclear(fecha, "01122026"))
                     Esperar(Function() fecha.Text.Length = 10)
                     Assert.Equal("01/12/2026", fecha.Text)
                     Assert.Equal("20261201 00:00:00", fecha.FechaANSI)
                 End Sub)
    End Sub

    <Fact>
    Sub FechaANSIDeUnaFechaMesPrimeroSinCeros()
        ConFecha(Sub(fecha, boton)
                     fecha.FechaDate = New Date(2026, 1, 5)
                     ' Under month-first en-US, 5 January 2026 still gives 20260105, so FechaANSI
                     ' does not follow the culture.
                     Assert.Equal("20260105 00:00:00", fecha.FechaANSI)
                 End Sub, "en-US")
    End Sub

    <Fact>
    Sub AsteriscoEscribeLaFechaDeHoy()
        ConFecha(Sub(fecha, boton)
                     Esperar(Function() Teclear(fecha, "+8")) ' Shift+8: Mono's SendKeys types "*" as "8".
                     Esperar(Function() fecha.Text <> "")
                     Assert.Equal(Date.Today.ToString("dd/MM/yyyy"), fecha.Text)
                     Assert.Equal("Fecha de hoy", fecha.Mensaje)
                 End Sub)
    End Sub

    <Fact>
    Sub FechaInvalidaVuelveALaMascara()
        ConFecha(Sub(fecha, boton)
                     ' 31/02/2026 does not exist. Moving focus to the button triggers the check,
                     ' which empties the box back to its mask and sets Mensaje, so the test waits
                     ' until Mensaje leaves "0".
                     Esperar(Function() Teclear(fecha, "31022026"))
                     Esperar(Function() fecha.Text.Length = 10)
                     boton.Focus()
                     Esperar(Function() fecha.Mensaje <> "0")
                     Assert.Equal("  /  /    ", fecha.Text)
                     Assert.Equal("Fecha no valida", fecha.Mensaje)
                 End Sub)
    End Sub
End Class
