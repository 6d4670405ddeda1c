Imports System.IO
Imports FacturacionElectronica
Imports Evdevia

''' <summary>The lookup dialog, opened through MdBuscador.Buscar_Tabla and driven from the keyboard.</summary>
Public Class BuscadorTests
    ''' <summary>
    ''' Runs the steps on the open dialog, each once the one before it returned True, while Buscar_Tabla
    ''' shows it; closes it when they have not ended in 20 seconds.
    ''' </summary>
    Private Shared Sub Buscar(ParamArray pasos As Func(Of BuscadoresGrilla, Boolean)())
        Dim paso = 0
        Dim limite = DateTime.Now.AddSeconds(20)
        Using reloj As New System.Windows.Forms.Timer With {.Interval = 200}
            AddHandler reloj.Tick, Sub()
                                       Dim dialogo = Application.OpenForms.OfType(Of BuscadoresGrilla)().FirstOrDefault()
                                       If dialogo Is Nothing Then Return
                                       If DateTime.Now > limite Then dialogo.Close()
                                       If paso < pasos.Length AndAlso pasos(paso)(dialogo) Then paso += 1
                                   End Sub
            reloj.Start()
            MdBuscador.Buscar_Tabla(Utils.TipoBase.SqlServer, "CLIENTES", "NOMBRE", "CODCLIENTE", "NUMCLIENTE", opCampo1:="RUC")
        End Using
    End Sub

    Private Shared Function Filas(dialogo As BuscadoresGrilla) As Integer
        Return If(TryCast(dialogo.dgResultado.DataSource, DataTable)?.Rows.Count, -1)
    End Function

    <Fact>
    Sub BuscadorFiltraPorDescripcionYDevuelveLaFilaElegida()
        EnVentanas(Sub()
            Demo.Preparar("sqlserver")
            Dim ajustes = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ElriVo.xml")
            File.WriteAllText(ajustes, File.ReadAllText(ajustes).Replace("""BuscarCodigo"" value=""1""", """BuscarCodigo"" value=""2"""))
            Buscar(Function(d) Filas(d) = 4 AndAlso d.opCodigo.Checked,
                   Function(d)
                       d.opDescripcion.Checked = True
                       Return True
                   End Function,
                   Function(d) Teclear(d.TxtBuscar, "gomx"),
                   Function(d) Filas(d) = 0 AndAlso Teclear(d.TxtBuscar, "{BACKSPACE}"),
                   Function(d) Filas(d) = 2 AndAlso Teclear(d.TxtBuscar, "{DOWN}"),
                   Function(d) Teclear(d.TxtBuscar, "{ENTER}"))
            Assert.Equal({"4", "110", "Gomez Hermanos", "80045678-9"},
                         {MdBuscador.Campo_clave_tablas, MdBuscador.Campo_numero_tablas, MdBuscador.Campo_descripcion_tablas, MdBuscador.Campo1_clave})
            Assert.Contains("""BuscarCodigo"" value=""1""", File.ReadAllText(ajustes))

            ' Opened again in the mode last used, searched for a quote without an error, and closed
            ' without a pick (Mono's SendKeys sends no Escape).
            Dim modo = False
            Dim errores As Dialogos = Nothing
            Buscar(Function(d)
                       modo = d.opDescripcion.Checked
                       If errores Is Nothing Then
                           errores = New Dialogos()
                           errores.Vistos.Add(d)
                       End If
                       ' Mono's SendKeys types no quote, so the box gets it as the WM_CHAR message of the key.
                       If Not Teclear(d.TxtBuscar, "") Then Return False
                       GetType(TextBox).GetMethod("WndProc", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(d.TxtBuscar, {Message.Create(d.TxtBuscar.Handle, &H102, New IntPtr(AscW("'"c)), IntPtr.Zero)})
                       Return True
                   End Function,
                   Function(d)
                       If Filas(d) <> 0 Then Return False
                       d.Close()
                       Return True
                   End Function)
            errores.Dispose()
            Assert.Single(errores.Vistos)
            Assert.True(modo)
            Assert.Equal("0", MdBuscador.Campo_clave_tablas)
        End Sub)
    End Sub

    <Fact>
    Sub BuscadorCierraLaConexionDeCadaLectura()
        Demo.Preparar("sqlserver")
        ' A pool of one connection: a connection the lookup leaves open keeps the next one waiting.
        Dim ajustes = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "appsettings.json")
        File.WriteAllText(ajustes, File.ReadAllText(ajustes).Replace("Password=demo", "Password=demo;Max Pool Size=1;Connect Timeout=2"))
        Assert.Equal(4, New Consultas().CargarBuscadorGrilla("CLIENTES", "CODCLIENTE", "NUMCLIENTE", "NOMBRE", "1", 0).Rows.Count)
        Call New BD.ABD().Abrir().Close()
    End Sub
End Class
