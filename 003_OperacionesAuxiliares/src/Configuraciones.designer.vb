<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Configuraciones
    Inherits MetroFramework.Forms.MetroForm

    'Form reemplaza a Dispose para limpiar la lista de componentes.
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

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.txturlapi = New MetroFramework.Controls.MetroTextBox()
        Me.MetroLabel10 = New MetroFramework.Controls.MetroLabel()
        Me.txtempresa = New MetroFramework.Controls.MetroTextBox()
        Me.MetroLabel9 = New MetroFramework.Controls.MetroLabel()
        Me.MetroLabel1 = New MetroFramework.Controls.MetroLabel()
        Me.MetroTile1 = New MetroFramework.Controls.MetroTile()
        Me.cmbApife = New MetroFramework.Controls.MetroComboBox()
        Me.cmbversion = New MetroFramework.Controls.MetroComboBox()
        Me.MetroLabel2 = New MetroFramework.Controls.MetroLabel()
        Me.btnmodificar = New MetroFramework.Controls.MetroButton()
        Me.btnguardar = New MetroFramework.Controls.MetroButton()
        Me.SuspendLayout()
        '
        'txturlapi
        '
        Me.txturlapi.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txturlapi.CustomButton.Image = Nothing
        Me.txturlapi.CustomButton.Location = New System.Drawing.Point(635, 1)
        Me.txturlapi.CustomButton.Name = ""
        Me.txturlapi.CustomButton.Size = New System.Drawing.Size(21, 21)
        Me.txturlapi.CustomButton.Style = MetroFramework.MetroColorStyle.Blue
        Me.txturlapi.CustomButton.TabIndex = 1
        Me.txturlapi.CustomButton.Theme = MetroFramework.MetroThemeStyle.Light
        Me.txturlapi.CustomButton.UseSelectable = True
        Me.txturlapi.CustomButton.Visible = False
        Me.txturlapi.Enabled = False
        Me.txturlapi.Lines = New String() {"TXTURLAPI"}
        Me.txturlapi.Location = New System.Drawing.Point(126, 77)
        Me.txturlapi.MaxLength = 32767
        Me.txturlapi.Name = "txturlapi"
        Me.txturlapi.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txturlapi.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.txturlapi.SelectedText = ""
        Me.txturlapi.SelectionLength = 0
        Me.txturlapi.SelectionStart = 0
        Me.txturlapi.ShortcutsEnabled = True
        Me.txturlapi.Size = New System.Drawing.Size(657, 23)
        Me.txturlapi.TabIndex = 32
        Me.txturlapi.Text = "TXTURLAPI"
        Me.txturlapi.UseSelectable = True
        Me.txturlapi.WaterMarkColor = System.Drawing.Color.FromArgb(CType(CType(109, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(109, Byte), Integer))
        Me.txturlapi.WaterMarkFont = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Pixel)
        '
        'MetroLabel10
        '
        Me.MetroLabel10.FontWeight = MetroFramework.MetroLabelWeight.Regular
        Me.MetroLabel10.Location = New System.Drawing.Point(12, 77)
        Me.MetroLabel10.Name = "MetroLabel10"
        Me.MetroLabel10.Size = New System.Drawing.Size(108, 23)
        Me.MetroLabel10.TabIndex = 31
        Me.MetroLabel10.Text = "Url Api"
        Me.MetroLabel10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtempresa
        '
        Me.txtempresa.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtempresa.CustomButton.Image = Nothing
        Me.txtempresa.CustomButton.Location = New System.Drawing.Point(635, 1)
        Me.txtempresa.CustomButton.Name = ""
        Me.txtempresa.CustomButton.Size = New System.Drawing.Size(21, 21)
        Me.txtempresa.CustomButton.Style = MetroFramework.MetroColorStyle.Blue
        Me.txtempresa.CustomButton.TabIndex = 1
        Me.txtempresa.CustomButton.Theme = MetroFramework.MetroThemeStyle.Light
        Me.txtempresa.CustomButton.UseSelectable = True
        Me.txtempresa.CustomButton.Visible = False
        Me.txtempresa.Enabled = False
        Me.txtempresa.Lines = New String() {"TXTEMPRESA"}
        Me.txtempresa.Location = New System.Drawing.Point(126, 115)
        Me.txtempresa.MaxLength = 32767
        Me.txtempresa.Name = "txtempresa"
        Me.txtempresa.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtempresa.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.txtempresa.SelectedText = ""
        Me.txtempresa.SelectionLength = 0
        Me.txtempresa.SelectionStart = 0
        Me.txtempresa.ShortcutsEnabled = True
        Me.txtempresa.Size = New System.Drawing.Size(657, 23)
        Me.txtempresa.TabIndex = 30
        Me.txtempresa.Text = "TXTEMPRESA"
        Me.txtempresa.UseSelectable = True
        Me.txtempresa.WaterMarkColor = System.Drawing.Color.FromArgb(CType(CType(109, Byte), Integer), CType(CType(109, Byte), Integer), CType(CType(109, Byte), Integer))
        Me.txtempresa.WaterMarkFont = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Pixel)
        '
        'MetroLabel9
        '
        Me.MetroLabel9.FontWeight = MetroFramework.MetroLabelWeight.Regular
        Me.MetroLabel9.Location = New System.Drawing.Point(12, 115)
        Me.MetroLabel9.Name = "MetroLabel9"
        Me.MetroLabel9.Size = New System.Drawing.Size(108, 23)
        Me.MetroLabel9.TabIndex = 29
        Me.MetroLabel9.Text = "Empresa"
        Me.MetroLabel9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'MetroLabel1
        '
        Me.MetroLabel1.FontWeight = MetroFramework.MetroLabelWeight.Regular
        Me.MetroLabel1.Location = New System.Drawing.Point(12, 154)
        Me.MetroLabel1.Name = "MetroLabel1"
        Me.MetroLabel1.Size = New System.Drawing.Size(108, 23)
        Me.MetroLabel1.TabIndex = 26
        Me.MetroLabel1.Text = "Api de FE"
        Me.MetroLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'MetroTile1
        '
        Me.MetroTile1.ActiveControl = Nothing
        Me.MetroTile1.Location = New System.Drawing.Point(1, 15)
        Me.MetroTile1.Name = "MetroTile1"
        Me.MetroTile1.Size = New System.Drawing.Size(440, 43)
        Me.MetroTile1.Style = MetroFramework.MetroColorStyle.Green
        Me.MetroTile1.TabIndex = 25
        Me.MetroTile1.Text = "Configuracion"
        Me.MetroTile1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.MetroTile1.TileTextFontSize = MetroFramework.MetroTileTextSize.Tall
        Me.MetroTile1.TileTextFontWeight = MetroFramework.MetroTileTextWeight.Regular
        Me.MetroTile1.UseSelectable = True
        '
        'cmbApife
        '
        Me.cmbApife.FormattingEnabled = True
        Me.cmbApife.ItemHeight = 23
        Me.cmbApife.Items.AddRange(New Object() {"INGENIA", "GARLAREL", "KIGA"})
        Me.cmbApife.Location = New System.Drawing.Point(126, 152)
        Me.cmbApife.Name = "cmbApife"
        Me.cmbApife.Size = New System.Drawing.Size(355, 29)
        Me.cmbApife.Style = MetroFramework.MetroColorStyle.Green
        Me.cmbApife.TabIndex = 33
        Me.cmbApife.UseSelectable = True
        '
        'cmbversion
        '
        Me.cmbversion.FormattingEnabled = True
        Me.cmbversion.ItemHeight = 23
        Me.cmbversion.Items.AddRange(New Object() {"CON ESQUEMAS DE", "SIN ESQUEMAS DE"})
        Me.cmbversion.Location = New System.Drawing.Point(126, 194)
        Me.cmbversion.Name = "cmbversion"
        Me.cmbversion.Size = New System.Drawing.Size(355, 29)
        Me.cmbversion.Style = MetroFramework.MetroColorStyle.Green
        Me.cmbversion.TabIndex = 35
        Me.cmbversion.UseSelectable = True
        '
        'MetroLabel2
        '
        Me.MetroLabel2.FontWeight = MetroFramework.MetroLabelWeight.Regular
        Me.MetroLabel2.Location = New System.Drawing.Point(12, 197)
        Me.MetroLabel2.Name = "MetroLabel2"
        Me.MetroLabel2.Size = New System.Drawing.Size(108, 23)
        Me.MetroLabel2.TabIndex = 34
        Me.MetroLabel2.Text = "Versión de Impl."
        Me.MetroLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnmodificar
        '
        Me.btnmodificar.FontSize = MetroFramework.MetroButtonSize.Medium
        Me.btnmodificar.Location = New System.Drawing.Point(37, 256)
        Me.btnmodificar.Name = "btnmodificar"
        Me.btnmodificar.Size = New System.Drawing.Size(332, 36)
        Me.btnmodificar.TabIndex = 36
        Me.btnmodificar.Text = "Modificar"
        Me.btnmodificar.UseSelectable = True
        '
        'btnguardar
        '
        Me.btnguardar.FontSize = MetroFramework.MetroButtonSize.Medium
        Me.btnguardar.Location = New System.Drawing.Point(431, 256)
        Me.btnguardar.Name = "btnguardar"
        Me.btnguardar.Size = New System.Drawing.Size(332, 36)
        Me.btnguardar.TabIndex = 37
        Me.btnguardar.Text = "Guardar"
        Me.btnguardar.UseSelectable = True
        '
        'Configuraciones
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(800, 317)
        Me.Controls.Add(Me.btnguardar)
        Me.Controls.Add(Me.btnmodificar)
        Me.Controls.Add(Me.cmbversion)
        Me.Controls.Add(Me.MetroLabel2)
        Me.Controls.Add(Me.cmbApife)
        Me.Controls.Add(Me.txturlapi)
        Me.Controls.Add(Me.MetroLabel10)
        Me.Controls.Add(Me.txtempresa)
        Me.Controls.Add(Me.MetroLabel9)
        Me.Controls.Add(Me.MetroLabel1)
        Me.Controls.Add(Me.MetroTile1)
        Me.Name = "Configuraciones"
        Me.Style = MetroFramework.MetroColorStyle.Green
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents txturlapi As MetroFramework.Controls.MetroTextBox
    Friend WithEvents MetroLabel10 As MetroFramework.Controls.MetroLabel
    Friend WithEvents txtempresa As MetroFramework.Controls.MetroTextBox
    Friend WithEvents MetroLabel9 As MetroFramework.Controls.MetroLabel
    Friend WithEvents MetroLabel1 As MetroFramework.Controls.MetroLabel
    Friend WithEvents MetroTile1 As MetroFramework.Controls.MetroTile
    Friend WithEvents cmbApife As MetroFramework.Controls.MetroComboBox
    Friend WithEvents cmbversion As MetroFramework.Controls.MetroComboBox
    Friend WithEvents MetroLabel2 As MetroFramework.Controls.MetroLabel
    Friend WithEvents btnmodificar As MetroFramework.Controls.MetroButton
    Friend WithEvents btnguardar As MetroFramework.Controls.MetroButton
End Class
