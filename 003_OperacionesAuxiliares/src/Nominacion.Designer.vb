<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Nominacion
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.MetroLabel1 = New MetroFramework.Controls.MetroLabel()
        Me.txtcdc = New MetroFramework.Controls.MetroTextBox()
        Me.MetroLabel2 = New MetroFramework.Controls.MetroLabel()
        Me.txtmotivo = New MetroFramework.Controls.MetroTextBox()
        Me.MetroLabel3 = New MetroFramework.Controls.MetroLabel()
        Me.txtruc = New MetroFramework.Controls.MetroTextBox()
        Me.MetroLabel4 = New MetroFramework.Controls.MetroLabel()
        Me.txtrazonsocial = New MetroFramework.Controls.MetroTextBox()
        Me.MetroLabel5 = New MetroFramework.Controls.MetroLabel()
        Me.txtdireccion = New MetroFramework.Controls.MetroTextBox()
        Me.MetroLabel6 = New MetroFramework.Controls.MetroLabel()
        Me.txttelefono = New MetroFramework.Controls.MetroTextBox()
        Me.MetroLabel7 = New MetroFramework.Controls.MetroLabel()
        Me.txtemail = New MetroFramework.Controls.MetroTextBox()
        Me.MetroLabel8 = New MetroFramework.Controls.MetroLabel()
        Me.txtcodcliente = New MetroFramework.Controls.MetroTextBox()
        Me.btnenviar = New MetroFramework.Controls.MetroButton()
        Me.txtrespuesta = New MetroFramework.Controls.MetroTextBox()
        Me.SuspendLayout()
        '
        'MetroLabel1
        '
        Me.MetroLabel1.FontWeight = MetroFramework.MetroLabelWeight.Regular
        Me.MetroLabel1.Location = New System.Drawing.Point(12, 70)
        Me.MetroLabel1.Name = "MetroLabel1"
        Me.MetroLabel1.Size = New System.Drawing.Size(108, 23)
        Me.MetroLabel1.TabIndex = 0
        Me.MetroLabel1.Text = "CDC"
        Me.MetroLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtcdc
        '
        Me.txtcdc.Location = New System.Drawing.Point(126, 70)
        Me.txtcdc.Name = "txtcdc"
        Me.txtcdc.Size = New System.Drawing.Size(460, 23)
        Me.txtcdc.TabIndex = 1
        Me.txtcdc.UseSelectable = True
        '
        'MetroLabel2
        '
        Me.MetroLabel2.FontWeight = MetroFramework.MetroLabelWeight.Regular
        Me.MetroLabel2.Location = New System.Drawing.Point(12, 102)
        Me.MetroLabel2.Name = "MetroLabel2"
        Me.MetroLabel2.Size = New System.Drawing.Size(108, 23)
        Me.MetroLabel2.TabIndex = 2
        Me.MetroLabel2.Text = "Motivo"
        Me.MetroLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtmotivo
        '
        Me.txtmotivo.Location = New System.Drawing.Point(126, 102)
        Me.txtmotivo.Name = "txtmotivo"
        Me.txtmotivo.Size = New System.Drawing.Size(460, 23)
        Me.txtmotivo.TabIndex = 3
        Me.txtmotivo.UseSelectable = True
        '
        'MetroLabel3
        '
        Me.MetroLabel3.FontWeight = MetroFramework.MetroLabelWeight.Regular
        Me.MetroLabel3.Location = New System.Drawing.Point(12, 134)
        Me.MetroLabel3.Name = "MetroLabel3"
        Me.MetroLabel3.Size = New System.Drawing.Size(108, 23)
        Me.MetroLabel3.TabIndex = 4
        Me.MetroLabel3.Text = "RUC Receptor"
        Me.MetroLabel3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtruc
        '
        Me.txtruc.Location = New System.Drawing.Point(126, 134)
        Me.txtruc.Name = "txtruc"
        Me.txtruc.Size = New System.Drawing.Size(460, 23)
        Me.txtruc.TabIndex = 5
        Me.txtruc.UseSelectable = True
        '
        'MetroLabel4
        '
        Me.MetroLabel4.FontWeight = MetroFramework.MetroLabelWeight.Regular
        Me.MetroLabel4.Location = New System.Drawing.Point(12, 166)
        Me.MetroLabel4.Name = "MetroLabel4"
        Me.MetroLabel4.Size = New System.Drawing.Size(108, 23)
        Me.MetroLabel4.TabIndex = 6
        Me.MetroLabel4.Text = "Razon Social"
        Me.MetroLabel4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtrazonsocial
        '
        Me.txtrazonsocial.Location = New System.Drawing.Point(126, 166)
        Me.txtrazonsocial.Name = "txtrazonsocial"
        Me.txtrazonsocial.Size = New System.Drawing.Size(460, 23)
        Me.txtrazonsocial.TabIndex = 7
        Me.txtrazonsocial.UseSelectable = True
        '
        'MetroLabel5
        '
        Me.MetroLabel5.FontWeight = MetroFramework.MetroLabelWeight.Regular
        Me.MetroLabel5.Location = New System.Drawing.Point(12, 198)
        Me.MetroLabel5.Name = "MetroLabel5"
        Me.MetroLabel5.Size = New System.Drawing.Size(108, 23)
        Me.MetroLabel5.TabIndex = 8
        Me.MetroLabel5.Text = "Direccion"
        Me.MetroLabel5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtdireccion
        '
        Me.txtdireccion.Location = New System.Drawing.Point(126, 198)
        Me.txtdireccion.Name = "txtdireccion"
        Me.txtdireccion.Size = New System.Drawing.Size(460, 23)
        Me.txtdireccion.TabIndex = 9
        Me.txtdireccion.UseSelectable = True
        '
        'MetroLabel6
        '
        Me.MetroLabel6.FontWeight = MetroFramework.MetroLabelWeight.Regular
        Me.MetroLabel6.Location = New System.Drawing.Point(12, 230)
        Me.MetroLabel6.Name = "MetroLabel6"
        Me.MetroLabel6.Size = New System.Drawing.Size(108, 23)
        Me.MetroLabel6.TabIndex = 10
        Me.MetroLabel6.Text = "Telefono"
        Me.MetroLabel6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txttelefono
        '
        Me.txttelefono.Location = New System.Drawing.Point(126, 230)
        Me.txttelefono.Name = "txttelefono"
        Me.txttelefono.Size = New System.Drawing.Size(460, 23)
        Me.txttelefono.TabIndex = 11
        Me.txttelefono.UseSelectable = True
        '
        'MetroLabel7
        '
        Me.MetroLabel7.FontWeight = MetroFramework.MetroLabelWeight.Regular
        Me.MetroLabel7.Location = New System.Drawing.Point(12, 262)
        Me.MetroLabel7.Name = "MetroLabel7"
        Me.MetroLabel7.Size = New System.Drawing.Size(108, 23)
        Me.MetroLabel7.TabIndex = 12
        Me.MetroLabel7.Text = "E-mail"
        Me.MetroLabel7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtemail
        '
        Me.txtemail.Location = New System.Drawing.Point(126, 262)
        Me.txtemail.Name = "txtemail"
        Me.txtemail.Size = New System.Drawing.Size(460, 23)
        Me.txtemail.TabIndex = 13
        Me.txtemail.UseSelectable = True
        '
        'MetroLabel8
        '
        Me.MetroLabel8.FontWeight = MetroFramework.MetroLabelWeight.Regular
        Me.MetroLabel8.Location = New System.Drawing.Point(12, 294)
        Me.MetroLabel8.Name = "MetroLabel8"
        Me.MetroLabel8.Size = New System.Drawing.Size(108, 23)
        Me.MetroLabel8.TabIndex = 14
        Me.MetroLabel8.Text = "Cod. Cliente"
        Me.MetroLabel8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtcodcliente
        '
        Me.txtcodcliente.Location = New System.Drawing.Point(126, 294)
        Me.txtcodcliente.Name = "txtcodcliente"
        Me.txtcodcliente.Size = New System.Drawing.Size(460, 23)
        Me.txtcodcliente.TabIndex = 15
        Me.txtcodcliente.UseSelectable = True
        '
        'btnenviar
        '
        Me.btnenviar.Location = New System.Drawing.Point(126, 326)
        Me.btnenviar.Name = "btnenviar"
        Me.btnenviar.Size = New System.Drawing.Size(200, 30)
        Me.btnenviar.TabIndex = 16
        Me.btnenviar.Text = "Enviar Nominacion"
        Me.btnenviar.UseSelectable = True
        '
        'txtrespuesta
        '
        Me.txtrespuesta.Location = New System.Drawing.Point(12, 366)
        Me.txtrespuesta.Multiline = True
        Me.txtrespuesta.Name = "txtrespuesta"
        Me.txtrespuesta.ReadOnly = True
        Me.txtrespuesta.Size = New System.Drawing.Size(574, 90)
        Me.txtrespuesta.TabIndex = 17
        Me.txtrespuesta.UseSelectable = True
        '
        'Nominacion
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(600, 471)
        Me.Controls.Add(Me.MetroLabel1)
        Me.Controls.Add(Me.txtcdc)
        Me.Controls.Add(Me.MetroLabel2)
        Me.Controls.Add(Me.txtmotivo)
        Me.Controls.Add(Me.MetroLabel3)
        Me.Controls.Add(Me.txtruc)
        Me.Controls.Add(Me.MetroLabel4)
        Me.Controls.Add(Me.txtrazonsocial)
        Me.Controls.Add(Me.MetroLabel5)
        Me.Controls.Add(Me.txtdireccion)
        Me.Controls.Add(Me.MetroLabel6)
        Me.Controls.Add(Me.txttelefono)
        Me.Controls.Add(Me.MetroLabel7)
        Me.Controls.Add(Me.txtemail)
        Me.Controls.Add(Me.MetroLabel8)
        Me.Controls.Add(Me.txtcodcliente)
        Me.Controls.Add(Me.btnenviar)
        Me.Controls.Add(Me.txtrespuesta)
        Me.Name = "Nominacion"
        Me.Style = MetroFramework.MetroColorStyle.Green
        Me.Text = "Nominacion de Comprobantes"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents MetroLabel1 As MetroFramework.Controls.MetroLabel
    Friend WithEvents txtcdc As MetroFramework.Controls.MetroTextBox
    Friend WithEvents MetroLabel2 As MetroFramework.Controls.MetroLabel
    Friend WithEvents txtmotivo As MetroFramework.Controls.MetroTextBox
    Friend WithEvents MetroLabel3 As MetroFramework.Controls.MetroLabel
    Friend WithEvents txtruc As MetroFramework.Controls.MetroTextBox
    Friend WithEvents MetroLabel4 As MetroFramework.Controls.MetroLabel
    Friend WithEvents txtrazonsocial As MetroFramework.Controls.MetroTextBox
    Friend WithEvents MetroLabel5 As MetroFramework.Controls.MetroLabel
    Friend WithEvents txtdireccion As MetroFramework.Controls.MetroTextBox
    Friend WithEvents MetroLabel6 As MetroFramework.Controls.MetroLabel
    Friend WithEvents txttelefono As MetroFramework.Controls.MetroTextBox
    Friend WithEvents MetroLabel7 As MetroFramework.Controls.MetroLabel
    Friend WithEvents txtemail As MetroFramework.Controls.MetroTextBox
    Friend WithEvents MetroLabel8 As MetroFramework.Controls.MetroLabel
    Friend WithEvents txtcodcliente As MetroFramework.Controls.MetroTextBox
    Friend WithEvents btnenviar As MetroFramework.Controls.MetroButton
    Friend WithEvents txtrespuesta As MetroFramework.Controls.MetroTextBox
End Class
