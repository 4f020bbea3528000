' Sends electronic-document JSON to a web service, records the identifiers and statuses it returns
' through Funcion, and follows up on batch results. ProcesarSincrono posts one document and stores
' its reply. ProcesarAsincrono posts a batch, stores each accepted result, then passes the reply
' to AguardarRespuestaLote, which polls ConsultaPorLote with the authorization protocol number and
' hands each reply to GuardarDatosLote. GuardarDatosLote saves each document's status by CDC and,
' when approved and mail is enabled, emails the customer with the stored KUDE attached as a PDF.
' imprimirKude decodes a stored base64 KUDE into a file, which printPDF prints and then deletes.
Imports System.IO
Imports RestSharp
Imports Newtonsoft.Json
Imports EsquemasFacturacionElectronica
Imports Funcion.DatosTabla
Imports Funcion
Imports System.Reflection.Assembly
Imports System.Data.SqlClient

Public Class ProcesarDE
    ''' <summary>
    ''' Company code passed to every Descripcion_Tabla lookup and to Ws; the parameterless
    ''' constructor leaves it at 0.
    ''' </summary>
    Private EmpCodigo As Integer
    Private WebService As Ws
    Private objFuncion As Funcion.Funcion
    ''' <summary>
    ''' Upper bound of the polling loop, which runs 0 To this value inclusive, so 60 allows up to 61
    ''' queries.
    ''' </summary>
    Private CantidadReintentosParaAsincrono As Integer = 60
    ''' <summary>
    ''' Pause before each query; with the defaults that is at most 61 × 500 ms, about 30.5 seconds
    ''' of sleeping.
    ''' </summary>
    Private CantidadMilisegundosEntrePeticiones As Integer = 500
    Dim sentMovimiento = Nothing
    ''' <summary>
    ''' Written only by ProcesarAsincrono and read by GuardarDatosLote, so ActualizarPorLotes sees
    ''' whatever the last ProcesarAsincrono call left, or False on a new instance.
    ''' </summary>
    Dim EnviarCorreoHabilitado As Boolean
    ''' <summary>
    ''' Raw body of the last ProcesarAsincrono post, kept for the caller whatever the outcome;
    ''' together with codigoApiNominacion it is the only way a caller sees that post's result.
    ''' </summary>
    Public RespuestaApiNominacion As String
    Public codigoApiNominacion As String

    ''' <summary>
    ''' Ties the Ws instance to the same company code used for the table lookups.
    ''' </summary>
    Public Sub New(EmpCodigo As Integer, Optional _sentMovimiento As Object = Nothing)
        Me.EmpCodigo = EmpCodigo
        sentMovimiento = _sentMovimiento
        WebService = New Ws With {.EmpCodigo = Me.EmpCodigo}
        objFuncion = New Funcion.Funcion()

    End Sub
    Public Sub New()
        WebService = New Ws
        objFuncion = New Funcion.Funcion()
        RespuestaApiNominacion = ""
        codigoApiNominacion = ""
    End Sub
    ''' <summary>
    ''' For each document in a batch reply, joins all of its result messages one per line and
    ''' records status and message against its CDC. Any status other than "Aprobado" is shown to the
    ''' user; an approved one is emailed only when mail is enabled.
    ''' </summary>
    Sub GuardarDatosLote(ByRef rsConsultaLote As EsquemasFacturacionElectronica.ConsultaDocumentoElectronico.OK201, datosTabla As DatosTabla)
        Dim tieneKude As Integer
        For Each item In rsConsultaLote.respuestaProcesamiento
            Dim mensaje As String = ""
            For Each itemre In item.resultados
                mensaje &= itemre.mensajeSet & vbNewLine
            Next
            ' Read before the status is saved: the CASE expression yields 1 when a KUDE is stored
            ' and 0 when not, deciding whether the email gets an attachment.
            tieneKude = objFuncion.Descripcion_Tabla("CASE WHEN KUDE IS NULL THEN 0 ELSE 1 END", datosTabla.nombreTabla, "CDC", item.cdc, EmpCodigo)
            objFuncion.guardaEstadoSetPorCDC(item.cdc, item.estadoSet, mensaje, datosTabla)

            If item.estadoSet <> "Aprobado" Then
                MsgBox("Comprobante con Numero " & objFuncion.Descripcion_Tabla(datosTabla.campoNumero, datosTabla.nombreTabla, "CDC", item.cdc, EmpCodigo) & " con estado = '" & item.estadoSet & "'," &
                                            vbNewLine & "Mensaje:" & mensaje, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Facturacion Electronica")
            Else
                If EnviarCorreoHabilitado Then
                    Try
                        ' Two lookups: the document's CODCLIENTE by CDC, then that customer's
                        ' EMAIL from CLIENTES.
                        Dim correo As String = objFuncion.Descripcion_Tabla("EMAIL", "CLIENTES", "CODCLIENTE", objFuncion.Descripcion_Tabla("CODCLIENTE", datosTabla.nombreTabla, "CDC", item.cdc, EmpCodigo), EmpCodigo)
                        Dim adjuntos As New List(Of String)
                        If tieneKude = 1 Then
                            ' With no stored KUDE the attachment list stays empty and the mail is
                            ' still sent; an existing temp file with this name is overwritten.
                            adjuntos.Add(Path.Combine(Path.GetTempPath, "KUDE_" & item.cdc & ".pdf"))
                            File.WriteAllBytes(adjuntos(0), Convert.FromBase64String(objFuncion.Descripcion_Tabla("KUDE", datosTabla.nombreTabla, "CDC", item.cdc, EmpCodigo)))
                        End If
                        ' The body is HTML, with the joined messages appended directly after the
                        ' CDC.
                        objFuncion.SendMail(New List(Of String) From {correo}, "Comprobante Electronico " & item.cdc, adjuntos, EmpCodigo,
                                            Net.Mail.AlternateView.CreateAlternateViewFromString("Comprobante electronico aprobado, CDC " & item.cdc & mensaje, Nothing, "text/html"))
                    Catch ex As Exception
                        ' A failed lookup, decode or send is only shown; the loop continues with
                        ' the next document.
                        MsgBox("Ha ocurrido un error al enviar el correo." & vbNewLine & "Detalles:" & vbNewLine & ex.Message, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Facturación Electronica")
                    End Try
                End If

            End If
        Next


    End Sub
    ''' <summary>
    ''' Handles a batch by its number on demand; .Result blocks the caller until the query finishes,
    ''' and a Nothing reply is reported and nothing is saved.
    ''' </summary>
    Sub ActualizarPorLotes(nroLote As String, datosTabla As DatosTabla)
        Dim rsConsultaLote As EsquemasFacturacionElectronica.ConsultaDocumentoElectronico.OK201 = WebService.ConsultaPorLote(nroLote).Result
        If rsConsultaLote Is Nothing Then
            MsgBox("No se pudo recibir los Comprobantes Electronicos del lote Nº" & nroLote, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Facturacion Electronica") : Return
        End If
        GuardarDatosLote(rsConsultaLote, datosTabla)

    End Sub
    ''' <summary>
    ''' Loads the PDF with PdfiumViewer and prints it to the named printer in CutMargin mode.
    ''' </summary>
    Public Shared Sub printPDF(ByVal dir As String, impresora As String)
        Dim printMode As PdfiumViewer.PdfPrintMode = PdfiumViewer.PdfPrintMode.CutMargin
        Dim doc As PdfiumViewer.IPdfDocument = PdfiumViewer.PdfDocument.Load(dir)
        Dim printDoc As Printing.PrintDocument = doc.CreatePrintDocument(printMode)
        Try
            ' An unknown printer name makes Print throw; the Finally still releases both documents
            ' and deletes the file.
            printDoc.PrinterSettings.PrinterName = impresora
            printDoc.Print()
        Finally
            printDoc.Dispose()
            doc.Dispose()
            ' The file is deleted once the print job has been submitted or has failed. dir must
            ' therefore be a temporary copy and not a file to keep.
            IO.File.Delete(dir) 'eliminar el archivo cuando ya se imprimió
        End Try
    End Sub
    ''' <summary>
    ''' Passes 1 as the company argument of Descripcion_Tabla where the instance methods pass
    ''' EmpCodigo.
    ''' </summary>
    Public Shared Sub imprimirKude(codigo As Long, direccion As String, Impresora As String, datosTabla As DatosTabla)
        ' Any failure, such as no stored KUDE, bad base64 or a printer error, is shown to the user
        ' and nothing is printed.
        Try
            Dim base64Data = New Funcion.Funcion().Descripcion_Tabla("KUDE", datosTabla.nombreTabla, datosTabla.campoCodigo, codigo, 1)
            Dim binaryData() As Byte = Convert.FromBase64String(base64Data)
            ' Time parts are not zero-padded, so 9:05:07 gives "957"; direccion is joined with a
            ' backslash and should not end with one.
            Dim dirArchivo As String = direccion & "\Temp_" & Now.ToShortDateString.Replace("/", "") & "_" & Now.Hour & Now.Minute & Now.Second & ".pdf"
            ' Write the decoded data to a file
            File.WriteAllBytes(dirArchivo, binaryData)
            printPDF(dirArchivo, Impresora)
        Catch ex As Exception
            MsgBox("Atencion(imprimirKude):" & vbNewLine & ex.Message, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Facturacion Electronica")
        End Try
    End Sub
    ''' <summary>
    ''' Posts one document with 0 as the last argument of _post, where ProcesarAsincrono passes
    ''' codproveedor; headers must not be Nothing here, or ToArray throws into the Catch.
    ''' </summary>
    Async Function ProcesarSincrono(JsonRequest As String, urlMetodo As String, headers As List(Of Ws.Header), datosTabla As Funcion.DatosTabla, Codigo As Long) As Task(Of Boolean)
        Try
            Dim response As RestSharp.RestResponse = Await WebService._post(urlMetodo, JsonRequest, headers.ToArray, 0)
            If Not response Is Nothing Then
                ' An enum's GetHashCode equals its integer value, so any status from 200 to 399 is
                ' treated as success.
                If response.StatusCode.GetHashCode >= 200 And response.StatusCode.GetHashCode < 400 Then
                    Dim rsFE As EsquemasFacturacionElectronica.DocumentoElectronicoResponse.OK201 = JsonConvert.DeserializeObject(Of EsquemasFacturacionElectronica.DocumentoElectronicoResponse.OK201)(response.Content)
                    Dim estadoSet As String = ""
                    ' When respuestaProcesamiento is missing the exception is swallowed and
                    ' estadoSet stays empty, so the reply is still stored.
                    Try
                        If rsFE.respuestaProcesamiento.estadoSet IsNot Nothing Then estadoSet = rsFE.respuestaProcesamiento.estadoSet
                    Catch ex As Exception

                    End Try
                    objFuncion.guardarDatosFacElectronica(Codigo, rsFE.cdc, rsFE.operationId, rsFE.deGenerado, estadoSet, rsFE.estado, Nothing, datosTabla)
                    Return True

                ElseIf response.StatusCode.GetHashCode = 400 Then
                    ' A 400 body is read as BadRequest400 and only its message is shown.
                    Dim rsFE As EsquemasFacturacionElectronica.BadRequest400 = JsonConvert.DeserializeObject(Of EsquemasFacturacionElectronica.BadRequest400)(response.Content)
                    MsgBox("Atencion(ProcesarSincrono):" & vbNewLine & rsFE.message, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Facturacion Electronica")
                Else
                    ' Any other status shows RestSharp's error message rather than the body.
                    MsgBox("Atencion(ProcesarSincrono2):" & vbNewLine & response.ErrorMessage, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Facturacion Electronica")
                End If
            End If
        Catch e As Exception
            MsgBox("Atencion(ProcesarSincrono3):" & vbNewLine & e.Message, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Facturacion Electronica")
        End Try
        ' True only when the provider's reply was received and stored; a 400, any other failure or
        ' no reply gives False.
        Return False
    End Function
    ''' <summary>
    ''' The returned value is always 0 and tells nothing about the outcome.
    ''' </summary>
    Async Function ProcesarAsincrono(JsonRequest As String, urlMetodo As String, headers As List(Of Ws.Header), datosTabla As Funcion.DatosTabla, dtComprobantes As DataTable, codComprobante As Integer, Optional enviarCorreo As Boolean = False, Optional codproveedor As Integer = 0) As Task(Of Integer)
        Dim rsFE As EsquemasFacturacionElectronica.DocmentoElectronicoAsincronoResponse.OK201

        Try

            ' Set before posting because GuardarDatosLote, reached later through
            ' AguardarRespuestaLote, decides on email from it.
            Me.EnviarCorreoHabilitado = enviarCorreo

            ' Unlike ProcesarSincrono, a Nothing header list is passed on as Nothing.
            Dim response As RestSharp.RestResponse = Await WebService._post(urlMetodo, JsonRequest, headers?.ToArray, codproveedor)
            RespuestaApiNominacion = response.Content
            codigoApiNominacion = response.StatusCode
            If Not response Is Nothing Then
                If response.StatusCode.GetHashCode >= 200 And response.StatusCode.GetHashCode < 400 Then
                    rsFE = JsonConvert.DeserializeObject(Of EsquemasFacturacionElectronica.DocmentoElectronicoAsincronoResponse.OK201)(response.Content)
                    ' Rejected documents get one message box each and are not stored.
                    If Not rsFE.errores Is Nothing Then
                        For Each item As DocmentoElectronicoAsincronoResponse.Errore In rsFE.errores
                            MsgBox("Documento Electronico incorrecto " & vbNewLine & "Sucursal = " & item.nroEstablecimiento & vbNewLine & "Pto. Expedicion = " & item.puntodeExpedicion & vbNewLine & "Numero = " & item.nroDocumento & vbNewLine & "Serie = " & item.numeroSerie & vbNewLine & "No se pudo enviar debido al siguiente error:" & vbNewLine & item.descripcion, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Facturacion Electronica")
                        Next
                    End If
                    If Not rsFE.resultados Is Nothing Then
                        For Each item As DocmentoElectronicoAsincronoResponse.Resultado In rsFE.resultados
                            ' Every accepted document is stored with the batch number
                            ' rsFE.numeroLote under the same codComprobante.
                            objFuncion.guardarDatosDocumentoElectronicoAsincrono(item.nroEstablecimiento, item.puntodeExpedicion, item.nroDocumento, codComprobante, item.cdc, item.operationId, item.deGenerado, rsFE.numeroLote, datosTabla, Nothing)
                        Next
                        ' AguardarRespuestaLote contains no Await, so it runs to completion here,
                        ' sleeps and polling included, before this function returns.
                        AguardarRespuestaLote(rsFE, datosTabla, codComprobante, dtComprobantes)
                    End If

                ElseIf response.StatusCode.GetHashCode = 400 Then
                    Dim rsError As EsquemasFacturacionElectronica.BadRequest400 = JsonConvert.DeserializeObject(Of EsquemasFacturacionElectronica.BadRequest400)(response.Content)
                    MsgBox("Atención API:" & vbNewLine & rsError.message, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Facturacion Electronica")
                Else
                    MsgBox("Atencion API:" & vbNewLine & response.ErrorMessage, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Facturacion Electronica")
                End If
            End If
        Catch e As Exception
            MsgBox("Atención Tileria:" & vbNewLine & e.Message, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Facturacion Electronica")
        End Try
        Return 0
    End Function
    ''' <summary>
    ''' Decides whether to poll: "GUARDADO" marks every row of dtComprobantes as GUARDADO and stops;
    ''' otherwise polling happens only when a protocol number is present, even if the batch status
    ''' is not "OK". Failing to read the reply, for example with no datosProcesamientoLote, shows a
    ''' message and stops.
    ''' </summary>
    Private Async Sub AguardarRespuestaLote(resultados As EsquemasFacturacionElectronica.DocmentoElectronicoAsincronoResponse.OK201, datosTabla As DatosTabla, codComprobante As Integer, dtComprobantes As DataTable)
        Dim nroProtocol As String = ""
        Dim omitirConsulta = True
        Try
            If resultados.estado = "GUARDADO" Then
                MsgBox("No se pudo conectar con la SET, por favor intentelo más tarde...",
                       MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Facturacion Electronica")
                For Each row As DataRow In dtComprobantes.Rows
                    ' Each row must have a column named by datosTabla.campoCodigo.
                    objFuncion.ActualizaEstadoSet(row(datosTabla.campoCodigo), "GUARDADO", datosTabla)
                Next
                omitirConsulta = True
            Else
                If resultados.datosProcesamientoLote.numeroProtocoloAutorizacion Is Nothing Then
                    omitirConsulta = True
                Else
                    omitirConsulta = False
                End If
                If Not resultados.estado = "OK" Then
                    MsgBox("Lote con estado " & resultados.estado, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Facturacion Electronica")
                End If
                nroProtocol = resultados.datosProcesamientoLote.numeroProtocoloAutorizacion
            End If
        Catch ex As Exception
            MsgBox("Lote fallido, favor contacte al departamento de Administracion...", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Facturacion Electronica")
            Exit Sub
        End Try
        If omitirConsulta Then
            Exit Sub 'Si ocurrio un error para el proceso de lote, salimos del sub
        End If

        'Consultamos los datos del lote hasta que se pueda obtener datos validos o hasta que se agoten los reintentos
        For q = 0 To CantidadReintentosParaAsincrono
            ' The pause comes before every query, the first included, and blocks the current
            ' thread.
            Threading.Thread.Sleep(CantidadMilisegundosEntrePeticiones)
            ' Queried by the authorization protocol number, while ActualizarPorLotes passes a
            ' batch number to the same method.
            Dim rsConsultaLote As EsquemasFacturacionElectronica.ConsultaDocumentoElectronico.OK201 = WebService.ConsultaPorLote(nroProtocol).Result
            ' A Nothing reply ends polling at once.
            If rsConsultaLote Is Nothing Then
                MsgBox("No se pudo recibir el Documento electrónico.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Facturacion Electronica") : Exit For
            End If
            Try
                GuardarDatosLote(rsConsultaLote, datosTabla)
                ' GuardarDatosLote has already run, doing nothing on an empty list; empty means
                ' another round, otherwise polling ends, so two documents on the third query end
                ' it after q = 2.
                If rsConsultaLote.respuestaProcesamiento.Count = 0 Then
                    Continue For
                Else
                    Exit For
                End If
            Catch ex As Exception
                ' The error is shown and the loop goes on to the next attempt.
                MsgBox("Atencion(AguardarRespuestaLote):" & vbNewLine & ex.Message, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Facturacion Electronica")
            End Try


        Next


    End Sub
End Class
