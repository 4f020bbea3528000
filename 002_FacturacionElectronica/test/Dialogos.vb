Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Cierra cada ventana modal que el codigo abre en el hilo de la prueba: guarda el texto de los
''' mensajes y entrega las demas ventanas a Otra.
''' </summary>
Public NotInheritable Class Dialogos
    Implements IDisposable

    Public ReadOnly Textos As New List(Of String)
    Public Otra As Action(Of Form)
    Private WithEvents reloj As New Timer With {.Interval = 50, .Enabled = True}

    Private Sub reloj_Tick(sender As Object, e As EventArgs) Handles reloj.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            If f.GetType.Name = "MessageBoxForm" Then
                Textos.Add(f.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f))
                f.Close()
            ElseIf f.Modal AndAlso Otra IsNot Nothing Then
                Otra(f)
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        reloj.Dispose()
    End Sub
End Class
