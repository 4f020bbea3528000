Imports System.Net
Imports System.Reflection
Imports EsquemasFacturacionElectronica
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports Operaciones_Auxiliares

''' <summary>
''' These tests drive the auxiliary forms directly, with the stub API answering the nominations and
''' Dialogos closing modal windows.
''' </summary>
Public Class FormulariosTests
    Public Sub New()
        Configurar()
    End Sub

    ''' <summary>
    ''' The stub returns the body of the last nomination it received. Comparing this value before
    ''' and after an action shows whether anything was sent.
    ''' </summary>
    Private Shared Function UltimaNominacion() As String
        Return New WebClient().DownloadString("http://127.0.0.1:18080/stub/ultima-nominacion")
    End Function

    ''' <summary>
    ''' Shows the form so its controls are live, fills the required fields and clicks send. The
    ''' address and phone fields stay empty, and the caller disposes of the form.
    ''' </summary>
    Private Shared Function Enviar(ruc As String, cdc As String) As Operaciones_Auxiliares.Nominacion
        Dim fm As New Operaciones_Auxiliares.Nominacion
        fm.Show()
        fm.txtcdc.Text = cdc : fm.txtmotivo.Text = "Receptor nominado" : fm.txtruc.Text = ruc
        fm.txtrazonsocial.Text = "CLIENTE SA" : fm.txtemail.Text = "cliente@correo.com.py"
        fm.btnenviar.PerformClick()
        Return fm
    End Function

    <Theory>
    <InlineData(0)>
    <InlineData(1)>
    Public Sub NominacionEnviaConLaFormaDelProveedorYMuestraLaRespuesta(proveedor As Integer)
        ' Sends document 601 synchronously to get a CDC that the stub knows, so that the
        ' nomination is approved.
        Dim cdc = JsonConvert.DeserializeObject(Of DocumentoElectronicoResponse.OK201)(New FacturacionElectronica.Ws()._post("/api/150/de/sincrono", Documento(601)).Result.Content).cdc
        ' Provider 1 (GarlaRel) must nest the request in a "nominaciones" array that carries
        ' idEvento. Provider 0 sends a flat object without idEvento.
        Principal.codproveedorxml = proveedor
        Using dialogos As New Dialogos, fm = Enviar("80000005-6", cdc)
            Assert.Empty(dialogos.Textos)
            Assert.StartsWith("Aprobado: ", fm.txtrespuesta.Text)
        End Using
        Dim recibido = JObject.Parse(UltimaNominacion())
        Dim nominacion = If(proveedor = 1, recibido("nominaciones")(0), recibido)
        Assert.Equal(cdc, nominacion("cdc").ToString)
        Assert.Equal("80000005-6", nominacion("rucReceptor").ToString)
        Assert.Equal(proveedor = 1, nominacion("idEvento") IsNot Nothing)
        Assert.Contains(cdc, Principal.respuestaApiNominacion)
    End Sub

    <Fact>
    Public Sub NominacionNoEnviaUnRucConDigitoIncorrecto()
        Dim antes = UltimaNominacion()
        ' A RUC with a wrong check digit stops at FormatoCorrecto. Only its message appears,
        ' nothing is sent and the response box stays empty.
        Using dialogos As New Dialogos, fm = Enviar("80000005-1", "01800000056001002000060112026121518")
            Assert.Equal({"El digito verificador del cliente es incorrecto, Verifique"}, dialogos.Textos)
            Assert.Equal("", fm.txtrespuesta.Text)
        End Using
        Assert.Equal(antes, UltimaNominacion())
    End Sub

    <Fact>
    Public Sub ConsultaCDCBuscaElTipoDeComprobante()
        Ejecutar("DELETE FROM TIPOCOMPROBANTE")
        Ejecutar("INSERT INTO TIPOCOMPROBANTE (CODCOMPROBANTE, NUMTIPOCOMPRO, DESCOMPROBANTE) VALUES (1, '1', 'FACTURA'), (5, '5', 'NOTA DE CREDITO')")
        ' OnKeyPress is protected, so it is invoked through reflection to simulate pressing '*'.
        Dim teclear = GetType(Control).GetMethod("OnKeyPress", BindingFlags.NonPublic Or BindingFlags.Instance)
        Using fm As New ConsultaCDC, dialogos As New Dialogos
            fm.Show()
            ' On the first press, the list is closed without a choice, so the text box and label
            ' must stay empty.
            dialogos.Otra = Sub(lista) lista.Close()
            teclear.Invoke(fm.MetroTextBox2, {New KeyPressEventArgs("*"c)})
            Assert.Equal({"", ""}, {fm.MetroTextBox2.Text, fm.MetroLabel3.Text})
            ' On the second press, the list is ordered by number, so row index 1 is the '5' row.
            ' Its key, number and description must end up in Tag, Text and the label.
            dialogos.Otra = Sub(lista)
                                Dim buscar = DirectCast(lista, BuscarTabla)
                                buscar.grilla.CurrentCell = buscar.grilla.Rows(1).Cells(0)
                                buscar.btnaceptar.PerformClick()
                            End Sub
            teclear.Invoke(fm.MetroTextBox2, {New KeyPressEventArgs("*"c)})
            Assert.Equal({"5", "5", "NOTA DE CREDITO"}, {fm.MetroTextBox2.Tag, fm.MetroTextBox2.Text, fm.MetroLabel3.Text})
        End Using
    End Sub
End Class
