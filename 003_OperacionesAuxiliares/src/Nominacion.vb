Imports EsquemasFacturacionElectronica
Imports Newtonsoft.Json

''' <summary>
''' Nominacion del receptor de un comprobante: arma el pedido con la forma del proveedor configurado,
''' lo envia a su API y muestra la respuesta.
''' </summary>
Public Class Nominacion
    Private Const UrlNominacion As String = "/api/150/evento/nominacion"

    ''' <summary>
    ''' El receptor va como contribuyente de Paraguay (naturaleza 1, pais PRY, tipo de contribuyente 1,
    ''' sin documento de identidad); casa, departamento, distrito y ciudad van en 0.
    ''' </summary>
    Private Sub btnenviar_Click(sender As Object, e As EventArgs) Handles btnenviar.Click
        Dim fn As New Funcion.Funcion
        If fn.FormatoCorrecto(txtruc.Text.Trim) <> "True" Then Return
        If Not fn.IsValidEmail(txtemail.Text.Trim) Then
            MsgBox("El correo del receptor es incorrecto. Verifique", MsgBoxStyle.Information, "Facturacion Electronica") : Return
        End If

        Dim json As String
        If Principal.codproveedorxml = New Proveedores().GarlaRel.codproveedor Then
            json = JsonConvert.SerializeObject(New NominacionesRequestGarlaRel(New List(Of EsquemasFacturacionElectronica.Nominacion) From {
                New EsquemasFacturacionElectronica.Nominacion(1, txtcdc.Text.Trim, txtmotivo.Text.Trim, 1, "PRY", 1, txtruc.Text.Trim, 0, "", txtrazonsocial.Text.Trim, txtrazonsocial.Text.Trim,
                                                              txtdireccion.Text.Trim, 0, 0, 0, 0, txttelefono.Text.Trim, txtemail.Text.Trim, txtcodcliente.Text.Trim)}))
        Else
            json = JsonConvert.SerializeObject(New NominacionRequestIngenia(txtcdc.Text.Trim, txtmotivo.Text.Trim, 1, "PRY", 1, txtruc.Text.Trim, 0, "", txtrazonsocial.Text.Trim, txtrazonsocial.Text.Trim,
                                                                           txtdireccion.Text.Trim, 0, 0, 0, 0, txttelefono.Text.Trim, txtemail.Text.Trim, txtemail.Text.Trim, txtcodcliente.Text.Trim))
        End If

        Dim proceso As New FacturacionElectronica.ProcesarDE()
        proceso.ProcesarAsincrono(json, UrlNominacion, Nothing, Nothing, Nothing, 0, False, Principal.codproveedorxml).Wait()
        Principal.respuestaApiNominacion = proceso.RespuestaApiNominacion
        txtrespuesta.Text = ""
        Dim respuesta As NominacionResponse = JsonConvert.DeserializeObject(Of NominacionResponse)(proceso.RespuestaApiNominacion)
        If respuesta IsNot Nothing AndAlso respuesta.RespuestaProcesamientoEvento IsNot Nothing Then
            For Each resultado As ResultadoProcesamiento In respuesta.RespuestaProcesamientoEvento.ResultadoProcesamiento
                txtrespuesta.Text &= resultado.Estado & ": " & resultado.Mensaje & vbCrLf
            Next
        End If
    End Sub
End Class
