' Holds the shared enums and data classes for document kinds, response kinds and database kinds,
' plus shared helpers that read JSON settings and hash text. Each ReadJsonConfig_ function calls
' ReadAppSettings, which reads and deserializes appsettings.json from the current directory on
' every call. Edits to the file are therefore seen on the next call, but each call repeats the
' file read. GetTipoBase turns the configured database string into the TipoBase enum, and HashText
' returns a hex SHA-256 digest.
Imports System
Imports System.IO
Imports System.Text.Json
Imports System.Data
Imports System.Security.Cryptography
Imports System.Text

Public Class Utils

    ''' <summary>
    ''' The same names have different numbers here and in Documentos_id, for example NotaCredito is
    ''' 1 here and 5 there, so convert integers only through the enum they came from.
    ''' </summary>
    Public Enum Documentos
        Factura = 0
        NotaCredito = 1
        NotaRemision = 2
    End Enum
    Public Enum Documentos_id
        Factura = 1
        FacturaElectronicaDeExportacion = 2
        FacturaElectronicaDeImportacion = 3
        AutofacturaElectronica = 4
        NotaCredito = 5
        NotaDedito = 6
        NotaRemision = 7
        ComprobanteDeRetencionElectronico = 8
    End Enum
    Public Enum ResponseTypes
        CancelacionResponse = 0
        ConsultasResponse = 1
        ConsultasResponse_estado = 2
        EnvioDeResponse = 3
        EnvioDeResponse_estado = 4
        InutilizacionResponse = 5

    End Enum

    Public Class parametros
        Public Nivel As Integer
        Public CodUsurio As Integer
        Public CodEmpresa As Integer
        Public CodSucursal As Integer
        Public Usuario As String
        Public Empresa As String
        Public Sucursal As String

        Public CodBuscar As String
        Public CodBuscarCuenta As Long
        Public NumBuscarCuenta As Long
        Public NumBuscar As String

        Public TotalImporte As Decimal
        Public TotalImpuesto As Decimal
        Public TotalGrabada As Decimal
        Public MagicIVATable As DataTable
        Public CodigoBuscar As String
        Public NumeroBuscar As String
        Public DescripcionBuscar As String
        Public Campo1 As String
        Public Campo2 As String
        Public Campo3 As String
        Public Campo4 As String
    End Class
    Public Enum TipoBase
        SqlServer = 0
        Oracle = 1
    End Enum
    Public Class MovimientosPorTipo
        Public TipoMovimiento As String
        Public Codigo As String

        Public Sub New(_TipoMovimiento As String, _Codigo As String)
            Me.TipoMovimiento = _TipoMovimiento
            Me.Codigo = _Codigo
        End Sub
    End Class
    ''' <summary>
    ''' Filled by System.Text.Json with its default case-sensitive matching, so the JSON keys must
    ''' be spelled exactly like these properties. Periodo stays a string here and is converted only
    ''' in ReadJsonConfig_Frecuencia.
    ''' </summary>
    Public Class ApiSettings
        Public Property BaseUrl As String
        Public Property Periodo As String
        Public Property TipoBase As String
        Public Property ConnectionString As String
    End Class

    Public Class extras
        Public Property varios As varios
    End Class
    ''' <summary>
    ''' Filled from the "varios" object inside extras.json by ReadExtras.
    ''' </summary>
    Public Class varios
        Public Property u As String
        Public Property pw As String

    End Class
    Public Class AppSettings
        Public Property ApiSettings As ApiSettings
    End Class
    ''' <summary>
    ''' A missing file throws FileNotFoundException and malformed JSON throws JsonException. A file
    ''' that holds only null gives Nothing, and the callers below then fail when they read
    ''' ApiSettings.
    ''' </summary>
    Public Shared Function ReadAppSettings() As AppSettings
        Dim json As String = File.ReadAllText("appsettings.json")
        Dim appSettings As AppSettings = JsonSerializer.Deserialize(Of AppSettings)(json)
        Return appSettings
    End Function
    Public Shared Function ReadJsonConfig_periodo() As String
        Dim appSettings As AppSettings = ReadAppSettings()
        Return appSettings.ApiSettings.Periodo
    End Function
    Public Shared Function ReadJsonConfig_TipoBase() As String
        Dim appSettings As AppSettings = ReadAppSettings()
        Return appSettings.ApiSettings.TipoBase
    End Function
    Public Shared Function ReadJsonConfig_ConnectionString() As String
        Dim appSettings As AppSettings = ReadAppSettings()
        Return appSettings.ApiSettings.ConnectionString
    End Function
    ''' <summary>
    ''' CInt parses the string, so "15" gives 15, while "2.5" is rounded to even and gives 2. Text
    ''' that is not numeric throws InvalidCastException.
    ''' </summary>
    Public Shared Function ReadJsonConfig_Frecuencia() As Integer
        Dim appSettings As AppSettings = ReadAppSettings()
        Return CInt(appSettings.ApiSettings.Periodo)
    End Function

    Public Shared Function ReadExtras() As extras
        Dim json As String = File.ReadAllText("extras.json")
        Dim extras As extras = JsonSerializer.Deserialize(Of extras)(json)
        Return extras
    End Function
    Public Shared Function GetTipoBase(StrTipoBase As String) As TipoBase
        ' Because of ToLower, "Oracle" and "ORACLE" both map to Oracle. Any other text, including
        ' an empty string, falls back to SqlServer, while Nothing throws.
        Select Case StrTipoBase.ToLower
            Case "sqlserver"
                Return TipoBase.SqlServer
            Case "oracle"
                Return TipoBase.Oracle
            Case Else
                Return TipoBase.SqlServer
        End Select

    End Function

    ''' <summary>
    ''' Encodes the text as UTF-8 before hashing. The 32-byte digest is written as two lowercase hex
    ''' digits per byte, so the result is always 64 characters long. "x2" pads small bytes, so a
    ''' byte of 10 becomes "0a".
    ''' </summary>
    Public Shared Function HashText(ByVal text As String) As String
        Using sha256 As SHA256 = SHA256.Create()
            Dim bytes As Byte() = Encoding.UTF8.GetBytes(text)

            Dim hashBytes As Byte() = sha256.ComputeHash(bytes)

            Dim builder As New StringBuilder()

            For Each byteValue As Byte In hashBytes
                builder.Append(byteValue.ToString("x2"))
            Next

            Return builder.ToString()
        End Using
    End Function

End Class
