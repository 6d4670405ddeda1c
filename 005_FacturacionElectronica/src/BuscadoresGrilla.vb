' Lets a user search one database table by typing into a text box and picking a row in a grid,
' then hands back that row's code, number, description and up to four extra fields. Each keystroke
' records the search text and starts Timer1. On a tick, CargarGrillaRegistros builds a LIKE filter
' on the column of the checked option button, runs the query through Evdevia.Consultas and rebinds
' the grid. Arrow keys, mouse clicks and Enter copy the current row into private fields that
' ResultadoBusqueda reads. The settings file beside the assembly is read at construction to pick
' the default search mode, and it is written back on closing.
Imports Fn.Utils
Imports System.Windows.Forms.Keys
Imports System.Xml
''' <summary>
''' Lookup dialog. Callers set the shared Nombretablabus, Codigobus, Descripcionbus and
''' NumCodigoBus, plus the public opCampoN, query fields and tipoBase, before showing it, then read
''' ResultadoBusqueda. DialogResult is OK only when a record was picked.
''' </summary>
Public Class BuscadoresGrilla
    Inherits Form
    ''' <summary>
    ''' Texto creates this table with the name dtResultado, which is the name MakeStyle's table
    ''' style maps to. CargarGrillaRegistros replaces it with each query result. The key handlers
    ''' read its row count, so it must exist before the user types.
    ''' </summary>
    Private dtResultado As DataTable
    Private ds As New DataSet
    ''' <summary>
    ''' SQL fragment rebuilt for each query: the searched column, a LIKE on the typed text, and an
    ''' AND condition.
    ''' </summary>
    Dim Filtro As String
    ''' <summary>
    ''' The only input to the DialogResult that _Closing sets.
    ''' </summary>
    Dim encontrado As Boolean
    Dim Codigo As String
    Dim NumCodigo As String
    Dim Descripcion As String
    Dim Campo1_clave As String
    Dim Campo2_clave As String
    Dim Campo3_clave As String
    Dim Campo4_clave As String
    ''' <summary>
    ''' Set True by a mouse pick. While it is True, a change of the current cell writes the row's
    ''' value into TxtBuscar. Arrow navigation clears it. A keypress keeps it only when the key code
    ''' is 8 or 46 and the grid still holds RegistroTotalCargado rows.
    ''' </summary>
    Dim condicion As Boolean = False
    Public Titulo_Buscador As String = ""
    Public opCampo1 As String = ""
    Public opCampo2 As String = ""
    Public opCampo3 As String = ""
    Public opCampo4 As String = ""
    Public opCampo1Text As String = ""
    Public opCampo2Text As String = ""
    Public opCampo3Text As String = ""
    Public opCampo4Text As String = ""
    ''' <summary>
    ''' If this starts with D or C, it selects description or code mode, and the text from index 2
    ''' on fills the search box. For example, "D ACME" gives description mode and "ACME". Such a
    ''' value needs at least two characters for Substring.
    ''' </summary>
    Public PrimerasPalabras As String = ""
    Private PrimeraLetra As String = ""
    Public sentencia_where As String = ""
    Public group_by As String = ""
    Public having As String = ""
    ''' <summary>
    ''' Oracle routes the query to CargarBuscadorGrilla_OR; any other value uses
    ''' CargarBuscadorGrilla.
    ''' </summary>
    Public tipoBase As Evdevia.Utils.TipoBase
    ' ATRIBUTO ESTATICO PARA CREAR LA SENTENCIA SQL DESDE EL FORMULARIO:
    Public Shared Nombretablabus As String
    ''' <summary>
    ''' These fields are shared, so their values carry over between instances; set them before each
    ''' show.
    ''' </summary>
    Public Shared Codigobus As String
    Public Shared Descripcionbus As String
    Public Shared NumCodigoBus As String
    ''' <summary>
    ''' Written into the BuscarCodigoColor1 and BuscarCodigoColor2 settings when the form closes.
    ''' </summary>
    Private Color1, Color2 As String
    Private CodEmpresa As String

    ''' <summary>
    ''' Row count of the last query. TxtBuscar_KeyPress compares it with the current row count to
    ''' decide whether condicion survives.
    ''' </summary>
    Private RegistroTotalCargado As Long
    Private EsFecha As Boolean
    ''' <summary>
    ''' Set from the BuscarCodigo setting: "2" selects code mode and "1" selects description mode.
    ''' _Load applies them after PrimerasPalabras, so they override its prefix.
    ''' </summary>
    Private selectCodigo, selectDescripcion As Boolean
    ''' <summary>
    ''' Text to search for, built in KeyPress. elementoBuscadoAnt holds the text of the last search
    ''' whose results reached the grid. empezoBusqueda marks a changed text that the timer still has
    ''' to query.
    ''' </summary>
    Private elementoBuscado As String = ""
    Private elementoBuscadoAnt As String = ""
    Private empezoBusqueda As Boolean = False
#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Reads the settings file while the form is being built, so a missing ElriVo.xml or a
        ' missing configuration/Usuario element makes New throw.
        Configuraciones()
    End Sub

#End Region
    ''' <summary>
    ''' Every add element under configuration/Usuario needs both key and value attributes, because
    ''' their .Value is read without a null check. CodEmpresa found here is passed to every query.
    ''' </summary>
    Public Sub Configuraciones()
        Dim ExeAssembly As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly
        Dim appPath As String = IO.Path.GetDirectoryName(ExeAssembly.Location)
        Dim ConfigFile As New IO.FileInfo(appPath & "\ElriVo.xml")

        Dim configDoc As New XmlDocument()
        configDoc.Load(ConfigFile.FullName)
        For Each nodeSearch As XmlNode In configDoc("configuration")("Usuario")
            If nodeSearch.Name = "add" Then
                If nodeSearch.Attributes.GetNamedItem("key").Value = "BuscarCodigo" Then
                    If nodeSearch.Attributes.GetNamedItem("value").Value = "2" Then selectCodigo = True
                    If nodeSearch.Attributes.GetNamedItem("value").Value = "1" Then selectDescripcion = True

                End If
                If nodeSearch.Attributes.GetNamedItem("key").Value = "CodEmpresa" Then CodEmpresa = nodeSearch.Attributes.GetNamedItem("value").Value
            End If
        Next
    End Sub

#Region " Metodos World Class "
    ''' <summary>
    ''' Sets DialogResult from encontrado, then rewrites the settings file. BuscarCodigo is saved as
    ''' "1" for description mode and "2" otherwise, which is the mapping Configuraciones reads, so
    ''' the next dialog opens in the same mode. Code mode and the extra-field modes all save "2".
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        If encontrado Then
            Me.DialogResult = DialogResult.OK
        Else
            Me.DialogResult = DialogResult.Cancel
        End If

        Dim ExeAssembly As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly
        Dim appPath As String = IO.Path.GetDirectoryName(ExeAssembly.Location)
        Dim ConfigFile As New IO.FileInfo(appPath & "\ElriVo.xml")

        Dim configDoc As New XmlDocument()
        configDoc.Load(ConfigFile.FullName)
        For Each nodeSearch As XmlNode In configDoc("configuration")("Usuario")
            If nodeSearch.Name = "add" Then
                If nodeSearch.Attributes.GetNamedItem("key").Value = "BuscarCodigo" Then
                    If Me.opDescripcion.Checked = True Then
                        nodeSearch.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        nodeSearch.Attributes.GetNamedItem("value").Value = "2"
                    End If
                End If
                If nodeSearch.Attributes.GetNamedItem("key").Value = "BuscarCodigoColor1" Then
                    nodeSearch.Attributes.GetNamedItem("value").Value = Color1
                End If
                If nodeSearch.Attributes.GetNamedItem("key").Value = "BuscarCodigoColor2" Then
                    nodeSearch.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' Overwrites the file on every close. A load or save failure propagates out of the Closing
        ' handler.
        configDoc.Save(ConfigFile.FullName)

    End Sub
    ''' <summary>
    ''' Clears encontrado so that _Closing reports Cancel.
    ''' </summary>
    Private Sub _KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Escape Then
            encontrado = False
            Me.Close()
        End If
    End Sub
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Me.Refresh()
    End Sub


