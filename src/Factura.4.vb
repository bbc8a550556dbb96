Partial Public Class Factura
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Saves the invoice on screen in two phases. The first Try builds "column = value, " fragments
    ''' into the shared OP_CFD buffers and the local arrays, reading the form controls plus the
    ''' cliente, empresa and estadoCta data. The second Try runs them inside one transaction: the
    ''' facturas row first, then its child rows keyed by the new id. Returns True and sets id_back
    ''' to that id on success. Any failure returns False after reporting through errorLocal.
    ''' </summary>
    Private Function guardarDatosFactura(ByRef id_back As Integer) As Boolean
        ' id_back is cleared first, so a caller that gets False before the facturas insert sees 0
        ' and not a value left from an earlier call.
        id_back = 0
        ' The OP_CFD counters are shared state that mat_conceptos and mat_traslados are filled
        ' against, starting at index 1. They must be reset on every call, or new rows would be
        ' appended after the previous invoice's rows.
        OP_CFD.max_conceptos = 0
        OP_CFD.max_informacionaduanera = 0
        OP_CFD.max_parte = 0
        OP_CFD.max_informacionaduaneraparte = 0
        OP_CFD.max_retencion = 0
        OP_CFD.max_traslados = 0

        Dim i As Integer
        Dim contador_traslados As Integer

        Dim matpagos() As String
        ' Running totals of IVA grouped by rate, with one slot per distinct rate. Slots 1 to 20
        ' are used and slot 0 is not. A 21st distinct rate raises an index error, which the first
        ' Catch turns into a False return.
        Dim vartasa(20) As Decimal
        Dim varimporte(20) As Decimal

        Dim idfact As Integer
        Dim matconceptos(), matinfoaduanera() As Integer

        Dim totalsum As Decimal

        'Variable para SQL de impuestos locales
        Dim matimpuestoslocales() As String
        Dim contador_impuestoslocales As Integer

        ' Both values are read outside the Try blocks. An empty ComboBox2 selection, or TextBox8
        ' text that cannot convert to Decimal, raises to the caller instead of returning False.
        Dim moneda As String = ComboBox2.SelectedItem.ToString
        Dim AddcurrencyFunction As Decimal = TextBox8.Text

        ' Local-tax rows go in slots 1 to 40. matpagos, sized 50 below, takes one slot per
        ' estadoCta item from 1 upward.
        ReDim matimpuestoslocales(40)
        contador_impuestoslocales = 0

        ReDim matpagos(50)
        Try

            'Notas de credito
            OP_CFD.SQLfacturas = ""
            ' Every fragment is concatenated into one SET list for the later "INSERT INTO facturas
            ' SET ...". Columns from the credit-note, order, voucher, issuer, receiver and totals
            ' groups all end up in the same facturas row.
            OP_CFD.SQLfacturas &= OP_CFD.construirSQL2("NotaDeCredito", "Numcli", "addNumcli", cliente.numcli.ToString, True, 5, 0, 0)
            OP_CFD.SQLfacturas &= OP_CFD.construirSQL2("NotaDeCredito", "Folio", "nCredito", "0", True, 2, 0, 0)
            OP_CFD.SQLfacturas &= OP_CFD.construirSQL2("NotaDeCredito", "FechNota", "fechaNC", Now.ToString, True, 4, 0, 0)
            OP_CFD.SQLfacturas &= OP_CFD.construirSQL2("NotaDeCredito", "currency", "addcurrency", moneda, True, 2, 0, 0)
            OP_CFD.SQLfacturas &= OP_CFD.construirSQL2("NotaDeCredito", "currencyFunction", "addcurrencyFunction", AddcurrencyFunction.ToString, True, 6, 0, 0)
            'Pedido
            Dim Nodb As Integer = folio
            OP_CFD.SQLfacturas &= OP_CFD.construirSQL2("Pedido", "Ordcli", "addOrdcli", add_d1, True, 2, 0, 0)
            OP_CFD.SQLfacturas &= OP_CFD.construirSQL2("Pedido", "Numped", "addNumped", folio.ToString, True, 2, 0, 0)
            OP_CFD.SQLfacturas &= OP_CFD.construirSQL2("Pedido", "Fechped", "addFechped", Now.ToString, True, 4, 0, 0)
            OP_CFD.SQLfacturas &= OP_CFD.construirSQL2("Pedido", "FechVencimiento", "addFechVencimiento", Now.ToString, True, 4, 0, 0)
            OP_CFD.SQLfacturas &= OP_CFD.construirSQL2("Pedido", "ViaEmbarque", "addViaEmbarque", "", True, 2, 0, 0)
            OP_CFD.SQLfacturas &= OP_CFD.construirSQL2("Pedido", "Consig1", "addConsig1", "", True, 2, 0, 0)
            OP_CFD.SQLfacturas &= OP_CFD.construirSQL2("Pedido", "Consig2", "addConsig2", "", True, 2, 0, 0)
            OP_CFD.SQLfacturas &= OP_CFD.construirSQL2("Pedido", "Consig3", "addConsig3", "", True, 2, 0, 0)
            OP_CFD.SQLfacturas &= OP_CFD.construirSQL2("Pedido", "Consig4", "addConsig4", "", True, 2, 0, 0)
            OP_CFD.SQLfacturas &= OP_CFD.construirSQL2("Pedido", "AgteVta", "addAgteVta", "", True, 2, 0, 0)
            OP_CFD.SQLfacturas &= OP_CFD.construirSQL2("Pedido", "ComDocCl", "addComDocCl", "", True, 2, 0, 0)
            OP_CFD.SQLfacturas &= OP_CFD.construirSQL2("Pedido", "ComDocZv", "addComDocZv", "", True, 2, 0, 0)
            OP_CFD.SQLfacturas &= OP_CFD.construirSQL2("Pedido", "ComDocUp", "addComDocUp", "", True, 2, 0, 0)
            OP_CFD.SQLfacturas &= OP_CFD.construirSQL2("Pedido", "addInstAd", "addInstAd", "", True, 2, 0, 0)
            ' The order mail column is written only when TextBox2 is non-blank and contains "@".
            ' Otherwise the column is simply left out of the SET list.
            If Trim(TextBox2.Text) <> "" And TextBox2.Text.Contains("@") Then OP_CFD.SQLfacturas &= OP_CFD.construirSQL2("Pedido", "Mail", "addMail", TextBox2.Text, True, 2, 0, 0)
            'Comprobante
            OP_CFD.SQLfacturas &= OP_CFD.construirSQL2("Comprobante", "email", "email", cliente.email, True, 2, 0, 0)
            OP_CFD.SQLfacturas &= OP_CFD.construirSQL2("Comprobante", "email_pdf", "email_pdf", cliente.email_pdf, True, 2, 0, 0)
            OP_CFD.SQLfacturas &= OP_CFD.construirSQL2("Comprobante", "email_xml", "email_xml", cliente.email_xml, True, 2, 0, 0)
            OP_CFD.SQLfacturas &= OP_CFD.construirSQL2("Comprobante", "email_ambos", "email_ambos", cliente.email_ambos, True, 2, 0, 0)
            OP_CFD.SQLfacturas &= OP_CFD.construirSQL2("Comprobante", "email_ocultos", "email_ocultos", cliente.email_ocultos, True, 2, 0, 0)
            OP_CFD.SQLfacturas &= OP_CFD.construirSQL2("", "fechaCancelacion", "fechaCancelacion", Now.ToString, True, 4, 0, 0)
            ' Literal fragments use the same "name = value, " shape as the built ones. The final
            ' trim before the INSERT relies on every piece ending with that two-character
            ' separator.
            OP_CFD.SQLfacturas &= "addenda = 1, "

            ' Failures before this point report whatever text cadenaError already held.
            cadenaError = "Error al grabar los datos de la factura."

            OP_CFD.SQLfacturas &= OP_CFD.construirSQL2("Comprobante", "serie", "serie", serie, True, 1, 1, 30)
            OP_CFD.SQLfacturas &= OP_CFD.construirSQL2("Comprobante", "venta", "venta", Nodb.ToString, False, 5, 0, 0)
            OP_CFD.SQLfacturas &= OP_CFD.construirSQL2("Comprobante", "ventaOriginal", "ventaOriginal", Nodb.ToString, False, 2, 0, 0)
            OP_CFD.SQLfacturas &= OP_CFD.construirSQL2("Comprobante", "folio", "folio", folio.ToString, False, 6, 0, 0)
            ' The issue date comes from DateTimePicker1 in the fixed "yyyy-MM-ddTHH:mm:ss" form,
            ' while the other date columns take Now.ToString.
            OP_CFD.SQLfacturas &= OP_CFD.construirSQL2("Comprobante", "fecha", "fecha", Format(DateTimePicker1.Value, "yyyy-MM-ddTHH:mm:ss"), False, 3, 0, 0)
            OP_CFD.SQLfacturas &= OP_CFD.construirSQL2("Comprobante", "sello", "sello", "sello", False, 2, 0, 0)
            ' accion = 4 selects the cfd2 approval number and year here, and "egreso" as the
            ' voucher type further down. Any other accion uses the cfd values and "ingreso".
            If accion = 4 Then
                OP_CFD.SQLfacturas &= OP_CFD.construirSQL2("Comprobante", "noAprobacion", "noAprobacion", (empresa.Sucursal.cfd2_noAprobacion).ToString, False, 5, 0, 0)
                OP_CFD.SQLfacturas &= OP_CFD.construirSQL2("Comprobante", "anoAprobacion", "anoAprobacion", (empresa.Sucursal.cfd2_anoAprobacion).ToString, False, 5, 0, 0)
            Else
                OP_CFD.SQLfacturas &= OP_CFD.construirSQL2("Comprobante", "noAprobacion", "noAprobacion", (empresa.Sucursal.cfd_noAprobacion).ToString, False, 5, 0, 0)
                OP_CFD.SQLfacturas &= OP_CFD.construirSQL2("Comprobante", "anoAprobacion", "anoAprobacion", (empresa.Sucursal.cfd_anoAprobacion).ToString, False, 5, 0, 0)
            End If
            OP_CFD.SQLfacturas &= OP_CFD.construirSQL2("Comprobante", "formaDePago", "formaDePago", "Pago en una sola exhibición.", False, 2, 0, 0)
            OP_CFD.SQLfacturas &= OP_CFD.construirSQL2("Comprobante", "noCertificado", "noCertificado", empresa.sello_numero, False, 1, 20, 20)
            OP_CFD.SQLfacturas &= OP_CFD.construirSQL2("Comprobante", "certificado", "certificado", empresa.sello_cer_txt, False, 2, 0, 0)


            OP_CFD.SQLfacturas &= OP_CFD.construirSQL2("Comprobante", "condicionesDePago", "condicionesDePago", add_d2, True, 2, 0, 0)
            OP_CFD.SQLfacturas &= OP_CFD.construirSQL2("Comprobante", "subTotal", "subTotal", Label6.Text, False, 6, 0, 0)
            OP_CFD.SQLfacturas &= OP_CFD.construirSQL2("Comprobante", "descuento", "descuento", "0", True, 6, 0, 0)
            OP_CFD.SQLfacturas &= OP_CFD.construirSQL2("Comprobante", "motivoDescuento", "motivoDescuento", "N/A", True, 2, 0, 0)
            ' The total comes from Label9 only for CFD_FAC or CFDI_FAC companies with no local
            ' taxes in ListView2. In every other case it comes from Label14.
            If (empresa.tipo = "CFD_FAC" Or empresa.tipo = "CFDI_FAC") And ListView2.Items.Count = 0 Then
                OP_CFD.SQLfacturas &= OP_CFD.construirSQL2("Comprobante", "total", "total", Label9.Text, False, 6, 0, 0)
            Else
                OP_CFD.SQLfacturas &= OP_CFD.construirSQL2("Comprobante", "total", "total", Label14.Text, False, 6, 0, 0)
            End If
            OP_CFD.SQLfacturas &= OP_CFD.construirSQL2("Comprobante", "metodoDePago", "metodoDePago", ComboBox3.SelectedItem.ToString, True, 2, 0, 0)
            OP_CFD.SQLfacturas &= OP_CFD.construirSQL2("Comprobante", "NumCtaPago", "NumCtaPago", Trim(TextBox5.Text), True, 2, 0, 0)
            If accion = 4 Then
                OP_CFD.SQLfacturas &= OP_CFD.construirSQL2("Comprobante", "tipoDeComprobante", "tipoDeComprobante", "egreso", False, 2, 0, 0)
            Else
                OP_CFD.SQLfacturas &= OP_CFD.construirSQL2("Comprobante", "tipoDeComprobante", "tipoDeComprobante", "ingreso", False, 2, 0, 0)
            End If
            OP_CFD.SQLfacturas &= OP_CFD.construirSQL2("Comprobante", "RegimenFiscal", "RegimenFiscal", empresa.regimen_fiscal, False, 2, 0, 0)
            OP_CFD.SQLfacturas &= OP_CFD.construirSQL2("Comprobante", "version", "version", empresa.version, False, 2, 0, 0)
            OP_CFD.SQLfacturas &= OP_CFD.construirSQL2("Comprobante", "TipoCambio", "TipoCambio", AddcurrencyFunction.ToString, False, 2, 0, 0)
            OP_CFD.SQLfacturas &= OP_CFD.construirSQL2("Comprobante", "moneda", "moneda", moneda, False, 2, 0, 0)
            ' LugarExpedicion joins the fiscal branch's municipio and estado with ", ". For
            ' example, municipio M and estado E give "M, E".
            OP_CFD.SQLfacturas &= OP_CFD.construirSQL2("Comprobante", "LugarExpedicion", "LugarExpedicion", empresa.sucursal_fiscal.e_municipio + ", " + empresa.sucursal_fiscal.e_estado, False, 2, 0, 0)
            OP_CFD.SQLfacturas &= "Estado = 1, "
            'Emisor
            OP_CFD.SQLfacturas &= OP_CFD.construirSQL2("Emisor", "rfc", "E_rfc", empresa.rfc, False, 1, 12, 13)
            OP_CFD.SQLfacturas &= OP_CFD.construirSQL2("Emisor", "nombre", "E_nombre", empresa.razonSocial, False, 2, 0, 0)
            OP_CFD.SQLfacturas &= OP_CFD.construirSQL2("Emisor_DF", "calle", "E_UF_calle", empresa.sucursal_fiscal.d_calle, False, 2, 0, 0)
            OP_CFD.SQLfacturas &= OP_CFD.construirSQL2("Emisor_DF", "noExterior", "E_UF_noExterior", empresa.sucursal_fiscal.d_noExterior, True, 2, 0, 0)
            OP_CFD.SQLfacturas &= OP_CFD.construirSQL2("Emisor_DF", "noInterior", "E_UF_noInterior", empresa.sucursal_fiscal.d_noInterior, True, 2, 0, 0)
            OP_CFD.SQLfacturas &= OP_CFD.construirSQL2("Emisor_DF", "colonia", "E_UF_colonia", empresa.sucursal_fiscal.d_colonia, True, 2, 0, 0)
            OP_CFD.SQLfacturas &= OP_CFD.construirSQL2("Emisor_DF", "localidad", "E_UF_localidad", empresa.sucursal_fiscal.d_localidad, True, 2, 0, 0)
            OP_CFD.SQLfacturas &= OP_CFD.construirSQL2("Emisor_DF", "referencia", "E_UF_referencia", empresa.sucursal_fiscal.d_referencia, True, 2, 0, 0)
            OP_CFD.SQLfacturas &= OP_CFD.construirSQL2("Emisor_DF", "municipio", "E_UF_municipio", empresa.sucursal_fiscal.d_municipio, False, 2, 0, 0)
            OP_CFD.SQLfacturas &= OP_CFD.construirSQL2("Emisor_DF", "estado", "E_UF_estado", empresa.sucursal_fiscal.d_estado, False, 2, 0, 0)
            OP_CFD.SQLfacturas &= OP_CFD.construirSQL2("Emisor_DF", "pais", "E_UF_pais", empresa.sucursal_fiscal.d_pais, False, 2, 0, 0)
            OP_CFD.SQLfacturas &= OP_CFD.construirSQL2("Emisor_DF", "codigoPostal", "E_UF_codigoPostal", empresa.sucursal_fiscal.d_codigoPostal, False, 2, 0, 0)
            OP_CFD.SQLfacturas &= OP_CFD.construirSQL2("Emisor_EE", "calle", "E_EE_calle", empresa.sucursal_fiscal.e_calle, True, 2, 0, 0)
            OP_CFD.SQLfacturas &= OP_CFD.construirSQL2("Emisor_EE", "noExterior", "E_EE_noExterior", empresa.sucursal_fiscal.e_noExterior, True, 2, 0, 0)
            OP_CFD.SQLfacturas &= OP_CFD.construirSQL2("Emisor_EE", "noInterior", "E_EE_noInterior", empresa.sucursal_fiscal.e_noInterior, True, 2, 0, 0)
            OP_CFD.SQLfacturas &= OP_CFD.construirSQL2("Emisor_EE", "colonia", "E_EE_colonia", empresa.sucursal_fiscal.e_colonia, True, 2, 0, 0)
            OP_CFD.SQLfacturas &= OP_CFD.construirSQL2("Emisor_EE", "localidad", "E_EE_localidad", empresa.sucursal_fiscal.e_localidad, True, 2, 0, 0)
            OP_CFD.SQLfacturas &= OP_CFD.construirSQL2("Emisor_EE", "referencia", "E_EE_referencia", empresa.sucursal_fiscal.e_referencia, True, 2, 0, 0)
            OP_CFD.SQLfacturas &= OP_CFD.construirSQL2("Emisor_EE", "municipio", "E_EE_municipio", empresa.sucursal_fiscal.e_municipio, True, 2, 0, 0)
            OP_CFD.SQLfacturas &= OP_CFD.construirSQL2("Emisor_EE", "estado", "E_EE_estado", empresa.sucursal_fiscal.e_estado, True, 2, 0, 0)
            OP_CFD.SQLfacturas &= OP_CFD.construirSQL2("Emisor_EE", "pais", "E_EE_pais", empresa.sucursal_fiscal.e_pais, False, 2, 0, 0)
            OP_CFD.SQLfacturas &= OP_CFD.construirSQL2("Emisor_EE", "codigoPostal", "E_EE_codigoPostal", empresa.sucursal_fiscal.e_codigoPostal, True, 2, 0, 0)
            'Receptor
            OP_CFD.SQLfacturas &= OP_CFD.construirSQL2("Receptor", "rfc", "R_rfc", cliente.rfc, False, 1, 12, 13)
            OP_CFD.SQLfacturas &= OP_CFD.construirSQL2("Receptor", "nombre", "R_nombre", cliente.razonSocial, True, 2, 0, 0)
            OP_CFD.SQLfacturas &= OP_CFD.construirSQL2("Receptor_D", "calle", "R_DM_calle", cliente.d_calle, True, 2, 0, 0)
            OP_CFD.SQLfacturas &= OP_CFD.construirSQL2("Receptor_D", "noExterior", "R_DM_noExterior", cliente.d_noExterior, True, 2, 0, 0)
            OP_CFD.SQLfacturas &= OP_CFD.construirSQL2("Receptor_D", "noInterior", "R_DM_noInterior", cliente.d_noInterior, True, 2, 0, 0)
            OP_CFD.SQLfacturas &= OP_CFD.construirSQL2("Receptor_D", "colonia", "R_DM_colonia", cliente.d_colonia, True, 2, 0, 0)
            OP_CFD.SQLfacturas &= OP_CFD.construirSQL2("Receptor_D", "localidad", "R_DM_localidad", cliente.d_localidad, True, 2, 0, 0)
            OP_CFD.SQLfacturas &= OP_CFD.construirSQL2("Receptor_D", "referencia", "R_DM_referencia", cliente.d_referencia, True, 2, 0, 0)
            OP_CFD.SQLfacturas &= OP_CFD.construirSQL2("Receptor_D", "municipio", "R_DM_municipio", cliente.d_municipio, True, 2, 0, 0)
            OP_CFD.SQLfacturas &= OP_CFD.construirSQL2("Receptor_D", "estado", "R_DM_estado", cliente.d_estado, True, 2, 0, 0)
            OP_CFD.SQLfacturas &= OP_CFD.construirSQL2("Receptor_D", "pais", "R_DM_pais", cliente.d_pais, False, 2, 0, 0)
            OP_CFD.SQLfacturas &= OP_CFD.construirSQL2("Receptor_D", "codigoPostal", "R_DM_codigoPostal", cliente.d_codigoPostal, True, 2, 0, 0)
            'Totales
            OP_CFD.SQLfacturas &= OP_CFD.construirSQL2("Comprobante", "", "totalLetra", Label11.Text, True, 2, 0, 0)
            OP_CFD.SQLfacturas &= OP_CFD.construirSQL2("Comprobante", "", "iva", Label7.Text, True, 6, 0, 0)

            OP_CFD.SQLfacturas &= OP_CFD.construirSQL2("Comprobante", "", "totalDeRetenciones", Label31.Text, True, 6, 0, 0)
            OP_CFD.SQLfacturas &= OP_CFD.construirSQL2("Comprobante", "", "totalDeTraslados", Label16.Text, True, 6, 0, 0)
            ' The three counters are zeroed again just before the lines are loaded, so the concept
            ' count starts from nothing regardless of earlier code.
            OP_CFD.SQLfacturas &= OP_CFD.construirSQL2("Comprobante", "cadenaOriginalTimbre", "cadenaOriginalTimbre", "-", True, 2, 0, 0)

            OP_CFD.max_conceptos = 0
            totalsum = 0
            contador_traslados = 0

            '*******************Mod InfoCFD *******************
            Dim z As Integer = 1
            ' estadoCta.mat is zero-based while matpagos is filled from 1. For example, maxItems =
            ' 3 fills matpagos(1..3) from mat(0..2), and the same 1..maxItems range is replayed as
            ' extras inserts later.
            While z <= estadoCta.maxItems
                matpagos(z) = ""
                matpagos(z) &= OP_CFD.construirSQL2("Concepto", "descripcion", "descripcion", estadoCta.mat(z - 1).concepto, False, 2, 0, 0)
                matpagos(z) &= OP_CFD.construirSQL2("Concepto", "importe", "importe", estadoCta.mat(z - 1).importe.ToString, False, 6, 0, 0)
                matpagos(z) &= OP_CFD.construirSQL2("Concepto", "nota", "nota", estadoCta.mat(z - 1).notas, False, 2, 0, 0)
                z = z + 1
            End While

            'Cargar arreglo de conceptos del ListView1 a Variable Mat_conceptos
            For i = 0 To ListView1.Items.Count - 1
                OP_CFD.max_conceptos = OP_CFD.max_conceptos + 1
                OP_CFD.mat_conceptos(OP_CFD.max_conceptos) = ""
                OP_CFD.mat_conceptos(OP_CFD.max_conceptos) &= OP_CFD.construirSQL2("Concepto", "cantidad", "cantidad", ListView1.Items(i).SubItems(2).Text, False, 6, 0, 0)
                OP_CFD.mat_conceptos(OP_CFD.max_conceptos) &= OP_CFD.construirSQL2("Concepto", "unidad", "unidad", ListView1.Items(i).SubItems(1).Text, True, 2, 0, 0)
                OP_CFD.mat_conceptos(OP_CFD.max_conceptos) &= OP_CFD.construirSQL2("Concepto", "noIdentificacion", "noIdentificacion", ListView1.Items(i).SubItems(0).Text, True, 2, 0, 0)
                OP_CFD.mat_conceptos(OP_CFD.max_conceptos) &= OP_CFD.construirSQL2("Concepto", "descripcion", "descripcion", ListView1.Items(i).SubItems(3).Text, False, 2, 0, 0)
                OP_CFD.mat_conceptos(OP_CFD.max_conceptos) &= OP_CFD.construirSQL2("Concepto", "valorUnitario", "valorUnitario", ListView1.Items(i).SubItems(4).Text, False, 6, 0, 0)
                OP_CFD.mat_conceptos(OP_CFD.max_conceptos) &= OP_CFD.construirSQL2("Concepto", "importe", "importe", ListView1.Items(i).SubItems(5).Text, False, 6, 0, 0)
                OP_CFD.mat_conceptos(OP_CFD.max_conceptos) &= OP_CFD.construirSQL2("Concepto", "descuento", "descuento", ListView1.Items(i).SubItems(8).Text, False, 6, 0, 0)
                OP_CFD.mat_conceptos(OP_CFD.max_conceptos) &= OP_CFD.construirSQL2("Concepto", "tasa", "tasa", ListView1.Items(i).SubItems(7).Text, False, 6, 0, 0)
                OP_CFD.mat_conceptos(OP_CFD.max_conceptos) &= OP_CFD.construirSQL2("Concepto", "impuesto", "impuesto", ListView1.Items(i).SubItems(6).Text, False, 6, 0, 0)
                ' totalsum adds quantities, not amounts, and is stored later as Tcanfac. For
                ' example, rows with quantities 2 and 3.5 give 5.5.
                totalsum += CDec(ListView1.Items(i).SubItems(2).Text)

                ' This groups the rows' tax amounts by rate so that one traslado row is written
                ' per distinct rate. The first row opens group 1 without searching.
                If contador_traslados = 0 Then
                    contador_traslados = 1
                    vartasa(1) = ListView1.Items(i).SubItems(7).Text
                    varimporte(1) = ListView1.Items(i).SubItems(6).Text
                Else
                    Dim xxx As Integer = 1
                    While xxx <= contador_traslados
                        ' The comparison is done as Decimal, so rate texts such as "16" and
                        ' "16.00" fall into the same group.
                        If CDec(vartasa(xxx)) = CDec(ListView1.Items(i).SubItems(7).Text) Then

                            varimporte(xxx) += CDec(ListView1.Items(i).SubItems(6).Text)

                            ' On a match, xxx is forced to 1000 to end the search. After the
                            ' increment it is 1001, so the check below treats any xxx under 100 as
                            ' "no group matched". Example: rates 16, 16 and 0 leave two groups, 16
                            ' with the first two taxes summed and 0 alone.
                            xxx = 1000
                        End If
                        xxx = xxx + 1
                    End While
                    If xxx < 100 Then
                        contador_traslados += 1
                        vartasa(contador_traslados) = ListView1.Items(i).SubItems(7).Text
                        varimporte(contador_traslados) = ListView1.Items(i).SubItems(6).Text
                    End If
                End If

            Next
            ' Each ListView2 row is saved as an impuestoslocales fragment. The columns are 0 type,
            ' 1 name, 2 rate and 3 amount, and more than 40 rows raise an index error caught
            ' below.
            For i = 0 To ListView2.Items.Count - 1
                contador_impuestoslocales = contador_impuestoslocales + 1
                matimpuestoslocales(contador_impuestoslocales) = ""
                matimpuestoslocales(contador_impuestoslocales) &= OP_CFD.construirSQL2("Concepto", "tipo", "tipo", ListView2.Items(i).SubItems(0).Text, False, 2, 0, 0)
                matimpuestoslocales(contador_impuestoslocales) &= OP_CFD.construirSQL2("Concepto", "nombre", "nombre", ListView2.Items(i).SubItems(1).Text, True, 2, 0, 0)
                matimpuestoslocales(contador_impuestoslocales) &= OP_CFD.construirSQL2("Concepto", "tasa", "tasa", ListView2.Items(i).SubItems(2).Text, True, 6, 0, 0)
                matimpuestoslocales(contador_impuestoslocales) &= OP_CFD.construirSQL2("Concepto", "importe", "importe", ListView2.Items(i).SubItems(3).Text, True, 6, 0, 0)
            Next

            If ListView2.Items.Count > 0 Then
                Dim mi_retenciones_0, mi_retenciones_1, mi_retenciones_2 As String
                mi_retenciones_2 = ""
                mi_retenciones_0 = ""
                mi_retenciones_1 = ""

                'Recorrer el listview para poder crear el Concepto de Retenciones y Traslados Locales
                For i = 0 To ListView2.Items.Count - 1

                    If ListView2.Items(i).SubItems(0).Text = "RETENCION" Then
                        ' Each line is padded into aligned columns: rate padded to 6, then "%",
                        ' then "$" and the amount padded to 13, then the name. For example, rate
                        ' 2.5 and amount 1234.5 give "  2.50%  $     1,234.50  " followed by the
                        ' name, with separators depending on the current culture.
                        mi_retenciones_0 &= Format(CDec(ListView2.Items(i).SubItems(2).Text), "##0.00").PadLeft(6) & "%  "
                        mi_retenciones_0 &= "$" & Format(CDec(ListView2.Items(i).SubItems(3).Text), "#,##0.00").PadLeft(13) & "  "
                        mi_retenciones_0 &= ListView2.Items(i).SubItems(1).Text & Chr(10)
                    Else
                        mi_retenciones_1 &= Format(CDec(ListView2.Items(i).SubItems(2).Text), "##0.00").PadLeft(6) & "%  "
                        mi_retenciones_1 &= "$" & Format(CDec(ListView2.Items(i).SubItems(3).Text), "#,##0.00").PadLeft(13) & "  "
                        mi_retenciones_1 &= ListView2.Items(i).SubItems(1).Text & Chr(10)
                    End If
                Next
                ' The retained block, when present, always comes before the transferred block.
                ' Each block gets its header line only if it has at least one row.
                If mi_retenciones_0 <> "" Then mi_retenciones_2 = "IMPUESTOS LOCALES RETENIDOS" & Chr(10) & mi_retenciones_0
                If mi_retenciones_1 <> "" Then mi_retenciones_2 = mi_retenciones_2 & "IMPUESTOS LOCALES TRASLADADOS" & Chr(10) & mi_retenciones_1

                'Agrega el codigo SQL para el concepto de Retenciones y Traslados Locales
                OP_CFD.max_conceptos = OP_CFD.max_conceptos + 1
                OP_CFD.mat_conceptos(OP_CFD.max_conceptos) = ""
                OP_CFD.mat_conceptos(OP_CFD.max_conceptos) &= OP_CFD.construirSQL2("Concepto", "cantidad", "cantidad", "0", False, 6, 0, 0)
                OP_CFD.mat_conceptos(OP_CFD.max_conceptos) &= OP_CFD.construirSQL2("Concepto", "unidad", "unidad", "-", True, 2, 0, 0)
                OP_CFD.mat_conceptos(OP_CFD.max_conceptos) &= OP_CFD.construirSQL2("Concepto", "noIdentificacion", "noIdentificacion", "", True, 2, 0, 0)
                OP_CFD.mat_conceptos(OP_CFD.max_conceptos) &= OP_CFD.construirSQL2("Concepto", "descripcion", "descripcion", mi_retenciones_2, False, 2, 0, 0)
                OP_CFD.mat_conceptos(OP_CFD.max_conceptos) &= OP_CFD.construirSQL2("Concepto", "valorUnitario", "valorUnitario", "0", False, 6, 0, 0)
                OP_CFD.mat_conceptos(OP_CFD.max_conceptos) &= OP_CFD.construirSQL2("Concepto", "importe", "importe", "0", False, 6, 0, 0)
                OP_CFD.mat_conceptos(OP_CFD.max_conceptos) &= OP_CFD.construirSQL2("Concepto", "descuento", "descuento", "0", False, 6, 0, 0)
                OP_CFD.mat_conceptos(OP_CFD.max_conceptos) &= OP_CFD.construirSQL2("Concepto", "tasa", "tasa", "0", False, 6, 0, 0)
                OP_CFD.mat_conceptos(OP_CFD.max_conceptos) &= OP_CFD.construirSQL2("Concepto", "impuesto", "impuesto", "0", False, 6, 0, 0)
            End If


            'Crear la sentencia de insert para la tabla de facturas
            OP_CFD.SQLfacturas &= OP_CFD.construirSQL2("Pedido", "Tcanfac", "addTcanfac", totalsum.ToString, True, 2, 0, 0)

            ' An empty or "0" entry is written one slot past the last filled position of each
            ' shared OP_CFD array. The information-customs and part counters stay 0 in this
            ' method, so their markers land at index 1.
            OP_CFD.mat_conceptos(OP_CFD.max_conceptos + 1) = ""
            OP_CFD.mat_informacionaduanera(OP_CFD.max_informacionaduanera + 1, 1) = "0"
            OP_CFD.mat_informacionaduanera(OP_CFD.max_informacionaduanera + 1, 2) = ""
            OP_CFD.mat_parte(OP_CFD.max_parte + 1, 1) = "0"
            OP_CFD.mat_parte(OP_CFD.max_parte + 1, 2) = ""
            OP_CFD.mat_informacionaduaneraparte(OP_CFD.max_informacionaduaneraparte + 1, 1) = "0"
            OP_CFD.mat_informacionaduaneraparte(OP_CFD.max_informacionaduaneraparte + 1, 2) = ""


            ' Total retained tax is Label19 plus Label17, for example 100 + 160 = 260. These are
            ' the same two labels that later produce the ISR and IVA retencion rows.
            OP_CFD.SQLfacturas &= OP_CFD.construirSQL2("Impuestos", "totalImpuestosRetenidos", "I_totalImpuestosRetenidos", (CDec(Label19.Text) + CDec(Label17.Text)).ToString, True, 6, 0, 0)
            OP_CFD.SQLfacturas &= OP_CFD.construirSQL2("Impuestos", "totalImpuestosTrasladados", "I_totalImpuestosTrasladados", Label7.Text, True, 6, 0, 0)

            ''''Formar lo de los traslados

            For i = 1 To contador_traslados
                OP_CFD.max_traslados = OP_CFD.max_traslados + 1
                OP_CFD.mat_traslados(OP_CFD.max_traslados) = ""
                OP_CFD.mat_traslados(OP_CFD.max_traslados) &= OP_CFD.construirSQL2("Traslado", "impuesto", "impuesto", "IVA", False, 2, 0, 0)
                OP_CFD.mat_traslados(OP_CFD.max_traslados) &= OP_CFD.construirSQL2("Traslado", "tasa", "tasa", vartasa(i).ToString, False, 6, 0, 0)
                OP_CFD.mat_traslados(OP_CFD.max_traslados) &= OP_CFD.construirSQL2("Traslado", "importe", "importe", varimporte(i).ToString, False, 6, 0, 0)
            Next i
            OP_CFD.mat_traslados(OP_CFD.max_traslados + 1) = ""

            '*******************Fin Mod InfoCFD *******************

        Catch ex As Exception
            errorLocal(cadenaError, ex)
            Return False
        End Try

        ' The trailing separator of the last fragment is cut off, leaving a bare SET list that is
        ' then prefixed with the INSERT.
        OP_CFD.SQLfacturas = OP_CFD.SQLfacturas.Substring(0, OP_CFD.SQLfacturas.Length - 2)
        OP_CFD.SQLfacturas = "INSERT INTO facturas SET " & OP_CFD.SQLfacturas

        Dim SQLsaldos As String

        SQLsaldos = ""
        ' The balance row is built from the estadoCta totals. It is held aside until the invoice
        ' id exists.
        SQLsaldos &= OP_CFD.construirSQL2("Concepto", "cfdi", "cfdi", estadoCta.cfdi.ToString, False, 6, 0, 0)
        SQLsaldos &= OP_CFD.construirSQL2("Concepto", "extras", "extras", estadoCta.pagos.ToString, False, 6, 0, 0)
        SQLsaldos &= OP_CFD.construirSQL2("Concepto", "total", "total", estadoCta.total.ToString, False, 6, 0, 0)
        SQLsaldos &= OP_CFD.construirSQL2("Concepto", "anticipo", "anticipo", estadoCta.anticipo.ToString, False, 6, 0, 0)
        SQLsaldos &= OP_CFD.construirSQL2("Concepto", "saldo", "saldo", estadoCta.saldo.ToString, False, 6, 0, 0)

        ' matconceptos stores the id of each inserted concept in slots 1 to 100. More concepts
        ' than that raise inside the transaction and cause a rollback.
        ReDim matconceptos(100)
        ReDim matinfoaduanera(100)

        cadenaError = "Error al tratar de grabar datos en la base de datos"
        Try

            ' All statements from here to confirmarTransac form one unit, so a failure in any
            ' child insert rolls back the invoice row too.
            empezarTransac()
            ejecutarSQL(OP_CFD.SQLfacturas)
            idfact = CInt(ejecutarSQLregresar("SELECT last_insert_id()"))
            id_back = idfact

            For i = 1 To OP_CFD.max_conceptos
                ' Each stored fragment is turned in place into a full INSERT by cutting its
                ' trailing separator and prefixing the table and idfactura. The arrays therefore
                ' hold finished statements after this loop.
                OP_CFD.mat_conceptos(i) = OP_CFD.mat_conceptos(i).Substring(0, OP_CFD.mat_conceptos(i).Length - 2)
                OP_CFD.mat_conceptos(i) = "INSERT INTO conceptos SET idfactura = " & idfact & ", " & OP_CFD.mat_conceptos(i)
                ejecutarSQL(OP_CFD.mat_conceptos(i))
                matconceptos(i) = CInt(ejecutarSQLregresar("SELECT last_insert_id()"))
            Next

            'SAldos
            SQLsaldos = SQLsaldos.Substring(0, SQLsaldos.Length - 2)
            ' Exactly one saldo row is written per invoice, keyed by facturaId.
            SQLsaldos = "INSERT INTO saldo SET facturaId = " & idfact & ", " & SQLsaldos
            ejecutarSQL(SQLsaldos)

            ' This replays the estadoCta items built before the transaction, from 1 through
            ' maxItems, as extras rows.
            Dim jj As Integer = 1
            While jj <= estadoCta.maxItems
                matpagos(jj) = matpagos(jj).Substring(0, matpagos(jj).Length - 2)
                matpagos(jj) = "INSERT INTO extras SET facturaId = " & idfact & ", " & matpagos(jj)
                ejecutarSQL(matpagos(jj))
                jj = jj + 1
            End While

            'Impuestos Locales
            jj = 1
            ' Only the counted slots are run. With no ListView2 rows, contador_impuestoslocales
            ' stays 0 and nothing is inserted.
            While jj <= contador_impuestoslocales
                matimpuestoslocales(jj) = matimpuestoslocales(jj).Substring(0, matimpuestoslocales(jj).Length - 2)
                matimpuestoslocales(jj) = "INSERT INTO impuestoslocales SET factura = " & idfact & ", " & matimpuestoslocales(jj)
                ejecutarSQL(matimpuestoslocales(jj))
                jj += 1
            End While

            For i = 1 To OP_CFD.max_traslados
                OP_CFD.mat_traslados(i) = OP_CFD.mat_traslados(i).Substring(0, OP_CFD.mat_traslados(i).Length - 2)
                OP_CFD.mat_traslados(i) = "INSERT INTO traslados SET idFactura = " & idfact & ", " & OP_CFD.mat_traslados(i)
                ejecutarSQL(OP_CFD.mat_traslados(i))
            Next

            ' Retention rows are written only for CFD_REC and CFDI_REC companies. Each row is
            ' written only when its label amount is above zero, ISR from Label19 and IVA from
            ' Label17.
            If empresa.tipo = "CFD_REC" Or empresa.tipo = "CFDI_REC" Then
                If CDec(Label19.Text) > 0 Then
                    ' SQLfacturas is reused here to hold each retencion statement. The invoice
                    ' insert it held has already been run by this point.
                    OP_CFD.SQLfacturas = "INSERT INTO retencion SET idFactura = " & idfact & ", impuesto = '" & "ISR" & "', importe = " & CDec(Label19.Text)
                    ejecutarSQL(OP_CFD.SQLfacturas)
                End If

                If CDec(Label17.Text) > 0 Then
                    OP_CFD.SQLfacturas = "INSERT INTO retencion SET idFactura = " & idfact & ", impuesto = '" & "IVA" & "', importe = " & CDec(Label17.Text)
                    ejecutarSQL(OP_CFD.SQLfacturas)
                End If
            End If

            confirmarTransac()
        Catch ex As Exception
            ' After the rollback, eliminarFactura receives id_back. That is the new invoice id if
            ' the facturas insert got that far, and 0 otherwise.
            revertirTransac()
            OP_CFD.eliminarFactura(id_back)
            errorLocal(cadenaError, ex)
            Return False
        End Try

        Return True
    End Function

End Class
