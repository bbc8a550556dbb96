' Lists the company entries from a pipe-delimited connection setting in combo boxes, and upgrades
' a MySQL schema by creating catalog tables, adding invoice columns and raising a stored version
' value. cargarEmpresas splits the setting into entries in matEmpresas and lists each entry's
' EMPRESA value in ComboBox1, using the entry index as the item value. The migrations send their
' statements through ejecutarSQL in a fixed order, and each writes its version value only as its
' last step. If any call throws, the remaining steps are skipped, a message is shown and False is
' returned. Statements already run stay applied, since MyISAM tables have no transactions to roll
' back. Closing the form removes the tray icon.
Imports MySql.Data.MySqlClient
Imports System.Xml

Partial Public Class CFDi_Principal
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Hiding the icon before disposing it makes it leave the system tray at once, instead of
    ''' lingering until the mouse passes over it.
    ''' </summary>
    Private Sub Principal_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        'Liberamos memoria del notifyicon carita del SysTray
        NotifyIcon1.Visible = False
        NotifyIcon1.Dispose()
    End Sub

    ''' <summary>
    ''' Returns True only when the setting yields at least one entry. It returns False when there
    ''' are none or when anything throws.
    ''' </summary>
    Private Function cargarEmpresas() As Boolean
        Try
            Dim i, x As Integer
            Dim temp, myvar, myval As String

            ' The number of '|' separators sets both how many entries are read and whether the
            ' method reports success.
            maxEmpresas = CountSubStr(My.Settings.conexionDB, "|")

            ' Both lists are cleared first, so calling the method again rebuilds them instead of
            ' appending duplicates.
            ComboBox1.Items.Clear()
            ComboBox2.Items.Clear()

            ' ComboBox2 always receives this single placeholder with value 0, whatever the setting
            ' holds.
            ComboBox2.Items.Add(New ListItemData("No Configurada", 0))

            For i = 1 To maxEmpresas
                ' Entries fill matEmpresas from index 1 upward, so an entry's index matches the
                ' value of its ComboBox1 item.
                matEmpresas(i) = GetSubStr(My.Settings.conexionDB, "|", i)
                ' Reset for each entry, so an entry with no EMPRESA key is listed with an empty
                ' caption rather than the previous company's name.
                temp = ""

                ' Reads one more field than there are ';' separators, so the last field, which has
                ' no trailing ';', is still visited.
                For x = 1 To CountSubStr(matEmpresas(i), ";") + 1
                    myvar = GetSubStr(matEmpresas(i), ";", x)
                    ' The value is taken before myvar is overwritten with the key on the next
                    ' line, because both come from the same field.
                    myval = Trim(GetSubStr(myvar, "=", 2))
                    ' The key is upper-cased and all spaces are removed, so ' Em presa ' and
                    ' 'empresa' both become EMPRESA.
                    myvar = Replace(UCase(Trim(GetSubStr(myvar, "=", 1))), " ", "")

                    ' If an entry holds EMPRESA more than once, the last occurrence is the one
                    ' that is used.
                    If myvar = "EMPRESA" Then
                        temp = myval
                    End If
                Next

                ComboBox1.Items.Add(New ListItemData(temp, i))
            Next

            ' With no entries, slots 0 and 1 are blanked and a value-0 placeholder is added, so
            ' ComboBox1 is never left empty.
            If maxEmpresas = 0 Then
                matEmpresas(0) = ""
                matEmpresas(1) = ""
                ComboBox1.Items.Add(New ListItemData("No Configurada", 0))
                cargarEmpresas = False
            Else
                cargarEmpresas = True
            End If

        Catch exp As Exception
            ' The error is not reported, and any items added before the failure stay in the combo
            ' boxes.
            cargarEmpresas = False
        End Try
    End Function

    ''' <summary>
    ''' Steps run in order: product catalog tables, new invoice and concept columns, CFDi catalogs,
    ''' and finally the version value '3'. The version changes only if every earlier call returns
    ''' without throwing. Running the method again meets tables and columns that already exist, and
    ''' MySQL rejects CREATE TABLE and ADD COLUMN for those.
    ''' </summary>
    Private Function migrarv2() As Boolean
        Dim sqlcmd As String = ""
        Try
            'Modificamos la version agregando el Catalogo de Productos
            '----------------------------------------Catalogo de productos -----------------------------------
            sqlcmd = "CREATE TABLE `producto` ( `Id` int(11) NOT NULL AUTO_INCREMENT,`CLAVE` varchar(30) COLLATE utf8_spanish_ci NOT NULL DEFAULT '' COMMENT 'Clave o número de identifcación del producto.',`CLAVECB` varchar(30) COLLATE utf8_spanish_ci DEFAULT NULL COMMENT 'Clave del código de barras',`CLAVEPROVEEDOR` varchar(30) COLLATE utf8_spanish_ci DEFAULT NULL COMMENT 'Clave del proveedor',`DESCRIPCION` varchar(200) COLLATE utf8_spanish_ci NOT NULL DEFAULT '' COMMENT 'Descripción del producto',`LINEA` varchar(30) COLLATE utf8_spanish_ci NOT NULL DEFAULT '' COMMENT 'Clave de la linea del producto',`SUBLINEA1` varchar(30) CHARACTER SET utf8 NOT NULL DEFAULT '' COMMENT 'Clave de la sublinea del producto',`SUBLINEA2` varchar(30) CHARACTER SET utf8 NOT NULL DEFAULT '' COMMENT 'Clave de la sublinea2 del producto',`MARCA` varchar(30) COLLATE utf8_spanish_ci NOT NULL DEFAULT '' COMMENT 'Clave de la marca del producto',`FAMILIA` varchar(30) COLLATE utf8_spanish_ci NOT NULL DEFAULT '' COMMENT 'Clave de la familia del producto',`SUBFAMILIA1` varchar(30) CHARACTER SET utf8 NOT NULL DEFAULT '' COMMENT 'Clave de la subfamilia1 del producto.',`SUBFAMILIA2` varchar(30) COLLATE utf8_spanish_ci NOT NULL DEFAULT '' COMMENT 'Clave de la subfamilia2 del producto',`SUBFAMILIA3` varchar(30) COLLATE utf8_spanish_ci NOT NULL DEFAULT '' COMMENT 'Clave de la subfamilia3 del producto',`PRECIO1` decimal(15,6) NOT NULL DEFAULT '0.000000' COMMENT 'Precio 1 del producto.',`PRECIO2` decimal(15,6) NOT NULL DEFAULT '0.000000' COMMENT 'Precio 2 del producto.',`PRECIO3` decimal(15,6) NOT NULL DEFAULT '0.000000' COMMENT 'Precio 3 del producto.',`PRECIO4` decimal(15,6) NOT NULL DEFAULT '0.000000' COMMENT 'Precio 4 del producto.',`PRECIO5` decimal(15,6) NOT NULL DEFAULT '0.000000' COMMENT 'Precio 5 del producto.',`PRECIO6` decimal(15,6) NOT NULL DEFAULT '0.000000' COMMENT 'Precio 6 del producto.',`PRECIO7` decimal(15,6) NOT NULL DEFAULT '0.000000' COMMENT 'Precio 7 del producto.',`PRECIO8` decimal(15,6) NOT NULL DEFAULT '0.000000' COMMENT 'Precio 8 del producto.',`PRECIO9` decimal(15,6) NOT NULL DEFAULT '0.000000' COMMENT 'Precio 9 del producto.',`PRECIO10` decimal(15,6) NOT NULL DEFAULT '0.000000' COMMENT 'Precio 10 del producto.',`PRECIOUSD` decimal(15,6) NOT NULL DEFAULT '0.000000' COMMENT 'Precio de producto en USD.',`EXISTENCIA` decimal(15,6) NOT NULL DEFAULT '0.000000' COMMENT 'Existencia del producto en total de todos los almacenes.',`COSTO_U` decimal(15,6) NOT NULL DEFAULT '0.000000' COMMENT 'Costo último del producto.',`COSTO` decimal(15,6) NOT NULL DEFAULT '0.000000' COMMENT 'Costo principal del producto.',`COSTO_USD` decimal(15,6) NOT NULL DEFAULT '0.000000' COMMENT 'Costo en USD del producto.',`IMPUESTO` decimal(10,2) NOT NULL DEFAULT '0.00' COMMENT 'Tasa de impuesto del producto',`MINIMO` decimal(15,6) NOT NULL DEFAULT '0.000000' COMMENT 'Existencia mínima.',`MAXIMO` decimal(15,6) NOT NULL DEFAULT '0.000000' COMMENT 'Existencia máxima.',`OBSERVACIONES` varchar(255) COLLATE utf8_spanish_ci NOT NULL DEFAULT '' COMMENT 'Observaciones y notas del producto.',`INVENTARIO` tinyint(3) NOT NULL DEFAULT '0' COMMENT '0 = Sin control de inventario, 1 = con control de inventario.',`ALMACEN1` decimal(15,6) NOT NULL DEFAULT '0.000000' COMMENT 'Existencias en almacén correspondiente.',`ALMACEN2` decimal(15,6) NOT NULL DEFAULT '0.000000' COMMENT 'Existencias en almacén correspondiente.',`ALMACEN3` decimal(15,6) NOT NULL DEFAULT '0.000000' COMMENT 'Existencias en almacén correspondiente.',`ALMACEN4` decimal(15,6) NOT NULL DEFAULT '0.000000' COMMENT 'Existencias en almacén correspondiente.',`ALMACEN5` decimal(15,6) NOT NULL DEFAULT '0.000000' COMMENT 'Existencias en almacén correspondiente.',`ALMACEN6` decimal(15,6) NOT NULL DEFAULT '0.000000' COMMENT 'Existencias en almacén correspondiente.',`ALMACEN7` decimal(15,6) NOT NULL DEFAULT '0.000000' COMMENT 'Existencias en almacén correspondiente.',`ALMACEN8` decimal(15,6) NOT NULL DEFAULT '0.000000' COMMENT 'Existencias en almacén correspondiente.',`ALMACEN9` decimal(15,6) NOT NULL DEFAULT '0.000000' COMMENT 'Existencias en almacén correspondiente.',`ALMACEN10` decimal(15,6) NOT NULL DEFAULT '0.000000' COMMENT 'Existencias en almacén correspondiente.',`VENTA` tinyint(6) NOT NULL DEFAULT '0' COMMENT '0 = No es un producto para venta, 1 = producto para venta.',`VENTAGRANEL` tinyint(6) NOT NULL DEFAULT '0' COMMENT '0 = Sin venta a granel, 1 = permite venta a granel.',`U_ORIGEN` varchar(20) CHARACTER SET utf8 NOT NULL DEFAULT '' COMMENT 'Unidad de origen (compras)',`U_USO` varchar(20) CHARACTER SET utf8 NOT NULL DEFAULT '' COMMENT 'Unidad de uso (ventas)',`U_CONVERSION` decimal(10,2) NOT NULL DEFAULT '1.00' COMMENT 'Factor de conversión de unidad de origen y unidad de uso.',`BLOQUEADO` tinyint(3) NOT NULL DEFAULT '1' COMMENT '0 = Producto bloqueado, 1 = activo.',`IMPORTADO` tinyint(3) NOT NULL DEFAULT '1' COMMENT '0 = Nacional, 1 = Importado.',PRIMARY KEY (`Id`)) ENGINE=MyISAM AUTO_INCREMENT=2 DEFAULT CHARSET=utf8 COLLATE=utf8_spanish_ci ROW_FORMAT=DYNAMIC COMMENT='Catálogo de productos';"
            ' Products carry ten price columns and ten per-warehouse stock columns. New rows
            ' default to BLOQUEADO 1, which the column comment defines as active. With
            ' AUTO_INCREMENT=2, the first product gets Id 2.
            ejecutarSQL(sqlcmd)
            ' This string holds two statements, the CREATE and a seed INSERT, so ejecutarSQL must
            ' send the whole batch in one command. The table is seeded with the default line
            ' 'SIS'.
            sqlcmd = "CREATE TABLE `linea` (`Id` int(11) NOT NULL AUTO_INCREMENT,`CLAVE` varchar(30) COLLATE utf8_spanish_ci NOT NULL DEFAULT '' COMMENT 'Clave de la linea.',`DESCRIPCION` varchar(50) COLLATE utf8_spanish_ci NOT NULL DEFAULT '' COMMENT 'Descripción de la linea.',PRIMARY KEY (`Id`)) ENGINE=MyISAM DEFAULT CHARSET=utf8 COLLATE=utf8_spanish_ci;  INSERT INTO `linea` SET `CLAVE`='SIS',`DESCRIPCION`='SISTEMA DEFAULT';"
            ejecutarSQL(sqlcmd)
            ' The parent line is linked only by the text in CLAVE_LINEA. MyISAM enforces no
            ' foreign keys, so nothing stops orphan sublines.
            sqlcmd = "CREATE TABLE `sublinea1` (`Id` int(11) NOT NULL AUTO_INCREMENT,`CLAVE` varchar(30) COLLATE utf8_spanish_ci NOT NULL DEFAULT '' COMMENT 'Clave de la sub linea1.',`CLAVE_LINEA` varchar(30) CHARACTER SET utf8 DEFAULT NULL COMMENT 'Clave de la linea a la que pertenece.',`DESCRIPCION` varchar(50) COLLATE utf8_spanish_ci NOT NULL DEFAULT '' COMMENT 'Descripción de la sub linea1.',PRIMARY KEY (`Id`)) ENGINE=MyISAM DEFAULT CHARSET=utf8 COLLATE=utf8_spanish_ci ROW_FORMAT=DYNAMIC;"
            ejecutarSQL(sqlcmd)
            ' A second-level subline stores both its line and first-level subline keys, so either
            ' can be filtered without a join.
            sqlcmd = "CREATE TABLE `sublinea2` (`Id` int(11) NOT NULL AUTO_INCREMENT,`CLAVE` varchar(30) COLLATE utf8_spanish_ci NOT NULL DEFAULT '' COMMENT 'Clave de la sub linea2.',`CLAVE_LINEA` varchar(30) COLLATE utf8_spanish_ci DEFAULT NULL COMMENT 'Clave de la linea a la que pertenece.',`CLAVE_SUBLINEA1` varchar(30) CHARACTER SET utf8 DEFAULT NULL COMMENT 'Clave de la sub linea a la que pertenece.',`DESCRIPCION` varchar(50) CHARACTER SET utf8 NOT NULL DEFAULT '' COMMENT 'Descripción de la sub linea 2.',PRIMARY KEY (`Id`)) ENGINE=MyISAM DEFAULT CHARSET=utf8 COLLATE=utf8_spanish_ci ROW_FORMAT=DYNAMIC;"
            ejecutarSQL(sqlcmd)
            ' familia is seeded with 'SIS' like linea and marca, while the subline and subfamily
            ' tables start empty.
            sqlcmd = "CREATE TABLE `familia` (`Id` int(11) NOT NULL AUTO_INCREMENT,`CLAVE` varchar(30) COLLATE utf8_spanish_ci NOT NULL DEFAULT '' COMMENT 'Clave de la familia.',`DESCRIPCION` varchar(50) CHARACTER SET utf8 NOT NULL DEFAULT '' COMMENT 'Descripción de la familia.',PRIMARY KEY (`Id`)) ENGINE=MyISAM DEFAULT CHARSET=utf8 COLLATE=utf8_spanish_ci ROW_FORMAT=DYNAMIC; INSERT INTO `familia` SET `CLAVE`='SIS',`DESCRIPCION`='SISTEMA DEFAULT';"
            ejecutarSQL(sqlcmd)
            ' First level under familia, linked only by the text in CLAVE_FAMILIA.
            sqlcmd = "CREATE TABLE `subfamilia1` (`Id` int(11) NOT NULL AUTO_INCREMENT,`CLAVE` varchar(30) CHARACTER SET utf8 NOT NULL DEFAULT '' COMMENT 'Clave de la sub familia1.',`CLAVE_FAMILIA` varchar(30) CHARACTER SET utf8 DEFAULT NULL COMMENT 'Clave de la familia a la que pertenece.',`DESCRIPCION` varchar(50) CHARACTER SET utf8 NOT NULL DEFAULT '' COMMENT 'Descripción de la sub familia1.',PRIMARY KEY (`Id`)) ENGINE=MyISAM DEFAULT CHARSET=utf8 COLLATE=utf8_spanish_ci ROW_FORMAT=DYNAMIC;"
            ejecutarSQL(sqlcmd)
            ' Second level, which stores both the family key and the first-level subfamily key.
            sqlcmd = "CREATE TABLE `subfamilia2` (`Id` int(11) NOT NULL AUTO_INCREMENT,`CLAVE` varchar(30) CHARACTER SET utf8 NOT NULL DEFAULT '' COMMENT 'Clave de la sub familia2.',`CLAVE_FAMILIA` varchar(30) CHARACTER SET utf8 DEFAULT NULL COMMENT 'Clave de la familia a la que pertenece.',`CLAVE_SUBFAMILIA1` varchar(30) CHARACTER SET utf8 DEFAULT NULL COMMENT 'Clave de la sub familia1 a la que pertenece.',`DESCRIPCION` varchar(50) CHARACTER SET utf8 NOT NULL DEFAULT '' COMMENT 'Descripción de la sub familia 2.',PRIMARY KEY (`Id`)) ENGINE=MyISAM DEFAULT CHARSET=utf8 COLLATE=utf8_spanish_ci ROW_FORMAT=DYNAMIC;"
            ejecutarSQL(sqlcmd)
            ' Third level, which stores the keys of all three ancestors: family, subfamily 1 and
            ' subfamily 2.
            sqlcmd = "CREATE TABLE `subfamilia3` (`Id` int(11) NOT NULL AUTO_INCREMENT,`CLAVE` varchar(30) CHARACTER SET utf8 NOT NULL DEFAULT '' COMMENT 'Clave de la sub familia3.',`CLAVE_FAMILIA` varchar(30) COLLATE utf8_spanish_ci DEFAULT NULL COMMENT 'Clave de la familia a la que pertenece.',`CLAVE_SUBFAMILIA1` varchar(30) COLLATE utf8_spanish_ci DEFAULT NULL COMMENT 'Clave de la sub familia1 a la que pertenece.',`CLAVE_SUBFAMILIA2` varchar(30) CHARACTER SET utf8 DEFAULT NULL COMMENT 'Clave de la sub familia2 a la que pertenece.',`DESCRIPCION` varchar(50) CHARACTER SET utf8 NOT NULL DEFAULT '' COMMENT 'Descripción de la sub familia 3.',PRIMARY KEY (`Id`)) ENGINE=MyISAM DEFAULT CHARSET=utf8 COLLATE=utf8_spanish_ci ROW_FORMAT=DYNAMIC;"
            ejecutarSQL(sqlcmd)
            ' Brands are seeded with 'SIS', so producto.MARCA has at least one catalog value to
            ' refer to.
            sqlcmd = "CREATE TABLE `marca` (`Id` int(11) NOT NULL AUTO_INCREMENT,`CLAVE` varchar(30) COLLATE utf8_spanish_ci NOT NULL DEFAULT '' COMMENT 'Clave de la marca.',`DESCRIPCION` varchar(50) CHARACTER SET utf8 NOT NULL DEFAULT '' COMMENT 'Descripción de la marca.',PRIMARY KEY (`Id`)) ENGINE=MyISAM DEFAULT CHARSET=utf8 COLLATE=utf8_spanish_ci ROW_FORMAT=DYNAMIC; INSERT INTO `marca` SET `CLAVE`='SIS',`DESCRIPCION`='SISTEMA DEFAULT';"
            ejecutarSQL(sqlcmd)
            ' Seeds the single unit 'PZ'. Product U_ORIGEN and U_USO are free text, and
            ' U_CONVERSION defaults to 1.00 between them.
            sqlcmd = "CREATE TABLE `unidad` (`Id` int(11) NOT NULL AUTO_INCREMENT,`CLAVE` varchar(20) COLLATE utf8_spanish_ci NOT NULL DEFAULT '' COMMENT 'Descripción de la unidad de medida.',PRIMARY KEY (`Id`)) ENGINE=MyISAM DEFAULT CHARSET=utf8 COLLATE=utf8_spanish_ci ROW_FORMAT=DYNAMIC; INSERT INTO `unidad` SET `CLAVE`='PZ';"
            ejecutarSQL(sqlcmd)

            'Modificamos la tabla  de facturas
            sqlcmd = "ALTER TABLE `facturas` ADD COLUMN `TipoCambio` varchar(15) COLLATE utf8_spanish_ci DEFAULT NULL COMMENT 'XML_O tipo de cambio conforme a la moneda usada'; ALTER TABLE `facturas` ADD COLUMN `Moneda` varchar(20) COLLATE utf8_spanish_ci DEFAULT NULL COMMENT 'XML_O Moneda utilizada para expresar los montos.'; ALTER TABLE `facturas` ADD COLUMN `LugarExpedicion` varchar(255) CHARACTER SET utf8 NOT NULL DEFAULT '' COMMENT 'XML_R El lugar de expedición del comprobante.'; ALTER TABLE `facturas` ADD COLUMN `NumCtaPago` varchar(50) COLLATE utf8_spanish_ci NULL DEFAULT ' ' COMMENT 'XML_O incorpora al menos los últimos 4 dígitos de la cuenta cn la que se realizó el pago.'; ALTER TABLE `facturas` ADD COLUMN `FolioFiscalOrigin` varchar(50) COLLATE utf8_spanish_ci NOT NULL DEFAULT '' COMMENT 'XML_O El número de folio fiscal del comprobante que se hubiese expedido por el valor total del comprobante, tratándose del pago en parcialidades.'; ALTER TABLE `facturas` ADD COLUMN `SerieFolioFiscalOrig` varchar(50) CHARACTER SET utf8 NOT NULL DEFAULT '' COMMENT 'XML_O La serie del folio del comprobante que se hubiese expedido por el valor total del comprobante, tratánsoe del pago en parcialidades.'; ALTER TABLE `facturas` ADD COLUMN `FechaFolioFiscalOrig` datetime NOT NULL DEFAULT '2010-01-01 00:00:00' COMMENT 'XML_O La fecha de expedición del comprobante que se hubiese emitido por el valor total del comprobante, tratándose del pago en parcialidades, se expres en la forma aaaa-mm-ddThh:mm:ss'; ALTER TABLE `facturas` ADD COLUMN `MontoFolioFiscalOrig` decimal(15,6) unsigned NOT NULL DEFAULT '0.000000' COMMENT 'XML_O El total del comprobante que se hubiese expedido por el valor total de la operación, tratándose del pago en parcialidades.'; ALTER TABLE `conceptos` ADD COLUMN `descuento` decimal(15,6) NOT NULL DEFAULT '0.000000' COMMENT 'Total de descuento aplicado a la partida'; ALTER TABLE `conceptos` ADD COLUMN `tasa` decimal(15,6) NOT NULL DEFAULT '0.000000' COMMENT 'tasa del IVA aplicado al concepto.'; ALTER TABLE `conceptos` ADD COLUMN `impuesto` decimal(15,6) NOT NULL DEFAULT '0.000000' COMMENT 'total de impuesto del concepto';"
            ' Eleven ALTER statements in one batch: eight on facturas and three on conceptos. If
            ' one fails partway, the columns added before it remain. Existing invoices receive
            ' each column's default, for example MontoFolioFiscalOrig 0.000000.
            ejecutarSQL(sqlcmd)
            'Modificamos el catalogo de CFDi

            sqlcmd = "CREATE TABLE `metododepago` (`Id` int(11) NOT NULL AUTO_INCREMENT,`CLAVE` varchar(50) COLLATE utf8_spanish_ci NOT NULL DEFAULT '' COMMENT 'Descripción del método de pago.',PRIMARY KEY (`Id`)) ENGINE=MyISAM DEFAULT CHARSET=utf8 COLLATE=utf8_spanish_ci ROW_FORMAT=DYNAMIC; INSERT INTO `metododepago` SET `CLAVE`='EFECTIVO'; INSERT INTO `metododepago` SET `CLAVE`='CHEQUE'; INSERT INTO `metododepago` SET `CLAVE`='TARJETA DE CRÉDITO'; INSERT INTO `metododepago` SET `CLAVE`='TARJETA DE DÉBITO'; INSERT INTO `metododepago` SET `CLAVE`='DEPÓSITO EN CUENTA'; INSERT INTO `metododepago` SET `CLAVE`='TRANSFERENCIA BANCARIA';"
            ' Seeds six payment methods in one batch, stored as descriptive text rather than
            ' codes.
            ejecutarSQL(sqlcmd)
            sqlcmd = "CREATE TABLE `moneda` (`Id` int(11) NOT NULL AUTO_INCREMENT,`CLAVE` varchar(20) CHARACTER SET utf8 NOT NULL DEFAULT '' COMMENT 'Descripción del amoneda a utilizar.',PRIMARY KEY (`Id`)) ENGINE=MyISAM DEFAULT CHARSET=utf8 COLLATE=utf8_spanish_ci ROW_FORMAT=DYNAMIC; INSERT INTO `moneda` SET `CLAVE`='MXN'; INSERT INTO `moneda` SET `CLAVE`='USD';"
            ' Seeds two currency codes, MXN and USD.
            ejecutarSQL(sqlcmd)

            ' UCASE on the name matches the row regardless of how its name is cased. If no row
            ' matches, nothing is updated and True is still returned.
            sqlcmd = "UPDATE valorsistema SET datosValor = '3' WHERE UCASE(nombreValor) = 'VERSIONBASEDATOS'"
            ejecutarSQL(sqlcmd)
            Return True

        Catch exp As Exception
            ' Only the exception text is shown, with nombrePrograma as the caption. Which step
            ' failed is not reported.
            MsgBox(exp.Message, MsgBoxStyle.Exclamation, nombrePrograma)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Adds a local-tax catalog, a per-invoice local-tax table and two invoice totals, then writes
    ''' the version value '3.1'. Like migrarv2, a throw stops the remaining steps, and statements
    ''' already run stay applied.
    ''' </summary>
    Private Function migrarv3() As Boolean
        Dim sqlcmd As String = ""
        Try

            'Modificamos el catalogo de CFDi
            sqlcmd = "CREATE TABLE `catimplocal` " & _
                          "(`Id` int(11) NOT NULL AUTO_INCREMENT," & _
                            "`tipo` varchar(10) CHARACTER SET latin1 NOT NULL DEFAULT '-' COMMENT 'tipo de impuesto RETENCION o TRASLADO'," & _
                            "`nombre` varchar(100) COLLATE latin1_spanish_ci NOT NULL DEFAULT '-' COMMENT 'nombre del impuesto'," & _
                            "`tasa` decimal(10,2) NOT NULL DEFAULT '0.00' COMMENT 'Tasa del impuesto local'," & _
                         "PRIMARY KEY (`Id`)) " & _
                         "ENGINE=MyISAM AUTO_INCREMENT=12 DEFAULT CHARSET=latin1 COLLATE=latin1_spanish_ci COMMENT='Catálogo de Impuestos Locales';"
            ' Unlike the utf8 tables of migrarv2, this table is latin1. It gets no seed rows, and
            ' with AUTO_INCREMENT=12 its first Id is 12.
            ejecutarSQL(sqlcmd)
            ' factura holds the invoice ID, defaults to 0 and accepts NULL, and no key enforces
            ' the link. importe is decimal(15,6), like the invoice totals, and tasa keeps
            ' two decimals. The first Id is 37.
            sqlcmd = "CREATE TABLE `impuestoslocales` " & _
                        "(`Id` int(11) NOT NULL AUTO_INCREMENT," & _
                            "`factura` int(11) DEFAULT '0' COMMENT 'ID de factura correspondiente'," & _
                            "`tipo` varchar(10) COLLATE latin1_spanish_ci NOT NULL DEFAULT '' COMMENT 'Tipo de impuesto local RETENCION / TRASLADO'," & _
                            "`nombre` varchar(100) COLLATE latin1_spanish_ci NOT NULL DEFAULT '-' COMMENT 'Nombre del impuesto local'," & _
                            "`tasa` decimal(10,2) NOT NULL DEFAULT '0.00' COMMENT 'tasa del impuesto local'," & _
                            "`importe` decimal(15,6) NOT NULL DEFAULT '0.000000' COMMENT 'importe del impuesto local'," & _
                        "PRIMARY KEY (`Id`)) " & _
                        "ENGINE=MyISAM AUTO_INCREMENT=37 DEFAULT CHARSET=latin1 COLLATE=latin1_spanish_ci;"
            ' tipo is varchar(10) here and in catimplocal, which fits 'RETENCION' (9 characters)
            ' and 'TRASLADO' (8).
            ejecutarSQL(sqlcmd)
            ' Both totals default to 0.000000, so invoices that existed before this step read as
            ' having no retentions or transfers.
            sqlcmd = "ALTER TABLE `facturas` ADD COLUMN `totalDeRetenciones` decimal (15,6) NOT NULL DEFAULT '0.000000' COMMENT 'XML total de retenciones'; " & _
                     "ALTER TABLE `facturas` ADD COLUMN `totalDeTraslados` decimal (15,6) NOT NULL DEFAULT '0.000000' COMMENT 'XML total de traslados'; "
            ejecutarSQL(sqlcmd)

            ' The version is stored as the string '3.1', overwriting the '3' written by migrarv2.
            sqlcmd = "UPDATE valorsistema SET datosValor = '3.1' WHERE UCASE(nombreValor) = 'VERSIONBASEDATOS'"
            ejecutarSQL(sqlcmd)
            Return True

        Catch exp As Exception
            ' Reports failure the same way as migrarv2: a message with the exception text, then
            ' False.
            MsgBox(exp.Message, MsgBoxStyle.Exclamation, nombrePrograma)
            Return False
        End Try
    End Function

End Class
