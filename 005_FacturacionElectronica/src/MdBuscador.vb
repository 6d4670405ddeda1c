''' <summary>
''' Opens a modal grid search over a given table and columns and hands back the row the user picks
''' through public string fields of the module. Buscar_Tabla resets those fields, copies its
''' arguments onto a new BuscadoresGrilla form, shows it, and on OK copies the chosen code, number,
''' description and four extra values from the form's result. Callers read the fields right after
''' the call returns. Module fields are shared, so each new search overwrites the previous
''' selection.
''' </summary>
Module MdBuscador

    ''' <summary>
    ''' Code, number and description of the selected row, filled by Buscar_Tabla.
    ''' </summary>
    Public Campo_clave_tablas As String
    Public Campo_numero_tablas As String
    Public Campo_descripcion_tablas As String


    ''' <summary>
    ''' The four optional extra values of the selected row, taken from the result's Campo1 to
    ''' Campo4.
    ''' </summary>
    Public Campo1_clave As String
    Public Campo2_clave As String
    Public Campo3_clave As String
    Public Campo4_clave As String


#Region "Grilla Anterior"

    Public Sub Buscar_Tabla(tipoBase As Evdevia.Utils.TipoBase, nombre_tabla As String, nombre_campo_descripcion As String, nombre_campo_codigo As String, nombre_campo_numcodigo As String, Optional Titulo_Buscador As String = "", Optional sentencia_where As String = "", Optional group_by As String = "", Optional having As String = "", Optional opCampo1 As String = "", Optional opCampo1Text As String = "", Optional opCampo2 As String = "", Optional opCampo2Text As String = "", Optional opCampo3 As String = "", Optional opCampo3Text As String = "", Optional opCampo4 As String = "", Optional opCampo4Text As String = "", Optional PrimerasPalabras As String = "")
        Dim BuscadoresGrilla As New BuscadoresGrilla
        ' Assigning 0 to these String fields stores the text "0", so after a cancelled search
        ' callers see "0" rather than an empty string.
        Campo_clave_tablas = 0
        Campo_numero_tablas = 0
        Campo_descripcion_tablas = 0

        Campo1_clave = 0
        Campo2_clave = 0
        Campo3_clave = 0
        Campo4_clave = 0

        Dim campo_clave As String = nombre_campo_codigo
        Dim campo_descripcion As String = nombre_campo_descripcion
        Dim campo_numero As String = nombre_campo_numcodigo

        Dim tabla As String = nombre_tabla

        BuscadoresGrilla.Nombretablabus = tabla
        BuscadoresGrilla.Codigobus = campo_clave
        BuscadoresGrilla.Descripcionbus = campo_descripcion
        BuscadoresGrilla.NumCodigoBus = campo_numero
        BuscadoresGrilla.tipoBase = tipoBase
        BuscadoresGrilla.Titulo_Buscador = Titulo_Buscador

        BuscadoresGrilla.sentencia_where = sentencia_where
        BuscadoresGrilla.group_by = group_by
        BuscadoresGrilla.having = having

        BuscadoresGrilla.opCampo1 = opCampo1
        BuscadoresGrilla.opCampo2 = opCampo2
        BuscadoresGrilla.opCampo3 = opCampo3
        BuscadoresGrilla.opCampo4 = opCampo4

        BuscadoresGrilla.opCampo1Text = opCampo1Text
        BuscadoresGrilla.opCampo2Text = opCampo2Text
        BuscadoresGrilla.opCampo3Text = opCampo3Text
        BuscadoresGrilla.opCampo4Text = opCampo4Text

        BuscadoresGrilla.PrimerasPalabras = PrimerasPalabras

        ' ShowDialog blocks until the form closes, so the result below is read only after the user
        ' finishes.
        BuscadoresGrilla.ShowDialog()

        ' Only an OK close copies the selection; any other close keeps the "0" reset values.
        If BuscadoresGrilla.DialogResult = System.Windows.Forms.DialogResult.OK Then
            Dim dt As Evdevia.Utils.parametros
            dt = BuscadoresGrilla.ResultadoBusqueda

            Campo_clave_tablas = dt.CodigoBuscar
            Campo_numero_tablas = dt.NumeroBuscar
            Campo_descripcion_tablas = dt.DescripcionBuscar

            Campo1_clave = dt.Campo1
            Campo2_clave = dt.Campo2
            Campo3_clave = dt.Campo3
            Campo4_clave = dt.Campo4
        End If


        ' A form shown with ShowDialog is not disposed on close, so it is released here.
        BuscadoresGrilla.Dispose()
        BuscadoresGrilla = Nothing

    End Sub

#End Region

End Module
