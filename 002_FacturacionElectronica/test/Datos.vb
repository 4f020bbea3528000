Imports System.Data.SqlClient
Imports System.Net

''' <summary>
''' Filas de prueba en el servidor SQL de prueba y los documentos que se envian a la API de prueba.
''' </summary>
Public Module Datos
    ''' <summary>
    ''' Describes the VENTAS table by its name, key column and number column. The tests pass it to
    ''' ProcesarDE and imprimirKude so that they read and update the rows that NuevaVenta creates.
    ''' </summary>
    Public ReadOnly Ventas As New Funcion.DatosTabla With {.nombreTabla = "VENTAS", .campoCodigo = "CODVENTA", .campoNumero = "NUMVENTA"}

    Public Function Ejecutar(sql As String, ParamArray valores() As Object) As Object
        Using cnn As SqlConnection = New BD.ABD().Abrir(), cmd As New SqlCommand(sql, cnn)
            For i = 0 To valores.Length - 1
                ' A value of Nothing is bound as DBNull, so an omitted argument stores SQL NULL.
                ' An example is the kude and cdc arguments of NuevaVenta.
                cmd.Parameters.AddWithValue("@p" & i, If(valores(i), DBNull.Value))
            Next
            Return cmd.ExecuteScalar()
        End Using
    End Function

    ''' <summary>Empresa 1 con la API y el correo de prueba.</summary>
    Public Sub Configurar(Optional url As String = "http://127.0.0.1:18080", Optional enLinea As Integer = 1, Optional host As String = "localhost")
        ' Deleting every row first leaves exactly one configuration row, for company 1. Passing
        ' url:=Nothing stores a NULL FAC_URL, and enLinea:=0 stores 0. The GET test relies on both
        ' of these.
        Ejecutar("DELETE FROM CONFIGURACIONDE")
        Ejecutar("INSERT INTO CONFIGURACIONDE (CODCONFIGURACIONDE, CODEMPRESA, FAC_URL, WSSET_ONLINE, HOST, PUERTO, CREDENCIALMAIL, CREDENCIALPASSW) VALUES (1, 1, @p0, @p1, @p2, '2525', 'u', 'p')", url, enLinea, host)
    End Sub

    Public Sub NuevaVenta(codigo As Integer, Optional cliente As Integer = 0, Optional kude As String = Nothing, Optional cdc As String = Nothing)
        ' Deleting first lets a test reuse the same code on every run without a key clash. CDC and
        ' KUDE start as NULL unless they are given, and the client defaults to 0.
        Ejecutar("DELETE FROM VENTAS WHERE CODVENTA = @p0", codigo)
        ' NUMVENTA is "001002" followed by the code padded to seven digits. For example, 302
        ' becomes "0010020000302", the number that the batch-update test expects in its rejection
        ' message.
        Ejecutar("INSERT INTO VENTAS (CODVENTA, NUMVENTA, CODCOMPROBANTE, CODCLIENTE, KUDE, CDC) VALUES (@p0, @p1, 1, @p2, @p3, @p4)", codigo, "001002" & codigo.ToString("0000000"), cliente, kude, cdc)
    End Sub

    ''' <summary>
    ''' The column name is concatenated into the SQL, and only the code is a parameter. The result
    ''' is DBNull for a NULL column and Nothing when the row does not exist.
    ''' </summary>
    Public Function Venta(codigo As Integer, campo As String) As Object
        Return Ejecutar("SELECT " & campo & " FROM VENTAS WHERE CODVENTA = @p0", codigo)
    End Function

    ''' <summary>Documento en la forma que lee la API de prueba; total 0 la hace rechazarlo.</summary>
    Public Function Documento(numero As Integer, Optional total As Integer = 1000, Optional rucReceptor As String = "80000005-6") As String
        ' The JSON is built by concatenation, so rucReceptor must not contain quotes. The
        ' establishment 1 and expedition point 2 are the values that the batch rejection message
        ' echoes back.
        Return "{""tipoDocumento"":1,""establecimiento"":1,""puntoExpedicion"":2,""numero"":" & numero & ",""fecha"":""2026-12-15"",""rucEmisor"":""80012345-0"",""rucReceptor"":""" & rucReceptor & """,""total"":" & total & "}"
    End Function

    Public Function Lote(ParamArray documentos() As String) As String
        ' Wraps the documents in an array under "documentos". With no arguments it yields an empty
        ' array.
        Return "{""documentos"":[" & String.Join(",", documentos) & "]}"
    End Function

    ''' <summary>
    ''' Builds a one-column CODVENTA table listing the sale rows that ProcesarAsincrono is given for
    ''' each batch.
    ''' </summary>
    Public Function Comprobantes(ParamArray codigos() As Integer) As DataTable
        Dim dt As New DataTable
        dt.Columns.Add("CODVENTA", GetType(Integer))
        For Each c In codigos
            dt.Rows.Add(c)
        Next
        Return dt
    End Function

    Public Sub SetEnLinea(enLinea As Boolean)
        ' The stub endpoint takes "true" to go offline, so the Boolean is inverted:
        ' SetEnLinea(False) posts "true". The stub state is shared, so every caller must restore
        ' it with SetEnLinea(True).
        Call New WebClient().UploadString("http://127.0.0.1:18080/stub/set-offline", If(enLinea, "false", "true"))
    End Sub

    ''' <summary>Un PDF minimo de dos paginas, en base64 como se guarda el KUDE.</summary>
    Public Function Kude() As String
        ' The PDF text has a page tree with two page objects. It is ASCII-encoded and then
        ' converted to base64, the form in which the KUDE column stores it. The printing test
        ' expects it to come out as PostScript.
        Return Convert.ToBase64String(Text.Encoding.ASCII.GetBytes("%PDF-1.4" & vbLf & "1 0 obj <</Type /Catalog /Pages 2 0 R>> endobj" & vbLf &
            "2 0 obj <</Type /Pages /Kids [3 0 R 4 0 R] /Count 2>> endobj" & vbLf & "3 0 obj <</Type /Page /Parent 2 0 R>> endobj" & vbLf &
            "4 0 obj <</Type /Page /Parent 2 0 R>> endobj" & vbLf & "trailer <</Root 1 0 R>>" & vbLf & "%%EOF"))
    End Function
End Module
