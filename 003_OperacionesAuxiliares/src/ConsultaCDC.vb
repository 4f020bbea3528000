''' <summary>
''' Form whose fields limpiar blanks on load and from MetroButton1, while MetroTextBox2 is filled
''' only through a lookup opened with the asterisk key.
''' </summary>
Public Class ConsultaCDC
    Private Sub ConsultaCDC_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        limpiar()
    End Sub

    Private Sub MetroButton1_Click(sender As Object, e As EventArgs) Handles MetroButton1.Click
        limpiar()
    End Sub

    Sub limpiar()
        Me.txtcdc.Text = ""
        Me.txtcliente.Text = ""
        Me.txtestado.Text = ""
        Me.txtfecha.Text = ""
        Me.txtmonto.Text = ""
        Me.txtnumero.Text = ""
        Me.txtruc.Text = ""
        MetroLabel3.Text = ""
        MetroTextBox1.Text = ""
        MetroTextBox2.Text = ""
    End Sub

    Private Sub MetroTextBox2_KeyPress(sender As Object, e As KeyPressEventArgs) Handles MetroTextBox2.KeyPress
        Dim keyAscii As Short = Asc(e.KeyChar)
        ' Enter (ASCII 13) moves focus on to MetroTextBox1.
        If keyAscii = 13 Then
            MetroTextBox1.Focus()
        End If
        ' An asterisk (ASCII 42) opens the TIPOCOMPROBANTE lookup, and a CodigoBus of "0" leaves
        ' the box unchanged.
        If keyAscii = 42 Then
            Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Tipo Comprobante", "", "", "", "", "", "", "", "", "", "", "", "")
            If CodigoBus <> "0" Then
                MetroTextBox2.Tag = CodigoBus
                MetroTextBox2.Text = NumCodigoBus
                MetroLabel3.Text = DescripcionBus

            End If
        Else
        End If

        ' Every keystroke is marked handled, so typed characters never reach the box and its text
        ' changes only through the lookup or limpiar.
        e.Handled = True
        If keyAscii = 0 Then e.Handled = True
    End Sub
End Class
