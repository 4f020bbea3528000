''' <summary>
''' Holds no state; its only member is an empty parameterless constructor.
''' </summary>
Public Class EsquemaConfiguracionVersion

    Public Sub New()

    End Sub
End Class
