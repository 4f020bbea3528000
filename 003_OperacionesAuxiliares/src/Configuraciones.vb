''' <summary>
''' Form that shows the configured provider and keeps its controls locked until the modify button
''' enables them. The save button stores the provider and version codes in XML and in the shared
''' Principal fields. The provider combo's Tag holds the numeric code. At load, confiiniciales sets
''' the Tag from Principal.codproveedorxml, the selection handler maps chosen text back to a code,
''' and saving reads that Tag.
''' </summary>
Public Class Configuraciones
    Private Sub Configuraciones_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        confiiniciales()
        deshabilitar()
    End Sub

    Private Sub cmbApife_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbApife.SelectedIndexChanged
        Dim desval As String = ""
        Dim codval As Integer = 0
        Dim proveedores As New Proveedores

        ' Text is matched without regard to case against each provider description. Text that
        ' matches none leaves codval at 0, so Tag becomes 0.
        desval = cmbApife.Text.Trim
        If UCase(desval) = UCase(proveedores.Ingenia.desproveedor) Then
            codval = proveedores.Ingenia.codproveedor
        ElseIf UCase(desval) = UCase(proveedores.GarlaRel.desproveedor) Then
            codval = proveedores.GarlaRel.codproveedor
        ElseIf UCase(desval) = UCase(proveedores.Kiga.desproveedor) Then
            codval = proveedores.Kiga.codproveedor
        End If

        cmbApife.Text = desval
        cmbApife.Tag = codval

    End Sub

    Public Sub confiiniciales()
        Dim codval As Integer = Principal.codproveedorxml
        Dim proveedores As New Proveedores
        Dim desval As String = ""

        ' An unknown stored code leaves the combo text empty but keeps the code in Tag. Saving
        ' without reselecting then writes that code back unchanged.
        If codval = proveedores.Ingenia.codproveedor Then
            desval = proveedores.Ingenia.desproveedor
        ElseIf codval = proveedores.GarlaRel.codproveedor Then
            desval = proveedores.GarlaRel.desproveedor
        ElseIf codval = proveedores.Kiga.codproveedor Then
            desval = proveedores.Kiga.desproveedor
        End If

        cmbApife.Text = desval
        cmbApife.Tag = codval
    End Sub

    Public Sub habilitar()
        txtempresa.Enabled = True
        txturlapi.Enabled = True
        cmbApife.Enabled = True
        cmbversion.Enabled = True
        btnguardar.Enabled = True
    End Sub
    Public Sub deshabilitar()
        txtempresa.Enabled = False
        txturlapi.Enabled = False
        cmbApife.Enabled = False
        cmbversion.Enabled = False
        btnguardar.Enabled = False
    End Sub

    Private Sub btnmodificar_Click(sender As Object, e As EventArgs) Handles btnmodificar.Click
        habilitar()
    End Sub

    ''' <summary>
    ''' Guarda el proveedor y la version elegidos en configuracionversion.xml y vuelve a bloquear los campos.
    ''' </summary>
    Private Sub btnguardar_Click(sender As Object, e As EventArgs) Handles btnguardar.Click
        Dim versiones As New Versiones
        Dim codversion As Integer = 0
        ' The version is taken from the combo text at each save. Text that matches neither
        ' description gives code 0.
        If UCase(cmbversion.Text.Trim) = UCase(versiones.ConEsquemaDe.desversion) Then
            codversion = versiones.ConEsquemaDe.codversion
        ElseIf UCase(cmbversion.Text.Trim) = UCase(versiones.SinEsquemaDe.desversion) Then
            codversion = versiones.SinEsquemaDe.codversion
        End If

        Dim configuracion As New ConfiguracionVersionXml
        ' Tag is an Object and is converted to Integer on the call. The XML is written before the
        ' shared Principal fields are updated.
        configuracion.EscribirConfiguracion(cmbApife.Tag, codversion)
        Principal.codproveedorxml = cmbApife.Tag
        Principal.codversionxml = codversion
        deshabilitar()
    End Sub
End Class
