Partial Public Class Fecha
    Inherits System.Windows.Forms.TextBox

    'El control reemplaza a Dispose para limpiar la lista de componentes.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    Friend WithEvents MiCalendario As System.Windows.Forms.MonthCalendar
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.MiCalendario = New System.Windows.Forms.MonthCalendar()
        Me.MiCalendario.Location = New System.Drawing.Point(17, 17)
        Me.MiCalendario.Name = "MiCalendario"
        Me.MiCalendario.TabIndex = 0

    End Sub

End Class
