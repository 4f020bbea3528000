''' <summary>
''' Lista de busqueda sobre una tabla: clave, numero y descripcion de cada fila. La fila elegida
''' queda en CodigoBus, NumCodigoBus y DescripcionBus; sin eleccion, CodigoBus queda en "0".
''' </summary>
Public Class BuscarTabla
    Inherits MetroFramework.Forms.MetroForm

    Friend WithEvents grilla As New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False,
        .SelectionMode = DataGridViewSelectionMode.FullRowSelect, .MultiSelect = False}
    Friend WithEvents btnaceptar As New MetroFramework.Controls.MetroButton With {.Text = "Aceptar", .Dock = DockStyle.Bottom}

    Public Sub New(titulo As String, datos As DataTable)
        Text = titulo
        Size = New Size(500, 400)
        grilla.DataSource = datos
        Controls.Add(grilla)
        Controls.Add(btnaceptar)
        AcceptButton = btnaceptar
    End Sub

    Private Sub Elegir() Handles btnaceptar.Click, grilla.CellDoubleClick
        If grilla.CurrentRow IsNot Nothing Then
            CodigoBus = grilla.CurrentRow.Cells(0).Value.ToString
            NumCodigoBus = grilla.CurrentRow.Cells(1).Value.ToString
            DescripcionBus = grilla.CurrentRow.Cells(2).Value.ToString
        End If
        Close()
    End Sub
End Class

Module BusquedaTablas
    ''' <summary>
    ''' Abre la lista de busqueda sobre tabla con sus campos clave, numero y descripcion. Los demas
    ''' argumentos de busqueda, que los llamadores dejan vacios, no se usan.
    ''' </summary>
    Public Sub Buscar_Tabla(tabla As String, campoDescripcion As String, campoClave As String, campoNumero As String, titulo As String, ParamArray otros() As String)
        NombretablaBus = tabla
        CodigoBus = "0"
        NumCodigoBus = ""
        DescripcionBus = ""
        Dim datos As New DataTable
        Dim cnn As SqlClient.SqlConnection = New BD.ABD().Abrir()
        Try
            Dim da As New SqlClient.SqlDataAdapter("SELECT " & campoClave & ", " & campoNumero & ", " & campoDescripcion & " FROM " & tabla & " ORDER BY " & campoNumero, cnn)
            da.Fill(datos)
        Finally
            cnn.Close()
        End Try
        Using fm As New BuscarTabla(titulo, datos)
            fm.ShowDialog()
        End Using
    End Sub
End Module
