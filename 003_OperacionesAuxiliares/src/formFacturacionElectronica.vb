' Acts as a menu hub for electronic invoicing: loading the form runs the invoice configuration in
' Principal, and each menu item opens its own window. AbreForm shows a given form modally unless
' an open MDI child already has the same Name, in which case that child is focused instead.
Imports Funcion
Public Class formFacturacionElectronica
    Private sentFuncion As New Funcion.Funcion 'Contiene el objeto que realiza las tareas de acceso a datos

    ''' <summary>
    ''' Accion que abre los formularios según el parámetro definido
    ''' </summary>
    ''' <param name="formulario">Formulario a abrir</param>
    Public Sub AbreForm(formulario As Form)
        ' Recorre todos los formularios hijos abiertos        
        For indice As Integer = 0 To Me.MdiChildren.Length - 1
            Dim hijo As Form = Me.MdiChildren(indice)
            ' On a name match the new instance is disposed unshown, so only the existing window
            ' stays.
            If hijo.Name Is formulario.Name Then
                formulario.Dispose()
                hijo.Focus()
                Return
            End If
        Next
        ' ShowDialog blocks until the form closes, and then the hub repaints.
        formulario.ShowDialog()
        Me.Refresh()
    End Sub

    Private Sub FacturacionElectronica_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Principal.ConfiguracionFactura()
    End Sub

    Private Sub MenuStrip1_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs)

    End Sub

    Private Sub NominaciónDeComprobantesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NominaciónDeComprobantesToolStripMenuItem.Click
        Dim fm As New Nominacion
        ' Shown modelessly and bypassing AbreForm, so each click opens another instance.
        fm.Show()
    End Sub

    Private Sub PictureBox1_Click(sender As Object, e As EventArgs) Handles PictureBox1.Click

    End Sub

    Private Sub ConfiguracionToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ConfiguracionToolStripMenuItem.Click
        Dim fm As New Configuraciones()
        fm.Show()
    End Sub

    Private Sub ConsutasPorCDCToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ConsutasPorCDCToolStripMenuItem.Click
        Dim fm As New ConsultaCDC()
        fm.Show()
    End Sub
End Class
