Imports System.IO

''' <summary>
''' The demo database and appsettings.json of the test folder, which the test command's stand-ins
''' serve: SQL Server on $TDS_PORT, the web API on $API_PORT.
''' </summary>
Friend Module Demo
    ''' <summary>Rebuilds the demo database and points appsettings.json at it through tipoBase.</summary>
    Sub Preparar(tipoBase As String)
        Dim carpeta = AppDomain.CurrentDomain.BaseDirectory
        Dim script = Path.Combine(carpeta, "..", "..", "..", "..", "..", "stubs", "demo", "build_demo_db.py")
        Using proceso = Process.Start(New ProcessStartInfo("python3", """" & script & """ demo.db") With {.UseShellExecute = False, .WorkingDirectory = carpeta})
            proceso.WaitForExit()
        End Using
        Dim conexion = If(tipoBase = "oracle", "Data Source=demo.db;User Id=demo;Password=demo",
                          "Server=127.0.0.1," & Puerto("TDS_PORT", "14331") & ";Database=demo;User Id=demo;Password=demo")
        File.WriteAllText(Path.Combine(carpeta, "appsettings.json"),
            "{""ApiSettings"": {""BaseUrl"": ""http://127.0.0.1:" & Puerto("API_PORT", "5081") & "/"", ""Periodo"": ""500"", " &
            """TipoBase"": """ & tipoBase & """, ""ConnectionString"": """ & conexion & """}}")
    End Sub

    Function Puerto(variable As String, omision As String) As String
        Return If(Environment.GetEnvironmentVariable(variable), omision)
    End Function

    ''' <summary>The CODIGO of each row, as text, in the order given.</summary>
    Function Codigos(filas As IEnumerable) As String()
        Return filas.Cast(Of Object)().Select(Function(f) CStr(If(TypeOf f Is DataGridViewRow, DirectCast(f, DataGridViewRow).Cells("CODIGO").Value, f("CODIGO")))).ToArray()
    End Function
End Module
