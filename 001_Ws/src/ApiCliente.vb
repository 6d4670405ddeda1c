' Sends electronic-document requests to a web API through one HttpClient. The client's base
' address comes either from the caller or from BaseUrl in appsettings.json. Each public call
' builds a JSON body, or a query string for lookups, and sends it to a relative endpoint. It
' returns the response text, or the exception message if the call throws. The shared
' ReadAppSettings helper parses the settings file for the other config readers.
Imports System.Net.Http
Imports System.IO
Imports System.Text
Imports System.Text.Json
Imports System.Threading
Public Class ApiCliente
    Private baseUrl As String
    Private ReadOnly _httpClient As HttpClient

    Public Sub New(ByVal _baseUrl As String)
        Me.baseUrl = _baseUrl
        _httpClient = New HttpClient()
        _httpClient.BaseAddress = New Uri(baseUrl)
        ' The client-wide timeout is disabled, so only the per-call CancellationTokenSource in
        ' each request method decides when a request is abandoned.
        _httpClient.Timeout = Timeout.InfiniteTimeSpan
    End Sub
    Public Sub New()
        ' Settings are read from appsettings.json, so this constructor throws if the file is
        ' missing or its ApiSettings section is absent.
        Dim settings As AppSettings = ReadAppSettings()
        Dim baseUrl As String = settings.ApiSettings.BaseUrl
        _httpClient = New HttpClient()
        _httpClient.BaseAddress = New Uri(baseUrl)
        _httpClient.Timeout = Timeout.InfiniteTimeSpan
    End Sub
    Public Class ApiSettings
        Public Property BaseUrl As String
        Public Property Periodo As String
        Public Property TipoBase As String
        Public Property ConnectionString As String
    End Class

    Public Class AppSettings
        Public Property ApiSettings As ApiSettings
    End Class
    Public Shared Function ReadAppSettings() As AppSettings
        ' The relative path is resolved against the process's current directory. The file is read
        ' and parsed again on every call, including each ReadJsonConfig_ helper.
        Dim jsonStr As String = File.ReadAllText("appsettings.json")
        Dim settings As AppSettings = JsonSerializer.Deserialize(Of AppSettings)(jsonStr)
        Return settings
    End Function
    Public Shared Function ReadJsonConfig_periodo() As String
        ' Obtener el valor de la propiedad "periodo"
        Dim settings As AppSettings = ReadAppSettings()
        Return settings.ApiSettings.Periodo
    End Function
    Public Shared Function ReadJsonConfig_TipoBase() As String
        ' Obtener el valor de la propiedad "TipoBase"
        Dim settings As AppSettings = ReadAppSettings()
        Return settings.ApiSettings.TipoBase
    End Function
    Public Shared Function ReadJsonConfig_ConnectionString() As String
        'Obtener el valor de la propiedad "ConnectionString"
        Dim settings As AppSettings = ReadAppSettings()
        Return settings.ApiSettings.ConnectionString
    End Function
    ''' <summary>
    ''' Wraps the single content string in a one-element array under a property named for the
    ''' document type, e.g. "Factura" gives {"facturas":["..."]}. A type not listed leaves objeto as
    ''' Nothing, which serializes to null.
    ''' </summary>
    Private Function SerializeEnvioDE(ByVal content As Object, ByVal tipoComprobante As Object)

        Dim objeto As Object = Nothing
        Select Case tipoComprobante
            Case "Factura"
                objeto = New With {.facturas = New String() {content}}
            Case "NotaCredito"
                objeto = New With {.nota_credito = New String() {content}}
            Case "NotaRemision"
                objeto = New With {.nota_remision = New String() {content}}
            Case "Cancelacion"
                objeto = New With {.datosCancelacion = New String() {content}}
        End Select

        ' Serializamos el objeto a JSON
        Dim json As String = JsonSerializer.Serialize(objeto)
        Return json
    End Function

    ''' <summary>
    ''' Produces a JSON array holding one object with timbrado, tipoDocElectronico and
    ''' numeroComprobante. The Int16 is stored as text because the dictionary holds strings, e.g. 1
    ''' becomes "1".
    ''' </summary>
    Public Function SerializeInutilizacion(ByVal timbrado As String, ByVal tipoDocElectronico As Int16, ByVal numeroComprobante As String)

        Dim datosInutilizacion As New Dictionary(Of String, String) From {
            {"timbrado", timbrado},
            {"tipoDocElectronico", tipoDocElectronico},
            {"numeroComprobante", numeroComprobante}
        }

        ' Serialize the array of objects to JSON
        Dim objeto As Object() = New Object() {datosInutilizacion}
        Dim json As String = JsonSerializer.Serialize(objeto)
        Return json
    End Function
    ''' <summary>
    ''' Returns the response body whatever the HTTP status, since PostAsync does not throw on error
    ''' codes. A timeout or network failure returns the exception message instead, so both outcomes
    ''' reach the caller as plain strings.
    ''' </summary>
    Public Async Function Post_EnvioDEAsync(ByVal endpoint As String, ByVal content As String, ByVal tipoComprobante As String, Optional ByVal timeOut As Integer = 60) As Task(Of String)
        Try
            Using cts As New CancellationTokenSource(TimeSpan.FromSeconds(timeOut))
                Dim requestData As StringContent = New StringContent(SerializeEnvioDE(content, tipoComprobante), Encoding.UTF8, "application/json")

                Dim response As HttpResponseMessage = Await _httpClient.PostAsync(endpoint, requestData, cts.Token)
                Dim responseData As String = Await response.Content.ReadAsStringAsync()
                Return responseData
            End Using
        Catch ex As Exception
            Return ex.Message
        End Try
    End Function

    Public Async Function Get_ConsultasAsync(ByVal endpoint As String, ByVal content As String, Optional ByVal timeOut As Integer = 60) As Task(Of String)
        Try
            Using cts As New CancellationTokenSource(TimeSpan.FromSeconds(timeOut))
                ' The content is appended as the codigo query value, e.g. endpoint "consulta" and
                ' "123" give "consulta?codigo=123", resolved against the base address.
                Dim url = String.Format("{0}?codigo={1}", endpoint, content)
                Dim response As HttpResponseMessage = Await _httpClient.GetAsync(url, cts.Token)
                Dim responseData As String = Await response.Content.ReadAsStringAsync()
                Return responseData
            End Using
        Catch ex As Exception
            Return ex.Message
        End Try
    End Function
    ''' <summary>
    ''' Same flow as Post_EnvioDEAsync with the type fixed, so the body is
    ''' {"datosCancelacion":["..."]}.
    ''' </summary>
    Public Async Function Post_CancelacionAsync(ByVal endpoint As String, ByVal content As String, Optional ByVal timeOut As Integer = 60) As Task(Of String)
        Try
            Using cts As New CancellationTokenSource(TimeSpan.FromSeconds(timeOut))
                Dim requestData As StringContent = New StringContent(SerializeEnvioDE(content, "Cancelacion"), Encoding.UTF8, "application/json")
                Dim response As HttpResponseMessage = Await _httpClient.PostAsync(endpoint, requestData, cts.Token)
                Dim responseData As String = Await response.Content.ReadAsStringAsync()
                Return responseData
            End Using
        Catch ex As Exception
            Return ex.Message
        End Try
    End Function
    Public Async Function Post_InutilizacionAsync(ByVal endpoint As String, ByVal timbrado As String, ByVal tipoDocElectronico As String, ByVal numeroComprobante As String, Optional ByVal timeOut As Integer = 60) As Task(Of String)
        Try
            Using cts As New CancellationTokenSource(TimeSpan.FromSeconds(timeOut))
                ' tipoDocElectronico arrives as a string and is converted to Int16 for
                ' SerializeInutilizacion, so a non-numeric value throws and comes back as the
                ' exception message.
                Dim requestData As StringContent = New StringContent(SerializeInutilizacion(timbrado, tipoDocElectronico, numeroComprobante), Encoding.UTF8, "application/json")
                Dim response As HttpResponseMessage = Await _httpClient.PostAsync(endpoint, requestData, cts.Token)
                Dim responseData As String = Await response.Content.ReadAsStringAsync()
                Return responseData
            End Using
        Catch ex As Exception
            Return ex.Message
        End Try
    End Function

End Class
