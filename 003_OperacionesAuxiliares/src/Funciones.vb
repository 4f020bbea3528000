' Keeps the program's shared state in a module: the signed-in user, company and branch, search
' keys, colors, font sizes, print margins and other settings. CargarConfiguraciones fills the
' color, size and account-format fields from the CONFIGURACION table. ConfiguracionFactura fills
' machine, stamp and margin fields from an XML file beside the executable, then takes two integers
' from ConfiguracionVersionXml. AsignarEventos styles a container's controls from the color and
' size strings, so CargarConfiguraciones must run before it. The parametros class is a plain
' holder of public fields with no behavior.
Partial Public Class Nominacion
End Class

''' <summary>
''' No constructor sets these fields, so strings start as Nothing, numbers as zero and MagicIVATable
''' as Nothing until a caller assigns them.
''' </summary>
Public Class parametros
    Public Nivel As Integer
    Public CodUsurio As Integer
    Public CodEmpresa As Integer
    Public CodSucursal As Integer
    Public Usuario As String
    Public Empresa As String
    Public Sucursal As String
    Public CodBuscar As String
    Public CodBuscarCuenta As Long
    Public NumBuscarCuenta As Long
    Public NumBuscar As String
    Public TotalImporte As Decimal
    Public TotalImpuesto As Decimal
    Public TotalGrabada As Decimal
    Public MagicIVATable As DataTable
    Public CodigoBuscar As String
    Public NumeroBuscar As String
    Public DescripcionBuscar As String
    Public Campo1 As String
    Public Campo2 As String
    Public Campo3 As String
    Public Campo4 As String

