' Stores a provider code and a version code as two integer elements under a Configuracion root in
' an XML file, and reads them back into the two properties. The read and write methods share only
' the file path. Writing does not update the properties, so they show saved values only after a
' read.
Imports System.Xml
Public Class ConfiguracionVersion
    ''' <summary>
    ''' The path is relative, so it resolves against the process's current directory.
    ''' </summary>
    Private Const FilePath As String = "configuracionversion.xml"

    Public Property Proveedor As Integer
    Public Property Version As Integer

    Public Sub LeerConfiguracion()
        Dim xmlDoc As New XmlDocument()

        Try
            xmlDoc.Load(FilePath)

            Dim proveedorNode As XmlNode = xmlDoc.SelectSingleNode("/Configuracion/Proveedor")
            Dim versionNode As XmlNode = xmlDoc.SelectSingleNode("/Configuracion/Version")

            ' A missing element leaves its property unchanged, which is 0 on a new instance. A
            ' non-numeric value makes Integer.Parse throw into the Catch below, and Proveedor may
            ' already be set by then.
            If proveedorNode IsNot Nothing Then
                Me.Proveedor = Integer.Parse(proveedorNode.InnerText)
            End If

            If versionNode IsNot Nothing Then
                Me.Version = Integer.Parse(versionNode.InnerText)
            End If
        Catch ex As Exception
            ' Manejar cualquier error al leer el archivo
            Console.WriteLine("Error al leer el archivo: " & ex.Message)
        End Try
    End Sub

    Public Sub EscribirConfiguracion(proveedor As Integer, version As Integer)
        Dim xmlDoc As New XmlDocument()
        Dim configuracionElement As XmlElement = xmlDoc.CreateElement("Configuracion")
        xmlDoc.AppendChild(configuracionElement)

        Dim proveedorElement As XmlElement = xmlDoc.CreateElement("Proveedor")
        proveedorElement.InnerText = proveedor.ToString()
        configuracionElement.AppendChild(proveedorElement)

        Dim versionElement As XmlElement = xmlDoc.CreateElement("Version")
        versionElement.InnerText = version.ToString()
        configuracionElement.AppendChild(versionElement)

        Try
            ' Any existing file is replaced. A failure is only printed, so the caller cannot tell
            ' that the write failed.
            xmlDoc.Save(FilePath)
        Catch ex As Exception
            ' Manejar cualquier error al guardar el archivo
            Console.WriteLine("Error al guardar el archivo: " & ex.Message)
        End Try
    End Sub
End Class
