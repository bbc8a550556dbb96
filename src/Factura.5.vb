Imports iTextSharp.text.pdf
Imports iTextSharp.text
Imports System.Net
Imports System.Security.Cryptography
Imports System.Data.SqlClient
Imports System.Data.DataTable
Imports System.Windows.Forms

Partial Public Class Factura
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Turns the invoice shown on this form into database rows. The data comes from the client and
    ''' branch objects, certificate values, totals labels, the line-item list (ListView1) and the
    ''' local-tax list (ListView2). guardarDatosFacturaCFDi888 first builds all SQL text in memory:
    ''' one header INSERT, plus per-row SET fragments kept in the shared mat_ arrays. It then runs
    ''' them in a single transaction, with the header first, because every child row needs the
    ''' header's generated id. Label14_TextChanged keeps the amount-in-words label (Label11) in step
    ''' with the total, and the save routine stores that label as totalLetra.
    ''' </summary>
    Private Fproducto As New objProducto
    Dim cliente As New objcliente

    ''' <summary>
    ''' Working values for a single line item, each starting at zero or an empty string.
    ''' </summary>
    Dim p_cantidad As Decimal = 0
    Dim p_pu As Decimal = 0
    Dim p_impuesto As Decimal = 0
    Dim p_codigo As String = ""
    Dim p_unidad As String = ""
    Dim p_descripcion As String = ""
    Dim p_importe As Decimal = 0
    Dim p_tasa As Decimal = 0

    'variables para generar el comprobante
    Dim fuente As New System.Drawing.Font("Arial", 9, FontStyle.Regular)

    ''' <summary>
    ''' serie and folio feed the Comprobante serie and folio columns, and folio also becomes the
    ''' order number and both venta columns when the invoice is saved.
    ''' </summary>
    Dim serie As String = ""
    Dim folio As Integer = 0

    ' -Variable Matriz para tabla impuestos locales
    Dim matImpLocal(50, 3) As String

    Dim estadoCta As New edocta

    Dim add_d1 As String = "0"
    Dim add_d2 As String = "CONTADO"

    'Esta funcion guarda los datos de la factura en la tabla de factura
    Private Function guardarDatosFacturaCFDi888(ByRef id_back As Integer) As Boolean
        ' id_back is set to zero before anything else, so the caller and the cleanup in the second
        ' Catch see 0 if the header row was never inserted.
        id_back = 0
        ' These shared counters index the mat_ arrays; each counter is incremented before its slot
        ' is written, so slot 0 is never used and each save starts from an empty set.
        max_conceptos = 0
        max_informacionaduanera = 0
        max_parte = 0
        max_informacionaduaneraparte = 0
        max_retencion = 0
        max_traslados = 0

        Dim maximo As Integer
        Dim AgregacionAddenda As String 'para addenda
        Dim i As Integer, j As Integer, n As Integer

        ' Parallel 1-based arrays with br as their count: tasaRepetida(k) holds a distinct tax
        ' rate and traslados(k) the summed tax of every row at that rate, with room for 20 rates.
        Dim traslados(20) As Decimal
        Dim tasaRepetida(20) As Decimal

        Dim divisa As String = "MXN"

        ' One SET fragment per ListView2 row, stored from index 1 and counted by
        ' cont_matImplocales.
        Dim matImplocales(40) As String
        Dim cont_matImplocales As Integer = 0
        Dim p_code As Integer
        Dim br As Integer
        Dim total As Decimal

        Dim ex_tr As Exception
        Dim ex_trn As Exception


        ' This block only assembles strings; nothing reaches the database until the second Try, so
        ' a failure here returns False with no rows written.
        Try
            ''''AGREGAR LOS DATOS GENERALES DE LA FACTURA
            SQLfacturas = ""
            ' Every fragment is appended to one string whose last two characters are cut off
            ' later, so each fragment is expected to end in a comma and a space, like the literal
            ' "addenda = 1, " below.
            SQLfacturas &= construirSQL2("NotaDeCredito", "Numcli", "addNumcli", cliente.numcli.ToString, True, 5)
            SQLfacturas &= construirSQL2("NotaDeCredito", "Folio", "nCredito", "0", True, 2)
            SQLfacturas &= construirSQL2("NotaDeCredito", "FechNota", "fechaNC", Now.ToString, True, 3)
            SQLfacturas &= construirSQL2("NotaDeCredito", "currency", "addcurrency", divisa, True, 2)
            SQLfacturas &= construirSQL2("NotaDeCredito", "currencyFunction", "addcurrencyFunction", "1", True, 6)

            ' maximo is a copy of folio, so venta, ventaOriginal and folio all store the same
            ' number.
            maximo = folio

            'Aqui se añade el pedido

            SQLfacturas &= construirSQL2("Pedido", "Ordcli", "addOrdcli", "0", True, 2)
            SQLfacturas &= construirSQL2("Pedido", "Numped", "addNumped", folio.ToString, True, 2)
            SQLfacturas &= construirSQL2("Pedido", "Fechped", "addFechped", Now.ToString, True, 4)
            SQLfacturas &= construirSQL2("Pedido", "FechVencimiento", "addFechVencimiento", Now.ToString, True, 4)
            SQLfacturas &= construirSQL2("Pedido", "ViaEmbarque", "addViaEmbarque", "", True, 2)
            SQLfacturas &= construirSQL2("Pedido", "Consig1", "addConsig1", "", True, 2)
            SQLfacturas &= construirSQL2("Pedido", "Consig2", "addConsig2", "", True, 2)
            SQLfacturas &= construirSQL2("Pedido", "Consig3", "addConsig3", "", True, 2)
            SQLfacturas &= construirSQL2("Pedido", "Consig4", "addConsig4", "", True, 2)
            SQLfacturas &= construirSQL2("Pedido", "AgteVta", "addAgteVta", "", True, 2)
            SQLfacturas &= construirSQL2("Pedido", "ComDocCl", "addComDocCl", "", True, 2)
            SQLfacturas &= construirSQL2("Pedido", "ComDocZv", "addComDocZv", "", True, 2)
            SQLfacturas &= construirSQL2("Pedido", "ComDocUp", "addComDocUp", "", True, 2)
            SQLfacturas &= construirSQL2("Pedido", "addInstAd", "addInstAd", "", True, 2)
            SQLfacturas &= construirSQL2("Pedido", "Mail", "addMail", cliente.email, True, 2)

            SQLfacturas &= construirSQL2("", "fechaCancelacion", "fechaCancelacion", Now.ToString, True, 4)

            ' Each address gets its own address in angle brackets appended, with a semicolon after
            ' each pair. For "a@x" (no ';') the result is "a@x<a@x>;". For "a@x;b@y", n = 1, the
            ' loop covers both pieces, and the result is "a@x<a@x>;b@y<b@y>;".
            destinatariosAddenda = Trim(cliente.email)
            If destinatariosAddenda <> "" Then
                n = CountSubStr(destinatariosAddenda, ";")
                If n = 0 Then
                    destinatariosAddenda &= "<" & destinatariosAddenda & ">;"
                Else
                    AgregacionAddenda = ""
                    For i = 1 To n + 1
                        AgregacionAddenda &= GetSubStr(destinatariosAddenda, ";", i) & "<" & GetSubStr(destinatariosAddenda, ";", i) & ">;"
                    Next
                    destinatariosAddenda = AgregacionAddenda
                End If
            End If

            SQLfacturas &= "addenda = 1, "

            cadenaError = "Error al grabar los datos de la factura."
            SQLfacturas &= construirSQL2("Comprobante", "serie", "serie", serie, True, 1, 1, 30)

            SQLfacturas &= construirSQL2("Comprobante", "venta", "venta", maximo.ToString, False, 5)
            SQLfacturas &= construirSQL2("Comprobante", "ventaOriginal", "ventaOriginal", maximo.ToString, False, 2)

            SQLfacturas &= construirSQL2("Comprobante", "folio", "folio", folio.ToString, False, 6)
            ' fecha is written in the fixed pattern yyyy-MM-ddTHH:mm:ss, while the other date
            ' columns use Now.ToString, whose format follows the current culture.
            SQLfacturas &= construirSQL2("Comprobante", "fecha", "fecha", Format(Now, "yyyy-MM-ddTHH:mm:ss"), False, 3)
            SQLfacturas &= construirSQL2("Comprobante", "sello", "sello", "sello", False, 2)
            SQLfacturas &= construirSQL2("Comprobante", "noAprobacion", "noAprobacion", cerNumAprobacion.ToString, False, 5)
            SQLfacturas &= construirSQL2("Comprobante", "anoAprobacion", "anoAprobacion", cerAño.ToString, False, 5)

            SQLfacturas &= construirSQL2("Comprobante", "formaDePago", "formaDePago", "Pago en una sola exhibición.", False, 2)
            SQLfacturas &= construirSQL2("Comprobante", "noCertificado", "noCertificado", cerNumero, False, 1, 20, 20)
            SQLfacturas &= construirSQL2("Comprobante", "certificado", "certificado", cerCertificado, False, 2)
            SQLfacturas &= construirSQL2("Comprobante", "condicionesDePago", "condicionesDePago", "CONTADO", True, 2)

            SQLfacturas &= construirSQL2("Comprobante", "subTotal", "subTotal", Label6.Text, False, 6)
            SQLfacturas &= construirSQL2("Comprobante", "descuento", "descuento", "0", True, 6)
            SQLfacturas &= construirSQL2("Comprobante", "motivoDescuento", "motivoDescuento", "N/A", True, 2)

            ' The total column is chosen by cfd_tipo: "0" and "10" take Label9, every other type
            ' takes Label14. The same split decides later whether traslados or retencion rows are
            ' inserted.
            If cfd_tipo = "0" Or cfd_tipo = "10" Then
                SQLfacturas &= construirSQL2("Comprobante", "total", "total", Label9.Text, False, 6)
            Else
                SQLfacturas &= construirSQL2("Comprobante", "total", "total", Label14.Text, False, 6)
            End If

            SQLfacturas &= construirSQL2("Comprobante", "metodoDePago", "metodoDePago", "", True, 2)
            SQLfacturas &= construirSQL2("Comprobante", "tipoDeComprobante", "tipoDeComprobante", "ingreso", False, 2)
            ''''''''''''''''''''''''''''''''''''''''''''''''
            SQLfacturas &= "Estado = 1, "


            '''DATOS DEL EMISOR (la empresa)
            SQLfacturas &= construirSQL2("Emisor", "rfc", "E_rfc", dbRFC, False, 1, 12, 13)
            SQLfacturas &= construirSQL2("Emisor", "nombre", "E_nombre", dbRazonSocial, False, 2)

            '''DATOS DEL DOMICILIO DE SUCURSAL
            SQLfacturas &= construirSQL2("Emisor_DF", "calle", "E_UF_calle", objSucursal.d_calle, False, 2)
            SQLfacturas &= construirSQL2("Emisor_DF", "noExterior", "E_UF_noExterior", objSucursal.d_noExterior, True, 2)
            SQLfacturas &= construirSQL2("Emisor_DF", "noInterior", "E_UF_noInterior", objSucursal.d_noInterior, True, 2)
            SQLfacturas &= construirSQL2("Emisor_DF", "colonia", "E_UF_colonia", objSucursal.d_colonia, True, 2)
            SQLfacturas &= construirSQL2("Emisor_DF", "localidad", "E_UF_localidad", objSucursal.d_localidad, True, 2)
            SQLfacturas &= construirSQL2("Emisor_DF", "referencia", "E_UF_referencia", objSucursal.d_referencia, True, 2)
            SQLfacturas &= construirSQL2("Emisor_DF", "municipio", "E_UF_municipio", objSucursal.d_municipio, False, 2)
            SQLfacturas &= construirSQL2("Emisor_DF", "estado", "E_UF_estado", objSucursal.d_estado, False, 2)
            SQLfacturas &= construirSQL2("Emisor_DF", "pais", "E_UF_pais", objSucursal.d_pais, False, 2)
            SQLfacturas &= construirSQL2("Emisor_DF", "codigoPostal", "E_UF_codigoPostal", objSucursal.d_codigoPostal, False, 2)

            ''''DATOS DE SUCURSAL DONDE SE EXPIDE
            SQLfacturas &= construirSQL2("Emisor_EE", "calle", "E_EE_calle", objSucursal.e_calle, True, 2)
            SQLfacturas &= construirSQL2("Emisor_EE", "noExterior", "E_EE_noExterior", objSucursal.e_noExterior, True, 2)
            SQLfacturas &= construirSQL2("Emisor_EE", "noInterior", "E_EE_noInterior", objSucursal.e_noInterior, True, 2)
            SQLfacturas &= construirSQL2("Emisor_EE", "colonia", "E_EE_colonia", objSucursal.e_colonia, True, 2)
            SQLfacturas &= construirSQL2("Emisor_EE", "localidad", "E_EE_localidad", objSucursal.e_localidad, True, 2)
            SQLfacturas &= construirSQL2("Emisor_EE", "referencia", "E_EE_referencia", objSucursal.e_referencia, True, 2)
            SQLfacturas &= construirSQL2("Emisor_EE", "municipio", "E_EE_municipio", objSucursal.e_municipio, True, 2)
            SQLfacturas &= construirSQL2("Emisor_EE", "estado", "E_EE_estado", objSucursal.e_estado, True, 2)
            SQLfacturas &= construirSQL2("Emisor_EE", "pais", "E_EE_pais", objSucursal.e_pais, False, 2)
            SQLfacturas &= construirSQL2("Emisor_EE", "codigoPostal", "E_EE_codigoPostal", objSucursal.e_codigoPostal, True, 2)

            ''''''''''''''DATOS DEL EL RECEPTOR (cliente)

            SQLfacturas &= construirSQL2("Receptor", "rfc", "R_rfc", cliente.rfc, False, 1, 12, 13)
            SQLfacturas &= construirSQL2("Receptor", "nombre", "R_nombre", cliente.razonSocial, True, 2)

            '''''DATOS DEL DOMICILIO DEL RECEPTOR (cliente)
            SQLfacturas &= construirSQL2("Receptor_D", "calle", "R_DM_calle", cliente.d_calle, True, 2)
            SQLfacturas &= construirSQL2("Receptor_D", "noExterior", "R_DM_noExterior", cliente.d_noExterior, True, 2)
            SQLfacturas &= construirSQL2("Receptor_D", "noInterior", "R_DM_noInterior", cliente.d_noInterior, True, 2)
            SQLfacturas &= construirSQL2("Receptor_D", "colonia", "R_DM_colonia", cliente.d_colonia, True, 2)
            SQLfacturas &= construirSQL2("Receptor_D", "localidad", "R_DM_localidad", cliente.d_localidad, True, 2)
            SQLfacturas &= construirSQL2("Receptor_D", "referencia", "R_DM_referencia", cliente.d_referencia, True, 2)
            SQLfacturas &= construirSQL2("Receptor_D", "municipio", "R_DM_municipio", cliente.d_municipio, True, 2)
            SQLfacturas &= construirSQL2("Receptor_D", "estado", "R_DM_estado", cliente.d_estado, True, 2)
            SQLfacturas &= construirSQL2("Receptor_D", "pais", "R_DM_pais", cliente.d_pais, False, 2)
            SQLfacturas &= construirSQL2("Receptor_D", "codigoPostal", "R_DM_codigoPostal", cliente.d_codigoPostal, True, 2)


            ''''''''''''''DATOS DEL COMPROBANTE
            '''''otros de comprobante
            SQLfacturas &= construirSQL2("Comprobante", "", "totalLetra", Label11.Text, True, 2)

            ' Tax totals are stored as the text displayed in the labels, not recomputed from the
            ' line items, so the labels must be current before saving.
            SQLfacturas &= construirSQL2("Comprobante", "", "iva", Label7.Text, True, 6)
            SQLfacturas &= construirSQL2("Comprobante", "", "totalDeRetenciones", Label31.Text, True, 6) ' Calculado, señalar si hay error.
            SQLfacturas &= construirSQL2("Comprobante", "", "totalDeTraslados", Label16.Text, True, 6) ' Calculado, señalar si hay error.

            '''AGREGAR LOS DATOS DE LOS CONCEPTOS
            max_conceptos = 0
            total = 0
            br = 0

            ' ListView1 columns map as 0 code, 1 unit, 2 quantity, 3 description, 4 unit price, 5
            ' amount, 6 tax, 7 rate, 8 discount; a row with fewer subitems throws and the save
            ' returns False.
            For i = 0 To ListView1.Items.Count - 1
                max_conceptos += 1
                mat_conceptos(max_conceptos) = ""
                mat_conceptos(max_conceptos) &= construirSQL2("Concepto", "cantidad", "cantidad", ListView1.Items(i).SubItems(2).Text, False, 6)
                mat_conceptos(max_conceptos) &= construirSQL2("Concepto", "unidad", "unidad", ListView1.Items(i).SubItems(1).Text, True, 2)
                mat_conceptos(max_conceptos) &= construirSQL2("Concepto", "noIdentificacion", "noIdentificacion", ListView1.Items(i).SubItems(0).Text, True, 2)
                mat_conceptos(max_conceptos) &= construirSQL2("Concepto", "descripcion", "descripcion", ListView1.Items(i).SubItems(3).Text, False, 2)
                mat_conceptos(max_conceptos) &= construirSQL2("Concepto", "valorUnitario", "valorUnitario", ListView1.Items(i).SubItems(4).Text, False, 6)
                mat_conceptos(max_conceptos) &= construirSQL2("Concepto", "importe", "importe", ListView1.Items(i).SubItems(5).Text, False, 6)
                mat_conceptos(max_conceptos) &= construirSQL2("Concepto", "descuento", "descuento", ListView1.Items(i).SubItems(8).Text, False, 6) ' Agregada
                mat_conceptos(max_conceptos) &= construirSQL2("Concepto", "tasa", "tasa", ListView1.Items(i).SubItems(7).Text, False, 6) ' Agregada
                mat_conceptos(max_conceptos) &= construirSQL2("Concepto", "impuesto", "impuesto", ListView1.Items(i).SubItems(6).Text, False, 6) ' Agregada

                ' total adds up the quantity column through implicit text-to-Decimal conversion,
                ' and is saved as Tcanfac. For example, quantities 2 and 3 give 5; non-numeric
                ' text throws into the Catch.
                total += ListView1.Items(i).SubItems(2).Text ' Calculada
                'Calculando los elementos traslado
                If br = 0 Then
                    br = 1
                    tasaRepetida(1) = ListView1.Items(i).SubItems(7).Text
                    traslados(1) = ListView1.Items(i).SubItems(6).Text
                Else
                    j = 1
                    While j <= br
                        If tasaRepetida(j) = ListView1.Items(i).SubItems(7).Text Then
                            traslados(j) += ListView1.Items(i).SubItems(6).Text
                            j = 1000
                        End If
                        j += 1
                    End While
                    If j < 100 Then
                        br += 1
                        tasaRepetida(br) = ListView1.Items(i).SubItems(7).Text
                        traslados(br) = ListView1.Items(i).SubItems(6).Text
                    End If
                End If
            Next

            ' ListView2 columns map as 0 tipo, 1 nombre, 2 tasa, 3 importe; these fragments are
            ' later inserted into impuestoslocales.
            For i = 0 To ListView2.Items.Count - 1
                cont_matImplocales += 1
                matImplocales(cont_matImplocales) = ""
                matImplocales(cont_matImplocales) &= construirSQL2("Concepto", "tipo", "tipo", ListView2.Items(i).SubItems(0).Text, False, 2)
                matImplocales(cont_matImplocales) &= construirSQL2("Concepto", "nombre", "nombre", ListView2.Items(i).SubItems(1).Text, True, 2)
                matImplocales(cont_matImplocales) &= construirSQL2("Concepto", "tasa", "tasa", ListView2.Items(i).SubItems(2).Text, True, 6)
                matImplocales(cont_matImplocales) &= construirSQL2("Concepto", "importe", "importe", ListView2.Items(i).SubItems(3).Text, True, 6)
            Next

            ''''''''''INFORMACION ADICIONAL.
            SQLfacturas &= construirSQL2("Pedido", "Tcanfac", "addTcanfac", total.ToString, True, 2)

            ' The slot just after the last concept is blanked, so an entry left from an earlier
            ' save does not sit directly after the current ones.
            mat_conceptos(max_conceptos + 1) = ""

            ''''Informacion Aduanera
            mat_informacionaduanera(max_informacionaduanera + 1, 1) = "0"
            mat_informacionaduanera(max_informacionaduanera + 1, 2) = ""


            ''''''PARTE
            mat_parte(max_parte + 1, 1) = "0"
            mat_parte(max_parte + 1, 2) = ""

            mat_informacionaduaneraparte(max_informacionaduaneraparte + 1, 1) = "0"
            mat_informacionaduaneraparte(max_informacionaduaneraparte + 1, 2) = ""

            ' Total retained is the sum of the two retention labels, the same ones inserted as ISR
            ' and IVA retentions below; for example 100 and 106.67 give 206.67.
            SQLfacturas &= construirSQL2("Impuestos", "totalImpuestosRetenidos", "I_totalImpuestosRetenidos", (CDec(Label19.Text) + CDec(Label17.Text)).ToString, True, 6)
            SQLfacturas &= construirSQL2("Impuestos", "totalImpuestosTrasladados", "I_totalImpuestosTrasladados", Label7.Text, True, 6)

            ' One transfer fragment is built per distinct rate found above, always with impuesto
            ' "IVA" and the summed tax for that rate.
            For n = 1 To br

                max_traslados += 1
                mat_traslados(max_traslados) = ""

                mat_traslados(max_traslados) &= construirSQL2("Traslado", "impuesto", "impuesto", "IVA", False, 2)
                mat_traslados(max_traslados) &= construirSQL2("Traslado", "tasa", "tasa", tasaRepetida(n).ToString, False, 6)
                mat_traslados(max_traslados) &= construirSQL2("Traslado", "importe", "importe", traslados(n).ToString, False, 6)

            Next
            mat_traslados(max_traslados + 1) = ""

        Catch ex_tr
            General.errorLocal(cadenaError, ex_tr)
            Return False
        End Try

        'quitarle la ultima coma
        SQLfacturas = SQLfacturas.Substring(0, SQLfacturas.Length - 2)
        SQLfacturas = "INSERT INTO facturas SET " & SQLfacturas
        ' AToNC receives the generated id of each concept row at the same index as its fragment.
        Dim AToNC(100) As Integer 'Arreglo que va del pedido a las notas de credito
        Dim NCToP(100) As Integer 'Arreglo que va de las notas de credito y retorna los conceptos que se quitaron
        cadenaError = "Error al tratar de grabar datos en la base de datos"
        Try
            'Empezamos la transaccion
            empezarTransac()

            'Esta es la parte que graba toda la informacion
            ejecutarSQL(SQLfacturas)
            ' last_insert_id() returns the id generated by the most recent insert on the
            ' connection, so it must be read right after the header insert and before any child
            ' insert. i then carries the invoice id into every child row.
            i = ejecutarSQLregresar("SELECT last_insert_id()")
            id_back = i

            '''------------------------------------------------------------------------------
            ''' Graba Conceptos      Grabado Original
            ''' ------------------------------------------------------------------------------
            For p_code = 1 To max_conceptos
                ' Each stored fragment still ends in a comma and space, which is cut off here
                ' before idfactura is put in front of it.
                mat_conceptos(p_code) = mat_conceptos(p_code).Substring(0, mat_conceptos(p_code).Length - 2)
                mat_conceptos(p_code) = "INSERT INTO conceptos SET idfactura = " & i & ", " & mat_conceptos(p_code)
                ejecutarSQL(mat_conceptos(p_code))
                AToNC(p_code) = ejecutarSQLregresar("SELECT last_insert_id()")
            Next

            ''''''''''''''''''' graba impuestos locales
            For j = 1 To cont_matImplocales

                ' Local-tax rows link to the invoice through a column named factura, unlike
                ' idfactura and idFactura in the other child tables.
                matImplocales(j) = matImplocales(j).Substring(0, matImplocales(j).Length - 2)
                matImplocales(j) = "INSERT INTO impuestoslocales SET factura = " & i & ", " & matImplocales(j)
                ejecutarSQL(matImplocales(j))

            Next

            ''''''''' Agregando Traslados para cfdi 2010 o CFDi2012

            If cfd_tipo = "0" Or cfd_tipo = "10" Then
                ' Transfer rows are written only for cfd_tipo "0" and "10", matching the total
                ' chosen from Label9; the retention block below covers "1" and "11", and other
                ' types get neither.
                For p_code = 1 To max_traslados
                    mat_traslados(p_code) = mat_traslados(p_code).Substring(0, mat_traslados(p_code).Length - 2)
                    mat_traslados(p_code) = "INSERT INTO traslados SET idFactura = " & i & ", " & mat_traslados(p_code)
                    ejecutarSQL(mat_traslados(p_code))
                Next
            End If
            ''''''''''''''''''availables por cfdi 1111
            If cfd_tipo = "1" Or cfd_tipo = "11" Then
                ' A retention row is inserted only when its amount is above zero. The label text
                ' goes into the statement as-is, so it must read as a numeric literal to the
                ' database.
                If CDec(Label19.Text) > 0 Then
                    SQLfacturas = "INSERT INTO retencion SET idFactura = " & i & ", impuesto = '" & "ISR" & "', importe = " & Label19.Text
                    ejecutarSQL(SQLfacturas)
                End If
                If CDec(Label17.Text) > 0 Then
                    SQLfacturas = "INSERT INTO retencion SET idFactura = " & i & ", impuesto = '" & "IVA" & "', importe = " & Label17.Text
                    ejecutarSQL(SQLfacturas)
                End If
            End If

            'Terminamos la transaccion
            confirmarTransac()
        Catch ex_trn
            ' The rollback comes first; the delete calls then clean up by id_back, which is still
            ' 0 if the header insert itself failed.
            revertirTransac()
            eliminarFactura(id_back)
            ejecutarSQL("DELETE FROM impuestoslocales WHERE factura = " & id_back)
            General.errorLocal(cadenaError, ex_trn)
            Return False
        End Try

        Return True
    End Function


    Private Sub Label14_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label14.TextChanged
        ' The currency word defaults to PESOS; only a selected item of "USD" in ComboBox2 switches
        ' it to DOLARES, and no selection keeps PESOS.
        textoMoneda = "PESOS"
        If Not ComboBox2.SelectedItem Is Nothing Then
            If Trim(ComboBox2.SelectedItem.ToString) = "USD" Then
                textoMoneda = "DOLARES"
            Else
                textoMoneda = "PESOS"
            End If
        End If

        ' For CFD_FAC or CFDI_FAC companies with no local taxes, the words come from Label9;
        ' otherwise they come from Label14. CDec throws if the chosen label holds non-numeric text
        ' such as an empty string. Because only Label14 raises this event, a change in Label9
        ' alone does not refresh the words.
        If (empresa.tipo = "CFD_FAC" Or empresa.tipo = "CFDI_FAC") And ListView2.Items.Count = 0 Then
            Label11.Text = General.numerosAletras(CDec(Label9.Text), textoMoneda)
        Else
            Label11.Text = General.numerosAletras(CDec(Label14.Text), textoMoneda)
        End If


    End Sub

    Public Sub New()
        InitializeComponent()
        ' ServerCertificateValidationCallback is a shared ServicePointManager property, so this
        ' assignment affects later HTTPS connections throughout the application and is repeated
        ' each time the form is created.
        System.Net.ServicePointManager.ServerCertificateValidationCallback = New System.Net.Security.RemoteCertificateValidationCallback(AddressOf b)
    End Sub


    Private Sub LinkLabel4_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel4.LinkClicked
        ' The link click only hands off to f_agregar_c.
        f_agregar_c()
    End Sub

End Class
