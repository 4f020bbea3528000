<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class formFacturacionElectronica
    Inherits MetroFramework.Forms.MetroForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.SistemaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConfiguracionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConfiguraciónHttpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EventosSetToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NominaciónDeComprobantesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AnulaciónDeComprobantesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InutilizaciónDeComprobantesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConsultasSetToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConsutasPorCDCToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConsultasPorNumeroToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ProcesosSetToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ProcesarFacturasPorLoteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ProcesarNotasDeCreditoPotLoteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ProcesarNotasDeRemisiónPorLoteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ProcesarNotasDeDébitoPorLoteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PendientesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PendientesDeEnvíoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PendientesDeRespuestaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Panel1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.Controls.Add(Me.PictureBox1)
        Me.Panel1.Location = New System.Drawing.Point(-3, 28)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(916, 583)
        Me.Panel1.TabIndex = 0
        '
        'PictureBox1
        '
        Me.PictureBox1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PictureBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PictureBox1.Image = My.Resources.Resources.Mesa_de_trabajo_11
        Me.PictureBox1.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(916, 583)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 303
        Me.PictureBox1.TabStop = False
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.MenuStrip1)
        Me.Panel2.Location = New System.Drawing.Point(-3, 5)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(710, 23)
        Me.Panel2.TabIndex = 305
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SistemaToolStripMenuItem, Me.EventosSetToolStripMenuItem, Me.ConsultasSetToolStripMenuItem, Me.ProcesosSetToolStripMenuItem, Me.PendientesToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(710, 24)
        Me.MenuStrip1.TabIndex = 0
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'SistemaToolStripMenuItem
        '
        Me.SistemaToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ConfiguracionToolStripMenuItem, Me.ConfiguraciónHttpToolStripMenuItem})
        Me.SistemaToolStripMenuItem.Name = "SistemaToolStripMenuItem"
        Me.SistemaToolStripMenuItem.Size = New System.Drawing.Size(60, 20)
        Me.SistemaToolStripMenuItem.Text = "Sistema"
        '
        'ConfiguracionToolStripMenuItem
        '
        Me.ConfiguracionToolStripMenuItem.Name = "ConfiguracionToolStripMenuItem"
        Me.ConfiguracionToolStripMenuItem.Size = New System.Drawing.Size(213, 22)
        Me.ConfiguracionToolStripMenuItem.Text = "Configuracion del Sistema"
        '
        'ConfiguraciónHttpToolStripMenuItem
        '
        Me.ConfiguraciónHttpToolStripMenuItem.Name = "ConfiguraciónHttpToolStripMenuItem"
        Me.ConfiguraciónHttpToolStripMenuItem.Size = New System.Drawing.Size(213, 22)
        Me.ConfiguraciónHttpToolStripMenuItem.Text = "Configuración Http"
        '
        'EventosSetToolStripMenuItem
        '
        Me.EventosSetToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NominaciónDeComprobantesToolStripMenuItem, Me.AnulaciónDeComprobantesToolStripMenuItem, Me.InutilizaciónDeComprobantesToolStripMenuItem})
        Me.EventosSetToolStripMenuItem.Name = "EventosSetToolStripMenuItem"
        Me.EventosSetToolStripMenuItem.Size = New System.Drawing.Size(79, 20)
        Me.EventosSetToolStripMenuItem.Text = "Eventos Set"
        '
        'NominaciónDeComprobantesToolStripMenuItem
        '
        Me.NominaciónDeComprobantesToolStripMenuItem.Name = "NominaciónDeComprobantesToolStripMenuItem"
        Me.NominaciónDeComprobantesToolStripMenuItem.Size = New System.Drawing.Size(238, 22)
        Me.NominaciónDeComprobantesToolStripMenuItem.Text = "Nominación de Comprobantes"
        '
        'AnulaciónDeComprobantesToolStripMenuItem
        '
        Me.AnulaciónDeComprobantesToolStripMenuItem.Name = "AnulaciónDeComprobantesToolStripMenuItem"
        Me.AnulaciónDeComprobantesToolStripMenuItem.Size = New System.Drawing.Size(238, 22)
        Me.AnulaciónDeComprobantesToolStripMenuItem.Text = "Anulación de Comprobantes"
        '
        'InutilizaciónDeComprobantesToolStripMenuItem
        '
        Me.InutilizaciónDeComprobantesToolStripMenuItem.Name = "InutilizaciónDeComprobantesToolStripMenuItem"
        Me.InutilizaciónDeComprobantesToolStripMenuItem.Size = New System.Drawing.Size(238, 22)
        Me.InutilizaciónDeComprobantesToolStripMenuItem.Text = "Inutilización de Comprobantes"
        '
        'ConsultasSetToolStripMenuItem
        '
        Me.ConsultasSetToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ConsutasPorCDCToolStripMenuItem, Me.ConsultasPorNumeroToolStripMenuItem})
        Me.ConsultasSetToolStripMenuItem.Name = "ConsultasSetToolStripMenuItem"
        Me.ConsultasSetToolStripMenuItem.Size = New System.Drawing.Size(90, 20)
        Me.ConsultasSetToolStripMenuItem.Text = "Consultas Set"
        '
        'ConsutasPorCDCToolStripMenuItem
        '
        Me.ConsutasPorCDCToolStripMenuItem.Name = "ConsutasPorCDCToolStripMenuItem"
        Me.ConsutasPorCDCToolStripMenuItem.Size = New System.Drawing.Size(194, 22)
        Me.ConsutasPorCDCToolStripMenuItem.Text = "Consutas por CDC"
        Me.ConsutasPorCDCToolStripMenuItem.Visible = False
        '
        'ConsultasPorNumeroToolStripMenuItem
        '
        Me.ConsultasPorNumeroToolStripMenuItem.Name = "ConsultasPorNumeroToolStripMenuItem"
        Me.ConsultasPorNumeroToolStripMenuItem.Size = New System.Drawing.Size(194, 22)
        Me.ConsultasPorNumeroToolStripMenuItem.Text = "Consultas por Número"
        Me.ConsultasPorNumeroToolStripMenuItem.Visible = False
        '
        'ProcesosSetToolStripMenuItem
        '
        Me.ProcesosSetToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ProcesarFacturasPorLoteToolStripMenuItem, Me.ProcesarNotasDeCreditoPotLoteToolStripMenuItem, Me.ProcesarNotasDeRemisiónPorLoteToolStripMenuItem, Me.ProcesarNotasDeDébitoPorLoteToolStripMenuItem})
        Me.ProcesosSetToolStripMenuItem.Name = "ProcesosSetToolStripMenuItem"
        Me.ProcesosSetToolStripMenuItem.Size = New System.Drawing.Size(85, 20)
        Me.ProcesosSetToolStripMenuItem.Text = "Procesos Set"
        '
        'ProcesarFacturasPorLoteToolStripMenuItem
        '
        Me.ProcesarFacturasPorLoteToolStripMenuItem.Name = "ProcesarFacturasPorLoteToolStripMenuItem"
        Me.ProcesarFacturasPorLoteToolStripMenuItem.Size = New System.Drawing.Size(268, 22)
        Me.ProcesarFacturasPorLoteToolStripMenuItem.Text = "Procesar Facturas por Lote"
        '
        'ProcesarNotasDeCreditoPotLoteToolStripMenuItem
        '
        Me.ProcesarNotasDeCreditoPotLoteToolStripMenuItem.Name = "ProcesarNotasDeCreditoPotLoteToolStripMenuItem"
        Me.ProcesarNotasDeCreditoPotLoteToolStripMenuItem.Size = New System.Drawing.Size(268, 22)
        Me.ProcesarNotasDeCreditoPotLoteToolStripMenuItem.Text = "Procesar Notas de Credito pot Lote"
        '
        'ProcesarNotasDeRemisiónPorLoteToolStripMenuItem
        '
        Me.ProcesarNotasDeRemisiónPorLoteToolStripMenuItem.Name = "ProcesarNotasDeRemisiónPorLoteToolStripMenuItem"
        Me.ProcesarNotasDeRemisiónPorLoteToolStripMenuItem.Size = New System.Drawing.Size(268, 22)
        Me.ProcesarNotasDeRemisiónPorLoteToolStripMenuItem.Text = "Procesar Notas de Remisión por Lote"
        '
        'ProcesarNotasDeDébitoPorLoteToolStripMenuItem
        '
        Me.ProcesarNotasDeDébitoPorLoteToolStripMenuItem.Name = "ProcesarNotasDeDébitoPorLoteToolStripMenuItem"
        Me.ProcesarNotasDeDébitoPorLoteToolStripMenuItem.Size = New System.Drawing.Size(268, 22)
        Me.ProcesarNotasDeDébitoPorLoteToolStripMenuItem.Text = "Procesar Notas de Débito por Lote"
        '
        'PendientesToolStripMenuItem
        '
        Me.PendientesToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PendientesDeEnvíoToolStripMenuItem, Me.PendientesDeRespuestaToolStripMenuItem})
        Me.PendientesToolStripMenuItem.Name = "PendientesToolStripMenuItem"
        Me.PendientesToolStripMenuItem.Size = New System.Drawing.Size(77, 20)
        Me.PendientesToolStripMenuItem.Text = "Pendientes"
        '
        'PendientesDeEnvíoToolStripMenuItem
        '
        Me.PendientesDeEnvíoToolStripMenuItem.Name = "PendientesDeEnvíoToolStripMenuItem"
        Me.PendientesDeEnvíoToolStripMenuItem.Size = New System.Drawing.Size(204, 22)
        Me.PendientesDeEnvíoToolStripMenuItem.Text = "Pendientes de Envío"
        '
        'PendientesDeRespuestaToolStripMenuItem
        '
        Me.PendientesDeRespuestaToolStripMenuItem.Name = "PendientesDeRespuestaToolStripMenuItem"
        Me.PendientesDeRespuestaToolStripMenuItem.Size = New System.Drawing.Size(204, 22)
        Me.PendientesDeRespuestaToolStripMenuItem.Text = "Pendientes de Respuesta"
        '
        'formFacturacionElectronica
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(906, 605)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.KeyPreview = True
        Me.Name = "formFacturacionElectronica"
        Me.ShadowType = MetroFramework.Forms.MetroFormShadowType.SystemShadow
        Me.Style = MetroFramework.MetroColorStyle.Green
        Me.TransparencyKey = System.Drawing.Color.Ivory
        Me.Panel1.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As Panel
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents Panel2 As Panel
    Friend WithEvents MenuStrip1 As MenuStrip
    Friend WithEvents SistemaToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ConfiguracionToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ConfiguraciónHttpToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents EventosSetToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents NominaciónDeComprobantesToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents AnulaciónDeComprobantesToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents InutilizaciónDeComprobantesToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ConsultasSetToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ConsutasPorCDCToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ConsultasPorNumeroToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ProcesosSetToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ProcesarFacturasPorLoteToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ProcesarNotasDeCreditoPotLoteToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ProcesarNotasDeRemisiónPorLoteToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ProcesarNotasDeDébitoPorLoteToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents PendientesToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents PendientesDeEnvíoToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents PendientesDeRespuestaToolStripMenuItem As ToolStripMenuItem
End Class
