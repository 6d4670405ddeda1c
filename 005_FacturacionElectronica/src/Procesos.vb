' Wraps calls to an electronic-document web API: sending documents, querying their status,
' cancelling, and voiding numbers. Each reply is turned into a short text block that is either
' returned or passed to a caller-supplied callback. Every call creates its own Ws.ApiCliente and,
' on an exception, carries the exception message forward in place of the reply, so
' GetResponseMessage receives either JSON or plain text. Querying one pending document raises
' CargarHT with the raw reply, and this same class handles that event to record rejected documents
' in ReenvioEnEspera. ConsultaPendientesDeRespuestaAsync later consults that table to skip such
' documents for one pass.
Imports System.Collections.Generic
Imports System.Linq
Imports System.Net.Http
Imports System.Text
Imports Esquemas
Imports Evdevia
Imports Funcion
Imports Newtonsoft.Json

Public Class Procesos
    ''' <summary>
    ''' Keys are "tipoMovimiento-codigo", e.g. "Factura-10", with a Utils.MovimientosPorTipo as
    ''' value. CargarHashTable fills it and ConsultaPendientesDeRespuestaAsync removes entries.
    ''' </summary>
    Public ReenvioEnEspera As Hashtable

    ''' <summary>
    ''' Replaced by a new instance on every consultar call, so it holds whichever instance the
    ''' latest call created.
    ''' </summary>
    Public funcion As Funcion.Funcion

    Public Sub New()
        Me.ReenvioEnEspera = New Hashtable
    End Sub

    ''' <summary>
    ''' Appends the text exactly as given, so any line break must already be part of mensaje.
    ''' </summary>
    Public Shared Sub CargarLog(ByRef log As RichTextBox, mensaje As String)
        log.AppendText(mensaje)
    End Sub

    ''' <summary>
    ''' These names match the values consultar compares case-insensitively ("FACTURA",
    ''' "NOTACREDITO", "NOTAREMISION").
    ''' </summary>
    Public Shared Function CargarCbComprobantes() As List(Of String)
        Dim Tipos As List(Of String) = New List(Of String)
        Tipos.Add("Factura")
        Tipos.Add("NotaCredito")
        Tipos.Add("NotaRemision")
        Return Tipos
    End Function

    ''' <summary>
    ''' Deserializes mensaje into the shape chosen by responseType and reads only the first element
    ''' of the list (or of dE_List). The _estado variants return the bare estado with no line break
    ''' so callers can compare it directly.
    ''' </summary>
    Public Shared Function GetResponseMessage(mensaje As String, responseType As Utils.ResponseTypes) As String
        Dim response = New StringBuilder

        Try

            Select Case responseType
                Case Utils.ResponseTypes.EnvioDeResponse
                    Dim aux = JsonConvert.DeserializeObject(Of List(Of Esquemas.EnvioDEresponse))(mensaje)
                    ' E.g. a reply whose first element has numeroComprobante "001-001-0000005" and
                    ' estado "Aprobado" gives "Numero de Comprobante: 001-001-0000005, estado:
                    ' Aprobado" followed by the Respuesta line.
                    response.Append(String.Format("Numero de Comprobante: {0}, estado: {1}", aux(0).numeroComprobante, aux(0).estado) & vbNewLine)
                    response.Append(String.Format("Respuesta: {0}", aux(0).descripcionResultado) & vbNewLine)


                Case Utils.ResponseTypes.ConsultasResponse
                    Dim aux = JsonConvert.DeserializeObject(Of Esquemas.ConsultasResponse)(mensaje)
                    response.Append(String.Format("Numero de Comprobante: {0}, estado: {1}", aux.dE_List(0).numeroComprobante, aux.dE_List(0).estado) & vbNewLine)
                    response.Append(String.Format("Respuesta: {0}", aux.dE_List(0).descripcionResultado) & vbNewLine)

                Case Utils.ResponseTypes.CancelacionResponse
                    Dim aux = JsonConvert.DeserializeObject(Of List(Of Esquemas.CancelacionResponse))(mensaje)
                    response.Append(String.Format("Numero de Comprobante: {0}, estado del comprobante: {1}", aux(0).numeroComprobante, aux(0).estado) & vbNewLine)
                    response.Append(String.Format("Respuesta: {0}", aux(0).descripcionResultado) & vbNewLine)

                Case Utils.ResponseTypes.InutilizacionResponse
                    Dim aux = JsonConvert.DeserializeObject(Of List(Of Esquemas.InutilizacionResponse))(mensaje)
                    response.Append(String.Format("Numero de Comprobante: {0}, estado del comprobante: {1}", aux(0).numeroComprobante, aux(0).estado) & vbNewLine)
                    response.Append(String.Format("Respuesta: {0}", aux(0).descripcionResultado) & vbNewLine)

                Case Utils.ResponseTypes.EnvioDeResponse_estado
                    Dim aux = JsonConvert.DeserializeObject(Of List(Of Esquemas.EnvioDEresponse))(mensaje)
                    response.Append(String.Format("{0}", aux(0).estado))

                Case Utils.ResponseTypes.ConsultasResponse_estado
                    Dim aux = JsonConvert.DeserializeObject(Of Esquemas.ConsultasResponse)(mensaje)
                    response.Append(String.Format("{0}", aux.dE_List(0).estado))

                ' An unlisted response type leaves the builder empty, so the result is "".
                Case Else

            End Select
        Catch ex As Exception
            ' Malformed or non-JSON text, an empty list (index out of range) or a null result all
            ' end here, and the input is echoed with a line break.
            response.Append(mensaje & vbNewLine)
        End Try

        Return response.ToString
    End Function

    ''' <summary>
    ''' Posts the CDC to the cancellation route and returns a header line followed by the formatted
    ''' reply.
    ''' </summary>
    Public Async Function CancelarPorCDC(CDC As String) As Task(Of String)
        Dim response As New StringBuilder
        Dim resultado As String
        Dim cliente As New Ws.ApiCliente
        Try
            resultado = Await cliente.Post_CancelacionAsync("api/Eventos/Cancelacion", CDC, 100)
        Catch ex As Exception
            ' The exception text then fails to parse as JSON, so GetResponseMessage echoes it
            ' unchanged.
            resultado = ex.Message
        End Try
        response.Append(vbNewLine & "Cancelacion: " & CDC & vbNewLine)
        response.Append(GetResponseMessage(resultado, Utils.ResponseTypes.CancelacionResponse))
        Return response.ToString
    End Function


    ''' <summary>
    ''' Awaits the string overload and hands its text to the callback instead of returning it.
    ''' </summary>
    Public Async Function CancelarPorCDC(CDC As String, enviarRespuesta As Action(Of String)) As Task
        Dim aux As String = Await CancelarPorCDC(CDC)
        enviarRespuesta(aux)
    End Function

    ''' <summary>
    ''' Posts timbrado, document type and number to the voiding route and returns a header naming
    ''' number and timbrado plus the formatted reply.
    ''' </summary>
    Public Async Function InutilizarComprobante(timbrado As String, tipoDocElectronico As String, numeroComprobante As String) As Task(Of String)
        Dim response As New StringBuilder
        Dim resultado As String
        Dim cliente As New Ws.ApiCliente
        Try
            resultado = Await cliente.Post_InutilizacionAsync("api/Eventos/Inutilizacion", timbrado, tipoDocElectronico, numeroComprobante, 100)
        Catch ex As Exception
            resultado = ex.Message
        End Try
        response.Append(vbNewLine & "Inutilizacion: " & numeroComprobante & " timbrado: " & timbrado & vbNewLine)
        response.Append(GetResponseMessage(resultado, Utils.ResponseTypes.InutilizacionResponse))
        Return response.ToString
    End Function


    ''' <summary>
    ''' Same result as the overload above, delivered through the callback.
    ''' </summary>
    Public Async Function InutilizarComprobante(timbrado As String, tipoDocElectronico As String, numeroComprobante As String, enviarRespuesta As Action(Of String)) As Task
        Dim aux As String = Await InutilizarComprobante(timbrado, tipoDocElectronico, numeroComprobante)
        enviarRespuesta(aux)
    End Function




    ''' <summary>
    ''' Raised by ConsultaPendienteDeRespuestaAsync with the raw reply; because this instance
    ''' handles its own event, the handler runs inside RaiseEvent before that method returns.
    ''' </summary>
    Public Delegate Sub CargarHTEventHandler(tipoMovimiento As String, codigo As String, mensaje As String)
    Public Event CargarHT As CargarHTEventHandler


    ''' <summary>
    ''' Records the pair only when the reply's estado, lowercased, equals "rechazado". An
    ''' unparseable reply comes back echoed with a line break, so it never matches and nothing is
    ''' recorded.
    ''' </summary>
    Public Sub CargarHashTable(tipoMovimiento As String, codigo As String, mensaje As String) Handles Me.CargarHT

        If GetResponseMessage(mensaje, Utils.ResponseTypes.ConsultasResponse_estado).ToLower = "rechazado" Then
            Dim aux As Utils.MovimientosPorTipo
            aux = New Utils.MovimientosPorTipo(tipoMovimiento, codigo)
            Try
                ' Hashtable.Add throws on an existing key; the exception is only written to the
                ' console, so the first entry for that pair is kept.
                Me.ReenvioEnEspera.Add(tipoMovimiento & "-" & codigo, aux)
            Catch ex As Exception
                Console.WriteLine(ex.Message)
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Runs GetResponseMessage synchronously and returns its text as an already-completed task.
    ''' </summary>
    Public Shared Async Function GetResponseMessageAsync(mensaje As String, responseType As Utils.ResponseTypes) As Task(Of String)
        Dim result As String

        result = GetResponseMessage(mensaje, responseType)

        Return result
    End Function
    ''' <summary>
    ''' Queries each row in turn without reading or changing ReenvioEnEspera. The route is the base
    ''' path plus TIPOMOVIMIENTO, e.g. "api/Consultas/ConsultarFactura".
    ''' </summary>
    Public Async Function ConsultaPendientesDeRespuestaAsync_old(pendientes As DataTable, enviarRespuesta As Action(Of String), EsteParametroNoSeUsa As Boolean) As Task

        Dim response As New StringBuilder

        If pendientes IsNot Nothing AndAlso pendientes.Rows.Count > 0 Then
            Dim aux As String
            Dim cliente As Ws.ApiCliente
            For Each row In pendientes.Rows
                ' Cleared per row so each callback receives only that row's block.
                response.Clear()
                cliente = New Ws.ApiCliente
                Try
                    aux = Await cliente.Get_ConsultasAsync("api/Consultas/Consultar" + row("TIPOMOVIMIENTO"), row("CODIGO"), 100)
                Catch ex As Exception
                    aux = ex.Message
                End Try
                response.Append("" & vbNewLine & "Consulta de Respuesta: " & row("TIPOMOVIMIENTO") & " - " & row("CODIGO") & vbNewLine)
                response.Append(GetResponseMessage(aux, Utils.ResponseTypes.ConsultasResponse))
                enviarRespuesta(response.ToString)
            Next
        End If
    End Function

    ''' <summary>
    ''' Processes rows one at a time, each awaited before the next. A pair found in ReenvioEnEspera
    ''' is not queried and its key is removed. E.g. Factura-10 rejected on pass 1 is skipped on pass
    ''' 2 and queried again on pass 3.
    ''' </summary>
    Public Async Function ConsultaPendientesDeRespuestaAsync(pendientes As DataTable, enviarRespuesta As Action(Of String)) As Task

        If pendientes IsNot Nothing AndAlso pendientes.Rows.Count > 0 Then
            For Each row In pendientes.Rows
                ' The key is built exactly as in CargarHashTable so lookups match what was
                ' recorded.
                If Me.ReenvioEnEspera.Count = 0 Or Not Me.ReenvioEnEspera.ContainsKey(row("TIPOMOVIMIENTO") & "-" & row("CODIGO")) Then
                    Dim aux As String
                    aux = Await ConsultaPendienteDeRespuestaAsync(row("TIPOMOVIMIENTO"), row("CODIGO"))
                    enviarRespuesta(aux)
                Else
                    If Me.ReenvioEnEspera.ContainsKey(row("TIPOMOVIMIENTO") & "-" & row("CODIGO")) Then
                        Me.ReenvioEnEspera.Remove(row("TIPOMOVIMIENTO") & "-" & row("CODIGO"))
                    End If
                End If
            Next
        End If
    End Function

    ''' <summary>
    ''' Returns the formatted reply, but raises CargarHT with the raw resultado so the handler can
    ''' parse the estado itself.
    ''' </summary>
    Public Async Function ConsultaPendienteDeRespuestaAsync(tipoMovimiento As String, codigo As String) As Task(Of String)
        Dim response As New StringBuilder
        Dim resultado As String
        Dim cliente As New Ws.ApiCliente
        Try
            resultado = Await cliente.Get_ConsultasAsync("api/Consultas/Consultar" + tipoMovimiento, codigo, 100)
        Catch ex As Exception
            resultado = ex.Message
        End Try

        response.Append("" & vbNewLine & "Consulta de Respuesta: " + tipoMovimiento + " - " + codigo + vbNewLine)
        response.Append(GetResponseMessage(resultado, Utils.ResponseTypes.ConsultasResponse))

        ' The handler finishes before the return, so a rejection is recorded before the caller's
        ' callback sees this text.
        RaiseEvent CargarHT(tipoMovimiento, codigo, resultado)

        Return response.ToString
    End Function
    ''' <summary>
    ''' Sends each row in turn through the route "api/EnvioDE/Procesar" plus TIPOMOVIMIENTO, with
    ''' one callback per row and no status query beforehand.
    ''' </summary>
    Public Async Function ConsultaPendientesDeEnvioAsync_old(pendientes As DataTable, enviarRespuesta As Action(Of String), EsteParametroNoSeUsa As Boolean) As Task

        Dim response As New StringBuilder

        If pendientes IsNot Nothing AndAlso pendientes.Rows.Count > 0 Then
            Dim aux As String
            Dim cliente As Ws.ApiCliente
            For Each row In pendientes.Rows
                response.Clear()
                cliente = New Ws.ApiCliente
                Try
                    aux = Await cliente.Post_EnvioDEAsync("api/EnvioDE/Procesar" + row("TIPOMOVIMIENTO"), row("CODIGO"), row("TIPOMOVIMIENTO"), 100)
                Catch ex As Exception
                    aux = ex.Message
                End Try
                response.Append("" & vbNewLine & "EnvioDE: " & row("TIPOMOVIMIENTO") & " - " & row("CODIGO") & vbNewLine)
                response.Append(GetResponseMessage(aux, Utils.ResponseTypes.EnvioDeResponse))
                enviarRespuesta(response.ToString)
            Next
        End If
    End Function

    ''' <summary>
    ''' Handles each row by first calling consultar and then awaiting the send, then passing the
    ''' send's text to the callback.
    ''' </summary>
    Public Async Function ConsultaPendientesDeEnvioAsync(pendientes As DataTable, enviarRespuesta As Action(Of String)) As Task

        If pendientes IsNot Nothing AndAlso pendientes.Rows.Count > 0 Then
            For Each row In pendientes.Rows
                Try
                    ' consultar is an Async Sub, so this call starts it and continues without
                    ' waiting; the send below can begin before it completes.
                    consultar(row("TIPOMOVIMIENTO"), row("CODIGO"))
                Catch e As Exception

                End Try
                Dim aux As String
                aux = Await ConsultaPendienteDeEnvioAsync(row("TIPOMOVIMIENTO"), row("CODIGO"))
                enviarRespuesta(aux)
            Next
        End If
    End Function


    ''' <summary>
    ''' Reads URL_API from VENTASCONFIG and builds an FE.Client on a new HttpClient that is disposed
    ''' when the Using block ends. It then calls the query matching tipocomprobante in upper case;
    ''' any other type queries nothing.
    ''' </summary>
    Public Async Sub consultar(tipocomprobante As String, codigo As String)

        Try
            funcion = New Funcion.Funcion
            Dim url As String = funcion.ExecuteScalar("SELECT URL_API FROM VENTASCONFIG")
            Using clienteHttp As HttpClient = New System.Net.Http.HttpClient
                Dim clienteFE As FE.Client = New FE.Client(url, clienteHttp)
                Dim documentos As List(Of Esquemas.DEList)
                If tipocomprobante.ToUpper = "FACTURA" Then
                    documentos = (Await clienteFE.ConsultarFacturaAsync(codigo)).DE_List
                ElseIf tipocomprobante.ToUpper = "NOTACREDITO" Then
                    documentos = (Await clienteFE.ConsultarNotaCreditoAsync(codigo)).DE_List
                ElseIf tipocomprobante.ToUpper = "NOTAREMISION" Then
                    documentos = (Await clienteFE.ConsultarNotaRemisionAsync(codigo)).DE_List
                End If
            End Using
        Catch ex As Exception

        End Try


    End Sub
    ''' <summary>
    ''' Posts to "api/EnvioDE/Procesar" plus tipoMovimiento, e.g. "api/EnvioDE/ProcesarNotaCredito",
    ''' also passing tipoMovimiento as an argument, and returns a header plus the formatted reply.
    ''' </summary>
    Public Async Function ConsultaPendienteDeEnvioAsync(tipoMovimiento As String, codigo As String) As Task(Of String)
        Dim response As New StringBuilder
        Dim resultado As String
        Dim cliente As New Ws.ApiCliente
        Try
            resultado = Await cliente.Post_EnvioDEAsync("api/EnvioDE/Procesar" + tipoMovimiento, codigo, tipoMovimiento, 100)
        Catch ex As Exception
            resultado = ex.Message
        End Try
        response.Append("" & vbNewLine & "EnvioDE: " + tipoMovimiento + " - " + codigo + vbNewLine)
        response.Append(GetResponseMessage(resultado, Utils.ResponseTypes.EnvioDeResponse))
        Return response.ToString
    End Function

End Class