#End Region

    Private Sub Limpiar()
        Me.Label2.Text = ""
        Me.dgResultado.DataSource = Nothing
    End Sub

    ''' <summary>
    ''' Sets the captions and shows an extra-field button only when its opCampoN column expression
    ''' is not blank. The label comes from opCampoNText when that is given, otherwise from the
    ''' expression itself, in proper case; "CIUDAD" shows as "Ciudad".
    ''' </summary>
    Private Sub Texto()
        Me.dtResultado = New DataTable("dtResultado")

        Me.opCodigo.Text = "&Codigo"
        Me.opDescripcion.Text = "&Descripción"

        If Me.Titulo_Buscador = String.Empty Then
            Me.Text = Nombretablabus
            Me.dgResultado.CaptionText = Nombretablabus
        Else
            Me.Text = Me.Titulo_Buscador
            Me.dgResultado.CaptionText = Me.Titulo_Buscador
        End If

        'Activar botones
        If Me.opCampo1.Trim <> "" Then
            If Me.opCampo1Text.Trim <> "" Then
                Me.optCampo1.Text = StrConv(Me.opCampo1Text, VbStrConv.ProperCase)
            Else
                Me.optCampo1.Text = StrConv(Me.opCampo1.Trim, VbStrConv.ProperCase)
            End If
            Me.optCampo1.Visible = True
        End If

        If Me.opCampo2.Trim <> "" Then
            If Me.opCampo2Text.Trim <> "" Then
                Me.optCampo2.Text = StrConv(Me.opCampo2Text, VbStrConv.ProperCase)
            Else
                Me.optCampo2.Text = StrConv(Me.opCampo2.Trim, VbStrConv.ProperCase)
            End If

            Me.optCampo2.Visible = True
        End If

        If Me.opCampo3.Trim <> "" Then
            If Me.opCampo3Text.Trim <> "" Then
                Me.optCampo3.Text = StrConv(Me.opCampo3Text, VbStrConv.ProperCase)
            Else
                Me.optCampo3.Text = StrConv(Me.opCampo3.Trim, VbStrConv.ProperCase)
            End If
            Me.optCampo3.Visible = True
        End If

        If Me.opCampo4.Trim <> "" Then
            If Me.opCampo4Text.Trim <> "" Then
                Me.optCampo4.Text = StrConv(Me.opCampo4Text, VbStrConv.ProperCase)
            Else
                Me.optCampo4.Text = StrConv(Me.opCampo4.Trim, VbStrConv.ProperCase)
            End If
            Me.optCampo4.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Checking a button here raises _CheckedChanged, which queries at once with the current
    ''' elementoBuscado. Filling TxtBuscar does not set empezoBusqueda, so the timer does not query
    ''' that text.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Limpiar()

        Texto()
        If Me.PrimerasPalabras <> "" Then
            PrimeraLetra = Me.PrimerasPalabras.Trim.Chars(0)

            If PrimeraLetra.Trim.ToUpper = "D" Then
                Me.opDescripcion.Checked = True
                Me.TxtBuscar.Text = Me.PrimerasPalabras.Substring(2)
            ElseIf PrimeraLetra.Trim.ToUpper = "C" Then
                Me.opCodigo.Checked = True
                Me.TxtBuscar.Text = Me.PrimerasPalabras.Substring(2)
            End If

        End If

        ' Runs after the PrimerasPalabras block, so the saved mode wins over the prefix's mode.
        If selectCodigo Then
            Me.opCodigo.Checked = True
        ElseIf selectDescripcion Then
            Me.opDescripcion.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' The tick queries only when KeyPress has set empezoBusqueda, so a text change made by code
    ''' alone does not re-query.
    ''' </summary>
    Private Sub TxtBuscar_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBuscar.TextChanged
        Timer1.Start()
    End Sub

    Private Sub TxtBuscar_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtBuscar.KeyPress
        Dim Tecla As Short
        Tecla = Asc(e.KeyChar)

        ' The empty Then branch keeps condicion unchanged; every other case clears it.
        If condicion = True And (Tecla = 8 Or Tecla = 46) And dtResultado.Rows.Count = RegistroTotalCargado Then
        Else
            condicion = False
        End If

        If Tecla = 27 Then
            encontrado = False
            Me.Close()
        End If

        If Tecla = 0 Then
            e.Handled = True
        End If
        ' KeyPress fires before the TextBox updates Text, so the new character is appended by
        ' hand: "AB" plus "c" gives "ABC", and a backspace drops the last one: "AB" gives "A".
        elementoBuscado = Me.TxtBuscar.Text.Trim + e.KeyChar.ToString.ToUpper
        elementoBuscado = Replace(elementoBuscado, Chr(8), "") 'borro el back space para que no me genere un like incorrecto.
        If Tecla = 8 And elementoBuscado <> "" Then elementoBuscado = elementoBuscado.Remove(elementoBuscado.Length - 1)
        ' The flag is raised only when the text differs from the last searched text.
        ' CurrentCellChanged and the timer consume it.
        If elementoBuscado <> elementoBuscadoAnt And Not empezoBusqueda Then
            empezoBusqueda = True
        End If


    End Sub


    ''' <summary>
    ''' Up and Down move through the grid while focus stays in the search box, and both wrap. With 5
    ''' rows, Down on index 4 goes to 0, and Up on index 0 goes to 4. Handled stops the caret from
    ''' moving in the text box.
    ''' </summary>
    Private Sub TxtBuscar_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtBuscar.KeyDown
        Select Case e.KeyCode
            Case Down
                If dtResultado.Rows.Count > 0 Then
                    Me.dgResultado.UnSelect(Me.dgResultado.CurrentRowIndex)
                    If Me.dgResultado.CurrentRowIndex = (dtResultado.Rows.Count - 1) Then
                        Me.dgResultado.CurrentRowIndex = 0
                    Else
                        Me.dgResultado.CurrentRowIndex += 1
                    End If
                    condicion = False
                End If
                e.Handled = True
            Case Up
                If dtResultado.Rows.Count > 0 Then
                    Me.dgResultado.UnSelect(Me.dgResultado.CurrentRowIndex)
                    If Me.dgResultado.CurrentRowIndex = 0 Then
                        Me.dgResultado.CurrentRowIndex = dtResultado.Rows.Count - 1
                    Else
                        Me.dgResultado.CurrentRowIndex -= 1
                    End If
                    condicion = False
                End If
                e.Handled = True
        End Select

        ' Enter copies the current row and closes Form.ActiveForm. Column indexes 0 to 6 read
        ' code, number, description and the four extra fields, the same order in which MakeStyle
        ' adds its column styles. An extra field is read only when its opCampoN is set.
        If e.KeyCode = Keys.Enter Then
            If Me.dgResultado.CurrentRowIndex >= 0 Then
                encontrado = True
                Me.Codigo = Me.dgResultado(Me.dgResultado.CurrentRowIndex, 0).ToString.Trim
                Me.NumCodigo = Me.dgResultado(Me.dgResultado.CurrentRowIndex, 1).ToString.Trim
                Me.Descripcion = Me.dgResultado(Me.dgResultado.CurrentRowIndex, 2).ToString.Trim
                If Me.opCampo1.Trim <> "" Then Me.Campo1_clave = Me.dgResultado(Me.dgResultado.CurrentRowIndex, 3).ToString.Trim
                If Me.opCampo2.Trim <> "" Then Me.Campo2_clave = Me.dgResultado(Me.dgResultado.CurrentRowIndex, 4).ToString.Trim
                If Me.opCampo3.Trim <> "" Then Me.Campo3_clave = Me.dgResultado(Me.dgResultado.CurrentRowIndex, 5).ToString.Trim
                If Me.opCampo4.Trim <> "" Then Me.Campo4_clave = Me.dgResultado(Me.dgResultado.CurrentRowIndex, 6).ToString.Trim


                Form.ActiveForm.Close()
            Else
                Form.ActiveForm.Close()
            End If
        End If
    End Sub

    ''' <summary>
    ''' CODIGO is kept at width 0, so it is hidden but still readable at column 0. NUMCODIGO and
    ''' each configured extra field get 150, and DESCRIPCION takes the rest after Acum, which starts
    ''' at 90. For a form 800 wide with two extra fields: Acum = 90 + 150 + 300 = 540, so the
    ''' description is 260 wide.
    ''' </summary>
    Private Sub MakeStyle()
        Dim Dg As New DataGridTableStyle
        Dg.MappingName = "dtResultado"
        Dg.AlternatingBackColor = Color.SkyBlue


        Dg.AllowSorting = False
        Dim Acum As Integer = 90
        Dim CodigoCol As New DataGridTextBoxColumn
        With CodigoCol
            .MappingName = "CODIGO"
            .HeaderText = "Codigo"
            .Width = 0
        End With

        Dim NumCodigoCol As New DataGridTextBoxColumn
        With NumCodigoCol
            .MappingName = "NUMCODIGO"
            .HeaderText = "Codigo"
            .Width = 150
        End With
        Acum += 150

        Dim Campo1Col As New DataGridTextBoxColumn
        With Campo1Col
            .MappingName = "CAMPO1"
            .HeaderText = opCampo1Text
            If Me.opCampo1.Trim <> "" Then
                .Width = 150
                Acum += 150
            Else
                .Width = 0
            End If
        End With

        Dim Campo2Col As New DataGridTextBoxColumn
        With Campo2Col
            .MappingName = "CAMPO2"
            .HeaderText = opCampo2Text
            If Me.opCampo2.Trim <> "" Then
                .Width = 150
                Acum += 150
            Else
                .Width = 0
            End If
        End With

        Dim Campo3Col As New DataGridTextBoxColumn
        With Campo3Col
            .MappingName = "CAMPO3"
            .HeaderText = opCampo3Text
            If Me.opCampo3.Trim <> "" Then
                .Width = 150
                Acum += 150
            Else
                .Width = 0
            End If
        End With

        Dim Campo4Col As New DataGridTextBoxColumn
        With Campo4Col
            .MappingName = "CAMPO4"
            .HeaderText = opCampo4Text
            If Me.opCampo4.Trim <> "" Then
                .Width = 150
                Acum += 150
            Else
                .Width = 0
            End If
        End With

        Dim DescripcionCol As New DataGridTextBoxColumn
        With DescripcionCol
            .MappingName = "DESCRIPCION"
            .HeaderText = "Descripción"
            .Width = Me.Width - Acum
        End With

        ' The add order fixes both the display order and the column indexes used by the row
        ' readers.
        Dg.GridColumnStyles.Add(CodigoCol)
        Dg.GridColumnStyles.Add(NumCodigoCol)
        Dg.GridColumnStyles.Add(DescripcionCol)
        Dg.GridColumnStyles.Add(Campo1Col)
        Dg.GridColumnStyles.Add(Campo2Col)
        Dg.GridColumnStyles.Add(Campo3Col)
        Dg.GridColumnStyles.Add(Campo4Col)
        Dg.SelectionBackColor = Color.YellowGreen
        Dg.PreferredRowHeight = 20
        Me.dgResultado.TableStyles.Clear()
        Me.dgResultado.TableStyles.Add(Dg)
        Me.dgResultado.AllowSorting = False
        Me.dgResultado.ReadOnly = True
    End Sub

    ''' <summary>
    ''' A binding exception is shown in a message box and not rethrown, so the caller continues with
    ''' the old grid state.
    ''' </summary>
    Private Sub Mostrar_datagrid()
        Try
            Me.dgResultado.DataSource = dtResultado
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' Selecting a row marks the pending search as done by moving elementoBuscado into
    ''' elementoBuscadoAnt. When condicion is set, the row's value in the active mode is written to
    ''' TxtBuscar. That starts the timer, but empezoBusqueda is False by then, so no new query runs.
    ''' </summary>
    Private Sub dgResultado_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgResultado.CurrentCellChanged
        Me.dgResultado.Select(Me.dgResultado.CurrentRowIndex)
        If empezoBusqueda Then
            empezoBusqueda = False
            elementoBuscadoAnt = elementoBuscado
        End If
        If condicion Then
            If Me.opCodigo.Checked = True Then
                TxtBuscar.Text = Me.dgResultado(Me.dgResultado.CurrentRowIndex, 1).ToString.Trim
            End If
            If Me.opDescripcion.Checked = True Then
                TxtBuscar.Text = Me.dgResultado(Me.dgResultado.CurrentRowIndex, 2).ToString.Trim
            End If
            If Me.optCampo1.Checked = True Then
                TxtBuscar.Text = Me.dgResultado(Me.dgResultado.CurrentRowIndex, 3).ToString.Trim
            End If
            If Me.optCampo2.Checked = True Then
                TxtBuscar.Text = Me.dgResultado(Me.dgResultado.CurrentRowIndex, 4).ToString.Trim
            End If
            If Me.optCampo3.Checked = True Then
                TxtBuscar.Text = Me.dgResultado(Me.dgResultado.CurrentRowIndex, 5).ToString.Trim
            End If
            If Me.optCampo4.Checked = True Then
                TxtBuscar.Text = Me.dgResultado(Me.dgResultado.CurrentRowIndex, 6).ToString.Trim
            End If
        End If
        Me.Codigo = Me.dgResultado(Me.dgResultado.CurrentRowIndex, 0).ToString.Trim
        Me.NumCodigo = Me.dgResultado(Me.dgResultado.CurrentRowIndex, 1).ToString.Trim
        Me.Descripcion = Me.dgResultado(Me.dgResultado.CurrentRowIndex, 2).ToString.Trim
        If Me.opCampo1.Trim <> "" Then Me.Campo1_clave = Me.dgResultado(Me.dgResultado.CurrentRowIndex, 3).ToString.Trim
        If Me.opCampo2.Trim <> "" Then Me.Campo2_clave = Me.dgResultado(Me.dgResultado.CurrentRowIndex, 4).ToString.Trim
        If Me.opCampo3.Trim <> "" Then Me.Campo3_clave = Me.dgResultado(Me.dgResultado.CurrentRowIndex, 5).ToString.Trim
        If Me.opCampo4.Trim <> "" Then Me.Campo4_clave = Me.dgResultado(Me.dgResultado.CurrentRowIndex, 6).ToString.Trim

        ' Row index 2 of 10 rows shows "3  de 10".
        Me.Label2.Text = (Me.dgResultado.CurrentRowIndex + 1) & "  de " & Me.dtResultado.Rows.Count

        ' ubica el cursor al final del Texto
        TxtBuscar.SelectionStart = TxtBuscar.Text.Trim.Length
        TxtBuscar.Focus()
    End Sub

    ''' <summary>
    ''' A left click on a cell makes it current and clears every row selection except that row. The
    ''' row is copied into the result fields, and condicion is set so that later cell changes keep
    ''' the search box in sync.
    ''' </summary>
    Private Sub dgResultado_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgResultado.MouseUp
        If e.Button = MouseButtons.Right Then Exit Sub

        Dim Point As Point = New Point(e.X, e.Y)
        Dim hti As DataGrid.HitTestInfo
        hti = dgResultado.HitTest(Point)

        If hti.Type = DataGrid.HitTestType.Cell Then
            Me.dgResultado.CurrentCell = New DataGridCell(hti.Row, hti.Column)
            Dim i As Integer
            For i = 0 To Me.dtResultado.Rows.Count - 1
                Me.dgResultado.UnSelect(i)
            Next
            Me.dgResultado.Select(hti.Row)
        End If


        Dim index As Integer = Me.dgResultado.CurrentRowIndex 'indice
        If index >= 0 Then
            Me.Codigo = Me.dgResultado(Me.dgResultado.CurrentRowIndex, 0).ToString.Trim
            Me.NumCodigo = Me.dgResultado(Me.dgResultado.CurrentRowIndex, 1).ToString.Trim
            Me.Descripcion = Me.dgResultado(Me.dgResultado.CurrentRowIndex, 2).ToString.Trim
            If Me.opCampo1.Trim <> "" Then Me.Campo1_clave = Me.dgResultado(Me.dgResultado.CurrentRowIndex, 3).ToString.Trim
            If Me.opCampo2.Trim <> "" Then Me.Campo2_clave = Me.dgResultado(Me.dgResultado.CurrentRowIndex, 4).ToString.Trim
            If Me.opCampo3.Trim <> "" Then Me.Campo3_clave = Me.dgResultado(Me.dgResultado.CurrentRowIndex, 5).ToString.Trim
            If Me.opCampo4.Trim <> "" Then Me.Campo4_clave = Me.dgResultado(Me.dgResultado.CurrentRowIndex, 6).ToString.Trim
        End If

        ' Codigo comes from the hidden column 0, so a row with a blank code does not count as a
        ' pick.
        If Me.Codigo <> "" Then encontrado = True Else encontrado = False
        condicion = True

        If Me.opCodigo.Checked Then
            Me.TxtBuscar.Text = Me.NumCodigo
        End If
        If Me.opDescripcion.Checked Then
            Me.TxtBuscar.Text = Me.Descripcion
        End If
        If Me.optCampo1.Checked Then
            Me.TxtBuscar.Text = Me.Campo1_clave
        End If
        If Me.optCampo2.Checked Then
            Me.TxtBuscar.Text = Me.Campo2_clave
        End If
        If Me.optCampo3.Checked Then
            Me.TxtBuscar.Text = Me.Campo3_clave
        End If
        If Me.optCampo4.Checked Then
            Me.TxtBuscar.Text = Me.Campo4_clave
        End If
        Me.TxtBuscar.Focus()

    End Sub
   
    ''' <summary>
    ''' Closes with whatever encontrado the preceding MouseUp left.
    ''' </summary>
    Private Sub dgResultado_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgResultado.DoubleClick
        Me.Close()
    End Sub


    ''' <summary>
    ''' Returns focus to the search box so typing keeps filtering.
    ''' </summary>
    Private Sub dgResultado_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgResultado.Scroll
        Me.TxtBuscar.Focus()
    End Sub
    ''' <summary>
    ''' Nothing is queried while NumCodigoBus is empty. orden is 0 to 5 for code, description and
    ''' the four extra fields, and it is passed to the query. Quotes are doubled, so elementoBuscado
    ''' "O'B" in description mode with Descripcionbus "NOMBRE" gives "NOMBRE LIKE '%O''B%' ".
    ''' </summary>
    Public Sub CargarGrillaRegistros()
        If NumCodigoBus = "" Then Exit Sub
        Me.Filtro = ""
        Dim orden As Integer
        If opCodigo.Checked = True Then
            Me.Filtro += NumCodigoBus
            orden = 0
        End If
        If opDescripcion.Checked = True Then
            Me.Filtro += Descripcionbus
            orden = 1
        End If
        If optCampo1.Checked = True Then
            Me.Filtro += opCampo1
            orden = 2
        End If
        If optCampo2.Checked = True Then
            Me.Filtro += opCampo2
            orden = 3
        End If
        If optCampo3.Checked = True Then
            Me.Filtro += opCampo3
            orden = 4
        End If
        If optCampo4.Checked = True Then
            Me.Filtro += opCampo4
            orden = 5
        End If
        ' When grouping, MAX and MIN are stripped from the column expression, so "MAX(FECHA)" is
        ' filtered as "(FECHA)". Replace is case-sensitive.
        If Me.group_by <> "" Then Me.Filtro = Me.Filtro.Replace("MAX", "").Replace("MIN", "") 'para ordenar usando funciones agregadas
        Me.Filtro += " LIKE '%" & elementoBuscado.Replace("'", "''") & "%' "

        ' A non-empty sentencia_where is joined with AND in place of the CODEMPRESA condition.
        If Me.sentencia_where = "" Then
            Me.Filtro += " AND CODEMPRESA = "
        Else
            Me.Filtro += " AND " & Me.sentencia_where
        End If
        Dim consultas As New Evdevia.Consultas
        If tipoBase = Evdevia.Utils.TipoBase.Oracle Then
            dtResultado = consultas.CargarBuscadorGrilla_OR(Nombretablabus, Codigobus, NumCodigoBus, Descripcionbus, CodEmpresa, orden, Me.Filtro, group_by, having, "", opCampo1, opCampo2, opCampo3, opCampo4)
        Else
            dtResultado = consultas.CargarBuscadorGrilla(Nombretablabus, Codigobus, NumCodigoBus, Descripcionbus, CodEmpresa, orden, Me.Filtro, group_by, having, "", opCampo1, opCampo2, opCampo3, opCampo4)
        End If
        ' Stored so that KeyPress can tell whether the grid still holds the full result.
        RegistroTotalCargado = dtResultado.Rows.Count
        ' The table is bound first and then styled. MakeStyle clears and re-adds its table style
        ' on every query.
        Mostrar_datagrid()
        MakeStyle()
        ' Selecting row 0 raises CurrentCellChanged, which fills the result fields and clears
        ' empezoBusqueda. An empty result selects nothing.
        If dtResultado.Rows.Count > 0 Then
            Me.dgResultado.CurrentRowIndex = 0
            Me.dgResultado.Select(0)
        End If

        MostrarTotalRegistro()
        Me.dgResultado.Refresh()
        Me.TxtBuscar.Focus()
    End Sub
    Private Sub MostrarTotalRegistro()
        Me.Label2.Text = (Me.dgResultado.CurrentRowIndex + 1) & "  de " & Me.dtResultado.Rows.Count
    End Sub

    ''' <summary>
    ''' Any change of search mode re-queries immediately, without waiting for the timer.
    ''' </summary>
    Private Sub _CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles opCodigo.CheckedChanged, _
    opDescripcion.CheckedChanged, optCampo1.CheckedChanged, _
    optCampo2.CheckedChanged, optCampo3.CheckedChanged, _
    optCampo4.CheckedChanged

        CargarGrillaRegistros()
    End Sub

    ''' <summary>
    ''' Builds a new object on each read from the fields last copied out of the grid. These are
    ''' filled by navigation as well, so they hold the last current row even when DialogResult is
    ''' Cancel. Extra fields stay Nothing unless their opCampoN is set.
    ''' </summary>
    Public ReadOnly Property ResultadoBusqueda() As Evdevia.Utils.parametros
        Get
            ResultadoBusqueda = New Evdevia.Utils.parametros
            ResultadoBusqueda.CodigoBuscar = Me.Codigo
            ResultadoBusqueda.NumeroBuscar = Me.NumCodigo
            ResultadoBusqueda.DescripcionBuscar = Me.Descripcion
            ResultadoBusqueda.Campo1 = Me.Campo1_clave
            ResultadoBusqueda.Campo2 = Me.Campo2_clave
            ResultadoBusqueda.Campo3 = Me.Campo3_clave
            ResultadoBusqueda.Campo4 = Me.Campo4_clave

        End Get
    End Property

    ''' <summary>
    ''' The timer keeps ticking with no effect until KeyPress flags a changed search. It stops after
    ''' one query, and the next keystroke starts it again.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        If empezoBusqueda Then
            CargarGrillaRegistros()
            Timer1.Stop()
        End If
        
    End Sub
End Class