End Class
Module Principal
    ''' <summary>
    ''' Kept at module level so the Finally block in CargarConfiguraciones can close it; each call
    ''' replaces the previous reader.
    ''' </summary>
    Dim dr As SqlClient.SqlDataReader
    Public FORMATOCUENTA As String
    Public codproveedorxml, codversionxml As Integer
    ''' <summary>
    ''' These look like constants but are writable public fields holding 0 and 1.
    ''' </summary>
    Public FacturaconElectronicaSincrono As Integer = 0
    Public FacturaconElectronicaAsincrono As Integer = 1
    Public PeticionesCantidad, ReintentosCantidad As Long
    Public PeticionAsincVenta, RespuestaAsincVenta, PeticionAsincNotaCredito, RespuestaAsincNotaCredito, PeticionAsincNotaDebito, RespuestaAsincNotaDebito, PeticionAsincRemision, RespuestaAsincRemision, PeticionSincVenta, PeticionSincNotaCredito, PeticionSincNotaDebito, PeticionSincRemision As String
    Public RUCDireccion, KUDEDireccion, CDCDireccion, PuertoCorreo, HostCorreo, DireccionCorreo, PassCorreo, TipoEnvioDTE, URLDE, WSSETONLINE As String
    Public UsuCodigo As Long, UsuDescripcion As String, UsuNivel As Integer, UsuPassword As String
    Public EmpCodigo As Long, EmpDescripcion As String
    Public SucCodigo As Long, SucDescripcion As String, SucCodigoPertenece As String
    Public Entrar As Long
    Public CodBuscar As Long, CodBuscarCuenta As Long, NumBuscarCuenta As Long
    Public nomImpresora As String, IpMaquina As String, IpMaquina2 As String
    Public CodigoBus As String, NumCodigoBus As String, DescripcionBus As String, NombretablaBus As String
    Public DesModulo As String
    Public NumSistemas As String
    Public ModuloCodigo As String

    Public NroTimbrado, SucursalTimbrado, CajaTimbrado As String

    Public respuestaApiNominacion As String

    Public TipoImplemetacion As Integer
    Public CONCOLOR1 As String
    Public CONCOLOR2 As String
    Public CONCOLOR3 As String
    Public CONCOLOR4 As String
    Public CONCOLOR5 As String
    Public CONCOLOR6 As String
    Public CONCOLOR7 As String
    Public CONCOLOR8 As String
    Public CONCOLOR9 As String
    Public CONCOLOR10 As String
    Public TAMANO1 As String
    Public TAMANO2 As String
    Public TAMANO3 As String
    Public TAMANO4 As String
    Public TAMANO5 As String
    Public TAMANO6 As String
    Public funcion As Funcion.Funcion
    Public reporte As Object
    ''' <summary>
    ''' The integer values here are filled from the Margen section of the XML file by
    ''' ConfiguracionFactura.
    ''' </summary>
    Public predeterminado, l, t, r, b As Integer
    Public CODPOLLO, CODPOLLITO As Long
    Public Sub Main()
        NumSistemas = 2
        ' Entrar is set to 0 just before the test, so the End branch runs and the process stops.
        Entrar = 0
        If Entrar = 0 Then
            End
        Else
        End If
    End Sub
    Public Sub CargarConfiguraciones()
        Try
            Try
                ' CloseConnection ties the connection's lifetime to the reader, so dr.Close() in
                ' Finally also closes the connection that was opened here.
                dr = New SqlClient.SqlCommand("SELECT * FROM CONFIGURACION", New BD.ABD().Abrir()).ExecuteReader(CommandBehavior.CloseConnection)
                ' Each row overwrites the fields, so with several rows the last one wins. With no
                ' rows the fields keep their previous values. A DBNull column fails the conversion
                ' to String and is reported by the Catch below.
                While dr.Read
                    CONCOLOR1 = dr("COLOR1")
                    CONCOLOR2 = dr("COLOR2")
                    CONCOLOR3 = dr("COLOR3")
                    CONCOLOR4 = dr("COLOR4")
                    CONCOLOR5 = dr("COLOR5")
                    CONCOLOR6 = dr("COLOR6")
                    CONCOLOR7 = dr("COLOR7")
                    CONCOLOR8 = dr("COLOR8")
                    CONCOLOR9 = dr("COLOR9")
                    CONCOLOR10 = dr("COLOR10")
                    TAMANO1 = dr("TAMANO1")
                    TAMANO2 = dr("TAMANO2")
                    TAMANO3 = dr("TAMANO3")
                    TAMANO4 = dr("TAMANO4")
                    TAMANO5 = dr("TAMANO5")
                    TAMANO6 = dr("TAMANO6")
                    FORMATOCUENTA = dr("FORMATOCUENTA")
                End While
            Catch ex As Exception
                MsgBox("Atencion(CargarConfiguraciones):" & vbNewLine & ex.Message, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Facturacion Electronica")
            Finally
                ' If the query failed, dr is Nothing (or the earlier, closed reader) and any error
                ' raised here is absorbed by the outer Try, after the user has been told. Any failure
                ' leaves the fields that were not yet read at their previous values.
                dr.Close()
            End Try
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Only the direct children of elControl are visited, not nested containers. Controls are
    ''' matched by their exact type name, so a subclass with another name keeps its own style. The
    ''' name lists do not overlap, so each control gets at most one style.
    ''' </summary>
    Public Sub AsignarEventos(ByVal elControl As Control)
        ' This local hides the module-level funcion field of the same type.
        Dim funcion As New Funcion.Funcion
        ' The size strings are converted to numbers by late binding, so a TAMANO1 of "8" gives
        ' 8.25 points. Non-numeric text throws here.
        Dim FuenteTamano1 As Single = TAMANO1 + 0.25
        Dim FuenteTamano2 As Single = TAMANO2 + 0.25
        Dim FuenteTamano3 As Single = TAMANO3 + 0.25
        Dim FuenteTamano4 As Single = TAMANO4 + 0.25
        Dim FuenteTamano5 As Single = TAMANO5 + 0.25
        For Each Ctrl As Control In elControl.Controls
            If Ctrl.GetType.Name = "TextBox" Or Ctrl.GetType.Name = "Fecha" Or Ctrl.GetType.Name = "TxtConta" Or Ctrl.GetType.Name = "TxtMoneda" Or Ctrl.GetType.Name = "ComboBox" Or Ctrl.GetType.Name = "FlatComboBox" Then
                Ctrl.Font = New Font("Microsoft Sans Serif", FuenteTamano1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ' Funcion's ColorRed, ColorGreen and ColorBlue pull the components out of the
                ' stored color string. FromArgb with three arguments gives a fully opaque color.
                Ctrl.ForeColor = System.Drawing.Color.FromArgb(funcion.ColorRed(CONCOLOR1), funcion.ColorGreen(CONCOLOR1), funcion.ColorBlue(CONCOLOR1))
            End If
            If Ctrl.GetType.Name = "LinkLabel" Or Ctrl.GetType.Name = "Label" Or Ctrl.GetType.Name = "GroupBox" Or Ctrl.GetType.Name = "RadioButton" Or Ctrl.GetType.Name = "Panel" Or Ctrl.GetType.Name = "FlatCheckBox" Then
                Ctrl.Font = New Font("Microsoft Sans Serif", FuenteTamano2, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                Ctrl.ForeColor = System.Drawing.Color.FromArgb(funcion.ColorRed(CONCOLOR2), funcion.ColorGreen(CONCOLOR2), funcion.ColorBlue(CONCOLOR2))
            End If
            ' Checkboxes use the text-box size (TAMANO1) but their own color (CONCOLOR4).
            If Ctrl.GetType.Name = "CheckBox" Then
                Ctrl.Font = New Font("Microsoft Sans Serif", FuenteTamano1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                Ctrl.ForeColor = System.Drawing.Color.FromArgb(funcion.ColorRed(CONCOLOR4), funcion.ColorGreen(CONCOLOR4), funcion.ColorBlue(CONCOLOR4))
            End If
            If Ctrl.GetType.Name = "Button" Then
                Ctrl.Font = New Font("Microsoft Sans Serif", FuenteTamano3, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                Ctrl.ForeColor = System.Drawing.Color.FromArgb(funcion.ColorRed(CONCOLOR3), funcion.ColorGreen(CONCOLOR3), funcion.ColorBlue(CONCOLOR3))
            End If
            ' The grid body uses TAMANO5, while its caption and column headers use TAMANO2, the
            ' label size.
            If Ctrl.GetType.Name = "DataGrid" Then
                Ctrl.Font = New Font("Microsoft Sans Serif", FuenteTamano5, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                Ctrl.ForeColor = System.Drawing.Color.FromArgb(funcion.ColorRed(CONCOLOR3), funcion.ColorGreen(CONCOLOR3), funcion.ColorBlue(CONCOLOR3))
                CType(Ctrl, DataGrid).CaptionFont = New Font("Microsoft Sans Serif", FuenteTamano2, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                CType(Ctrl, DataGrid).HeaderFont = New Font("Microsoft Sans Serif", FuenteTamano2, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
            End If
        Next
    End Sub

    ''' <summary>
    ''' There is no Try here, so a missing or malformed file, a missing section or a bad value
    ''' raises to the caller. Fields set before the failure keep their new values.
    ''' </summary>
    Public Sub ConfiguracionFactura()

        Dim dir As String = System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location)
        Dim info As New System.IO.FileInfo(dir & "\ElriVo.xml")
        Dim xDoc As New System.Xml.XmlDocument()
        ' The file is read from the folder of the running assembly, not from the current
        ' directory.
        xDoc.Load(info.FullName)
        Dim x As String

        ' The indexer returns the first child element named Usuario. Only "add" elements count,
        ' and key matching is case-sensitive. If a key appears twice, the later entry wins.
        For Each xNode As System.Xml.XmlNode In xDoc("configuration")("Usuario")
            If xNode.Name = "add" Then
                If xNode.Attributes.GetNamedItem("key").Value = "IpMaquina" Then
                    IpMaquina = xNode.Attributes.GetNamedItem("value").Value

                End If

                If xNode.Attributes.GetNamedItem("key").Value = "NroTimbrado" Then
                    NroTimbrado = xNode.Attributes.GetNamedItem("value").Value

                End If
                If xNode.Attributes.GetNamedItem("key").Value = "SucursalTimbrado" Then
                    SucursalTimbrado = xNode.Attributes.GetNamedItem("value").Value

                End If

                If xNode.Attributes.GetNamedItem("key").Value = "CajaTimbrado" Then
                    CajaTimbrado = xNode.Attributes.GetNamedItem("value").Value

                End If

                If xNode.Attributes.GetNamedItem("key").Value = "IpMaquina2" Then
                    IpMaquina2 = xNode.Attributes.GetNamedItem("value").Value
                End If

                If xNode.Attributes.GetNamedItem("key").Value = "TipoImplementacion" Then
                    ' The text is converted implicitly to Integer, so a non-numeric value throws.
                    TipoImplemetacion = xNode.Attributes.GetNamedItem("value").Value
                End If
            End If
        Next

        respuestaApiNominacion = ""

        ' Keys that match no Case are ignored, and any margin not listed keeps its previous value.
        For Each xNode As System.Xml.XmlNode In xDoc("configuration")("Margen")
            If xNode.Name = "add" Then
                x = xNode.Attributes.GetNamedItem("key").Value
                Select Case x
                    Case "Predeterminado"
                        predeterminado = xNode.Attributes.GetNamedItem("value").Value
                    Case "Izquierdo"
                        l = xNode.Attributes.GetNamedItem("value").Value
                    Case "Superior"
                        t = xNode.Attributes.GetNamedItem("value").Value
                    Case "Derecho"
                        r = xNode.Attributes.GetNamedItem("value").Value
                    Case "Inferior"
                        b = xNode.Attributes.GetNamedItem("value").Value
                End Select
            End If
        Next

        Dim ConfiguracionVersionXml As New ConfiguracionVersionXml
        Dim retorno() As String
        retorno = ConfiguracionVersionXml.LeerConfiguracion()
        ' The first two returned strings are converted to Integer. Fewer than two elements throws
        ' IndexOutOfRangeException, and non-numeric text fails the conversion.
        codproveedorxml = retorno(0)
        codversionxml = retorno(1)
    End Sub
End Module
