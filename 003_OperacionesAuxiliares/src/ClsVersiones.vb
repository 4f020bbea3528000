''' <summary>
''' Version pairs an integer code with a label, Versiones builds two fixed instances coded 0 and 1,
''' and AuxiliarXml holds a provider code and a version code.
''' </summary>
Public Class Version
    Public codversion As Integer
    Public desversion As String

    Public Sub New(codversion As Integer, desversion As String)

        Me.codversion = codversion
        Me.desversion = desversion

    End Sub
End Class

''' <summary>
''' Keeps only the integer codes, with no link to Proveedor or Version objects; the constructor
''' accepts any integers.
''' </summary>
Public Class AuxiliarXml
    Public codproveedor As Integer
    Public codversion As Integer

    Public Sub New(codproveedor As Integer, codversion As Integer)

        Me.codproveedor = codproveedor
        Me.codversion = codversion

    End Sub
End Class

Public Class Versiones
    Public ConEsquemaDe As Version
    Public SinEsquemaDe As Version

    Public Sub New()
        ' Inicializar cada versión
        ConEsquemaDe = New Version(0, "Con Esquemas DE")
        SinEsquemaDe = New Version(1, "Sin Esquemas DE")
    End Sub
End Class
