Public Class ClienteTemporal

    'Cliente que no está en el catálogo, sólo para el documento actual (Id = 0). Se captura a
    'partir del cliente que ya tenga el documento.

    Public Function capturar(ByRef c As objcliente) As Boolean
        TextBox1.Text = c.razonSocial
        TextBox2.Text = c.rfc
        ComboBox1.SelectedIndex = Math.Max(0, ComboBox1.FindStringExact(c.tipoRazonSocial))
        TextBox3.Text = c.d_calle
        TextBox4.Text = c.d_noExterior
        TextBox5.Text = c.d_noInterior
        TextBox6.Text = c.d_colonia
        TextBox7.Text = c.d_localidad
        TextBox8.Text = c.d_referencia
        TextBox9.Text = c.d_municipio
        TextBox10.Text = c.d_estado
        TextBox11.Text = c.d_pais
        TextBox12.Text = c.d_codigoPostal

        If ShowDialog() <> Windows.Forms.DialogResult.OK Then Return False

        c.Id = 0
        c.numcli = 0
        c.nombre = ""
        c.razonSocial = Trim(TextBox1.Text)
        c.rfc = Trim(TextBox2.Text)
        c.tipoRazonSocial = ComboBox1.Text
        c.d_calle = Trim(TextBox3.Text)
        c.d_noExterior = Trim(TextBox4.Text)
        c.d_noInterior = Trim(TextBox5.Text)
        c.d_colonia = Trim(TextBox6.Text)
        c.d_localidad = Trim(TextBox7.Text)
        c.d_referencia = Trim(TextBox8.Text)
        c.d_municipio = Trim(TextBox9.Text)
        c.d_estado = Trim(TextBox10.Text)
        c.d_pais = Trim(TextBox11.Text)
        c.d_codigoPostal = Trim(TextBox12.Text)
        ' Sin contactos propios; las copias ocultas son las de la empresa, como con los del catálogo.
        c.email_pdf = ""
        c.email_xml = ""
        c.email_ambos = ""
        c.email_ocultos = obtenerDestOcultos(0)
        Return True
    End Function

End Class
