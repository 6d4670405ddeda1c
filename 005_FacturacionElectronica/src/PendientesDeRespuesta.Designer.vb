<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PendientesDeRespuesta
    Inherits System.Windows.Forms.Form

    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.pendientesRespuesta = New System.Windows.Forms.TabPage()
        Me.txt_fechaHasta_Resp = New Fecha.Fecha()
        Me.txt_fechaDesde_Resp = New Fecha.Fecha()
        Me.log_PendientesRespuesta = New System.Windows.Forms.RichTextBox()
        Me.btn_refresh_pend = New System.Windows.Forms.Button()
        Me.btnMarcarTodoPendResp = New System.Windows.Forms.Button()
        Me.btn_Enviar_pend_resp = New System.Windows.Forms.Button()
        Me.cbTipoComprobante_resp = New System.Windows.Forms.ComboBox()
        Me.dgvPendientesRespuesta = New System.Windows.Forms.DataGridView()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.pendientesEnvio = New System.Windows.Forms.TabPage()
        Me.txt_fechaHasta_Env = New Fecha.Fecha()
        Me.txt_fechaDesde_Env = New Fecha.Fecha()
        Me.log_PendientesEnvio = New System.Windows.Forms.RichTextBox()
        Me.btn_refresh_env = New System.Windows.Forms.Button()
        Me.btnMarcarTodoPendEnv = New System.Windows.Forms.Button()
        Me.btn_Enviar_pend_env = New System.Windows.Forms.Button()
        Me.cbTipoComprobante_env = New System.Windows.Forms.ComboBox()
        Me.dgvPendientesEnvio = New System.Windows.Forms.DataGridView()
        Me.pendientesRespuesta.SuspendLayout()
        CType(Me.dgvPendientesRespuesta, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl1.SuspendLayout()
        Me.pendientesEnvio.SuspendLayout()
        CType(Me.dgvPendientesEnvio, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pendientesRespuesta
        '
        Me.pendientesRespuesta.BackColor = System.Drawing.Color.White
        Me.pendientesRespuesta.Controls.Add(Me.txt_fechaHasta_Resp)
        Me.pendientesRespuesta.Controls.Add(Me.txt_fechaDesde_Resp)
        Me.pendientesRespuesta.Controls.Add(Me.log_PendientesRespuesta)
        Me.pendientesRespuesta.Controls.Add(Me.btn_refresh_pend)
        Me.pendientesRespuesta.Controls.Add(Me.btnMarcarTodoPendResp)
        Me.pendientesRespuesta.Controls.Add(Me.btn_Enviar_pend_resp)
        Me.pendientesRespuesta.Controls.Add(Me.cbTipoComprobante_resp)
        Me.pendientesRespuesta.Controls.Add(Me.dgvPendientesRespuesta)
        Me.pendientesRespuesta.Location = New System.Drawing.Point(4, 22)
        Me.pendientesRespuesta.Name = "pendientesRespuesta"
        Me.pendientesRespuesta.Padding = New System.Windows.Forms.Padding(3)
        Me.pendientesRespuesta.Size = New System.Drawing.Size(731, 439)
        Me.pendientesRespuesta.TabIndex = 1
        Me.pendientesRespuesta.Text = "Pendientes de Respuesta"
        '
        'txt_fechaHasta_Resp
        '
        Me.txt_fechaHasta_Resp.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.txt_fechaHasta_Resp.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txt_fechaHasta_Resp.FechaDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txt_fechaHasta_Resp.Location = New System.Drawing.Point(158, 48)
        Me.txt_fechaHasta_Resp.MaxLength = 10
        Me.txt_fechaHasta_Resp.Name = "txt_fechaHasta_Resp"
        Me.txt_fechaHasta_Resp.Size = New System.Drawing.Size(100, 20)
        Me.txt_fechaHasta_Resp.TabIndex = 9
        Me.txt_fechaHasta_Resp.Text = "01/01/1900"
        Me.txt_fechaHasta_Resp.Visible = False
        '
        'txt_fechaDesde_Resp
        '
        Me.txt_fechaDesde_Resp.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.txt_fechaDesde_Resp.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txt_fechaDesde_Resp.FechaDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txt_fechaDesde_Resp.Location = New System.Drawing.Point(36, 48)
        Me.txt_fechaDesde_Resp.MaxLength = 10
        Me.txt_fechaDesde_Resp.Name = "txt_fechaDesde_Resp"
        Me.txt_fechaDesde_Resp.Size = New System.Drawing.Size(100, 20)
        Me.txt_fechaDesde_Resp.TabIndex = 8
        Me.txt_fechaDesde_Resp.Text = "01/01/1900"
        Me.txt_fechaDesde_Resp.Visible = False
        '
        'log_PendientesRespuesta
        '
        Me.log_PendientesRespuesta.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.log_PendientesRespuesta.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.log_PendientesRespuesta.Location = New System.Drawing.Point(527, 82)
        Me.log_PendientesRespuesta.Name = "log_PendientesRespuesta"
        Me.log_PendientesRespuesta.ReadOnly = True
        Me.log_PendientesRespuesta.Size = New System.Drawing.Size(201, 337)
        Me.log_PendientesRespuesta.TabIndex = 7
        Me.log_PendientesRespuesta.Text = ""
        '
        'btn_refresh_pend
        '
        Me.btn_refresh_pend.BackColor = System.Drawing.Color.White
        Me.btn_refresh_pend.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn_refresh_pend.Location = New System.Drawing.Point(280, 17)
        Me.btn_refresh_pend.Name = "btn_refresh_pend"
        Me.btn_refresh_pend.Size = New System.Drawing.Size(75, 23)
        Me.btn_refresh_pend.TabIndex = 6
        Me.btn_refresh_pend.Text = "Refresh"
        Me.btn_refresh_pend.UseVisualStyleBackColor = False
        '
        'btnMarcarTodoPendResp
        '
        Me.btnMarcarTodoPendResp.BackColor = System.Drawing.Color.White
        Me.btnMarcarTodoPendResp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMarcarTodoPendResp.Location = New System.Drawing.Point(175, 18)
        Me.btnMarcarTodoPendResp.Name = "btnMarcarTodoPendResp"
        Me.btnMarcarTodoPendResp.Size = New System.Drawing.Size(99, 21)
        Me.btnMarcarTodoPendResp.TabIndex = 5
        Me.btnMarcarTodoPendResp.Text = "Marcar Todo"
        Me.btnMarcarTodoPendResp.UseVisualStyleBackColor = False
        '
        'btn_Enviar_pend_resp
        '
        Me.btn_Enviar_pend_resp.Location = New System.Drawing.Point(633, 19)
        Me.btn_Enviar_pend_resp.Name = "btn_Enviar_pend_resp"
        Me.btn_Enviar_pend_resp.Size = New System.Drawing.Size(75, 23)
        Me.btn_Enviar_pend_resp.TabIndex = 4
        Me.btn_Enviar_pend_resp.Text = "Enviar"
        Me.btn_Enviar_pend_resp.UseVisualStyleBackColor = True
        '
        'cbTipoComprobante_resp
        '
        Me.cbTipoComprobante_resp.AllowDrop = True
        Me.cbTipoComprobante_resp.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbTipoComprobante_resp.FormattingEnabled = True
        Me.cbTipoComprobante_resp.Location = New System.Drawing.Point(36, 19)
        Me.cbTipoComprobante_resp.Name = "cbTipoComprobante_resp"
        Me.cbTipoComprobante_resp.Size = New System.Drawing.Size(121, 21)
        Me.cbTipoComprobante_resp.TabIndex = 1
        '
        'dgvPendientesRespuesta
        '
        Me.dgvPendientesRespuesta.AllowUserToAddRows = False
        Me.dgvPendientesRespuesta.AllowUserToDeleteRows = False
        DataGridViewCellStyle10.BackColor = System.Drawing.Color.Silver
        DataGridViewCellStyle10.SelectionBackColor = System.Drawing.SystemColors.Highlight
        Me.dgvPendientesRespuesta.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle10
        Me.dgvPendientesRespuesta.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.dgvPendientesRespuesta.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvPendientesRespuesta.Location = New System.Drawing.Point(21, 82)
        Me.dgvPendientesRespuesta.Name = "dgvPendientesRespuesta"
        Me.dgvPendientesRespuesta.Size = New System.Drawing.Size(495, 337)
        Me.dgvPendientesRespuesta.TabIndex = 0
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.pendientesRespuesta)
        Me.TabControl1.Controls.Add(Me.pendientesEnvio)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(739, 465)
        Me.TabControl1.TabIndex = 4
        '
        'pendientesEnvio
        '
        Me.pendientesEnvio.BackColor = System.Drawing.Color.White
        Me.pendientesEnvio.Controls.Add(Me.txt_fechaHasta_Env)
        Me.pendientesEnvio.Controls.Add(Me.txt_fechaDesde_Env)
        Me.pendientesEnvio.Controls.Add(Me.log_PendientesEnvio)
        Me.pendientesEnvio.Controls.Add(Me.btn_refresh_env)
        Me.pendientesEnvio.Controls.Add(Me.btnMarcarTodoPendEnv)
        Me.pendientesEnvio.Controls.Add(Me.btn_Enviar_pend_env)
        Me.pendientesEnvio.Controls.Add(Me.cbTipoComprobante_env)
        Me.pendientesEnvio.Controls.Add(Me.dgvPendientesEnvio)
        Me.pendientesEnvio.Location = New System.Drawing.Point(4, 22)
        Me.pendientesEnvio.Name = "pendientesEnvio"
        Me.pendientesEnvio.Size = New System.Drawing.Size(731, 439)
        Me.pendientesEnvio.TabIndex = 2
        Me.pendientesEnvio.Text = "Pendientes de Envio"
        '
        'txt_fechaHasta_Env
        '
        Me.txt_fechaHasta_Env.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.txt_fechaHasta_Env.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txt_fechaHasta_Env.FechaDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txt_fechaHasta_Env.Location = New System.Drawing.Point(158, 48)
        Me.txt_fechaHasta_Env.MaxLength = 10
        Me.txt_fechaHasta_Env.Name = "txt_fechaHasta_Env"
        Me.txt_fechaHasta_Env.Size = New System.Drawing.Size(100, 20)
        Me.txt_fechaHasta_Env.TabIndex = 13
        Me.txt_fechaHasta_Env.Text = "01/01/1900"
        Me.txt_fechaHasta_Env.Visible = False
        '
        'txt_fechaDesde_Env
        '
        Me.txt_fechaDesde_Env.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.txt_fechaDesde_Env.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txt_fechaDesde_Env.FechaDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.txt_fechaDesde_Env.Location = New System.Drawing.Point(36, 48)
        Me.txt_fechaDesde_Env.MaxLength = 10
        Me.txt_fechaDesde_Env.Name = "txt_fechaDesde_Env"
        Me.txt_fechaDesde_Env.Size = New System.Drawing.Size(100, 20)
        Me.txt_fechaDesde_Env.TabIndex = 12
        Me.txt_fechaDesde_Env.Text = "01/01/1900"
        Me.txt_fechaDesde_Env.Visible = False
        '
        'log_PendientesEnvio
        '
        Me.log_PendientesEnvio.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.log_PendientesEnvio.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.log_PendientesEnvio.Location = New System.Drawing.Point(527, 82)
        Me.log_PendientesEnvio.Name = "log_PendientesEnvio"
        Me.log_PendientesEnvio.ReadOnly = True
        Me.log_PendientesEnvio.Size = New System.Drawing.Size(201, 337)
        Me.log_PendientesEnvio.TabIndex = 11
        Me.log_PendientesEnvio.Text = ""
        '
        'btn_refresh_env
        '
        Me.btn_refresh_env.BackColor = System.Drawing.Color.White
        Me.btn_refresh_env.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn_refresh_env.Location = New System.Drawing.Point(280, 17)
        Me.btn_refresh_env.Name = "btn_refresh_env"
        Me.btn_refresh_env.Size = New System.Drawing.Size(75, 23)
        Me.btn_refresh_env.TabIndex = 10
        Me.btn_refresh_env.Text = "Refresh"
        Me.btn_refresh_env.UseVisualStyleBackColor = False
        '
        'btnMarcarTodoPendEnv
        '
        Me.btnMarcarTodoPendEnv.BackColor = System.Drawing.Color.White
        Me.btnMarcarTodoPendEnv.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMarcarTodoPendEnv.Location = New System.Drawing.Point(175, 18)
        Me.btnMarcarTodoPendEnv.Name = "btnMarcarTodoPendEnv"
        Me.btnMarcarTodoPendEnv.Size = New System.Drawing.Size(99, 21)
        Me.btnMarcarTodoPendEnv.TabIndex = 9
        Me.btnMarcarTodoPendEnv.Text = "Marcar Todo"
        Me.btnMarcarTodoPendEnv.UseVisualStyleBackColor = False
        '
        'btn_Enviar_pend_env
        '
        Me.btn_Enviar_pend_env.Location = New System.Drawing.Point(633, 19)
        Me.btn_Enviar_pend_env.Name = "btn_Enviar_pend_env"
        Me.btn_Enviar_pend_env.Size = New System.Drawing.Size(75, 23)
        Me.btn_Enviar_pend_env.TabIndex = 8
        Me.btn_Enviar_pend_env.Text = "Enviar"
        Me.btn_Enviar_pend_env.UseVisualStyleBackColor = True
        '
        'cbTipoComprobante_env
        '
        Me.cbTipoComprobante_env.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbTipoComprobante_env.FormattingEnabled = True
        Me.cbTipoComprobante_env.Location = New System.Drawing.Point(36, 19)
        Me.cbTipoComprobante_env.Name = "cbTipoComprobante_env"
        Me.cbTipoComprobante_env.Size = New System.Drawing.Size(121, 21)
        Me.cbTipoComprobante_env.TabIndex = 5
        '
        'dgvPendientesEnvio
        '
        Me.dgvPendientesEnvio.AllowUserToAddRows = False
        Me.dgvPendientesEnvio.AllowUserToDeleteRows = False
        DataGridViewCellStyle11.BackColor = System.Drawing.Color.Silver
        DataGridViewCellStyle11.SelectionBackColor = System.Drawing.SystemColors.Highlight
        Me.dgvPendientesEnvio.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle11
        Me.dgvPendientesEnvio.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.dgvPendientesEnvio.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvPendientesEnvio.Location = New System.Drawing.Point(21, 82)
        Me.dgvPendientesEnvio.Name = "dgvPendientesEnvio"
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle12.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle12.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle12.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle12.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle12.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvPendientesEnvio.RowHeadersDefaultCellStyle = DataGridViewCellStyle12
        Me.dgvPendientesEnvio.Size = New System.Drawing.Size(495, 337)
        Me.dgvPendientesEnvio.TabIndex = 4
        '
        'PendientesDeRespuesta
        '
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(739, 465)
        Me.Controls.Add(Me.TabControl1)
        Me.Name = "PendientesDeRespuesta"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Pendientes de Respuesta"
        Me.pendientesRespuesta.ResumeLayout(False)
        Me.pendientesRespuesta.PerformLayout()
        CType(Me.dgvPendientesRespuesta, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl1.ResumeLayout(False)
        Me.pendientesEnvio.ResumeLayout(False)
        Me.pendientesEnvio.PerformLayout()
        CType(Me.dgvPendientesEnvio, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents pendientesRespuesta As System.Windows.Forms.TabPage
    Friend WithEvents cbTipoComprobante_resp As System.Windows.Forms.ComboBox
    Friend WithEvents dgvPendientesRespuesta As System.Windows.Forms.DataGridView
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents pendientesEnvio As System.Windows.Forms.TabPage
    Friend WithEvents cbTipoComprobante_env As System.Windows.Forms.ComboBox
    Friend WithEvents dgvPendientesEnvio As System.Windows.Forms.DataGridView
    Friend WithEvents btn_Enviar_pend_resp As System.Windows.Forms.Button
    Friend WithEvents btn_Enviar_pend_env As System.Windows.Forms.Button
    Friend WithEvents btnMarcarTodoPendResp As System.Windows.Forms.Button
    Friend WithEvents btnMarcarTodoPendEnv As System.Windows.Forms.Button
    Friend WithEvents log_PendientesEnvio As System.Windows.Forms.RichTextBox
    Friend WithEvents btn_refresh_pend As System.Windows.Forms.Button
    Friend WithEvents btn_refresh_env As System.Windows.Forms.Button
    Friend WithEvents txt_fechaHasta_Resp As Fecha.Fecha
    Friend WithEvents txt_fechaDesde_Resp As Fecha.Fecha
    Friend WithEvents txt_fechaHasta_Env As Fecha.Fecha
    Friend WithEvents txt_fechaDesde_Env As Fecha.Fecha
    Friend WithEvents log_PendientesRespuesta As RichTextBox
End Class
