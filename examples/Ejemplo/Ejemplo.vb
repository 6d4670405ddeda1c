''' <summary>
''' Example of the two library calls that the program itself never makes: a Fecha date box with its
''' calendar ("c" opens it, "*" writes today), and the lookup dialog over the demo database's
''' CLIENTES table, showing what was picked.
''' </summary>
Module Ejemplo
    <STAThread>
    Sub Main()
        Dim ventana As New Form With {.Text = "Ejemplo: Fecha y buscador", .ClientSize = New Size(560, 240)}
        Dim calendario As New MonthCalendar With {.Visible = False}
        Dim fecha As New Fecha.Fecha With {.Location = New Point(12, 12)}
        fecha.AsignaCalendario(calendario)
        Dim buscar As New Button With {.Text = "Buscar cliente", .Location = New Point(130, 10), .Width = 110}
        Dim elegido As New Label With {.Location = New Point(250, 14), .AutoSize = True}
        AddHandler buscar.Click,
            Sub()
                MdBuscador.Buscar_Tabla(Evdevia.Utils.GetTipoBase(Evdevia.Utils.ReadJsonConfig_TipoBase()), "CLIENTES", "NOMBRE", "CODCLIENTE", "NUMCLIENTE",
                                        "Clientes", opCampo1:="RUC", opCampo1Text:="RUC")
                elegido.Text = String.Format("{0} {1} ({2})", MdBuscador.Campo_numero_tablas, MdBuscador.Campo_descripcion_tablas, MdBuscador.Campo1_clave)
            End Sub
        ventana.Controls.AddRange({calendario, fecha, buscar, elegido})
        Application.Run(ventana)
    End Sub
End Module
