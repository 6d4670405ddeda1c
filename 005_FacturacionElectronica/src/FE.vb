Imports System.Net.Http
Imports Newtonsoft.Json

Namespace Global.FE
    ''' <summary>
    ''' Queries one document's state on the web API whose base URL it is given, with the
    ''' HttpClient it is given: GET api/Consultas/Consultar{type}?codigo=...
    ''' </summary>
    Public Class Client
        Private ReadOnly baseUrl As Uri
        Private ReadOnly httpClient As HttpClient

        ''' <summary>
        ''' New Uri throws UriFormatException for a relative or malformed url. The HttpClient is
        ''' only stored and used here, never disposed.
        ''' </summary>
        Public Sub New(url As String, httpClient As HttpClient)
            Me.baseUrl = New Uri(url)
            Me.httpClient = httpClient
        End Sub

        Public Function ConsultarFacturaAsync(codigo As String) As Task(Of Esquemas.ConsultasResponse)
            Return ConsultarAsync("Factura", codigo)
        End Function

        Public Function ConsultarNotaCreditoAsync(codigo As String) As Task(Of Esquemas.ConsultasResponse)
            Return ConsultarAsync("NotaCredito", codigo)
        End Function

        Public Function ConsultarNotaRemisionAsync(codigo As String) As Task(Of Esquemas.ConsultasResponse)
            Return ConsultarAsync("NotaRemision", codigo)
        End Function

        ''' <summary>
        ''' Only the three wrappers pass tipo, so the path always ends in one of their fixed names.
        ''' Codigo is escaped, so "A B" is sent as A%20B. A non-success status makes GetStringAsync
        ''' throw before any JSON is read.
        ''' </summary>
        Private Async Function ConsultarAsync(tipo As String, codigo As String) As Task(Of Esquemas.ConsultasResponse)
            Dim url As New Uri(baseUrl, "api/Consultas/Consultar" & tipo & "?codigo=" & Uri.EscapeDataString(codigo))
            Dim respuesta As String = Await httpClient.GetStringAsync(url)
            Return JsonConvert.DeserializeObject(Of Esquemas.ConsultasResponse)(respuesta)
        End Function
    End Class
End Namespace
