Imports System.Data.SqlClient
Imports Oracle.ManagedDataAccess.Client

Public Class Consultas
    ''' <summary>
    ''' Connection helper for SQL Server, used by the instance methods. It is replaced on each call
    ''' that needs it.
    ''' </summary>
    Dim ser As BD.ABD
    Dim sqlc As SqlConnection
    Dim cmd As SqlCommand
    Dim myTrans As SqlTransaction

    ''' <summary>
    ''' Oracle counterpart of ser, holding the connection helper used by CargarBuscadorGrilla_OR.
    ''' </summary>
    Dim ser_or As BD.ABD_O
    Dim cnn_or As OracleConnection
    Dim or_cmd As OracleCommand
    Dim or_trans As OracleTransaction
    Dim or_da As OracleDataAdapter

    ''' <summary>
    ''' Query text shared by the instance methods; each call overwrites it before use.
    ''' </summary>
    Dim sql As String
    Private cnn As SqlConnection
    ''' <summary>
    ''' Result table of the instance methods, named dtResultado; CargarBuscadorGrilla and its Oracle
    ''' form replace it on every call.
    ''' </summary>
    Private dt As New DataTable("dtResultado")
    Private da As SqlDataAdapter

    Public Function GetComprobantesPorTipo() As DataTable
        ser = New BD.ABD
        cnn = ser.Abrir
        sql = ""
        sql = ""
        Try
            da = New SqlDataAdapter(sql, cnn)
            da.Fill(dt)
            Return dt
        Finally
            cnn.Close()
        End Try
    End Function

    'el Tipo de Documento se extrae del tipo de movimiento, verificando que este marcado como electronico 
    Public Shared Function ConsultarPendientesDeRespuestaPorPeriodo(condiciones As String, codempresa As String, datosTabla As Esquemas.DatosTabla) As DataTable
        ' Builds one row per batch number, with CANT counting how many electronic documents of the
        ' table described by datosTabla were sent in that batch but still have no ESTADOSET. The
        ' connection is opened before the Try, so a failure to connect reaches the caller as an
        ' exception, while a query failure returns Nothing.
        Dim dt As New DataTable
        Dim ser As New BD.ABD
        Dim cnn As New SqlConnection(ser.Conect)
        cnn.Open()
        Dim sql As String = ""

        ' Table and column names come from datosTabla and are spliced into the text; only
        ' @codempresa is a real parameter. condiciones is glued straight after "@codempresa", so
        ' it must begin with a space and a connector, e.g. " AND V.FECHA >= ...". Because the
        ' WHERE clause drops rows whose NUMEROLOTE is null or empty, the 'NO POSEE' default never
        ' reaches the grouping, and each group is a real batch number.
        sql = "with tem as(		
			SELECT '" & datosTabla.nombreTabla & "' AS TIPOMOVIMIENTO,
            " & datosTabla.campoNumero & " AS NUMERO,
            ISNULL(VE.ESTADOSET,'') AS ESTADO,
            ISNULL(VE.CDC,'') AS CDC,
            ISNULL(VE.NUMEROLOTE,'NO POSEE') AS NROLOTE
            --CASE WHEN KUDE is  NULL THEN '' ELSE 'GUARDADO' END AS KUDE
            FROM " & datosTabla.nombreTabla & " V 
			JOIN " & datosTabla.nombreTablaDE & " VE on V." & datosTabla.campoCodigo & " = VE." & datosTabla.campoCodigo & "  
       JOIN TIPOCOMPROBANTE T ON T.CODCOMPROBANTE = V.CODCOMPROBANTE
       WHERE ISNULL(ELECTRONICO,0) = 1 AND 
       ISNULL(VE.NUMEROLOTE,'')<>'' AND VE.ESTADOSET IS NULL /*TARDO EN RESPONDER Y NO SE PUDO CAPTAR LA RESPUESTA*/
