' Wraps the REST calls to an electronic invoicing web service, whose base URL is read from a
' per-company configuration table when the object is built. _get and _post both join that base URL
' with a relative path, add fixed and caller-supplied headers, and run the request synchronously.
' They return the raw response, or Nothing after showing a message box. ConsultaPorLote builds a
' batch query, sends it through _post and turns the status code into a parsed result or an
' on-screen error. ImprimirPDF is independent and prints then deletes a local PDF.
Imports System.IO
Imports System.Net
Imports EsquemasFacturacionElectronica
Imports EsquemasFacturacionElectronica.ConsultaDocumentoElectronico
Imports Newtonsoft.Json
Imports PdfiumViewer
Imports RestSharp

Public Class Ws
    Private urlBase As String
    Public EmpCodigo As Short = 1
    Private WsSifenOnline As String
    Private fn As New Funcion.Funcion
    Public Sub New()
        ' EmpCodigo's initializer runs before this body, so the URL is always looked up for
        ' company 1. Changing EmpCodigo later affects only the online-flag lookup in _get.
        urlBase = fn.Descripcion_Tabla("FAC_URL", "CONFIGURACIONDE", "CODEMPRESA", EmpCodigo, EmpCodigo)
    End Sub

    Public Class Header
        Public headerName As String
        Public headerValue As String

        Public Sub New(_headerName As String, _headerValue As String)
            headerName = _headerName
            headerValue = _headerValue
        End Sub
    End Class
    Public Function _get(ByVal url As String, Optional ByVal Headers() As Header = Nothing, Optional ByVal Params() As Header = Nothing) As RestResponse
        WsSifenOnline = fn.Descripcion_Tabla("WSSET_ONLINE", "CONFIGURACIONDE", "CODEMPRESA", EmpCodigo, EmpCodigo)

        ' WsSifenOnline is a String, so this comparison converts it to a number. A non-numeric
        ' configuration value throws here, outside the Try.
        If WsSifenOnline = 0 Then
            MsgBox("Atencion(_get):" + vbCrLf + "No se pudo obtener conexión con la SET.", MsgBoxStyle.Critical,
                   "Facturacion Electronica")
            Return Nothing
        End If

        ' Both an empty value and "0" count as an unconfigured URL.
        If urlBase = "" Or urlBase = "0" Then
            MsgBox("Atencion: " + vbCrLf + "Debe configurar la url para el envío de comprobantes electrónicos")
            Return Nothing
        End If

        ' The path is joined with no separator, so it must begin with "/" unless urlBase ends with
        ' one, e.g. "/api/150/consulta/lote".
        Dim cliente As New RestClient(urlBase + url)

        Dim peticion As New RestRequest
        peticion.Method = Method.Get
        peticion.AddHeader("Connection", "keep-alive")
        If Headers IsNot Nothing Then
            For Each Header As Header In Headers
                peticion.AddHeader(Header.headerName, Header.headerValue)
            Next
        End If

        If Params IsNot Nothing Then
            For Each Header As Header In Params
                ' These pairs go through AddParameter, which RestSharp sends as query-string
                ' values on a GET.
                peticion.AddParameter(Header.headerName, Header.headerValue)
            Next
        End If

        Try
            ' RestSharp's Execute normally reports transport failures inside the response rather
            ' than throwing, so callers must still check StatusCode.
            Dim respuesta = cliente.Execute(peticion)
            Return respuesta
        Catch ex As Exception
            MsgBox("Atencion(_get):" + vbCrLf + ex.Message)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Nothing is awaited here, so the request runs synchronously and the returned task is already
    ''' complete.
    ''' </summary>
    Public Async Function _post(ByVal url As String, ByVal json As String, Optional ByVal Headers() As Header = Nothing, Optional ByVal codproveedor As Integer = 0) As Task(Of RestResponse)

        ' This is process-wide and applies to every later connection made through
        ' ServicePointManager, not only this call.
        ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12
        ' The value is assigned directly instead of read from configuration, so posting does not
        ' depend on the WSSET_ONLINE setting.
        WsSifenOnline = 1

        If WsSifenOnline = 0 Then
            MsgBox("Atencion(_post):" + vbCrLf + "No se pudo obtener conexión con la SET.", MsgBoxStyle.Critical,
                   "Facturacion Electronica")
            Return Nothing
        End If

        If urlBase = "" Or urlBase = "0" Then
            MsgBox("Atencion: " + vbCrLf + "Debe configurar la url para el envío de comprobantes electrónicos")
            Return Nothing
        End If

        Dim apiUrl As String = urlBase & url
        Dim cliente As New RestClient(apiUrl)

        Dim peticion As New RestRequest
        peticion.Method = Method.Post
        ' codproveedor picks the fixed header set. Any value other than 0 or 1 adds none of them,
        ' leaving only the caller's headers.
        If codproveedor = 0 Then
            peticion.AddHeader("X-INSIFEN-EMISOR-ID", "*/*")
            peticion.AddHeader("Connection", "keep-alive")
            peticion.AddHeader("Content-Type", "application/json")
        ElseIf codproveedor = 1 Then
            peticion.AddHeader("X-INSIFEN-EMISOR-ID", "matriz")
            peticion.AddHeader("Accept", "*/*")
            peticion.AddHeader("Content-Type", "application/json")
        End If

        If Headers IsNot Nothing Then
            For Each Header As Header In Headers
                peticion.AddHeader(Header.headerName, Header.headerValue)
            Next
        End If

        peticion.AddBody(json, "application/json")

        Try
            Dim respuesta = cliente.Execute(peticion)
            Return respuesta
        Catch ex As Exception
            MsgBox("Atencion(_post):" + vbCrLf + ex.Message)
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' The PDF is loaded outside the Try, so a missing or unreadable file throws to the caller. The
    ''' file is deleted only if printing finishes without an exception; after a failure both documents
    ''' are still disposed.
    ''' </summary>
    Public Shared Sub ImprimirPDF(ByVal fileName As String, ByVal impresora As String)
        Dim doc As PdfDocument = PdfDocument.Load(fileName)
        Dim printDoc = doc.CreatePrintDocument()
        Try
            printDoc.PrinterSettings.PrinterName = impresora
            printDoc.Print()
            printDoc.Dispose()
            doc.Dispose()
            File.Delete(fileName)
        Catch ex As Exception
            printDoc.Dispose()
            doc.Dispose()
            MsgBox(ex.Message)
        End Try

    End Sub

    Public Async Function ConsultaPorLote(ByVal nroLote As String) As Task(Of OK201)
        Dim consulta As New ConsultaLote
        consulta.numeroLote = nroLote
        Dim settings As New JsonSerializerSettings
        settings.NullValueHandling = NullValueHandling.Ignore
        ' Ignoring nulls keeps unset fields of the query out of the JSON body.
        Dim data As String = JsonConvert.SerializeObject(New RespuestaLote(consulta), Formatting.Indented, settings)
        Dim urlEnvio As String = "/api/150/consulta/lote"
        Try
            ' Reading .Result does not block for long, because _post returns an already-completed
            ' task. A Nothing result means _post has already shown its own message.
            Dim consultaLote = _post(urlEnvio, data).Result
            If consultaLote Is Nothing Then
                Return Nothing
            End If

            ' GetHashCode on the status enum gives its numeric code. So 200 to 399 are parsed as
            ' OK201, and exactly 400 as BadRequest400. Anything else, such as 500 or 0 when no
            ' response arrived, falls through to ErrorMessage, which can be empty.
            If consultaLote.StatusCode.GetHashCode >= 200 And consultaLote.StatusCode.GetHashCode < 400 Then
                Dim consultaLoteRta = JsonConvert.DeserializeObject(Of OK201)(consultaLote.Content)
                Return consultaLoteRta
            ElseIf consultaLote.StatusCode.GetHashCode = 400 Then
                Dim consultaLoteRtaError = JsonConvert.DeserializeObject(Of BadRequest400)(consultaLote.Content)
                MsgBox("Atencion(ConsultaPorLote):" + vbCrLf + consultaLoteRtaError.message, MsgBoxStyle.Information, "Facturacion Electronica")
                Return Nothing
            End If
            MsgBox("Atencion(ConsultaPorLote):" + vbCrLf + consultaLote.ErrorMessage, MsgBoxStyle.Information, "Facturacion Electronica")
            Return Nothing
        Catch ex As Exception
            MsgBox("Atencion(ConsultaPorLote):" + vbCrLf + ex.Message, MsgBoxStyle.Information, "Facturacion Electronica")
            Return Nothing
        End Try
    End Function
End Class
