''' <summary>
''' Proveedor pairs an integer code with a display name, and Proveedores builds three fixed
''' instances coded 0, 1 and 2 in its constructor.
''' </summary>
Public Class Proveedor
    Public codproveedor As Integer
    Public desproveedor As String

    Public Sub New(codproveedor As Integer, desproveedor As String)

        Me.codproveedor = codproveedor
        Me.desproveedor = desproveedor

    End Sub
End Class

Public Class Proveedores
    Public Ingenia As Proveedor
    Public GarlaRel As Proveedor
    Public Kiga As Proveedor

    ''' <summary>
    ''' Each new Proveedores creates its own three Proveedor objects, so separate instances share
    ''' none.
    ''' </summary>
    Public Sub New()
        ' Inicializar cada proveedor
        Ingenia = New Proveedor(0, "Ingenia")
        GarlaRel = New Proveedor(1, "GarlaRel")
        Kiga = New Proveedor(2, "Kiga")

    End Sub
End Class
