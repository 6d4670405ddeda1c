Imports System.ComponentModel

Partial Public Class Fecha

    Private strMascara As String
    Private strCadena As String
    Private strSeparador As String
    Private strMensaje As String
    Private utilizaCalendario As Boolean

    ''' <summary>
    ''' Constructor de la clase Fecha
    ''' </summary>
    Public Sub New()

        ' Llamada necesaria para el Diseñador de Windows
        InitializeComponent()

        ' Se van a permitir dígitos, el asterisco, el retroceso y el retorno de carro
        strCadena = "0123456789*" & ControlChars.Back & ControlChars.Cr

        ' El separador de fechas por defecto es la barra
        strSeparador = "/"
        ' "0" means there is nothing to report. Every handler that succeeds resets Mensaje to this
        ' value.
        strMensaje = "0"
        strMascara = ""
        utilizaCalendario = False

        BorderStyle = BorderStyle.FixedSingle

        ' Se limita la entrada a 10 caracteres
        MaxLength = 10

        ' Se dibuja el control
        CrearMascara(strSeparador)

    End Sub

    ''' <summary>
    ''' Método que actualiza el control normalizando los separadores de la fecha
    ''' </summary>
    ''' <remarks>
    ''' Si el dato no es una fecha se restaura la máscara de entrada.
    ''' </remarks>
    Overrides Sub Refresh()
        Dim icont As Integer

        MyBase.Refresh()

        ' Comprobamos si el dato que hay en el control corresponde al formato de fecha
        If IsDate(Me.Text) Then
            ' Si el dato es una fecha ya se puede uno fiar que tiene 
            ' el separador puesto en plan barra 
            For icont = 0 To Len(Me.Text) - 1
                If Not IsNumeric(Me.Text.Substring(icont, 1)) Then
                    If Not (Me.Text.Substring(icont, 1) = strSeparador) Then
                        ' Replace swaps every occurrence of that character at once, so each
                        ' foreign separator is handled on its first hit.
                        Me.Text = Me.Text.Replace(Me.Text.Substring(icont, 1), strSeparador)
                    End If
                End If
            Next
        Else
            ' ResetText is overridden to write the mask, so invalid text shows the blank mask
            ' rather than an empty box.
            Me.ResetText()
        End If

    End Sub

    ''' <summary>
    ''' Método que filtra las pulsaciones que se han realizado en el control
    ''' </summary>
    ''' <param name="sender">Objeto que dispara el evento</param>
    ''' <param name="e">Datos asociados al evento</param>
    ''' <remarks>
    ''' Se filtran los datos admitidos y se realizan las operaciones necesarias
    ''' al pulsar determinadas teclas
    ''' </remarks>
    Private Sub Fecha_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        Dim inttecla As Int16

        inttecla = Asc(e.KeyChar)

        ' Se inicializa el mensaje
        strMensaje = "0"

        ' Si la letra pulsada no está entre las admitidas
        ' no introducimos el carácter
        If InStr(strCadena, e.KeyChar) = 0 Then
            ' Code 99 is "c". It opens the calendar only after AsignaCalendario has been called.
            ' The character itself is always discarded at the next step.
            If inttecla = 99 And utilizaCalendario = True Then
                ' Ha solicitado hacer uso del calendario
                ' Se dibuja el calendario debajo del control
                ' Y se ajusta la visibilidad del mismo
                MiCalendario.Top = Me.Top + Me.Height
                ' Top and Left are relative to this control's parent, so the calendar must share
                ' that parent to appear just under the box.
                MiCalendario.Left = Me.Left
                ' When the text is not a date, FechaDate returns 1900-01-01, so the calendar opens
                ' on that day.
                MiCalendario.SetDate(FechaDate)
                MiCalendario.Visible = True
                MiCalendario.Focus()
            End If
            e.Handled = True
        Else
            ' Borramos la fecha por defecto
            If Me.Text = strMascara Then
                ' Clearing the blank mask first lets the first digit start at position 0 and keeps
                ' the separator lengths of 2 and 5 aligned.
                Me.Text = ""
            End If

            If inttecla = 42 Then
                ' Si se ha pulsado el asterisco se añade la fecha de hoy
                ' teniendo en cuenta el separador
                Me.Text = Now.ToShortDateString
                ' ToShortDateString follows the current culture. Only "/" is replaced by the
                ' chosen separator.
                Me.Text = Me.Text.Replace("/", strSeparador)
                Me.SelectionStart = Me.Text.Length
                strMensaje = "Fecha de hoy"
                ' This suppresses the asterisk itself so it is not appended after the inserted
                ' date.
                e.Handled = True
            End If

            ' Se colocan los separadores automáticamente
            If inttecla <> 8 And (Me.Text.Length = 2 Or Me.Text.Length = 5) Then
                Me.AppendText(strSeparador)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Método que se ejecuta cuando pierde el foco
    ''' </summary>
    ''' <param name="sender">Objeto que dispara el evento</param>
    ''' <param name="e">Datos asociados al evento</param>
    Private Sub Fecha_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Validated
        Dim icont As Integer

        ' Comprobamos si la fecha que hemos introducido es válida
        If IsDate(Me.Text) Then
            ' Se sustituyen los separadores distintos del elegido
            For icont = 0 To Len(Me.Text) - 1
                If Not IsNumeric(Me.Text.Substring(icont, 1)) Then
                    If Not (Me.Text.Substring(icont, 1) = strSeparador) Then
                        Me.Text = Me.Text.Replace(Me.Text.Substring(icont, 1), strSeparador)
                    End If
                End If
            Next

            ' Actualizamos el mensaje
            strMensaje = "0"
        Else
            ' Si la selección está vacía se restaura con la máscara por defecto
            If Me.Text = "" Then
                ' Empty text gets the mask back without reporting an error.
                Me.Text = strMascara
                strMensaje = "0"
            Else
                ' Si la selección es diferente de una fecha válida y de la máscara
                ' se restaura la máscara y se informa del error
                If Me.Text <> strMascara Then
                    Me.Text = strMascara
                    strMensaje = "Fecha no valida"
                Else
                    ' En este caso el control contiene la máscara
                    If Me.Text = strMascara Then
                        strMensaje = "0"
                    Else
                        ' Se informa de que ha pasado algo raro
                        strMensaje = "Fecha no valida"
                    End If
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Metodo que se ejecuta cuando hay un cambio en la fecha
    ''' </summary>
    ''' <param name="sender">Objeto que dispara el parámetro</param>
    ''' <param name="e">Datos asociados al acontecimiento</param>
    ''' <remarks>
    ''' Este procedimiento se utiliza para cambiar los separadores de fecha en el 
    ''' caso en que lo haga la propuesta automática de la clase TextBox
    ''' </remarks>
    Private Sub Fecha_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.TextChanged
        Dim icont As Integer

        ' Comprobamos si el dato que hay en el control corresponde al formato de fecha
        If IsDate(Me.Text) Then
            ' Si el dato es una fecha ya se puede uno fiar que tiene el separador puesto en plan barra 
            For icont = 0 To Len(Me.Text) - 1
                If Not IsNumeric(Me.Text.Substring(icont, 1)) Then
                    If Not (Me.Text.Substring(icont, 1) = strSeparador) Then
                        ' Assigning Text raises TextChanged again from inside this handler. The
                        ' nested call finds only the chosen separator and makes no further change.
                        ' The loop bound was fixed from the length before the replacement.
                        Me.Text = Me.Text.Replace(Me.Text.Substring(icont, 1), strSeparador)
                    End If
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' Se asegura que en la inicialización se coloca la máscara de entrada del control
    ''' </summary>
    Public Overrides Sub ResetText()

        ' Se borra la selección que haya en el control tipo cuadro de texto
        Me.Text = strMascara

        ' Se inicializa el mensaje
        strMensaje = "0"
    End Sub

    ''' <summary>
    ''' Método encargado de generar la máscara de entrada del control
    ''' </summary>
    ''' <param name="value">Separador de fechas</param>
    Private Sub CrearMascara(ByVal value As String)

        ' Se prepara la máscara de representación según el separador
        ' de fechas que se haya seleccionado. Los blancos se representan
        ' como espacios en blanco
        strMascara = "  " & strSeparador & "  " & strSeparador & "    "

    End Sub

    ''' <summary>
    ''' Asigna un calendario al control
    ''' </summary>
    ''' <param name="Calendario">Calendario que se quiere asignar al control</param>
    Public Sub AsignaCalendario(ByRef Calendario As System.Windows.Forms.MonthCalendar)

        ' Se asigna el calendario que se le ha pasado al control
        MiCalendario = Calendario

        ' Se indica que va a utilizar el calendario
        utilizaCalendario = True

    End Sub

    ''' <summary>
    ''' Metodo que se ejecuta cuando el control obtiene el foco
    ''' </summary>
    ''' <param name="sender">Objeto que dispara el parámetro</param>
    ''' <param name="e">Datos asociados al acontecimiento</param>
    Private Sub Fecha_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.GotFocus

        ' Si el control tiene un calendario asociado lo ocultamos
        MiCalendario.Visible = False
        Me.SelectionStart = 0
        ' Selecting everything lets the next keystroke overwrite the mask or the previous date.
        Me.SelectionLength = Me.Text.Length

    End Sub

    ''' <summary>
    ''' Método que se ejecuta cuando cambia la fecha seleccionada en el calendario.
    ''' Escribe la fecha que se ha seleccionado de forma automática en el control de fecha.
    ''' </summary>
    ''' <param name="sender">Objeto que dispara el parámetro</param>
    ''' <param name="e">Datos asociados al acontecimiento</param>
    Private Sub MiCalendario_DateChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DateRangeEventArgs) Handles MiCalendario.DateChanged

        ' Reflejamos el cambio que se ha producido en el control calendario
        ' en el control de edición de fechas
        Me.Text = e.Start
        ' Assigning e.Start converts it to text with the current culture's date format before the
        ' separator is swapped.
        Me.Text = Me.Text.Replace("/", strSeparador)

    End Sub

    ''' <summary>
    ''' Propiedad que genera o da valor al separador de fechas con que generar el cuadro
    ''' de texto
    ''' </summary>
    ''' <value>Separador de fechas que se va a utilizar</value>
    ''' <returns>Separador de fechas que se va a utilizar</returns>
    <CategoryAttribute("Control de Fecha"), _
    DefaultValue("/"), _
    Description("Permite definir el separador de fechas")> _
    Public Property Separador() As String
        Get
            Return strSeparador
        End Get
        Set(ByVal value As String)
            Dim mostrabaMascara As Boolean = (Me.Text = strMascara)
            ' In Visual Basic, Nothing also compares equal to "", so both fall back to "/".
            If value = "" Then
                strSeparador = "/"
            Else
                ' The mask is rebuilt; a box showing the old mask shows the new one, and a date
                ' already in the box keeps its old separator.
                strSeparador = value
            End If
            ' Regeneramos la máscara con el separador que se ha elegido
            CrearMascara(strSeparador)
            If mostrabaMascara Then Me.Text = strMascara
        End Set
    End Property

    ''' <summary>
    ''' Informa del estado del control. Es de solo lectura por lo que no se podrá manipular su valor
    ''' </summary>
    ''' <value>No admite valores de entrada solo de salida</value>
    ''' <returns>Cadena de mensajes de respuesta</returns>
    <CategoryAttribute("Control de Fecha"), _
        DefaultValue(""), _
        Description("Devuelve un Mensaje que depende de la accion realizada en el control")> _
    Public ReadOnly Property Mensaje() As String
        Get
            Return strMensaje
        End Get
    End Property

    ''' <summary>
    ''' Devuelve el valor de fecha en formato de cadena
    ''' </summary>
    ''' <value>No admite valores de entrada solo de salida</value>
    ''' <returns>Fecha representada en formato de cadena estándar para el usuario</returns>
    <CategoryAttribute("Control de Fecha"), _
        DefaultValue(""), _
        Description("Devuelve el valor de fecha en formato de cadena")> _
    Public ReadOnly Property FechaCadena() As String
        Get
            If IsDate(Me.Text) Then
                ' The date is returned in the culture's short format, not with the control's
                ' separator.
                Return CDate(Me.Text).ToShortDateString
            End If
            Return ""
        End Get
    End Property

    ''' <summary>
    ''' Devuelve el valor de fecha en formato de cadena estándar
    ''' </summary>
    ''' <value>No admite valores de entrada solo de salida</value>
    ''' <returns>Fecha en formato de cadena inteligible para la base de datos</returns>
    <CategoryAttribute("Control de Fecha"), _
        DefaultValue(""), _
        Description("Devuelve el valor de fecha en formato de cadena estándar")> _
    Public ReadOnly Property FechaANSI() As String
        Get
            If IsDate(Me.Text) Then
                Dim strResultado As String = ""
                ' The text is read as a date in the current culture, as FechaDate reads it, so
                ' "dd/mm/yyyy" in a day-first culture becomes "yyyymmdd 00:00:00".
                strResultado = strResultado & CDate(Me.Text).ToString("yyyyMMdd", Globalization.CultureInfo.InvariantCulture) + " 00:00:00"
                Return strResultado
            Else
                Return ""
            End If
        End Get
    End Property

    ''' <summary>
    ''' Propiedad que genera o da valor al control con formato de fecha
    ''' </summary>
    <CategoryAttribute("Control de Fecha"), _
        DefaultValue("01/01/1900"), _
        Description("Devuelve el valor de fecha en formato de DateTime")> _
    Public Property FechaDate() As DateTime
        Get
            If IsDate(Me.Text) Then
                Return CDate(Me.Text)
            Else
                ' This is the value returned for empty, masked or invalid text. The string
                ' "01/01/1900" reads the same in day-first and month-first cultures.
                Return CDate("01/01/1900")
            End If
        End Get
        Set(ByVal value As DateTime)
            ' The TextChanged handler then replaces the culture's separator with the chosen one.
            Me.Text = value.ToShortDateString
        End Set
    End Property

End Class