" & "And V.CODEMPRESA = @codempresa" & condiciones & "
)SELECT COUNT(*) CANT, NROLOTE FROM tem GROUP BY NROLOTE
"

        Try
            Dim cmd As New SqlCommand(sql, cnn)
            ' AddWithValue infers the parameter type from the .NET string, so the company code is
            ' sent as text and the server converts it for the comparison with V.CODEMPRESA.
            cmd.Parameters.AddWithValue("@codempresa", codempresa)
            Dim da As New SqlDataAdapter(cmd)
            da.Fill(dt)
        Catch ex As Exception
            Console.WriteLine(ex.Message)
            Return Nothing
        Finally
            ' Finally still runs after the Return Nothing in Catch, so the connection is closed on
            ' both the success and the error path.
            cnn.Close()
        End Try

        Return dt
    End Function

    Public Shared Function GetPendientesDeRespuesta(Optional condicion As String = "") As DataTable
        ' Reads the pending-response view on SQL Server. An empty condicion returns every row;
        ' otherwise the text is appended raw after WHERE, so it must be a complete, valid
        ' predicate in SQL Server syntax.
        Dim dt As New DataTable
        Dim ser As New BD.ABD
        Dim cnn As New SqlConnection(ser.Conect)
        cnn.Open()
        Dim sql As String = ""
        ' ISNULL swaps nulls for fixed defaults (empty text, a fixed date string, zero), so
        ' callers get plain values instead of DBNull in every column.
        sql = " SELECT ISNULL(TIPOMOVIMIENTO,'') AS TIPOMOVIMIENTO, ISNULL(NUMERO,'') AS NUMERO, ISNULL(FECHA,'01/01/9999') AS FECHA, ISNULL(CODIGO,0) AS CODIGO FROM VISTA_PENDIENTES_DE_RESPUESTA "
        If condicion <> "" Then
            sql = sql & " WHERE " & condicion
        End If
        Try
            Dim cmd As New SqlCommand(sql, cnn)
            Dim da As New SqlDataAdapter(cmd)
            da.Fill(dt)
        Catch ex As Exception
            Console.WriteLine(ex.Message)
            Return Nothing
        Finally
            cnn.Close()
        End Try
        Return dt
    End Function

    Public Shared Function GetPendientesDeRespuesta_OR(Optional condicion As String = "") As DataTable
        ' Does the same as GetPendientesDeRespuesta but opens the connection through BD.ABD_O and
        ' queries it with the Oracle client classes; the SQL text and the condicion handling are
        ' identical.
        Dim dt As New DataTable
        Dim ser As New BD.ABD_O
        Dim cnn As New OracleConnection(ser.Conect)
        cnn.Open()
        Dim sql As String = ""
        sql = " SELECT ISNULL(TIPOMOVIMIENTO,'') AS TIPOMOVIMIENTO, ISNULL(NUMERO,'') AS NUMERO, ISNULL(FECHA,'01/01/9999') AS FECHA, ISNULL(CODIGO,0) AS CODIGO FROM VISTA_PENDIENTES_DE_RESPUESTA "
        If condicion <> "" Then
            sql = sql & " WHERE " & condicion
        End If
        Try
            Dim cmd As New OracleCommand(sql, cnn)
            Dim da As New OracleDataAdapter(cmd)
            da.Fill(dt)
        Catch ex As Exception
            Console.WriteLine(ex.Message)
            Return Nothing
        Finally
            cnn.Close()
        End Try
        Return dt
    End Function

    Public Shared Function GetPendientesDeRespuesta_F(tipoMov As String, Optional desdeFecha As String = "", Optional hastaFecha As String = "") As DataTable
        ' Filtered read of the pending-response view. Each of the three filters is optional, and
        ' only filters with non-empty values add a clause and a parameter. The dates travel as
        ' strings and are converted by the server when compared with FECHA.
        Dim dt As New DataTable
        Dim ser As New BD.ABD
        Dim cnn As New SqlConnection(ser.Conect)
        cnn.Open()
        Dim sql As String = ""
        ' The base text holds no " WHERE ", so the Contains checks below see a WHERE only when an
        ' earlier filter has added one.
        sql = " SELECT TIPOMOVIMIENTO, NUMERO, FECHA, CODIGO FROM VISTA_PENDIENTES_DE_RESPUESTA " & vbCrLf
        If tipoMov <> "" Then
            ' RTRIM drops trailing spaces from the stored value, so a tipoMov given without
            ' padding still matches.
            sql = sql & " WHERE RTRIM(TIPOMOVIMIENTO) = @tipoMov " & " " & vbCrLf
        End If
        ' Picks WHERE for the first clause and AND for the rest. Example: tipoMov empty and both
        ' dates set; desdeFecha adds " WHERE FECHA >= @desdeFecha", then hastaFecha finds " WHERE
        ' " and adds " AND FECHA <= @hastaFecha".
        If desdeFecha <> "" Then sql = sql & If(sql.Contains(" WHERE "), " AND", " WHERE") & " FECHA >= @desdeFecha"
        If hastaFecha <> "" Then sql = sql & If(sql.Contains(" WHERE "), " AND", " WHERE") & " FECHA <= @hastaFecha"
        Try
            Dim cmd As New SqlCommand(sql, cnn)
            ' Each parameter is added under the same condition as its placeholder, so the command
            ' never carries a parameter the text doesn't use, or lacks one it does.
            If tipoMov <> "" Then cmd.Parameters.AddWithValue("@tipoMov", tipoMov)
            If desdeFecha <> "" Then cmd.Parameters.AddWithValue("@desdeFecha", desdeFecha)
            If hastaFecha <> "" Then cmd.Parameters.AddWithValue("@hastaFecha", hastaFecha)
            Dim da As New SqlDataAdapter(cmd)
            da.Fill(dt)
        Catch ex As Exception
            Console.WriteLine(ex.Message)
            Return Nothing
        Finally
            cnn.Close()
        End Try
        Return dt
    End Function


    Public Shared Function GetPendientesDeRespuesta_OR_F(Optional tipoMov As String = "", Optional desdeFecha As String = "", Optional hastaFecha As String = "") As DataTable
        ' Oracle version of GetPendientesDeRespuesta_F. It uses colon placeholders and the same
        ' WHERE/AND chaining, and all three filters are optional.
        Dim dt As New DataTable
        Dim ser As New BD.ABD_O
        Dim cnn As New OracleConnection(ser.Conect)
        cnn.Open()
        Dim sql As String = ""
        sql = " SELECT TIPOMOVIMIENTO, NUMERO, FECHA, CODIGO FROM VISTA_PENDIENTES_DE_RESPUESTA " & vbCrLf
        If tipoMov <> "" Then
            ' The colon prefix is the Oracle client's placeholder syntax, in place of SQL Server's
            ' @.
            sql = sql & " WHERE RTRIM(TIPOMOVIMIENTO) = :tipoMov " & " " & vbCrLf
        End If
        If desdeFecha <> "" Then sql = sql & If(sql.Contains(" WHERE "), " AND", " WHERE") & " FECHA >= :desdeFecha"
        If hastaFecha <> "" Then sql = sql & If(sql.Contains(" WHERE "), " AND", " WHERE") & " FECHA <= :hastaFecha"
        Try
            Dim cmd As New OracleCommand(sql, cnn)
            ' OracleCommand binds parameters by position unless BindByName is set. These are added
            ' in the same order their placeholders were appended (tipoMov, desdeFecha,
            ' hastaFecha), so the positions line up even when some filters are skipped.
            If tipoMov <> "" Then cmd.Parameters.Add(New OracleParameter("tipoMov", tipoMov))
            If desdeFecha <> "" Then cmd.Parameters.Add(New OracleParameter("desdeFecha", desdeFecha))
            If hastaFecha <> "" Then cmd.Parameters.Add(New OracleParameter("hastaFecha", hastaFecha))
            Dim da As New OracleDataAdapter(cmd)
            da.Fill(dt)
        Catch ex As Exception
            Console.WriteLine(ex.Message)
            Return Nothing
        Finally
            cnn.Close()
        End Try
        Return dt
    End Function

    Public Shared Function GetPendientesDeEnvio(Optional condicion As String = "") As DataTable
        ' Reads the pending-send view on SQL Server. Unlike the pending-response query, no ISNULL
        ' defaults are applied, so null columns come back as DBNull.
        Dim dt As New DataTable
        Dim ser As New BD.ABD
        Dim cnn As New SqlConnection(ser.Conect)
        cnn.Open()
        Dim sql As String = ""
        sql = " SELECT TIPOMOVIMIENTO, NUMERO, FECHA, CODIGO  FROM VISTA_PENDIENTES_DE_ENVIO "
        ' condicion is inserted as raw SQL after WHERE; an empty string means no filtering.
        If condicion <> "" Then
            sql = sql & " WHERE " & condicion
        End If
        Try
            Dim cmd As New SqlCommand(sql, cnn)
            Dim da As New SqlDataAdapter(cmd)
            da.Fill(dt)
        Catch ex As Exception
            Console.WriteLine(ex.Message)
            Return Nothing
        Finally
            cnn.Close()
        End Try
        Return dt
    End Function

    Public Shared Function GetPendientesDeEnvio_OR(Optional condicion As String = "") As DataTable
        ' Oracle counterpart of GetPendientesDeEnvio; the same raw condicion rule applies.
        Dim dt As New DataTable
        Dim ser As New BD.ABD_O
        Dim cnn As New OracleConnection(ser.Conect)
        cnn.Open()
        Dim sql As String = ""
        sql = " SELECT TIPOMOVIMIENTO, NUMERO, FECHA, CODIGO  FROM VISTA_PENDIENTES_DE_ENVIO "
        If condicion <> "" Then
            sql = sql & " WHERE " & condicion
        End If
        Try
            Dim cmd As New OracleCommand(sql, cnn)
            Dim da As New OracleDataAdapter(cmd)
            da.Fill(dt)
        Catch ex As Exception
            Console.WriteLine(ex.Message)
            Return Nothing
        Finally
            cnn.Close()
        End Try
        Return dt
    End Function

    Public Shared Function GetPendientesDeEnvio_F(Optional tipoMov As String = "", Optional desdeFecha As String = "", Optional hastaFecha As String = "") As DataTable
        ' Filtered read of the pending-send view for SQL Server. It follows the same
        ' optional-filter and WHERE/AND chaining rules as GetPendientesDeRespuesta_F, but here
        ' tipoMov is optional too.
        Dim dt As New DataTable
        Dim ser As New BD.ABD
        Dim cnn As New SqlConnection(ser.Conect)
        cnn.Open()
        Dim sql As String = ""
        sql = " SELECT TIPOMOVIMIENTO, NUMERO, FECHA, CODIGO  FROM VISTA_PENDIENTES_DE_ENVIO " & vbCrLf
        If tipoMov <> "" Then
            sql = sql & " WHERE RTRIM(TIPOMOVIMIENTO) = @tipoMov " & " " & vbCrLf
        End If
        If desdeFecha <> "" Then sql = sql & If(sql.Contains(" WHERE "), " AND", " WHERE") & " FECHA >= @desdeFecha"
        If hastaFecha <> "" Then sql = sql & If(sql.Contains(" WHERE "), " AND", " WHERE") & " FECHA <= @hastaFecha"
        Try
            Dim cmd As New SqlCommand(sql, cnn)
            If tipoMov <> "" Then cmd.Parameters.AddWithValue("@tipoMov", tipoMov)
            If desdeFecha <> "" Then cmd.Parameters.AddWithValue("@desdeFecha", desdeFecha)
            If hastaFecha <> "" Then cmd.Parameters.AddWithValue("@hastaFecha", hastaFecha)
            Dim da As New SqlDataAdapter(cmd)
            da.Fill(dt)
        Catch ex As Exception
            Console.WriteLine(ex.Message)
            Return Nothing
        Finally
            cnn.Close()
        End Try
        Return dt
    End Function

    Public Shared Function GetPendientesDeEnvio_OR_F(Optional tipoMov As String = "", Optional desdeFecha As String = "", Optional hastaFecha As String = "") As DataTable
        ' Oracle form of GetPendientesDeEnvio_F. Parameters are added in placeholder order, which
        ' keeps positional binding correct.
        Dim dt As New DataTable
        Dim ser As New BD.ABD_O
        Dim cnn As New OracleConnection(ser.Conect)
        cnn.Open()
        Dim sql As String = ""
        sql = " SELECT TIPOMOVIMIENTO, NUMERO, FECHA, CODIGO  FROM VISTA_PENDIENTES_DE_ENVIO " & vbCrLf
        If tipoMov <> "" Then
            sql = sql & " WHERE RTRIM(TIPOMOVIMIENTO) = :tipoMov " & " " & vbCrLf
        End If
        If desdeFecha <> "" Then sql = sql & If(sql.Contains(" WHERE "), " AND", " WHERE") & " FECHA >= :desdeFecha"
        If hastaFecha <> "" Then sql = sql & If(sql.Contains(" WHERE "), " AND", " WHERE") & " FECHA <= :hastaFecha"
        Try
            Dim cmd As New OracleCommand(sql, cnn)
            If tipoMov <> "" Then cmd.Parameters.Add(New OracleParameter("tipoMov", tipoMov))
            If desdeFecha <> "" Then cmd.Parameters.Add(New OracleParameter("desdeFecha", desdeFecha))
            If hastaFecha <> "" Then cmd.Parameters.Add(New OracleParameter("hastaFecha", hastaFecha))
            Dim da As New OracleDataAdapter(cmd)
            da.Fill(dt)
        Catch ex As Exception
            Console.WriteLine(ex.Message)
            Return Nothing
        Finally
            cnn.Close()
        End Try
        Return dt
    End Function

    ''' <summary>
    ''' Builds a search-grid query from caller-supplied table and column expressions. CODIGO,
    ''' NUMCODIGO and DESCRIPCION are always selected, and CAMPO1 to CAMPO4 only when given. On
    ''' error, the exception text is shown in a message box and an empty table is returned.
    ''' </summary>
    Public Function CargarBuscadorGrilla(nombre_tabla As String,
                                       nombre_codigo As String,
                                       nombre_numcodigo As String,
                                       nombre_descripcion As String,
                                       EmpCodigo As String,
                                       Orden As Integer,
                                       Optional sentencia_where As String = "",
                                       Optional groupby As String = "",
                                       Optional having As String = "",
                                       Optional ordenby As String = "",
                                       Optional Campo1 As String = "",
                                       Optional Campo2 As String = "",
                                       Optional Campo3 As String = "",
                                       Optional Campo4 As String = "") As DataTable
        ' A fresh DataTable is assigned on each call, so rows from an earlier search in the shared
        ' dt field never carry over.
        dt = New DataTable("dtResultado")
        Try
            dt.Rows.Clear()
            ser = New BD.ABD
            cnn = ser.Abrir
            sql = ""
            ' Every name and expression is concatenated into the SQL as given. They must therefore
            ' be valid SQL Server expressions, and they may include functions or aliases.
            sql = "SELECT " & nombre_codigo & " AS CODIGO, " & nombre_numcodigo & " AS NUMCODIGO, " & " RTRIM(" & nombre_descripcion & ") AS DESCRIPCION"

            ' Each extra column is trimmed before use, so an argument of only spaces counts as
            ' absent.
            If Campo1.Trim() <> "" Then
                sql = sql & ", " & Campo1.Trim() & " AS CAMPO1 "
            End If

            If Campo2.Trim() <> "" Then
                sql = sql & ", " & Campo2.Trim() & " AS CAMPO2 "
            End If
            If Campo3.Trim() <> "" Then
                sql = sql & ", " & Campo3.Trim() & " AS CAMPO3 "
            End If
            If Campo4.Trim() <> "" Then
                sql = sql & ", " & Campo4.Trim() & " AS CAMPO4 "
            End If

            sql = sql & " FROM " & nombre_tabla & " "
            ' With no custom filter, the rows are limited to the company EmpCodigo. EmpCodigo is
            ' inserted unquoted, so it must be numeric text.
            If sentencia_where.Trim() = "" Then
                sql = sql & " WHERE CODEMPRESA =" & EmpCodigo & " "
            Else
                ' The custom filter must end where EmpCodigo completes it. Example:
                ' sentencia_where "ACTIVO = 1 AND CODEMPRESA =" with EmpCodigo "3" gives " WHERE
                ' ACTIVO = 1 AND CODEMPRESA = 3 ".
                sql = sql & " WHERE " & sentencia_where & " " & EmpCodigo & " "
            End If

            If groupby.Trim() <> "" Then
                sql = sql & " GROUP BY " & groupby
            End If

            If having.Trim() <> "" Then
                sql = sql & " HAVING " & having
            End If
            ' Orden picks the sort column by its output alias: 0 NUMCODIGO, 1 DESCRIPCION, 2 to 5
            ' CAMPO1 to CAMPO4. Any other value adds no ORDER BY. Values 2 to 5 need the matching
            ' CampoN to be given, since the alias exists only then.
            Select Case Orden
                Case 0
                    sql = sql & " ORDER BY NUMCODIGO "
                Case 1
                    sql = sql & " ORDER BY DESCRIPCION "
                Case 2
                    sql = sql & " ORDER BY CAMPO1 "
                Case 3
                    sql = sql & " ORDER BY CAMPO2 "
                Case 4
                    sql = sql & " ORDER BY CAMPO3 "
                Case 5
                    sql = sql & " ORDER BY CAMPO4 "
            End Select
            ' The adapter opens nothing itself here. It runs on the connection that ser.Abrir
            ' returned earlier in the Try.
            da = New SqlDataAdapter(sql, cnn)
            da.Fill(dt)
            Return dt
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return New DataTable("dtResultado")
        Finally
            dt.Dispose()
            cnn?.Close()
        End Try
    End Function

    ''' <summary>
    ''' Oracle version of CargarBuscadorGrilla. It builds the same text with the same rules and runs
    ''' it through the Oracle adapter on the connection from BD.ABD_O.Abrir.
    ''' </summary>
    Public Function CargarBuscadorGrilla_OR(nombre_tabla As String,
                                       nombre_codigo As String,
                                       nombre_numcodigo As String,
                                       nombre_descripcion As String,
                                       EmpCodigo As String,
                                       Orden As Integer,
                                       Optional sentencia_where As String = "",
                                       Optional groupby As String = "",
                                       Optional having As String = "",
                                       Optional ordenby As String = "",
                                       Optional Campo1 As String = "",
                                       Optional Campo2 As String = "",
                                       Optional Campo3 As String = "",
                                       Optional Campo4 As String = "") As DataTable
        dt = New DataTable("dtResultado")
        Try
            dt.Rows.Clear()
            ser_or = New BD.ABD_O
            ' The Oracle connection is kept in the instance field cnn_or, so the null-conditional
            ' close in Finally still works if Abrir threw and the field was never set in this
            ' call.
            cnn_or = ser_or.Abrir
            sql = ""
            sql = "SELECT " & nombre_codigo & " AS CODIGO, " & nombre_numcodigo & " AS NUMCODIGO, " & " RTRIM(" & nombre_descripcion & ") AS DESCRIPCION"

            If Campo1.Trim() <> "" Then
                sql = sql & ", " & Campo1.Trim() & " AS CAMPO1 "
            End If

            If Campo2.Trim() <> "" Then
                sql = sql & ", " & Campo2.Trim() & " AS CAMPO2 "
            End If
            If Campo3.Trim() <> "" Then
                sql = sql & ", " & Campo3.Trim() & " AS CAMPO3 "
            End If
            If Campo4.Trim() <> "" Then
                sql = sql & ", " & Campo4.Trim() & " AS CAMPO4 "
            End If

            sql = sql & " FROM " & nombre_tabla & " "
            If sentencia_where.Trim() = "" Then
                sql = sql & " WHERE CODEMPRESA =" & EmpCodigo & " "
            Else
                sql = sql & " WHERE " & sentencia_where & " " & EmpCodigo & " "
            End If

            If groupby.Trim() <> "" Then
                sql = sql & " GROUP BY " & groupby
            End If

            If having.Trim() <> "" Then
                sql = sql & " HAVING " & having
            End If
            Select Case Orden
                Case 0
                    sql = sql & " ORDER BY NUMCODIGO "
                Case 1
                    sql = sql & " ORDER BY DESCRIPCION "
                Case 2
                    sql = sql & " ORDER BY CAMPO1 "
                Case 3
                    sql = sql & " ORDER BY CAMPO2 "
                Case 4
                    sql = sql & " ORDER BY CAMPO3 "
                Case 5
                    sql = sql & " ORDER BY CAMPO4 "
            End Select
            or_da = New OracleDataAdapter(sql, cnn_or)
            or_da.Fill(dt)
            Return dt
        Catch ex As Exception
            MsgBox(ex.ToString)
            Return New DataTable("dtResultado")
        Finally
            dt.Dispose()
            cnn_or?.Close()
        End Try
    End Function


    ''' <summary>
    ''' Chooses the client classes by tipoBase at run time, and works with them through
    ''' IDbConnection and IDbCommand so one code path serves both databases. Errors make the result
    ''' Nothing.
    ''' </summary>
    Public Shared Function GetRechazados(tipoBase As Utils.TipoBase) As DataTable
        Dim dt As New DataTable
        Dim ser
        Dim cnn As IDbConnection = Nothing
        Dim cmd As IDbCommand = Nothing
        Dim da = Nothing
        Dim sql As String = "SELECT * FROM INTEGRADOR_CONFIG WHERE CODEMPRESA = "
        Try
            ' If tipoBase is neither SqlServer nor Oracle, cnn stays Nothing. cnn.Open then
            ' throws, Catch sets dt to Nothing, and that is what the method returns.
            If tipoBase = Utils.TipoBase.SqlServer Then
                ser = New BD.ABD
                cnn = New SqlConnection(ser.Conect)
            ElseIf tipoBase = Utils.TipoBase.Oracle Then
                ser = New BD.ABD_O
                cnn = New OracleConnection(ser.Conect)
            End If
            ' The connection is opened inside the Try here, unlike the single-database methods, so
            ' connection failures also end in a Nothing result.
            cnn.Open()
            ' The command and adapter must come from the same provider as the connection, which is
            ' why tipoBase is tested again.
            If tipoBase = Utils.TipoBase.SqlServer Then
                cmd = New SqlCommand(sql, cnn)
                da = New SqlDataAdapter(cmd)
            ElseIf tipoBase = Utils.TipoBase.Oracle Then
                cmd = New OracleCommand(sql, cnn)
                da = New OracleDataAdapter(cmd)
            End If
            da.Fill(dt)
        Catch ex As Exception
            Console.WriteLine(ex.Message)
            dt = Nothing
        Finally
            ' The state check skips Close when the connection was never opened, e.g. when Open
            ' itself failed.
            If cnn IsNot Nothing Then
                If cnn.State = ConnectionState.Open Then cnn.Close()
            End If
        End Try

        Return dt
    End Function

    ''' <summary>
    ''' Uses the same provider selection and error handling as GetRechazados; tipoComprobante is
    ''' accepted but not read by this code.
    ''' </summary>
    Public Shared Function GetAprobados(tipoBase As Utils.TipoBase, Optional tipoComprobante As String = "") As DataTable
        Dim dt As New DataTable
        Dim ser
        Dim cnn As IDbConnection = Nothing
        Dim cmd As IDbCommand = Nothing
        Dim da = Nothing
        Dim sql As String = "SELECT * FROM INTEGRADOR_CONFIG WHERE CODEMPRESA = "
        Try
            If tipoBase = Utils.TipoBase.SqlServer Then
                ser = New BD.ABD
                cnn = New SqlConnection(ser.Conect)
            ElseIf tipoBase = Utils.TipoBase.Oracle Then
                ser = New BD.ABD_O
                cnn = New OracleConnection(ser.Conect)
            End If
            cnn.Open()
            If tipoBase = Utils.TipoBase.SqlServer Then
                cmd = New SqlCommand(sql, cnn)
                da = New SqlDataAdapter(cmd)
            ElseIf tipoBase = Utils.TipoBase.Oracle Then
                cmd = New OracleCommand(sql, cnn)
                da = New OracleDataAdapter(cmd)
            End If
            da.Fill(dt)
        Catch ex As Exception
            Console.WriteLine(ex.Message)
            dt = Nothing
        Finally
            If cnn IsNot Nothing Then
                If cnn.State = ConnectionState.Open Then cnn.Close()
            End If
        End Try

        Return dt
    End Function

    ''' <summary>
    ''' Returns the INTEGRADOR_CONFIG rows for one company from SQL Server, or Nothing if the query
    ''' fails.
    ''' </summary>
    Public Shared Function GetConfiguracion(codempresa As Int16) As DataTable
        Dim dt As New DataTable
        Dim ser As New BD.ABD
        Dim cnn As New SqlConnection(ser.Conect)
        cnn.Open()
        Dim sql As String = ""
        ' codempresa is an Int16, so the concatenated value is always a plain integer literal,
        ' e.g. 5 gives "... WHERE CODEMPRESA = 5".
        sql = "SELECT * FROM INTEGRADOR_CONFIG WHERE CODEMPRESA = " & codempresa
        Try
            Dim cmd As New SqlCommand(sql, cnn)
            Dim da As New SqlDataAdapter(cmd)
            da.Fill(dt)
        Catch ex As Exception
            Console.WriteLine(ex.Message)
            Return Nothing
        Finally
            cnn.Close()
        End Try
        Return dt
    End Function


End Class
