Imports System.Xml

Public Class ConfiguracionVersionXml

    ''' <summary>
    ''' This is a relative path, so the file is resolved against the process working directory.
    ''' </summary>
    Const FilePath As String = "configuracionversion.xml"

    ''' <summary>
    ''' "-1" is returned when a node is missing.
    ''' </summary>
    Public proveedorxml As String = "-1"
    Public versionxml As String = "-1"

    Public Sub New()

    End Sub

    Public Function LeerConfiguracion() As String()
        Dim xmlDoc As New XmlDocument()
        Try
            xmlDoc.Load(FilePath)

            ' Selecciona el nodo que representa la configuración en el archivo XML
            Dim proveedorNode As XmlNode = xmlDoc.SelectSingleNode("/Configuracion/Proveedor")
            Dim versionNode As XmlNode = xmlDoc.SelectSingleNode("/Configuracion/Version")

            ' Lee los valores del nodo si existe
            If proveedorNode IsNot Nothing Then
                ' The value stays on the instance, so a later read that lacks this node returns
                ' the earlier value.
                proveedorxml = proveedorNode.InnerText.Trim()

            End If

            If versionNode IsNot Nothing Then
                versionxml = versionNode.InnerText.Trim()
            End If

            Return {proveedorxml, versionxml}

        Catch ex As Exception
            Console.WriteLine("Error al leer el archivo: " & ex.Message)
            ' Any failure, including a missing or malformed file, returns Nothing instead of an
            ' array.
            Return Nothing
        End Try
    End Function

    Public Sub EscribirConfiguracion(proveedor As Integer, version As Integer)
        Dim xmlDoc As New XmlDocument()

        ' Crea el nodo raíz de configuración
        Dim configNode As XmlElement = xmlDoc.CreateElement("Configuracion")
        xmlDoc.AppendChild(configNode)

        ' Crea y añade los nodos de proveedor y versión
        Dim proveedorNode As XmlElement = xmlDoc.CreateElement("Proveedor")
        proveedorNode.InnerText = proveedor.ToString()
        configNode.AppendChild(proveedorNode)

        Dim versionNode As XmlElement = xmlDoc.CreateElement("Version")
        versionNode.InnerText = version.ToString()
        configNode.AppendChild(versionNode)

        ' Guarda el documento en el archivo
        Try
            ' Replaces the whole file. A failed save is only written to the console.
            xmlDoc.Save(FilePath)
        Catch ex As Exception
            Console.WriteLine("Error al guardar el archivo: " & ex.Message)
        End Try
    End Sub

End Class
