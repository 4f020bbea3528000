Imports System.IO
Imports Operaciones_Auxiliares

''' <summary>
''' These tests cover startup, the provider and version file, the codes catalogs, the styling from
''' CONFIGURACION and two forms.
''' </summary>
Public Class ProgramaTests
    Public Sub New()
        ' The version file is read and written by the relative name configuracionversion.xml, so
        ' the current directory is pinned to the output folder.
        Environment.CurrentDirectory = AppDomain.CurrentDomain.BaseDirectory
    End Sub

    <Fact>
    Public Sub ArrancaConLaVentanaPrincipalYSuConfiguracion()
        ' Writes provider 2 and version 1 before the main form opens. Opening it is expected to
        ' load those values, together with the stamp and implementation values from the test
        ' database.
        Call New ConfiguracionVersionXml().EscribirConfiguracion(2, 1)
        Using fm As New formFacturacionElectronica
            fm.Show()
            Assert.True(fm.Visible And fm.MenuStrip1.Visible)
        End Using
        Assert.Equal(2, Principal.codproveedorxml)
        Assert.Equal(1, Principal.codversionxml)
        Assert.Equal("12345678", Principal.NroTimbrado)
        Assert.Equal(1, Principal.TipoImplemetacion)
        Assert.Equal(1, Principal.predeterminado)
    End Sub

    <Fact>
    Public Sub ConfiguracionVersionEscribeYLeeElArchivo()
        Dim version As New ConfiguracionVersion
        ' ConfiguracionVersion and ConfiguracionVersionXml share the same file: what one writes,
        ' the other reads.
        version.EscribirConfiguracion(2, 1)
        Assert.Equal({"2", "1"}, New ConfiguracionVersionXml().LeerConfiguracion())
        Call New ConfiguracionVersionXml().EscribirConfiguracion(1, 0)
        version.LeerConfiguracion()
        Assert.Equal(1, version.Proveedor)
        Assert.Equal(0, version.Version)
        ' Without the file, the XML reader returns Nothing, and ConfiguracionVersion keeps its
        ' last provider, 1, instead of resetting.
        File.Delete("configuracionversion.xml")
        Assert.Null(New ConfiguracionVersionXml().LeerConfiguracion())
        version.LeerConfiguracion()
        Assert.Equal(1, version.Proveedor)
    End Sub

    <Fact>
    Public Sub LosCodigosDeProveedoresYVersiones()
        Dim proveedores As New Proveedores
        ' Nominacion compares the configured provider against GarlaRel's code, 1.
        Assert.Equal({0, 1, 2}, {proveedores.Ingenia.codproveedor, proveedores.GarlaRel.codproveedor, proveedores.Kiga.codproveedor})
        Dim versiones As New Versiones
        Assert.Equal({0, 1}, {versiones.ConEsquemaDe.codversion, versiones.SinEsquemaDe.codversion})
    End Sub

    <Fact>
    Public Sub AsignarEventosDaFuentesYColoresPorTipoDeControl()
        Ejecutar("DELETE FROM CONFIGURACION")
        ' The colours are stored as integers with red in the low byte: 255 becomes (255,0,0),
        ' 65280 becomes (0,255,0) and 16711680 becomes (0,0,255).
        Ejecutar("INSERT INTO CONFIGURACION (COLOR1, COLOR2, COLOR3, COLOR4, COLOR5, COLOR6, COLOR7, COLOR8, COLOR9, COLOR10, TAMANO1, TAMANO2, TAMANO3, TAMANO4, TAMANO5, TAMANO6, FORMATOCUENTA) " &
                 "VALUES (255, 65280, 16711680, 8421504, 0, 0, 0, 0, 0, 0, '8', '9', '10', '11', '12', '13', '9.9.99')")
        Principal.CargarConfiguraciones()
        Assert.Equal("9.9.99", Principal.FORMATOCUENTA)
        Dim texto As New TextBox, etiqueta As New Label, marca As New CheckBox, boton As New Button, grilla As New DataGrid, otro As New MetroFramework.Controls.MetroLabel
        Using fm As New Form
            fm.Controls.AddRange({texto, etiqueta, marca, boton, grilla, otro})
            Dim fuenteOtro = otro.Font
            ' The styling is expected to depend on the control type. TextBox and CheckBox get size
            ' 8, Label gets 9, Button 10 and the grid 12, each shown a quarter point higher. The
            ' MetroLabel keeps its own Font object.
            Principal.AsignarEventos(fm)
            Assert.Equal({8.25F, 9.25F, 8.25F, 10.25F, 12.25F}, {texto.Font.Size, etiqueta.Font.Size, marca.Font.Size, boton.Font.Size, grilla.Font.Size})
            Assert.Equal({Color.FromArgb(255, 0, 0), Color.FromArgb(0, 255, 0), Color.FromArgb(128, 128, 128), Color.FromArgb(0, 0, 255)},
                         {texto.ForeColor, etiqueta.ForeColor, marca.ForeColor, boton.ForeColor})
            Assert.Equal(9.25F, grilla.HeaderFont.Size)
            Assert.Same(fuenteOtro, otro.Font)
        End Using
        ' A NULL FORMATOCUENTA makes CargarConfiguraciones show a single message with the
        ' "Atencion(CargarConfiguraciones):" prefix.
        Ejecutar("UPDATE CONFIGURACION SET FORMATOCUENTA = NULL")
        Using dialogos As New Dialogos
            Principal.CargarConfiguraciones()
            Assert.StartsWith("Atencion(CargarConfiguraciones):", Assert.Single(dialogos.Textos))
        End Using
    End Sub

    <Fact>
    Public Sub ConfiguracionesGuardaElProveedorYLaVersion()
        ' Starting from provider 0, the combo shows INGENIA and stays disabled until Modificar is
        ' clicked.
        Call New ConfiguracionVersionXml().EscribirConfiguracion(0, 0)
        Principal.codproveedorxml = 0
        Using fm As New Configuraciones
            fm.Show()
            Assert.Equal("INGENIA", fm.cmbApife.Text)
            Assert.False(fm.cmbApife.Enabled)
            fm.btnmodificar.PerformClick()
            ' The pasted URL, query string included, must be kept exactly as entered.
            fm.txturlapi.SelectAll() : fm.txturlapi.Paste("http://127.0.0.1:18080/api/v1?emisor=matriz")
            Assert.Equal("http://127.0.0.1:18080/api/v1?emisor=matriz", fm.txturlapi.Text)
            fm.cmbApife.SelectedItem = "GARLAREL"
            fm.cmbversion.SelectedItem = "SIN ESQUEMAS DE"
            ' Saving GARLAREL with "SIN ESQUEMAS DE" writes 1 and 1 to the file and to Principal,
            ' then disables the editing controls.
            fm.btnguardar.PerformClick()
            Assert.Equal({"1", "1"}, New ConfiguracionVersionXml().LeerConfiguracion())
            Assert.Equal(1, Principal.codproveedorxml)
            Assert.Equal(1, Principal.codversionxml)
            Assert.False(fm.cmbApife.Enabled Or fm.cmbversion.Enabled Or fm.btnguardar.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub ConsultaCDCLimpiaLosCampos()
        Using fm As New ConsultaCDC
            fm.Show()
            Assert.Equal("", fm.txtcdc.Text)
            fm.txtcdc.Text = "0144" : fm.MetroLabel3.Text = "Factura" : fm.txtestado.Text = "Aprobado"
            ' This button clears the CDC, the document type label and the state.
            fm.MetroButton1.PerformClick()
            Assert.Equal({"", "", ""}, {fm.txtcdc.Text, fm.MetroLabel3.Text, fm.txtestado.Text})
        End Using
    End Sub
End Class
