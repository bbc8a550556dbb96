''' <summary>
''' Three entry points prepare an objProducto, and all of them go through capturar, which sets
''' producto and opens the dialog. Each change of quantity, price, discount or rate previews the
''' amount and tax by running leer on a scratch object. Only Button2 runs leer on producto itself
''' and closes with OK. Prices are kept before tax: with precios_con_iva they are shown with tax and
''' divided back when read.
''' </summary>
Public Class Partidas

    'Captura de una partida de la factura: el producto (del catálogo o escrito), cantidad, precio,
    'descuento (importe de la partida) y tasa de I.V.A. Devuelve True al aceptar, con los valores
    'en el objProducto recibido.

    Dim producto As New objProducto

    Public Function agregar(ByRef p As objProducto, ByVal tipoRazonSocial As String) As Boolean
        p = New objProducto
        ' A negative result from ListaProductos.seleccionar ends the add with False before the
        ' dialog opens.
        If ListaProductos.seleccionar(p) < 0 Then Return False
        p.CANTIDAD = 1
        p.PU = p.PRECIO1
        p.TASA = p.IMPUESTO
        Return capturar(p, True)
    End Function

    'Concepto libre, sin catálogo.
    Public Function agregar_c(ByRef p As objProducto, ByVal tipoRazonSocial As String) As Boolean
        p = New objProducto
        p.CANTIDAD = 1
        p.TASA = 16
        Return capturar(p, False)
    End Function

    Public Function editar(ByRef p As objProducto, ByVal tipoRazonSocial As String) As Boolean
        Return capturar(p, True)
    End Function

    Private Function capturar(ByVal p As objProducto, ByVal catalogo As Boolean) As Boolean
        producto = p
        ' The catalog button, and F3 with it, is offered only for catalog lines, not for free
        ' concepts.
        Button1.Visible = catalogo
        mostrarProducto()
        TextBox4.Text = p.CANTIDAD.ToString
        TextBox6.Text = p.DESCUENTO.ToString
        Return ShowDialog() = Windows.Forms.DialogResult.OK
    End Function

    Private Sub mostrarProducto()
        TextBox1.Text = producto.CLAVE
        TextBox2.Text = producto.U_USO
        TextBox3.Text = producto.DESCRIPCION
        ComboBox1.Text = producto.TASA.ToString
        ' Con precios con I.V.A. se captura el precio con el impuesto incluido.
        If empresa.Sucursal.precios_con_iva Then
            ' Example: PU 100 at TASA 16 shows 116, and leer turns 116 back into 100.0000.
            TextBox5.Text = Math.Round(producto.PU * (1 + producto.TASA / 100), 2).ToString
        Else
            TextBox5.Text = producto.PU.ToString
        End If
    End Sub

    'Calcula importe e impuesto de la partida con lo capturado; False si algún valor no es número.
    Private Function leer(ByVal o As objProducto) As Boolean
        Try
            o.CANTIDAD = CDec(TextBox4.Text)
            ' The rate is read before the price because converting a price with tax back needs it.
            o.TASA = CDec(ComboBox1.Text)
            o.PU = CDec(TextBox5.Text)
            If empresa.Sucursal.precios_con_iva Then o.PU = Math.Round(o.PU / (1 + o.TASA / 100), 4)
            o.DESCUENTO = CDec(TextBox6.Text)
            ' DESCUENTO is an amount for the whole line, not per unit: 3 x 100 - 10 gives IMPORTE
            ' 290.00 and, at 16, TOTAL_IMPUESTO 46.40.
            o.IMPORTE = Math.Round(o.CANTIDAD * o.PU - o.DESCUENTO, 2)
            o.TOTAL_IMPUESTO = Math.Round(o.IMPORTE * o.TASA / 100, 2)
            Return True
        Catch ex As Exception
            ' CDec throws on text that is not a number, an empty box included, so leaving any
            ' field blank gives False.
            Return False
        End Try
    End Function

    Private Sub TextBox4_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged, TextBox5.TextChanged, TextBox6.TextChanged, ComboBox1.TextChanged
        ' A scratch object keeps the preview from writing into producto before the user accepts.
        Dim o As New objProducto
        If leer(o) Then
            Label9.Text = Format(o.IMPORTE, "#,##0.00")
            Label10.Text = Format(o.TOTAL_IMPUESTO, "#,##0.00")
        Else
            Label9.Text = "-"
            Label10.Text = "-"
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim p As New objProducto
        If ListaProductos.seleccionar(p) < 0 Then Exit Sub
        ' Quantity and discount keep what was typed; only key, unit, description, price and rate
        ' come from the new pick.
        producto.CLAVE = p.CLAVE
        producto.U_USO = p.U_USO
        producto.DESCRIPCION = p.DESCRIPCION
        producto.PU = p.PRECIO1
        producto.TASA = p.IMPUESTO
        mostrarProducto()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If Not leer(producto) OrElse producto.CANTIDAD <= 0 OrElse Trim(TextBox3.Text) = "" Then
            MsgBox("Capture la descripción y valores numéricos válidos (la cantidad mayor que cero).", MsgBoxStyle.Exclamation, nombrePrograma)
            Exit Sub
        End If
        producto.CLAVE = Trim(TextBox1.Text)
        producto.U_USO = Trim(TextBox2.Text)
        producto.DESCRIPCION = Trim(TextBox3.Text)
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub Partidas_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F3 And Button1.Visible Then Button1.PerformClick()
    End Sub

End Class
