<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class formFacturacionElectronica
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(formFacturacionElectronica))
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton2 = New System.Windows.Forms.ToolStripDropDownButton()
        Me.MotivoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripLabel2 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.ConsultasToolStripButton8 = New System.Windows.Forms.ToolStripDropDownButton()
        Me.ConsultarComprobantesPendientesDeRespuestaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConsultarRUCToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConsultarPorCDCToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripLabel3 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ProcesosToolStripDropDownButton1 = New System.Windows.Forms.ToolStripDropDownButton()
        Me.AccesoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripLabel4 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.EventosToolStripDropDownButton4 = New System.Windows.Forms.ToolStripDropDownButton()
        Me.EmisorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CancelacionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InutilizaciónDeRangoDeComprobantesToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ReceptorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.log_consultas = New System.Windows.Forms.RichTextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.NotifyIcon1 = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.btn_consultaAutomatica = New System.Windows.Forms.Button()
        Me.btn_limpiarLog = New System.Windows.Forms.Button()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Label2 = New System.Windows.Forms.Label()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'PictureBox1
        '
        Me.PictureBox1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PictureBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PictureBox1.Location = New System.Drawing.Point(107, 0)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(577, 437)
        Me.PictureBox1.TabIndex = 301
        Me.PictureBox1.TabStop = False
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Size = New System.Drawing.Size(105, 15)
        Me.ToolStripLabel1.Text = "Archivos"
        Me.ToolStripLabel1.Visible = False
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.AutoSize = False
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(65, 8)
        Me.ToolStripSeparator12.Visible = False
        '
        'ToolStripButton2
        '
        Me.ToolStripButton2.AutoSize = False
        Me.ToolStripButton2.BackColor = System.Drawing.Color.Transparent
        Me.ToolStripButton2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ToolStripButton2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton2.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MotivoToolStripMenuItem})
        Me.ToolStripButton2.ForeColor = System.Drawing.Color.DimGray
        Me.ToolStripButton2.Image = CType(resources.GetObject("ToolStripButton2.Image"), System.Drawing.Image)
        Me.ToolStripButton2.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripButton2.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.ToolStripButton2.Name = "ToolStripButton2"
        Me.ToolStripButton2.Size = New System.Drawing.Size(60, 50)
        Me.ToolStripButton2.Text = "Archivos"
        Me.ToolStripButton2.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.ToolStripButton2.ToolTipText = "Archivos"
        Me.ToolStripButton2.Visible = False
        '
        'MotivoToolStripMenuItem
        '
        Me.MotivoToolStripMenuItem.Name = "MotivoToolStripMenuItem"
        Me.MotivoToolStripMenuItem.Size = New System.Drawing.Size(238, 22)
        Me.MotivoToolStripMenuItem.Text = "Motivo Facturacion Electronica"
        Me.MotivoToolStripMenuItem.ToolTipText = "Motivo Facturacion Electronica"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(105, 6)
        Me.ToolStripSeparator2.Visible = False
        '
        'ToolStripLabel2
        '
        Me.ToolStripLabel2.Name = "ToolStripLabel2"
        Me.ToolStripLabel2.Size = New System.Drawing.Size(105, 15)
        Me.ToolStripLabel2.Text = "Consultas"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.AutoSize = False
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(65, 8)
        '
        'ConsultasToolStripButton8
        '
        Me.ConsultasToolStripButton8.AutoSize = False
        Me.ConsultasToolStripButton8.BackColor = System.Drawing.Color.Transparent
        Me.ConsultasToolStripButton8.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ConsultasToolStripButton8.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ConsultarComprobantesPendientesDeRespuestaToolStripMenuItem, Me.ConsultarRUCToolStripMenuItem, Me.ConsultarPorCDCToolStripMenuItem})
        Me.ConsultasToolStripButton8.ForeColor = System.Drawing.Color.DimGray
        Me.ConsultasToolStripButton8.Image = CType(resources.GetObject("ConsultasToolStripButton8.Image"), System.Drawing.Image)
        Me.ConsultasToolStripButton8.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ConsultasToolStripButton8.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.ConsultasToolStripButton8.Name = "ConsultasToolStripButton8"
        Me.ConsultasToolStripButton8.Size = New System.Drawing.Size(60, 50)
        Me.ConsultasToolStripButton8.Text = "Consultas"
        Me.ConsultasToolStripButton8.ToolTipText = "Consultas"
        '
        'ConsultarComprobantesPendientesDeRespuestaToolStripMenuItem
        '
        Me.ConsultarComprobantesPendientesDeRespuestaToolStripMenuItem.Name = "ConsultarComprobantesPendientesDeRespuestaToolStripMenuItem"
        Me.ConsultarComprobantesPendientesDeRespuestaToolStripMenuItem.Size = New System.Drawing.Size(340, 22)
        Me.ConsultarComprobantesPendientesDeRespuestaToolStripMenuItem.Text = "Consultar Comprobantes Pendientes de Respuesta"
        '
        'ConsultarRUCToolStripMenuItem
        '
        Me.ConsultarRUCToolStripMenuItem.Name = "ConsultarRUCToolStripMenuItem"
        Me.ConsultarRUCToolStripMenuItem.Size = New System.Drawing.Size(340, 22)
        Me.ConsultarRUCToolStripMenuItem.Text = "Consultar RUC"
        Me.ConsultarRUCToolStripMenuItem.Visible = False
        '
        'ConsultarPorCDCToolStripMenuItem
        '
        Me.ConsultarPorCDCToolStripMenuItem.Name = "ConsultarPorCDCToolStripMenuItem"
        Me.ConsultarPorCDCToolStripMenuItem.Size = New System.Drawing.Size(340, 22)
        Me.ConsultarPorCDCToolStripMenuItem.Text = "Consultar por CDC"
        Me.ConsultarPorCDCToolStripMenuItem.Visible = False
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(105, 6)
        '
        'ToolStripLabel3
        '
        Me.ToolStripLabel3.Name = "ToolStripLabel3"
        Me.ToolStripLabel3.Size = New System.Drawing.Size(105, 15)
        Me.ToolStripLabel3.Text = "Procesos"
        Me.ToolStripLabel3.Visible = False
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.AutoSize = False
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(65, 8)
        Me.ToolStripSeparator1.Visible = False
        '
        'ProcesosToolStripDropDownButton1
        '
        Me.ProcesosToolStripDropDownButton1.AutoSize = False
        Me.ProcesosToolStripDropDownButton1.BackColor = System.Drawing.Color.Transparent
        Me.ProcesosToolStripDropDownButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ProcesosToolStripDropDownButton1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AccesoToolStripMenuItem})
        Me.ProcesosToolStripDropDownButton1.ForeColor = System.Drawing.Color.DimGray
        Me.ProcesosToolStripDropDownButton1.Image = CType(resources.GetObject("ProcesosToolStripDropDownButton1.Image"), System.Drawing.Image)
        Me.ProcesosToolStripDropDownButton1.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ProcesosToolStripDropDownButton1.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.ProcesosToolStripDropDownButton1.Name = "ProcesosToolStripDropDownButton1"
        Me.ProcesosToolStripDropDownButton1.Size = New System.Drawing.Size(60, 50)
        Me.ProcesosToolStripDropDownButton1.Text = "Procesos"
        Me.ProcesosToolStripDropDownButton1.ToolTipText = "Procesos"
        '
        'AccesoToolStripMenuItem
        '
        Me.AccesoToolStripMenuItem.Name = "AccesoToolStripMenuItem"
        Me.AccesoToolStripMenuItem.Size = New System.Drawing.Size(112, 22)
        Me.AccesoToolStripMenuItem.Text = "Acceso"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(105, 6)
        Me.ToolStripSeparator8.Visible = False
        '
        'ToolStripLabel4
        '
        Me.ToolStripLabel4.Name = "ToolStripLabel4"
        Me.ToolStripLabel4.Size = New System.Drawing.Size(105, 15)
        Me.ToolStripLabel4.Text = "Eventos"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.AutoSize = False
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(65, 8)
        '
        'EventosToolStripDropDownButton4
        '
        Me.EventosToolStripDropDownButton4.AutoSize = False
        Me.EventosToolStripDropDownButton4.BackColor = System.Drawing.Color.Transparent
        Me.EventosToolStripDropDownButton4.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.EventosToolStripDropDownButton4.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EmisorToolStripMenuItem, Me.ReceptorToolStripMenuItem})
        Me.EventosToolStripDropDownButton4.ForeColor = System.Drawing.Color.DimGray
        Me.EventosToolStripDropDownButton4.Image = CType(resources.GetObject("EventosToolStripDropDownButton4.Image"), System.Drawing.Image)
        Me.EventosToolStripDropDownButton4.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.EventosToolStripDropDownButton4.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.EventosToolStripDropDownButton4.Name = "EventosToolStripDropDownButton4"
        Me.EventosToolStripDropDownButton4.Size = New System.Drawing.Size(60, 50)
        Me.EventosToolStripDropDownButton4.Text = "Eventos"
        Me.EventosToolStripDropDownButton4.ToolTipText = "Eventos"
        '
        'EmisorToolStripMenuItem
        '
        Me.EmisorToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CancelacionToolStripMenuItem, Me.InutilizaciónDeRangoDeComprobantesToolStripMenuItem1})
        Me.EmisorToolStripMenuItem.Name = "EmisorToolStripMenuItem"
        Me.EmisorToolStripMenuItem.Size = New System.Drawing.Size(121, 22)
        Me.EmisorToolStripMenuItem.Text = "Emisor"
        '
        'CancelacionToolStripMenuItem
        '
        Me.CancelacionToolStripMenuItem.Name = "CancelacionToolStripMenuItem"
        Me.CancelacionToolStripMenuItem.Size = New System.Drawing.Size(289, 22)
        Me.CancelacionToolStripMenuItem.Text = "Cancelacion Documento Electronico"
        '
        'InutilizaciónDeRangoDeComprobantesToolStripMenuItem1
        '
        Me.InutilizaciónDeRangoDeComprobantesToolStripMenuItem1.Name = "InutilizaciónDeRangoDeComprobantesToolStripMenuItem1"
        Me.InutilizaciónDeRangoDeComprobantesToolStripMenuItem1.Size = New System.Drawing.Size(289, 22)
        Me.InutilizaciónDeRangoDeComprobantesToolStripMenuItem1.Text = "Inutilización de Rango de Comprobantes"
        '
        'ReceptorToolStripMenuItem
        '
        Me.ReceptorToolStripMenuItem.Name = "ReceptorToolStripMenuItem"
        Me.ReceptorToolStripMenuItem.Size = New System.Drawing.Size(121, 22)
        Me.ReceptorToolStripMenuItem.Text = "Receptor"
        Me.ReceptorToolStripMenuItem.Visible = False
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(105, 6)
        '
        'ToolStrip1
        '
        Me.ToolStrip1.AutoSize = False
        Me.ToolStrip1.Dock = System.Windows.Forms.DockStyle.Left
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton2, Me.ToolStripLabel1, Me.ToolStripSeparator12, Me.ToolStripSeparator2, Me.ConsultasToolStripButton8, Me.ToolStripLabel2, Me.ToolStripSeparator5, Me.ToolStripSeparator9, Me.EventosToolStripDropDownButton4, Me.ToolStripLabel4, Me.ToolStripSeparator4, Me.ToolStripSeparator11, Me.ProcesosToolStripDropDownButton1, Me.ToolStripLabel3, Me.ToolStripSeparator1, Me.ToolStripSeparator8})
        Me.ToolStrip1.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.VerticalStackWithOverflow
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(107, 437)
        Me.ToolStrip1.TabIndex = 300
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'log_consultas
        '
        Me.log_consultas.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.log_consultas.BackColor = System.Drawing.Color.White
        Me.log_consultas.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.log_consultas.ForeColor = System.Drawing.Color.Black
        Me.log_consultas.Location = New System.Drawing.Point(123, 41)
        Me.log_consultas.Name = "log_consultas"
        Me.log_consultas.ReadOnly = True
        Me.log_consultas.Size = New System.Drawing.Size(545, 386)
        Me.log_consultas.TabIndex = 302
        Me.log_consultas.Text = ""
        '
        'Label1
        '
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label1.Location = New System.Drawing.Point(127, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(184, 23)
        Me.Label1.TabIndex = 303
        Me.Label1.Text = "Log de consultas Automáticas"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'NotifyIcon1
        '
        Me.NotifyIcon1.Icon = CType(resources.GetObject("NotifyIcon1.Icon"), System.Drawing.Icon)
        Me.NotifyIcon1.Text = "Dalnolix"
        Me.NotifyIcon1.Visible = True
        '
        'btn_consultaAutomatica
        '
        Me.btn_consultaAutomatica.BackColor = System.Drawing.Color.LightGray
        Me.btn_consultaAutomatica.FlatAppearance.BorderSize = 0
        Me.btn_consultaAutomatica.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn_consultaAutomatica.Location = New System.Drawing.Point(338, 12)
        Me.btn_consultaAutomatica.Name = "btn_consultaAutomatica"
        Me.btn_consultaAutomatica.Size = New System.Drawing.Size(75, 23)
        Me.btn_consultaAutomatica.TabIndex = 304
        Me.btn_consultaAutomatica.Text = "Button1"
        Me.btn_consultaAutomatica.UseVisualStyleBackColor = False
        '
        'btn_limpiarLog
        '
        Me.btn_limpiarLog.BackColor = System.Drawing.Color.LightGray
        Me.btn_limpiarLog.FlatAppearance.BorderSize = 0
        Me.btn_limpiarLog.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn_limpiarLog.Location = New System.Drawing.Point(440, 11)
        Me.btn_limpiarLog.Name = "btn_limpiarLog"
        Me.btn_limpiarLog.Size = New System.Drawing.Size(75, 23)
        Me.btn_limpiarLog.TabIndex = 305
        Me.btn_limpiarLog.Text = "Limpiar Log"
        Me.btn_limpiarLog.UseVisualStyleBackColor = False
        '
        'Timer1
        '
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(540, 12)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(128, 23)
        Me.Label2.TabIndex = 306
        Me.Label2.Text = "Versión 23.10.2024.1400"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'formFacturacionElectronica
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(684, 437)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.btn_limpiarLog)
        Me.Controls.Add(Me.btn_consultaAutomatica)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.log_consultas)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.DoubleBuffered = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximumSize = New System.Drawing.Size(700, 476)
        Me.MinimumSize = New System.Drawing.Size(700, 476)
        Me.Name = "formFacturacionElectronica"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Integrador de Facturacion Electronica"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents ToolStripLabel1 As ToolStripLabel
    Friend WithEvents ToolStripSeparator12 As ToolStripSeparator
    Friend WithEvents ToolStripButton2 As ToolStripDropDownButton
    Friend WithEvents MotivoToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents ToolStripLabel2 As ToolStripLabel
    Friend WithEvents ToolStripSeparator5 As ToolStripSeparator
    Friend WithEvents ConsultasToolStripButton8 As ToolStripDropDownButton
    Friend WithEvents ConsultarComprobantesPendientesDeRespuestaToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ConsultarRUCToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ConsultarPorCDCToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator9 As ToolStripSeparator
    Friend WithEvents ToolStripLabel3 As ToolStripLabel
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents ProcesosToolStripDropDownButton1 As ToolStripDropDownButton
    Friend WithEvents ToolStripSeparator8 As ToolStripSeparator
    Friend WithEvents ToolStripLabel4 As ToolStripLabel
    Friend WithEvents ToolStripSeparator4 As ToolStripSeparator
    Friend WithEvents EventosToolStripDropDownButton4 As ToolStripDropDownButton
    Friend WithEvents EmisorToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents CancelacionToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents InutilizaciónDeRangoDeComprobantesToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents ReceptorToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator11 As ToolStripSeparator
    Friend WithEvents ToolStrip1 As ToolStrip
    Friend WithEvents log_consultas As RichTextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents NotifyIcon1 As NotifyIcon
    Friend WithEvents AccesoToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents btn_consultaAutomatica As Button
    Friend WithEvents btn_limpiarLog As Button
    Friend WithEvents Timer1 As Timer
    Friend WithEvents Label2 As Label

End Class
