' Runs a main window that, while automatic mode is on, periodically reads pending documents from
' the database and sends them to a web API or asks the API for their status, writing each result
' to an on-screen log. A UI timer compares the requested mode with the running mode and creates or
' disposes two thread-pool timers. Each timer callback starts a background task only when its
' previous task has finished. The tasks choose a SQL Server or Oracle query from the configured
' base type, pass the rows to the Procesos instance and send log text back to the UI thread. Menu
' items open other windows modally.
Imports System.Threading

Public Class formFacturacionElectronica
    Public funcion As Funcion.Funcion
    Public WithEvents procesos As New Procesos
    ''' <summary>
    ''' These are System.Threading timers, so their callbacks run on pool threads, and anything they
    ''' show in the UI must go through ActualizarRichTextBox.
    ''' </summary>
    Dim timerPE, timerPR, timerR As System.Threading.Timer
    Public log_pendientes As New System.Text.StringBuilder
    ''' <summary>
    ''' lockObject guards the check-and-start of the response task and of the rejected-documents
    ''' task; lockObject2 guards only the send task, so a send and a response check can start in the
    ''' same tick.
    ''' </summary>
    Private lockObject As New Object()
    Private lockObject2 As New Object()
    ''' <summary>
    ''' Each field holds the last task its callback started. A new task starts only when the stored
    ''' one is Nothing or completed, so each callback has at most one run in flight.
    ''' </summary>
    Private runningTask_PR, runningTask_PE, runningTask_R As Task

    ''' <summary>
    ''' boolConsultaAutomatica is the requested mode, flipped by the button; boolEnEjecucion is the
    ''' mode the thread-pool timers were last set up for, and Timer1_Tick acts whenever the two
    ''' differ.
    ''' </summary>
    Public boolConsultaAutomatica, boolEnEjecucion As Boolean
    Dim tipobase As Evdevia.Utils.TipoBase

#Region "Inicio FE"
    Sub New(_IntegradoElrivo As Boolean, Optional _ConsultaAutomatica As Boolean = False)
        InitializeComponent()
        notificador = NotifyIcon1
        boolConsultaAutomatica = _ConsultaAutomatica
        ' Starts boolEnEjecucion opposite to the requested mode so the first Timer1 tick always
        ' sees a difference: with automatic mode on it creates the timers, and with it off it
        ' finds timerPE still Nothing and stops nothing.
        boolEnEjecucion = If(_ConsultaAutomatica = True, False, True)

        ' The base type is read once here and decides, for the life of the form, which query
        ' variant the scheduled tasks use.
        tipobase = Evdevia.Utils.GetTipoBase(Ws.ApiCliente.ReadJsonConfig_TipoBase.ToLower)
        funcion = New Funcion.Funcion

    End Sub

    Private Sub FacturacionElectronica_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Replaces the Procesos created by the field initializer; the scheduled tasks use
        ' whichever instance is stored here.
        procesos = New Procesos()
        ' Timer1 raises Tick on the UI thread and is what turns automatic mode on and off, through
        ' Timer1_Tick.
        Timer1.Start()
        CambiarTextoBoton()

        Dim assembly As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        ' Obtener la información de la versión
        Dim version As System.Version = assembly.GetName().Version
        ' Mostrar la versión en una etiqueta (Label)
        Label2.Text = "Versión: " & version.ToString
    End Sub
    Public Sub InstanciarTimerPrPe()
        ' A due time of 0 makes both callbacks fire at once and then every configured period in
        ' milliseconds; Int32.Parse throws if the configured value is not an integer.
        timerPR = New System.Threading.Timer(AddressOf TimerCallbackResp, Nothing, 0, System.Int32.Parse(Evdevia.Utils.ReadJsonConfig_periodo))
        timerPE = New System.Threading.Timer(AddressOf TimerCallbackEnv, Nothing, 0, System.Int32.Parse(Evdevia.Utils.ReadJsonConfig_periodo))
    End Sub
    Public Sub FrenarTimerPrPe()
        ' Disposing stops further callbacks but does not cancel a task already running; a later
        ' InstanciarTimerPrPe simply replaces both fields.
        timerPR.Dispose()
        timerPE.Dispose()
    End Sub
