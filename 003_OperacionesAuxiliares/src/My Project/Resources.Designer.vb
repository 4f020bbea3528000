Namespace My.Resources
    ''' <summary>
    ''' Recursos del programa. La imagen de fondo de la ventana principal es un marcador en blanco.
    ''' </summary>
    Friend Module Resources
        Friend ReadOnly Property Mesa_de_trabajo_11() As System.Drawing.Bitmap
            Get
                Return New System.Drawing.Bitmap(GetType(Resources).Assembly.GetManifestResourceStream("Mesa_de_trabajo_11.png"))
            End Get
        End Property
    End Module
End Namespace
