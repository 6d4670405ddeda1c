<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class InutilizacionDeComprobantes_sinFiltros
    Inherits System.Windows.Forms.Form

    Friend WithEvents btn_enviar As System.Windows.Forms.Button
    Friend WithEvents btn_limpiar As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txt_NroComprobante As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txt_timbrado As TextBox
    Friend WithEvents cbTipoComprobante As ComboBox
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btn_enviar = New System.Windows.Forms.Button()
        Me.btn_limpiar = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txt_NroComprobante = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cbTipoComprobante = New System.Windows.Forms.ComboBox()
        Me.txt_timbrado = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'btn_enviar
        '
        Me.btn_enviar.BackColor = System.Drawing.Color.Silver
        Me.btn_enviar.FlatAppearance.BorderSize = 0
        Me.btn_enviar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn_enviar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_enviar.Location = New System.Drawing.Point(312, 47)
        Me.btn_enviar.Name = "btn_enviar"
        Me.btn_enviar.Size = New System.Drawing.Size(75, 23)
        Me.btn_enviar.TabIndex = 19
        Me.btn_enviar.Text = "Enviar"
        Me.btn_enviar.UseVisualStyleBackColor = False
        '
        'btn_limpiar
        '
        Me.btn_limpiar.BackColor = System.Drawing.Color.Silver
        Me.btn_limpiar.FlatAppearance.BorderSize = 0
        Me.btn_limpiar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn_limpiar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_limpiar.Location = New System.Drawing.Point(312, 15)
        Me.btn_limpiar.Name = "btn_limpiar"
        Me.btn_limpiar.Size = New System.Drawing.Size(75, 23)
        Me.btn_limpiar.TabIndex = 18
        Me.btn_limpiar.Text = "Limpiar"
        Me.btn_limpiar.UseVisualStyleBackColor = False
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(226, 127)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(144, 16)
        Me.Label4.TabIndex = 17
        Me.Label4.Text = "Nº Comprobante"
        '
        'txt_NroComprobante
        '
        Me.txt_NroComprobante.BackColor = System.Drawing.SystemColors.ControlLight
        Me.txt_NroComprobante.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txt_NroComprobante.Location = New System.Drawing.Point(234, 144)
        Me.txt_NroComprobante.MaxLength = 13
        Me.txt_NroComprobante.Name = "txt_NroComprobante"
        Me.txt_NroComprobante.Size = New System.Drawing.Size(113, 20)
        Me.txt_NroComprobante.TabIndex = 16
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(54, 127)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(108, 16)
        Me.Label3.TabIndex = 15
        Me.Label3.Text = "Timbrado"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(54, 44)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(131, 16)
        Me.Label1.TabIndex = 12
        Me.Label1.Text = "Tipo de comprobante"
        '
        'cbTipoComprobante
        '
        Me.cbTipoComprobante.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbTipoComprobante.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbTipoComprobante.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cbTipoComprobante.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbTipoComprobante.FormattingEnabled = True
        Me.cbTipoComprobante.Location = New System.Drawing.Point(62, 64)
        Me.cbTipoComprobante.Name = "cbTipoComprobante"
        Me.cbTipoComprobante.Size = New System.Drawing.Size(113, 22)
        Me.cbTipoComprobante.TabIndex = 23
        '
        'txt_timbrado
        '
        Me.txt_timbrado.BackColor = System.Drawing.SystemColors.ControlLight
        Me.txt_timbrado.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txt_timbrado.Location = New System.Drawing.Point(63, 146)
        Me.txt_timbrado.MaxLength = 8
        Me.txt_timbrado.Name = "txt_timbrado"
        Me.txt_timbrado.Size = New System.Drawing.Size(113, 20)
        Me.txt_timbrado.TabIndex = 26
        '
        'InutilizacionDeComprobantes_sinFiltros
        '
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(409, 261)
        Me.Controls.Add(Me.txt_timbrado)
        Me.Controls.Add(Me.cbTipoComprobante)
        Me.Controls.Add(Me.btn_enviar)
        Me.Controls.Add(Me.btn_limpiar)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txt_NroComprobante)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label1)
        Me.Name = "InutilizacionDeComprobantes_sinFiltros"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.ResumeLayout(False)
        Me.PerformLayout

End Sub

End Class
