Public Class datosAdicionales

    'Datos adicionales del documento: orden de compra y condiciones de pago, con los títulos
    'configurados en la estación.

    Public Sub mostrar(ByRef ordenCompra As String, ByRef condiciones As String)
        Label1.Text = empresa.Sucursal.add_ordcli_titulo
        Label2.Text = empresa.Sucursal.add_conpag_titulo
        TextBox1.Text = ordenCompra
        TextBox2.Text = condiciones
        If ShowDialog() <> Windows.Forms.DialogResult.OK Then Exit Sub
        ordenCompra = Trim(TextBox1.Text)
        condiciones = Trim(TextBox2.Text)
    End Sub

End Class