#End Region

    ''' <summary>
    ''' If an MDI child with the same Name is already open, the new instance is disposed and the
    ''' existing child is focused; otherwise the window is shown modally and disposed once the user
    ''' closes it.
    ''' </summary>
    Public Sub AbreForm(ByVal formulario As Form)
        For Each mc As Form In Me.MdiChildren
            If mc.Name Is formulario.Name Then
                formulario.Dispose()
                mc.Focus()
                Exit Sub
            End If
        Next

        formulario.ShowDialog()
        formulario.Dispose()
        Me.Refresh()
    End Sub

#Region "Temporizadores"
    Private Sub TimerCallbackResp(state As Object)
        If boolConsultaAutomatica Then
            ' TryEnter does not wait, so a tick that finds the lock held is skipped rather than
            ' queued.
            If Monitor.TryEnter(lockObject) Then
                Try
                    If runningTask_PR Is Nothing OrElse runningTask_PR.IsCompleted Then
                        ' Task.Run given an async function returns a task that finishes only when
                        ' the whole async run ends, so IsCompleted on a later tick reflects the
                        ' real end of the previous query.
                        runningTask_PR = Task.Run(AddressOf ConsultarPendientesDeRespuestas)
                    Else
                        ' La tarea anterior aún está en progreso, por lo que no queremos iniciar una nueva tarea todavía
                    End If
                Finally
                    Monitor.Exit(lockObject)
                End Try
            End If
        End If
    End Sub

    Private Sub TimerCallbackEnv(state As Object)
        If boolConsultaAutomatica Then
            If Monitor.TryEnter(lockObject2) Then
                Try
                    If runningTask_PE Is Nothing OrElse runningTask_PE.IsCompleted Then
                        runningTask_PE = Task.Run(AddressOf ConsultarPendientesDeEnvio)
                    Else
                        ' La tarea anterior aún está en progreso, por lo que no queremos iniciar una nueva tarea todavía
                    End If
                Finally
                    Monitor.Exit(lockObject2)
                End Try
            End If
        End If
    End Sub

    Private Sub TimerCallbackRec(state As Object)
        If boolConsultaAutomatica Then
            ' Shares lockObject with TimerCallbackResp, so one of the two may skip a tick while
            ' the other holds the lock, but each keeps its own task.
            If Monitor.TryEnter(lockObject) Then
                Try
                    If runningTask_R Is Nothing OrElse runningTask_R.IsCompleted Then
                        runningTask_R = Task.Run(AddressOf ConsultarRechazados)
                    Else
                        ' La tarea anterior aún está en progreso, por lo que no queremos iniciar una nueva tarea todavía
                    End If
                Finally
                    Monitor.Exit(lockObject)
                End Try
            End If
        End If
    End Sub
    Private Sub ActualizarRichTextBox(mensaje As String)
        ' Calls from pool threads are forwarded with Invoke, which waits until the UI thread has
        ' appended the text, so log lines keep the order in which rows are processed.
        If log_consultas.InvokeRequired Then
            log_consultas.Invoke(New Action(Of String)(AddressOf ActualizarRichTextBox), mensaje)
        Else
            log_consultas.AppendText(mensaje)
        End If
    End Sub
#End Region

    Private Sub ConsultarRechazados()
        ' Reuses the form's send loop with a filter fragment that selects rows whose result
        ' description contains 'Rechazado', so those documents are posted again.
        ConsultaPendientesDeEnvioAsync(Evdevia.Consultas.GetPendientesDeEnvio(" DESCRIPCION_RESULTADO like '%Rechazado%' "))

    End Sub
    Private Sub CambiarTextoBoton()
        If boolConsultaAutomatica Then
            btn_consultaAutomatica.Text = "Detener"
        Else
            btn_consultaAutomatica.Text = "Iniciar"
        End If
    End Sub

    Private Shared notificador As NotifyIcon
    ''' <summary>
    ''' Depends on notificador, which the constructor sets, so an instance of this form must exist
    ''' first; the balloon is requested for 3000 ms.
    ''' </summary>
    Public Shared Sub Notificar(msg As String)
        notificador.ShowBalloonTip(3000, "Dalnolix", msg, ToolTipIcon.Info)
    End Sub


    Private Sub ConsultarComprobantesPendientesDeRespuestaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ConsultarComprobantesPendientesDeRespuestaToolStripMenuItem.Click
        Dim ff As New PendientesDeRespuesta
        AbreForm(ff)
    End Sub

    Private Sub ConsultarRUCToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ConsultarRUCToolStripMenuItem.Click

    End Sub

    Private Sub ToolStripButton1_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub CancelacionToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CancelacionToolStripMenuItem.Click
        Dim frm As New CancelacionDeComprobantes
        AbreForm(frm)
    End Sub

    Private Sub InutilizaciónDeRangoDeComprobantesToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles InutilizaciónDeRangoDeComprobantesToolStripMenuItem1.Click
        Dim frm As New InutilizacionDeComprobantes_sinFiltros
        AbreForm(frm)
    End Sub

    Private Sub AccesoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AccesoToolStripMenuItem.Click
        Dim frm As New ConfigurarAcceso
        AbreForm(frm)
    End Sub

    Private Sub btn_consultaAutomatica_Click(sender As Object, e As EventArgs) Handles btn_consultaAutomatica.Click
        ' Only flips the requested mode; Timer1_Tick starts or stops the thread-pool timers on its
        ' next tick.
        boolConsultaAutomatica = Not boolConsultaAutomatica
        CambiarTextoBoton()

    End Sub

    Private Sub btn_limpiarLog_Click(sender As Object, e As EventArgs) Handles btn_limpiarLog.Click
        Dim result As DialogResult = MessageBox.Show("Desea eliminar el registro de envios?", "Dalnolix", MessageBoxButtons.YesNo)

        ' The log is cleared only on Yes; any other answer leaves it as it is.
        If result = DialogResult.Yes Then
            log_consultas.Text = ""
        Else

        End If
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        ' Acts only when the requested and running modes differ, so repeated ticks in the same
        ' mode do nothing.
        If boolEnEjecucion <> boolConsultaAutomatica Then
            boolEnEjecucion = boolConsultaAutomatica

            If boolConsultaAutomatica = False Then
                ' timerPE is Nothing if the timers were never created, for example when automatic
                ' mode has been off since startup, and then nothing is disposed.
                If timerPE IsNot Nothing Then
                    FrenarTimerPrPe()
                End If
            Else
                InstanciarTimerPrPe()
            End If
        End If

    End Sub

    Public Async Function ConsultaPendientesDeRespuestaAsync(pendientes As DataTable) As Task
        Dim sb As New System.Text.StringBuilder
        ' A Nothing or empty table ends the call without logging anything.
        If pendientes IsNot Nothing AndAlso pendientes.Rows.Count > 0 Then
            For Each row In pendientes.Rows
                Dim api As New Ws.ApiCliente
                Dim respuesta As String
                Try
                    ' The route is the base path plus the row's TIPOMOVIMIENTO. A row with
                    ' TIPOMOVIMIENTO 'X' and CODIGO 7 is queried at api/Consultas/ConsultarX with
                    ' code 7 and logged under 'Consulta de Respuesta: X - 7'.
                    respuesta = Await Procesos.GetResponseMessageAsync(Await api.Get_ConsultasAsync("api/Consultas/Consultar" + row("TIPOMOVIMIENTO"), row("CODIGO"), 100), Evdevia.Utils.ResponseTypes.ConsultasResponse)
                Catch ex As Exception
                    ' A failure on one row logs the exception message as that row's response, and
                    ' the loop moves on to the next row.
                    respuesta = ex.Message
                End Try
                sb.Append(vbNewLine & "Consulta de Respuesta: " & row("TIPOMOVIMIENTO") & " - " & row("CODIGO") & vbNewLine)
                sb.Append(respuesta)
                ActualizarRichTextBox(sb.ToString)
                ' Cleared after each row so every log append carries only that row's header and
                ' response.
                sb.Clear()
            Next
        End If
    End Function

    Public Async Function ConsultaPendientesDeEnvioAsync(pendientes As DataTable) As Task
        Dim sb As New System.Text.StringBuilder
        If pendientes IsNot Nothing AndAlso pendientes.Rows.Count > 0 Then
            For Each row In pendientes.Rows
                Dim api As New Ws.ApiCliente
                Dim respuesta As String
                Try
                    ' Posts to api/EnvioDE/Procesar plus TIPOMOVIMIENTO and awaits each row before
                    ' the next, so rows are sent one at a time in table order.
                    respuesta = Await Procesos.GetResponseMessageAsync(Await api.Post_EnvioDEAsync("api/EnvioDE/Procesar" + row("TIPOMOVIMIENTO"), row("CODIGO"), 100, 60), Evdevia.Utils.ResponseTypes.EnvioDeResponse)
                Catch ex As Exception
                    respuesta = ex.Message
                End Try
                sb.Append(vbNewLine & "EnvioDE: " & row("TIPOMOVIMIENTO") & " - " & row("CODIGO") & vbNewLine)
                sb.Append(respuesta)
                ActualizarRichTextBox(sb.ToString)
                sb.Clear()
            Next
        End If
    End Function

    Private Async Function ConsultarPendientesDeRespuestas() As Task
        ' Wraps ActualizarRichTextBox so Procesos can write to the log from a pool thread without
        ' touching the control directly.
        Dim actualizar As Action(Of String) = Sub(mensaje) ActualizarRichTextBox(mensaje)
        ' Only SqlServer and Oracle are handled; for any other base type the task finishes at once
        ' without querying.
        If tipobase = Evdevia.Utils.TipoBase.SqlServer Then
            Await procesos.ConsultaPendientesDeRespuestaAsync(Evdevia.Consultas.GetPendientesDeRespuesta(""), actualizar)
        ElseIf tipobase = Evdevia.Utils.TipoBase.Oracle Then
            Await procesos.ConsultaPendientesDeRespuestaAsync(Evdevia.Consultas.GetPendientesDeRespuesta_OR(""), actualizar)
        End If
    End Function

    Private Async Function ConsultarPendientesDeEnvio() As Task
        Dim actualizar As Action(Of String) = Sub(mensaje) ActualizarRichTextBox(mensaje)
        ' Picks the pending-send query by the same base type as ConsultarPendientesDeRespuestas,
        ' so both scheduled tasks read from the same kind of database.
        If tipobase = Evdevia.Utils.TipoBase.SqlServer Then
            Await procesos.ConsultaPendientesDeEnvioAsync(Evdevia.Consultas.GetPendientesDeEnvio(""), actualizar)
        ElseIf tipobase = Evdevia.Utils.TipoBase.Oracle Then
            Await procesos.ConsultaPendientesDeEnvioAsync(Evdevia.Consultas.GetPendientesDeEnvio_OR(""), actualizar)
        End If
    End Function


End Class
