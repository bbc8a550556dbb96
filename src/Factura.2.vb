' Totals the invoice grids on this form and then turns the entered data into a saved document: a
' CFD, a stamped CFDI, or a quotation or order under either scheme. calcular fills the total
' labels from ListView1 and ListView2, and Button3_Click hands Label9 or Label14 to estadoCta
' before calling generar. Each genera_ method runs the same chain: validate, save through
' guardarDatosFactura to get id_cfd, build the files keyed by that id, optionally print, fetch the
' number, send mail, and copy the files to upload, backup and per-client folders. Several steps
' report trouble through the shared General.pasarela_error field, which is cleared before a step
' and tested after it. Files pass from step to step through OP_CFD.archivo_pdf and
' OP_CFD.archivo_xml, which the print, mail and copy steps read. The saved record is deleted with
' eliminarFactura only when XML generation or stamping fails; past those steps, failures keep the
' record and stop with a message.
Imports MySql.Data.MySqlClient
Imports System.Data.SqlClient
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.html
Imports iTextSharp.text.xml
Imports System.Security.Cryptography
Imports System.Security.Cryptography.X509Certificates
Imports System.Drawing.Printing

Partial Public Class Factura
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds the totals from the ListView1 rows, then adds the ListView2 local-tax rows to the
    ''' total; Label19 and Label17 keep the federal withholdings. Label text is written with
    ''' "#,##0.00" and read back with CDec. That only works while the current culture uses comma
    ''' grouping and a dot decimal.
    ''' </summary>
    Private Sub calcular()
        Dim i As Integer
        Dim subt, descuento, iva As Decimal
        ' The three running sums start at zero on each call, so calling calcular again after a
        ' grid change rebuilds the totals instead of adding to the old ones.
        subt = 0
        iva = 0
        descuento = 0

        ' With no product rows every total label reads 0.00 and Label13 is blanked. The method
        ' leaves before the tax section, so Label31, Label16 and the ListView2 amounts keep
        ' whatever they showed before.
        If ListView1.Items.Count = 0 Then
            Label6.Text = "0.00"
            Label7.Text = "0.00"
            Label9.Text = "0.00"
            Label19.Text = "0.00"
            Label17.Text = "0.00"
            Label14.Text = "0.00"
            Label13.Text = ""
            Exit Sub
        End If

        ' Each product row must hold decimal text in columns 2, 5 and 6, or CDec throws. Column 2
        ' feeds only the quantity line in Label13. Columns 5 and 6 are summed separately and their
        ' total goes to Label9: rows summing to 10,000.00 and 1,600.00 give Label6 10,000.00,
        ' Label7 1,600.00 and Label9 11,600.00.
        For i = 0 To ListView1.Items.Count - 1 'Productos
            subt += CDec(ListView1.Items(i).SubItems(2).Text)
            iva += CDec(ListView1.Items(i).SubItems(5).Text)
            descuento += CDec(ListView1.Items(i).SubItems(6).Text)
        Next

        Label6.Text = Format(iva, "#,##0.00")
        Label7.Text = Format(descuento, "#,##0.00")
        Label9.Text = Format((iva + descuento), "#,##0.00")

        ' Only the exact text FISICA skips withholding. Any other client type withholds
        ' percentages of the column-5 sum alone: with that sum at 10,000.00 and cfd_isr at 10,
        ' Label19 becomes 1,000.00. cfd_iva works the same way for Label17.
        If cliente.tipoRazonSocial = "FISICA" Then 'Total de Retenciones
            Label19.Text = "0.00"
            Label17.Text = "0.00"
        Else
            Label19.Text = Format((iva * General.empresa.cfd_isr) / 100, "#,##0.00")
            Label17.Text = Format((iva * General.empresa.cfd_iva) / 100, "#,##0.00")
        End If

        ' Label14 is worked out from the formatted label texts, so it uses the two-decimal rounded
        ' figures. With Label9 at 11,600.00, Label19 at 1,000.00 and Label17 at 1,066.67, it shows
        ' 9,533.33.
        Label14.Text = Format(CDec(Label9.Text) - CDec(Label19.Text) - CDec(Label17.Text), "#,##0.00") 'TOTAL

        ' Label13 shows the column-2 sum as it stands at this point, before the tax section below.
        Label13.Text = "Total de cantidades: " & Format(subt, "#,##0.00") & "."

        Dim infoIva As Decimal
        Dim infoIsr As Decimal

        infoIva = 0.0
        infoIsr = 0.0

        ' With no tax rows both tax-summary labels read 0.00, and Label14 keeps the
        ' withholding-adjusted total from above.
        If ListView2.Items.Count = 0 Then
            Label31.Text = "0.00"
            Label16.Text = "0.00"
            Exit Sub
        End If

        ' Each tax row's amount in column 3 is recalculated from its rate in column 2 as a
        ' percentage of the TextBox3 value, so editing TextBox3 and calling calcular again
        ' refreshes every row. TextBox3 must hold decimal text or CDec throws.
        For i = 0 To ListView2.Items.Count - 1 'Impuestos
            subt += 1
            ' Rows whose first column is exactly RETENCION are collected in infoIsr; any other
            ' text in that column counts toward infoIva.
            If ListView2.Items(i).SubItems(0).Text = "RETENCION" Then
                ' Example: a rate of 10 against a TextBox3 value of 10,000.00 writes 1,000.00 into
                ' column 3. The sum then reads that formatted text back, so the totals match the
                ' displayed, rounded row amounts.
                ListView2.Items(i).SubItems(3).Text = Format((CDec(ListView2.Items(i).SubItems(2).Text) / 100) * CDec(TextBox3.Text), "#,##0.00")
                infoIsr = infoIsr + CDec(ListView2.Items(i).SubItems(3).Text)
            Else
                ' Same rate-times-base formula as the RETENCION branch; only the accumulator
                ' differs.
                ListView2.Items(i).SubItems(3).Text = Format((CDec(ListView2.Items(i).SubItems(2).Text) / 100) * CDec(TextBox3.Text), "#,##0.00")
                infoIva = infoIva + CDec(ListView2.Items(i).SubItems(3).Text)
            End If
        Next

        ' Label31 shows the RETENCION total and Label16 the total of the other tax rows.
        Label31.Text = Format(infoIsr, "#,##0.00")
        Label16.Text = Format(infoIva, "#,##0.00")

        If infoIsr > 0 Or infoIva > 0 Then
            ' Applied only when the tax list gave a non-zero amount. RETENCION rows are subtracted
            ' from Label14 and the other rows added: 11,600.00 - 1,000.00 + 1,600.00 = 12,200.00.
            Label14.Text = Format(CDec(Label14.Text) - infoIsr + infoIva, "#,##0.00") 'TOTAL con retenciones de impuestos
        End If
    End Sub

    ''' <summary>
    ''' Hands the form's total to estadoCta, has it recalculate and then calls generar;
    ''' estadoCta.cfdi is set before estadoCta.calcular runs.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' For CFD_FAC or CFDI_FAC companies with an empty tax grid, Label9 (the sum before
        ' withholdings) is passed; in every other case Label14 is passed. With Label9 at 11,600.00
        ' and Label14 at 9,533.33, such a company with no tax rows passes 11,600.00.
        If (General.empresa.tipo = "CFD_FAC" Or General.empresa.tipo = "CFDI_FAC") And ListView2.Items.Count = 0 Then
            estadoCta.cfdi = CDec(Label9.Text)
        Else
            estadoCta.cfdi = CDec(Label14.Text)
        End If
        estadoCta.calcular()
        generar()
    End Sub

    ''' <summary>
    ''' Produces a CFD: saves the invoice, writes its XML and PDF, then prints, mails and copies the
    ''' files. id_cfd starts at -1 and is passed to guardarDatosFactura, and the value it holds
    ''' afterwards keys every later call. The form is closed with OK only when the whole chain runs
    ''' to the end.
    ''' </summary>
    Private Sub genera_CFD()
        Dim id_cfd As Integer = -1
        Dim t As String = ""
        Dim xml As String = ""
        Dim pdf As String = ""

        '------------------------------------------------------------------------------------------------------------------------
        If validarFactura() = False Then
            ' A failed validation leaves before anything is stored, so there is nothing to undo.
            Exit Sub
        End If

        '------------------------------------------------------------------------------------------------------------------------
        If guardarDatosFactura(id_cfd) = False Then
            ' If saving fails the method just stops; once a record exists, only the XML failure
            ' below removes it.
            Exit Sub
        End If

        '------------------------------------------------------------------------------------------------------------------------
        If OP_CFD.Generar_XML_CFD(id_cfd, xml, "01") = False Then
            ' Deleting the record on XML failure keeps a saved invoice from existing here without
            ' its XML.
            OP_CFD.eliminarFactura(id_cfd)
            MsgBox("Error al generar el archivo XML.", MsgBoxStyle.Exclamation, General.nombrePrograma)
            Exit Sub
        End If
        ' Cleared because the PDF step's outcome is read from this shared field; a message left
        ' over from an earlier step would otherwise be taken as a PDF failure.
        General.pasarela_error = ""
        '------------------------------------------------------------------------------------------------------------------------
        OP_CFDI.generaPDFcfd(id_cfd, "")
        ' A PDF failure keeps the record and the XML but ends the run before printing, mail and
        ' copying, so the form stays open and DialogResult is not set.
        If General.pasarela_error <> "" Then
            MsgBox("Se generó un error al crear el archivo PDF, el CFD y el XML se generó con éxito, no se envió ningún correo electrónico, trate de re-imprimir el archivo PDF, necesitará enviar los correos electrónicos de forma manual.", MsgBoxStyle.Exclamation, General.nombrePrograma)
            Exit Sub
        End If
        '------------------------------------------------------------------------------------------------------------------------
        If General.empresa.Sucursal.imprimirPDF = True Then
            ' archivo_pdf is the path the PDF step left in OP_CFD; printing uses it together with
            ' the form's serie value.
            OP_CFD.ImprimePDF(OP_CFD.archivo_pdf, serie)
        End If


        ' t receives the document number. It is passed to enviarCorreo as the last argument only
        ' when adjuntarFolio is set; otherwise an empty string is sent.
        t = OP_CFD.obtenerNumFactura(id_cfd)


        ' Mail goes out only when the branch's sender address is longer than five characters. The
        ' same five-character test on the trimmed client address decides whether the main
        ' recipient gets the PDF and XML.
        If (General.empresa.Sucursal.mailFrom.Length > 5) Then
            '------------------------------------------------------------------------------------------------------------------------
            If Trim(cliente.email).Length > 5 Then
                If General.empresa.Sucursal.adjuntarFolio = True Then
                    OP_CFD.enviarCorreo(OP_CFD.archivo_pdf, OP_CFD.archivo_xml, cliente.email, cliente.email_ocultos, t)
                Else
                    OP_CFD.enviarCorreo(OP_CFD.archivo_pdf, OP_CFD.archivo_xml, cliente.email, cliente.email_ocultos, "")
                End If
            End If

            ' With enviarCorreo on, three more sends follow regardless of the main address test.
            ' email_ambos gets both files, email_pdf gets the PDF with an empty XML path, and
            ' email_xml gets the XML with an empty PDF path; email_ocultos is passed on every
            ' send.
            If General.empresa.Sucursal.enviarCorreo = True Then
                If General.empresa.Sucursal.adjuntarFolio = True Then
                    OP_CFD.enviarCorreo(OP_CFD.archivo_pdf, OP_CFD.archivo_xml, cliente.email_ambos, cliente.email_ocultos, t)
                    OP_CFD.enviarCorreo(OP_CFD.archivo_pdf, "", cliente.email_pdf, cliente.email_ocultos, t)
                    OP_CFD.enviarCorreo("", OP_CFD.archivo_xml, cliente.email_xml, cliente.email_ocultos, t)
                Else
                    OP_CFD.enviarCorreo(OP_CFD.archivo_pdf, OP_CFD.archivo_xml, cliente.email_ambos, cliente.email_ocultos, "")
                    OP_CFD.enviarCorreo(OP_CFD.archivo_pdf, "", cliente.email_pdf, cliente.email_ocultos, "")
                    OP_CFD.enviarCorreo("", OP_CFD.archivo_xml, cliente.email_xml, cliente.email_ocultos, "")
                End If
            End If
        End If

        '------------------------------------------------------------------------------------------------------------------------
        My.Computer.FileSystem.CopyFile(OP_CFD.archivo_pdf, General.dir_entrada & "Upload\" & General.GetSubStr(OP_CFD.archivo_pdf, "\", General.CountSubStr(OP_CFD.archivo_pdf, "\") + 1), True)
        ' Like the PDF copy above it, the XML goes under General.dir_entrada plus Upload\; the
        ' CFDI methods use Sucursal.ruta_raiz instead. Passing True lets CopyFile replace a file
        ' already at the destination.
        My.Computer.FileSystem.CopyFile(OP_CFD.archivo_xml, General.dir_entrada & "Upload\" & General.GetSubStr(OP_CFD.archivo_xml, "\", General.CountSubStr(OP_CFD.archivo_xml, "\") + 1), True)

        If General.activarRespaldos Then
            ' Backup copies to General.ruta6 happen only when activarRespaldos is set, with the
            ' same overwrite rule.
            My.Computer.FileSystem.CopyFile(OP_CFD.archivo_pdf, General.ruta6 & General.GetSubStr(OP_CFD.archivo_pdf, "\", General.CountSubStr(OP_CFD.archivo_pdf, "\") + 1), True)
            My.Computer.FileSystem.CopyFile(OP_CFD.archivo_xml, General.ruta6 & General.GetSubStr(OP_CFD.archivo_xml, "\", General.CountSubStr(OP_CFD.archivo_xml, "\") + 1), True)
        End If
        '------------------------------------------------------------------------------------------------------------------------
        If General.empresa.Sucursal.organizarCarpetas And cliente.numcli.ToString <> "" Then
            ' Per-client copies go into a subfolder named after cliente.razonSocial under the
            ' branch's PDF and XML output folders. Both conditions are always evaluated, because
            ' And does not short-circuit.
            My.Computer.FileSystem.CopyFile(OP_CFD.archivo_pdf, General.empresa.Sucursal.salida_PDF & cliente.razonSocial & "\" & General.GetSubStr(OP_CFD.archivo_pdf, "\", General.CountSubStr(OP_CFD.archivo_pdf, "\") + 1), True)
            My.Computer.FileSystem.CopyFile(OP_CFD.archivo_xml, General.empresa.Sucursal.salida_XML & cliente.razonSocial & "\" & General.GetSubStr(OP_CFD.archivo_xml, "\", General.CountSubStr(OP_CFD.archivo_xml, "\") + 1), True)
        End If

        '------------------------------------------------------------------------------------------------------------------------
        MsgBox("Proceso terminado: GENERACION DE CFD.", MsgBoxStyle.Information, General.nombrePrograma)
        ' The tray icon's current balloon text is saved, replaced for this one notice and restored
        ' right after ShowBalloonTip, so the icon keeps its previous text afterwards.
        Dim cad As String = CFDi_Principal.NotifyIcon1.BalloonTipText
        CFDi_Principal.NotifyIcon1.BalloonTipText = "CFD generado"
        CFDi_Principal.NotifyIcon1.ShowBalloonTip(2)
        CFDi_Principal.NotifyIcon1.BalloonTipText = cad
        ' Setting DialogResult to OK closes a form shown with ShowDialog and tells the caller the
        ' document was produced; every early exit above leaves it unset.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub
    ''' <summary>
    ''' Produces a quotation or order through the CFD path: saves the data, labels it, writes only a
    ''' PDF, and then prints, mails and copies that PDF. No XML is built, and no step here deletes
    ''' the saved record, so a PDF failure leaves it stored.
    ''' </summary>
    Private Sub genera_CFD_cotiza()
        Dim id_cfd As Integer = -1
        Dim t As String = ""
        Dim xml As String = ""
        Dim pdf As String = ""

        '------------------------------------------------------------------------------------------------------------------------
        If validarFactura() = False Then
            Exit Sub
        End If

        '------------------------------------------------------------------------------------------------------------------------
        If guardarDatosFactura(id_cfd) = False Then
            Exit Sub
        End If

        ' accion 2 marks the saved row's sello column as COTIZACIÓN and accion 3 marks it as
        ' PEDIDO. Any other value leaves sello untouched here, while the closing messages below
        ' treat every value but 2 as an order.
        If accion = 2 Then
            General.ejecutarSQL("UPDATE facturas SET sello = 'COTIZACIÓN' WHERE Id = " & id_cfd)
        End If

        If accion = 3 Then
            General.ejecutarSQL("UPDATE facturas SET sello = 'PEDIDO' WHERE Id = " & id_cfd)
        End If

        '------------------------------------------------------------------------------------------------------------------------
        General.pasarela_error = ""
        ' Same field-based failure check as in genera_CFD, using the quotation PDF routine.
        OP_CFDI.generaPDFcfd_cotiza(id_cfd, "")
        If General.pasarela_error <> "" Then
            MsgBox("El proceso de registro de datos se generó con éxito, pero no se ha pdodido generar el archivo PDF, no se envió ningún correo electrónico, trate de re-imprimir el archivo PDF, necesitará enviar los correos electrónicos de forma manual.", MsgBoxStyle.Exclamation, General.nombrePrograma)
            Exit Sub
        End If
        '------------------------------------------------------------------------------------------------------------------------
        If General.empresa.Sucursal.imprimirPDF = True Then
            OP_CFD.ImprimePDF(OP_CFD.archivo_pdf, serie)
        End If


        t = OP_CFD.obtenerNumFactura(id_cfd)


        If (General.empresa.Sucursal.mailFrom.Length > 5) Then
            '------------------------------------------------------------------------------------------------------------------------
            If Trim(cliente.email).Length > 5 Then
                If General.empresa.Sucursal.adjuntarFolio Then
                    OP_CFD.enviarCorreo(OP_CFD.archivo_pdf, "", cliente.email, cliente.email_ocultos, t)
                Else
                    OP_CFD.enviarCorreo(OP_CFD.archivo_pdf, "", cliente.email, cliente.email_ocultos, "")
                End If
            End If

        End If

        '------------------------------------------------------------------------------------------------------------------------
        My.Computer.FileSystem.CopyFile(OP_CFD.archivo_pdf, General.dir_entrada & "Upload\" & General.GetSubStr(OP_CFD.archivo_pdf, "\", General.CountSubStr(OP_CFD.archivo_pdf, "\") + 1), True)
        ' Only the PDF is copied, to Upload\ under General.dir_entrada and to the backup folder,
        ' since this path writes no XML file.
        If General.activarRespaldos Then
            My.Computer.FileSystem.CopyFile(OP_CFD.archivo_pdf, General.ruta6 & General.GetSubStr(OP_CFD.archivo_pdf, "\", General.CountSubStr(OP_CFD.archivo_pdf, "\") + 1), True)
        End If
        '------------------------------------------------------------------------------------------------------------------------
        If General.empresa.Sucursal.organizarCarpetas And cliente.numcli.ToString <> "" Then
            My.Computer.FileSystem.CopyFile(OP_CFD.archivo_pdf, General.empresa.Sucursal.salida_PDF & cliente.razonSocial & "\" & General.GetSubStr(OP_CFD.archivo_pdf, "\", General.CountSubStr(OP_CFD.archivo_pdf, "\") + 1), True)
        End If
        '------------------------------------------------------------------------------------------------------------------------
        If accion = 2 Then
            MsgBox("Proceso terminado: GENERACION DE COTIZACIÓN.", MsgBoxStyle.Information, General.nombrePrograma)
        Else
            MsgBox("Proceso terminado: GENERACION DE PEDIDO.", MsgBoxStyle.Information, General.nombrePrograma)
        End If

        Dim cad As String = CFDi_Principal.NotifyIcon1.BalloonTipText
        If accion = 2 Then
            CFDi_Principal.NotifyIcon1.BalloonTipText = "COTIZACIÓN generada"
        Else
            CFDi_Principal.NotifyIcon1.BalloonTipText = "PEDIDO generado"
        End If
        CFDi_Principal.NotifyIcon1.ShowBalloonTip(2)
        CFDi_Principal.NotifyIcon1.BalloonTipText = cad
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    ''' <summary>
    ''' Produces a CFDI: saves the invoice, builds the pre-XML, has it stamped, writes the final XML
    ''' and then the PDF, and only after that prints, mails and copies. The record is deleted if the
    ''' pre-XML or the stamping fails. From the XML file step on, this method keeps the record and
    ''' only stops with a message naming the output folder to check.
    ''' </summary>
    Private Sub genera_CFDi()
        Dim id_cfd As Integer = -1
        Dim t, xml As String
        xml = ""
        t = ""

        '------------------------------------------------------------------------------------------------------------------------
        If validarFacturaCFDi() = False Then
            ' Uses the CFDI-specific validation rather than validarFactura.
            Exit Sub
        End If

        '------------------------------------------------------------------------------------------------------------------------
        If guardarDatosFactura(id_cfd) = False Then
            Exit Sub
        End If
        '------------------------------------------------------------------------------------------------------------------------
        General.pasarela_error = ""
        '------------------------------------------------------------------------------------------------------------------------
        If OP_CFDI.Generar_XML_CFDi(id_cfd, xml, "01") = False Then
            ' A pre-XML failure removes the saved record and shows the text left in
            ' pasarela_error, which was cleared just before this step.
            OP_CFD.eliminarFactura(id_cfd)
            MsgBox("Error al generar el archivo PRE-XML. - " & General.pasarela_error, MsgBoxStyle.Exclamation, General.nombrePrograma)
            Exit Sub
        End If

        '------------------------------------------------------------------------------------------------------------------------
        If OP_CFDI.aTimbrar(id_cfd, xml, t) = False Then
            ' aTimbrar receives the pre-XML and t. On failure the message is shown first and the
            ' record is then removed, so a failed stamp leaves no saved record from this run.
            MsgBox("Error" & General.pasarela_error, MsgBoxStyle.Exclamation, General.nombrePrograma)
            OP_CFD.eliminarFactura(id_cfd)
            Exit Sub
        End If

        '------------------------------------------------------------------------------------------------------------------------
        If OP_CFDI.generaXMLcfdi(id_cfd) = False Then
            ' Past stamping this method no longer deletes the record. An XML file failure stops
            ' here, before the PDF, printing and mail, and the message points at
            ' Sucursal.salida_XML.
            MsgBox("El proceso de generación y timbrado del documento se completó con éxito, pero no se ha podido generar el archivo XML. Revise que esté disponible y que esté correcta la ruta de almacenamiento de los archivos XMLs en la parte de configuración, no se ha podido guardar el documento en: " & General.empresa.Sucursal.salida_XML & ". No se enviarán los correos electrónicos ni la impresión del documento. Intente generar de forma manual el archivo XML después de solucionar el error de la ruta. Consulte a su proveedor de servicios para solucionar el error.", MsgBoxStyle.Exclamation, General.nombrePrograma)
            Exit Sub
        End If

        ' The PDF step can fail in two ways, by text left in pasarela_error or by an exception.
        ' Both end the run with the same message about Sucursal.salida_PDF, and the field case
        ' puts the error text in front.
        Try
            General.pasarela_error = ""
            '------------------------------------------------------------------------------------------------------------------------
            OP_CFDI.generaPDFcfdi(id_cfd, "")
            If General.pasarela_error <> "" Then
                MsgBox(General.pasarela_error & "El proceso de generación, timbrado y creación de archivo XML se completó con éxito, pero no se ha podido generar el archivo PDF. Revise que esté disponible y que esté correcta la ruta de almacenamiento de los archivos PDFs en la parte de configuración, no se ha podido guardar el documento en: " & General.empresa.Sucursal.salida_PDF & ". No se enviarán los correos electrónicos ni la impresión del documento. Intente generar de forma manual el archivo PDF después de solucionar el error de la ruta. Consulte a su proveedor de servicios para solucionar el error.", MsgBoxStyle.Exclamation, General.nombrePrograma)
                Exit Sub
            End If
        Catch ex As Exception
            MsgBox("El proceso de generación, timbrado y creación de archivo XML se completó con éxito, pero no se ha podido generar el archivo PDF. Revise que esté disponible y que esté correcta la ruta de almacenamiento de los archivos PDFs en la parte de configuración, no se ha podido guardar el documento en: " & General.empresa.Sucursal.salida_PDF & ". No se enviarán los correos electrónicos ni la impresión del documento. Intente generar de forma manual el archivo PDF después de solucionar el error de la ruta. Consulte a su proveedor de servicios para solucionar el error.", MsgBoxStyle.Exclamation, General.nombrePrograma)
            Exit Sub
        End Try

        '------------------------------------------------------------------------------------------------------------------------
        If General.empresa.Sucursal.imprimirPDF = True Then
            OP_CFD.ImprimePDF(OP_CFD.archivo_pdf, serie)
        End If


        ' t was passed to aTimbrar above; here it is overwritten with the number from
        ' obtenerNumFactura before being used as the mail folio.
        t = OP_CFD.obtenerNumFactura(id_cfd)


        ' Mail rules match genera_CFD: the sender and main addresses each need more than five
        ' characters, and enviarCorreo adds the three extra lists.
        If (General.empresa.Sucursal.mailFrom.Length > 5) Then
            '------------------------------------------------------------------------------------------------------------------------
            If Trim(cliente.email).Length > 5 Then
                If General.empresa.Sucursal.adjuntarFolio Then
                    OP_CFD.enviarCorreo(OP_CFD.archivo_pdf, OP_CFD.archivo_xml, cliente.email, cliente.email_ocultos, t)
                Else
                    OP_CFD.enviarCorreo(OP_CFD.archivo_pdf, OP_CFD.archivo_xml, cliente.email, cliente.email_ocultos, "")
                End If
            End If

            If General.empresa.Sucursal.enviarCorreo Then
                If General.empresa.Sucursal.adjuntarFolio Then
                    OP_CFD.enviarCorreo(OP_CFD.archivo_pdf, OP_CFD.archivo_xml, cliente.email_ambos, cliente.email_ocultos, t)
                    OP_CFD.enviarCorreo(OP_CFD.archivo_pdf, "", cliente.email_pdf, cliente.email_ocultos, t)
                    OP_CFD.enviarCorreo("", OP_CFD.archivo_xml, cliente.email_xml, cliente.email_ocultos, t)
                Else
                    OP_CFD.enviarCorreo(OP_CFD.archivo_pdf, OP_CFD.archivo_xml, cliente.email_ambos, cliente.email_ocultos, "")
                    OP_CFD.enviarCorreo(OP_CFD.archivo_pdf, "", cliente.email_pdf, cliente.email_ocultos, "")
                    OP_CFD.enviarCorreo("", OP_CFD.archivo_xml, cliente.email_xml, cliente.email_ocultos, "")
                End If
            End If

        End If


        '------------------------------------------------------------------------------------------------------------------------
        My.Computer.FileSystem.CopyFile(OP_CFD.archivo_pdf, General.empresa.Sucursal.ruta_raiz & "Upload\" & General.GetSubStr(OP_CFD.archivo_pdf, "\", General.CountSubStr(OP_CFD.archivo_pdf, "\") + 1), True)
        ' Upload copies go under Sucursal.ruta_raiz here, not General.dir_entrada as in the CFD
        ' methods; existing files at the destination are replaced.
        My.Computer.FileSystem.CopyFile(OP_CFD.archivo_xml, General.empresa.Sucursal.ruta_raiz & "Upload\" & General.GetSubStr(OP_CFD.archivo_xml, "\", General.CountSubStr(OP_CFD.archivo_xml, "\") + 1), True)

        If General.activarRespaldos Then
            My.Computer.FileSystem.CopyFile(OP_CFD.archivo_pdf, General.ruta6 & General.GetSubStr(OP_CFD.archivo_pdf, "\", General.CountSubStr(OP_CFD.archivo_pdf, "\") + 1), True)
            My.Computer.FileSystem.CopyFile(OP_CFD.archivo_xml, General.ruta6 & General.GetSubStr(OP_CFD.archivo_xml, "\", General.CountSubStr(OP_CFD.archivo_xml, "\") + 1), True)
        End If
        '------------------------------------------------------------------------------------------------------------------------
        If General.empresa.Sucursal.organizarCarpetas And cliente.numcli.ToString <> "" Then
            ' Per-client folders follow the same razonSocial naming as in genera_CFD.
            My.Computer.FileSystem.CopyFile(OP_CFD.archivo_pdf, General.empresa.Sucursal.salida_PDF & cliente.razonSocial & "\" & General.GetSubStr(OP_CFD.archivo_pdf, "\", General.CountSubStr(OP_CFD.archivo_pdf, "\") + 1), True)
            My.Computer.FileSystem.CopyFile(OP_CFD.archivo_xml, General.empresa.Sucursal.salida_XML & cliente.razonSocial & "\" & General.GetSubStr(OP_CFD.archivo_xml, "\", General.CountSubStr(OP_CFD.archivo_xml, "\") + 1), True)
        End If


        '------------------------------------------------------------------------------------------------------------------------
        MsgBox("Proceso terminado: GENERACION DE CFDI.", MsgBoxStyle.Information, General.nombrePrograma)
        Dim cad As String = CFDi_Principal.NotifyIcon1.BalloonTipText
        CFDi_Principal.NotifyIcon1.BalloonTipText = "CFDI generado"
        CFDi_Principal.NotifyIcon1.ShowBalloonTip(2)
        CFDi_Principal.NotifyIcon1.BalloonTipText = cad
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub
    ''' <summary>
    ''' Produces a quotation or order through the CFDI path: validates with validarFacturaCFDi,
    ''' saves and labels the record, and writes only a PDF, with no pre-XML or stamping. None of the
    ''' failures here deletes the saved record.
    ''' </summary>
    Private Sub genera_CFDi_cotiza()
        Dim id_cfd As Integer = -1
        Dim t, xml As String
        xml = ""
        t = ""

        '------------------------------------------------------------------------------------------------------------------------
        If validarFacturaCFDi() = False Then
            Exit Sub
        End If

        '------------------------------------------------------------------------------------------------------------------------
        If guardarDatosFactura(id_cfd) = False Then
            Exit Sub
        End If
        '------------------------------------------------------------------------------------------------------------------------
        If accion = 2 Then
            ' Same sello labelling as genera_CFD_cotiza: 2 sets COTIZACIÓN, 3 sets PEDIDO, and any
            ' other value leaves it untouched.
            General.ejecutarSQL("UPDATE facturas SET sello = 'COTIZACIÓN' WHERE Id = " & id_cfd)
        End If

        If accion = 3 Then
            General.ejecutarSQL("UPDATE facturas SET sello = 'PEDIDO' WHERE Id = " & id_cfd)
        End If
        General.pasarela_error = ""
        '------------------------------------------------------------------------------------------------------------------------
        Try
            General.pasarela_error = ""
            '------------------------------------------------------------------------------------------------------------------------
            OP_CFDI.generaPDFcfdi_cotiza(id_cfd, "")
            ' Both the field check and the Catch stop before printing and mail, leaving the saved,
            ' labelled record in place.
            If General.pasarela_error <> "" Then
                MsgBox(General.pasarela_error & "El proceso de registro de datos se completó con éxito, pero no se ha podido generar el archivo PDF. Revise que esté disponible y que esté correcta la ruta de almacenamiento de los archivos PDFs en la parte de configuración, no se ha podido guardar el documento en: " & General.empresa.Sucursal.salida_PDF & ". No se enviarán los correos electrónicos ni la impresión del documento. Intente generar de forma manual el archivo PDF después de solucionar el error de la ruta. Consulte a su proveedor de servicios para solucionar el error.", MsgBoxStyle.Exclamation, General.nombrePrograma)
                Exit Sub
            End If
        Catch ex As Exception
            MsgBox("El proceso de registro de datos se completó con éxito, pero no se ha podido generar el archivo PDF. Revise que esté disponible y que esté correcta la ruta de almacenamiento de los archivos PDFs en la parte de configuración, no se ha podido guardar el documento en: " & General.empresa.Sucursal.salida_PDF & ". No se enviarán los correos electrónicos ni la impresión del documento. Intente generar de forma manual el archivo PDF después de solucionar el error de la ruta. Consulte a su proveedor de servicios para solucionar el error.", MsgBoxStyle.Exclamation, General.nombrePrograma)
            Exit Sub
        End Try

        '------------------------------------------------------------------------------------------------------------------------
        If General.empresa.Sucursal.imprimirPDF = True Then
            OP_CFD.ImprimePDF(OP_CFD.archivo_pdf, serie)
        End If


        t = OP_CFD.obtenerNumFactura(id_cfd)


        ' Only the PDF goes to the main client address; the extra invoice lists are not used for
        ' quotations and orders.
        If (General.empresa.Sucursal.mailFrom.Length > 5) Then
            '------------------------------------------------------------------------------------------------------------------------
            If Trim(cliente.email).Length > 5 Then
                If General.empresa.Sucursal.adjuntarFolio Then
                    OP_CFD.enviarCorreo(OP_CFD.archivo_pdf, "", cliente.email, cliente.email_ocultos, t)
                Else
                    OP_CFD.enviarCorreo(OP_CFD.archivo_pdf, "", cliente.email, cliente.email_ocultos, "")
                End If
            End If

        End If


        '------------------------------------------------------------------------------------------------------------------------
        My.Computer.FileSystem.CopyFile(OP_CFD.archivo_pdf, General.empresa.Sucursal.ruta_raiz & "Upload\" & General.GetSubStr(OP_CFD.archivo_pdf, "\", General.CountSubStr(OP_CFD.archivo_pdf, "\") + 1), True)

        ' As in genera_CFDi, the Upload copy above uses Sucursal.ruta_raiz; the backup copy here
        ' is PDF only.
        If General.activarRespaldos Then
            My.Computer.FileSystem.CopyFile(OP_CFD.archivo_pdf, General.ruta6 & General.GetSubStr(OP_CFD.archivo_pdf, "\", General.CountSubStr(OP_CFD.archivo_pdf, "\") + 1), True)
        End If
        '------------------------------------------------------------------------------------------------------------------------
        If General.empresa.Sucursal.organizarCarpetas And cliente.numcli.ToString <> "" Then
            My.Computer.FileSystem.CopyFile(OP_CFD.archivo_pdf, General.empresa.Sucursal.salida_PDF & cliente.razonSocial & "\" & General.GetSubStr(OP_CFD.archivo_pdf, "\", General.CountSubStr(OP_CFD.archivo_pdf, "\") + 1), True)
        End If

        '------------------------------------------------------------------------------------------------------------------------
        If accion = 2 Then
            MsgBox("Proceso terminado: GENERACION DE COTIZACIÓN.", MsgBoxStyle.Information, General.nombrePrograma)
        Else
            MsgBox("Proceso terminado: GENERACION DE PEDIDO.", MsgBoxStyle.Information, General.nombrePrograma)
        End If
        ' The balloon text is swapped and restored as in genera_CFD, with wording chosen by
        ' accion.
        Dim cad As String = CFDi_Principal.NotifyIcon1.BalloonTipText
        If accion = 2 Then
            CFDi_Principal.NotifyIcon1.BalloonTipText = "COTIZACIÓN generada"
        Else
            CFDi_Principal.NotifyIcon1.BalloonTipText = "PEDIDO generado"
        End If
        CFDi_Principal.NotifyIcon1.ShowBalloonTip(2)
        CFDi_Principal.NotifyIcon1.BalloonTipText = cad
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub
End Class
