' Shows two grids of pending electronic documents, one for documents awaiting a response and one
' for documents awaiting sending, and hands the ticked rows to Procesos for processing. Load reads
' the database kind, binds both combo boxes to the three document types, then fills each grid from
' Consultas, using the SqlServer query or the _OR_ query depending on the database kind. The
' Instanciacion flag is true only during Load, so the checkbox column is added once and combo-box
' changes during setup do not reload anything. Each grid has its own mark-all toggle flag, send
' button and log box, and the two sides share only tipoBase and the Procesos instance.
Imports Ws.ApiCliente
Imports Evdevia
Imports System.Collections.Generic
Imports MetroFramework
Imports Ws


Public Class PendientesDeRespuesta
    ''' <summary>
    ''' Toggle state for the send grid's mark-all button; false means the next click marks every
    ''' row.
    ''' </summary>
    Dim TodoMarcadoEnv As Boolean
    ''' <summary>
    ''' One Procesos instance serves both the response and the send runs.
    ''' </summary>
    Dim procesos As New Procesos()

    Dim TodoMarcadoResp As Boolean
    Sub New()

        InitializeComponent()

    End Sub
    ''' <summary>
    ''' Set once in Load and read on every grid load to choose between the SqlServer queries and the
    ''' _OR_ queries.
    ''' </summary>
    Dim tipoBase As Utils.TipoBase
    ''' <summary>
    ''' Stays true until the end of Load, so the checkbox columns are created only once and
    ''' combo-box SelectedIndexChanged events raised while binding do not trigger refreshes.
    ''' </summary>
    Dim Instanciacion As Boolean = True
    Private Sub PendientesDeRespuesta_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        ' Must run before the grid loads below, because they branch on tipoBase.
        tipoBase = Utils.GetTipoBase(ReadJsonConfig_TipoBase())

        ' Each call builds a new list, so the two combo boxes are not bound to one shared list
        ' object and their selections stay independent.
        cbTipoComprobante_resp.DataSource = CargarCbComprobantes()
        cbTipoComprobante_env.DataSource = CargarCbComprobantes()

        ' The grids are filtered by the combo text, which after binding is the first item,
        ' "Factura".
        Call cargarPendientesDeRespuestas()
        Call cargarPendientesDeEnvio()

        TodoMarcadoResp = False
        TodoMarcadoEnv = False

        ' From here on, changing either combo box reloads its grid through the refresh buttons.
        Instanciacion = False
    End Sub

    Sub cargarPendientesDeRespuestas()
        ' The checkbox column is added before the first DataSource assignment, so it becomes
        ' column 0. FormateoDataGrid, the marking methods and CargarSeleccionados all rely on that
        ' index. Later reloads only rebind the data.
        If Instanciacion Then CargarCheckboxColumn(dgvPendientesRespuesta)
        If tipoBase = Utils.TipoBase.SqlServer Then
            dgvPendientesRespuesta.DataSource = Consultas.GetPendientesDeRespuesta_F(cbTipoComprobante_resp.Text.Trim, "", "")
        Else
            dgvPendientesRespuesta.DataSource = Consultas.GetPendientesDeRespuesta_OR_F(cbTipoComprobante_resp.Text.Trim, "", "")
        End If
        ' Runs after every bind so that the data columns are locked and only the tick box can be
        ' edited.
        ReadOnlyDatagrid(dgvPendientesRespuesta)
        ' The query result must contain the columns TIPOMOVIMIENTO, NUMERO, FECHA and CODIGO,
        ' because FormateoDataGrid looks them up by name.
        FormateoDataGrid(dgvPendientesRespuesta)
    End Sub

    Sub cargarPendientesDeEnvio()
        If Instanciacion Then CargarCheckboxColumn(dgvPendientesEnvio)
        If tipoBase = Utils.TipoBase.SqlServer Then
            dgvPendientesEnvio.DataSource = Consultas.GetPendientesDeEnvio_F(cbTipoComprobante_env.Text.Trim, "", "")
        Else
            dgvPendientesEnvio.DataSource = Consultas.GetPendientesDeEnvio_OR_F(cbTipoComprobante_env.Text.Trim, "", "")
        End If
        ReadOnlyDatagrid(dgvPendientesEnvio)
        FormateoDataGrid(dgvPendientesEnvio)
    End Sub


    ''' <summary>
    ''' Each call returns a new list of the three document types; the chosen text is passed to the
    ''' queries as the type filter.
    ''' </summary>
    Public Function CargarCbComprobantes() As List(Of String)

        Dim listTipoComprobantes As New List(Of String)

        listTipoComprobantes.Add("Factura")
        listTipoComprobantes.Add("NotaCredito")
        listTipoComprobantes.Add("NotaRemision")

        Return listTipoComprobantes

    End Function

    Public Sub FormateoDataGrid(dgv As DataGridView)

        dgv.Columns.Item(0).Width = 30
        dgv.Columns.Item("TIPOMOVIMIENTO").Width = 150
        dgv.Columns.Item("NUMERO").Width = 100
        dgv.Columns.Item("FECHA").Width = 80
        dgv.Columns.Item("CODIGO").Width = 70

    End Sub


    ''' <summary>
    ''' Sets the column 0 tick of every real row to ValorDelCheck and skips the new-row placeholder;
    ''' an empty grid is left untouched.
    ''' </summary>
    Public Sub MarcarTodo(dataGrid As DataGridView, ValorDelCheck As Boolean)

        If dataGrid.Rows.Count > 0 Then
            For Each row As DataGridViewRow In dataGrid.Rows
                If row IsNot Nothing AndAlso Not row.IsNewRow Then
                    ' This late-bound cast only succeeds because column 0 is the checkbox column
                    ' added in CargarCheckboxColumn.
                    Dim checkBoxCell As DataGridViewCheckBoxCell = row.Cells(0)
                    checkBoxCell.Value = ValorDelCheck
                End If
            Next
        End If

    End Sub

    Public Sub ReadOnlyDatagrid(dataGridView As DataGridView)
        For Each column As DataGridViewColumn In dataGridView.Columns
            If Not TypeOf column Is DataGridViewCheckBoxColumn Then
                column.ReadOnly = True
            End If
        Next
    End Sub

    ''' <summary>
    ''' Adds an unbound checkbox column with an empty header; when it is added before binding, it is
    ''' placed ahead of the generated data columns.
    ''' </summary>
    Public Sub CargarCheckboxColumn(dataGridView As DataGridView)
        Dim ch As New DataGridViewCheckBoxColumn
        ch.HeaderText = ""
        Call dataGridView.Columns.Add(ch)
    End Sub

    ''' <summary>
    ''' Builds a four-column table from the ticked rows. Unticked cells hold Nothing, which
    ''' Convert.ToBoolean turns into False, so those rows are skipped. The non-checkbox cells are
    ''' copied in grid order, so a row showing [ticked, "Factura", 12, date, "C1"] becomes
    ''' TipoMovimiento=Factura, Numero=12, Fecha=date, Codigo=C1. A grid with more than four data
    ''' columns would run past the table's columns.
    ''' </summary>
    Public Function CargarSeleccionados(dgv As DataGridView) As DataTable

        Dim DtSeleccionados As New DataTable
        ' MakeTableDT takes the table ByRef and replaces it with a new table named
        ' dtSeleccionados, so the instance created above is discarded.
        MakeTableDT(DtSeleccionados)

        For Each row As DataGridViewRow In dgv.Rows
            If Convert.ToBoolean(row.Cells(0).Value) Then

                Dim NewRowSeleccionados As DataRow = DtSeleccionados.NewRow

                Dim i = 0

                For Each cell As DataGridViewCell In row.Cells
                    If TypeOf cell IsNot DataGridViewCheckBoxCell Then
                        NewRowSeleccionados(i) = (cell.Value)
                        i = i + 1
                    End If
                Next
                DtSeleccionados.Rows.Add(NewRowSeleccionados)
            End If

        Next

        Return DtSeleccionados

    End Function

    ''' <summary>
    ''' The columns are created without a type, so they take the DataColumn default of String. Their
    ''' order must match the grid's data column order.
    ''' </summary>
    Private Sub MakeTableDT(ByRef dt As DataTable)
        dt = New DataTable("dtSeleccionados")

        Dim Col1 As New DataColumn("TipoMovimiento")
        Dim Col2 As New DataColumn("Numero")
        Dim Col3 As New DataColumn("Fecha")
        Dim Col4 As New DataColumn("Codigo")

        dt.Columns.Add(Col1)
        dt.Columns.Add(Col2)
        dt.Columns.Add(Col3)
        dt.Columns.Add(Col4)
    End Sub

    ''' <summary>
    ''' Behaves the same as MarcarTodo; both toggle buttons use this one.
    ''' </summary>
    Public Sub MarcarDesmarcarTodo(dgv As DataGridView, valorDelCheck As Boolean)

        If dgv.Rows.Count > 0 Then
            For Each row As DataGridViewRow In dgv.Rows
                If row IsNot Nothing AndAlso Not row.IsNewRow Then
                    Dim checkBoxCell As DataGridViewCheckBoxCell = row.Cells(0)
                    checkBoxCell.Value = valorDelCheck
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' Reloads the send grid and resets its toggle, so the next mark-all click marks every row. It
    ''' returns no value.
    ''' </summary>
    Public Function RefreshPendientesEnvio()
        Call cargarPendientesDeEnvio()
        TodoMarcadoEnv = False
    End Function

    ''' <summary>
    ''' The button stays disabled while the run is awaited, so a second click cannot start an
    ''' overlapping run on the same selection.
    ''' </summary>
    Private Async Sub btn_Enviar_pend_resp_Click(sender As System.Object, e As System.EventArgs) Handles btn_Enviar_pend_resp.Click
        btn_Enviar_pend_resp.Enabled = False
        Await PendientesRespuestaAsync()
        btn_Enviar_pend_resp.Enabled = True
    End Sub

    ''' <summary>
    ''' TodoMarcadoResp tracks whether the last click marked or unmarked, and the caption shows the
    ''' next action.
    ''' </summary>
    Private Sub btnMarcarTodoPendResp_Click(sender As System.Object, e As System.EventArgs) Handles btnMarcarTodoPendResp.Click

        If Not TodoMarcadoResp Then
            MarcarDesmarcarTodo(dgvPendientesRespuesta, True)
            btnMarcarTodoPendResp.Text = "Desmarcar Todo"
            TodoMarcadoResp = True
        Else
            MarcarDesmarcarTodo(dgvPendientesRespuesta, False)
            btnMarcarTodoPendResp.Text = "Marcar Todo"
            TodoMarcadoResp = False
        End If


    End Sub

    Private Sub btnMarcarTodoPendEnv_Click(sender As System.Object, e As System.EventArgs) Handles btnMarcarTodoPendEnv.Click
        If Not TodoMarcadoEnv Then
            MarcarDesmarcarTodo(dgvPendientesEnvio, True)
            btnMarcarTodoPendEnv.Text = "Desmarcar Todo"
            TodoMarcadoEnv = True
        Else
            MarcarDesmarcarTodo(dgvPendientesEnvio, False)
            btnMarcarTodoPendEnv.Text = "Marcar Todo"
            TodoMarcadoEnv = False
        End If
    End Sub


    ''' <summary>
    ''' The send button is disabled during the await for the same reason as the response button.
    ''' </summary>
    Private Async Sub Enviar_pend_env_Click(sender As Object, e As EventArgs) Handles btn_Enviar_pend_env.Click
        btn_Enviar_pend_env.Enabled = False
        Await EnvioPendientesAsync()
        btn_Enviar_pend_env.Enabled = True
    End Sub

    Private Sub btn_refresh_env_Click(sender As Object, e As EventArgs) Handles btn_refresh_env.Click
        Call cargarPendientesDeEnvio()
    End Sub

    Private Sub btn_refresh_pend_Click(sender As Object, e As EventArgs) Handles btn_refresh_pend.Click
        Call cargarPendientesDeRespuestas()
    End Sub

    Private Sub cbTipoComprobante_env_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbTipoComprobante_env.SelectedIndexChanged

        ' PerformClick reuses the refresh handler; it raises Click only when the button can be
        ' selected.
        If Not Instanciacion Then
            btn_refresh_env.PerformClick()
        End If

    End Sub

    Private Sub cbTipoComprobante_resp_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbTipoComprobante_resp.SelectedIndexChanged

        If Not Instanciacion Then
            btn_refresh_pend.PerformClick()
        End If

    End Sub

    Private Sub txt_fechaDesde_Resp_TextChanged(sender As Object, e As EventArgs) Handles txt_fechaDesde_Resp.TextChanged

    End Sub

    ''' <summary>
    ''' Up and Down walk a focus chain: the refresh button, the from-date box, the to-date box, then
    ''' the send button.
    ''' </summary>
    Private Sub txt_fechaDesde_Resp_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_fechaDesde_Resp.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                btn_refresh_pend.Focus()
            Case Keys.Down
                txt_fechaHasta_Resp.Focus()
        End Select
    End Sub

    Private Sub txt_fechaDesde_Resp_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_fechaDesde_Resp.KeyPress
        ' Enter (character code 13) moves forward in the same chain as the Down key.
        Dim codigoTecla As Short = Asc(e.KeyChar)
        If codigoTecla = 13 Then
            txt_fechaHasta_Resp.Focus()
        End If
    End Sub

    Private Sub txt_fechaHasta_Resp_TextChanged(sender As Object, e As EventArgs) Handles txt_fechaHasta_Resp.TextChanged

    End Sub

    Private Sub txt_fechaHasta_Resp_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_fechaHasta_Resp.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                txt_fechaDesde_Resp.Focus()
            Case Keys.Down
                btn_Enviar_pend_resp.Focus()
        End Select

    End Sub

    Private Sub txt_fechaHasta_Resp_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_fechaHasta_Resp.KeyPress
        Dim codigoTecla As Short = Asc(e.KeyChar)
        If codigoTecla = 13 Then
            btn_Enviar_pend_resp.Focus()
        End If
    End Sub

    Private Sub txt_fechaDesde_Env_TextChanged(sender As Object, e As EventArgs) Handles txt_fechaDesde_Env.TextChanged

    End Sub

    Private Sub txt_fechaHasta_Env_TextChanged(sender As Object, e As EventArgs) Handles txt_fechaHasta_Env.TextChanged

    End Sub

    Private Sub txt_fechaDesde_Env_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_fechaDesde_Env.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                btn_refresh_env.Focus()
            Case Keys.Down
                txt_fechaHasta_Env.Focus()
        End Select
    End Sub

    Private Sub txt_fechaDesde_Env_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_fechaDesde_Env.KeyPress
        Dim codigoTecla As Short = Asc(e.KeyChar)
        If codigoTecla = 13 Then
            txt_fechaHasta_Env.Focus()
        End If
    End Sub

    Private Sub txt_fechaHasta_Env_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_fechaHasta_Env.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                txt_fechaDesde_Env.Focus()
            Case Keys.Down
                btn_Enviar_pend_env.Focus()
        End Select
    End Sub

    Private Sub txt_fechaHasta_Env_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_fechaHasta_Env.KeyPress
        Dim codigoTecla As Short = Asc(e.KeyChar)
        If codigoTecla = 13 Then
            btn_Enviar_pend_env.Focus()
        End If
    End Sub

    ''' <summary>
    ''' The callback appends each progress message from Procesos to this grid's log box.
    ''' </summary>
    Async Function PendientesRespuestaAsync() As Task

        Dim actualizarLog As Action(Of String) = Sub(mensaje)
                                                     log_PendientesRespuesta.AppendText(mensaje)
                                                 End Sub
        ' The selection is copied before the await, so ticking or unticking rows during the run
        ' does not change what is processed.
        Dim DtSeleccionados As DataTable = CargarSeleccionados(dgvPendientesRespuesta)
        Await procesos.ConsultaPendientesDeRespuestaAsync(DtSeleccionados, actualizarLog)

    End Function

    ''' <summary>
    ''' Same flow as the response side, but it uses the send grid, its log box and
    ''' ConsultaPendientesDeEnvioAsync.
    ''' </summary>
    Async Function EnvioPendientesAsync() As Task

        Dim actualizarLog As Action(Of String) = Sub(mensaje)
                                                     log_PendientesEnvio.AppendText(mensaje)
                                                 End Sub
        Dim DtSeleccionados As DataTable = CargarSeleccionados(dgvPendientesEnvio)
        Await procesos.ConsultaPendientesDeEnvioAsync(DtSeleccionados, actualizarLog)

    End Function
End Class
