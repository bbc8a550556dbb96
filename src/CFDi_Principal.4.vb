' Turns invoice rows in the facturas table into stamped CFDi documents and lets the operator drive
' that work from the form. procesar_sql takes one row waiting at proceso 10 through these steps in
' order: check the serie/folio and the license, write the certificate data, build the XML, stamp
' it with aTimbrar, write the XML and PDF files, then print, mail and copy them. It ends at
' proceso 11 if it fails before stamping and at proceso 3 once stamped. Button5_Click is the
' manual entry point: it loads the file named in TextBox3, stores it or finds its existing record,
' then calls procesar_sql and moves the source file into Hecho or Error under ruta1. The mode
' radio buttons, the folder list and Timer2 keep the form state and the certificate update
' schedule. Much of the work passes through shared fields such as pasarela_error, archivo_pdf,
' archivo_xml, numCliente and SQLfacturas.
Imports System.Security.Cryptography.X509Certificates

Partial Public Class CFDi_Principal
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns False only when there is nothing to process or the work failed before stamping
    ''' (errorfinal). It returns True on full success and also when a later step failed after
    ''' stamping (finalerror). Button5_Click uses this result to choose Hecho or Error for the
    ''' source file, so a stamped document always counts as done there.
    ''' </summary>
    Private Function procesar_sql(ByVal id_folio As Integer) As Boolean
        Dim mensaje As String = "Error en la lectura del documento en la base de datos, no se generó el CFDi"
        Dim Original, notas_sql, numeroFactura As String
        Dim folio_fiscal As Long
        Dim id_sql As Integer = -1
        Dim serieSQL As String = "", sqlUpdate As String, sello_txt As String
        Dim validaFolio As Boolean = False
        Dim correos_cc As String = "", correo As String, corr As String = ""
        Dim cadenaOriginal As String = ""
        Dim razonCancelacion As String = ""
        ' Set once aTimbrar succeeds. The outer Catch reads it to choose between errorfinal
        ' (proceso 11) and finalerror (proceso 3), so a stamped document is never marked as
        ' failed.
        Dim timbrado As Boolean = False
        Dim vs As Object

        Try
            'Obtiene el id 
            id_sql = ejecutarSQLregresar("SELECT Id FROM facturas WHERE Id = " & id_folio.ToString & _
                                         " and proceso = 10 LIMIT 1")
            ' Only a row with this Id that is still at proceso 10 qualifies. A row already at 3 or
            ' 11 yields nothing here, and the method leaves without touching it. The check relies
            ' on the lookup giving zero or less when no such row exists.
            If id_sql <= 0 Then
                ' Saves the current tip text, shows the message, then puts the old text back so
                ' later balloons do not inherit this one.
                Original = NotifyIcon1.BalloonTipText
                NotifyIcon1.BalloonTipText = "Nada que procesar"
                NotifyIcon1.ShowBalloonTip(2)
                NotifyIcon1.BalloonTipText = Original
                Return False
            End If

            ''Datos para la facturacion '''''''''''''''''
            Dim MsgCanc, cadena_UUID As String
            Dim dr_cancelacion As Boolean

            'A. Obtiene los datos de la factura a procesar 
            notas_sql = "-"
            ' razonCancelacion is rewritten before each stage. If an exception escapes, the outer
            ' Catch stores the label of the stage that was running; this first label covers the
            ' serie/folio lookups and checks.
            razonCancelacion = "Error en la sección de validación."

            ' Folio and serie are read from the same row with separate queries; folio lands in a
            ' Long.
            folio_fiscal = ejecutarSQLregresar("SELECT folio FROM facturas WHERE Id = " & id_sql)
            serieSQL = ejecutarSQLregresar("SELECT serie FROM facturas WHERE Id = " & id_sql)

            'Revisa si el folio está libre o no
            vs = ejecutarSQLregresar("SELECT folio FROM facturas WHERE proceso <> 10 " & _
                                        "AND serie = '" & Replace(Replace(serieSQL, "\", "\\"), "'", "''") & "' AND folio = " & _
                                        folio_fiscal.ToString)
            ' The duplicate search only looks at rows whose proceso is not 10, so this invoice and
            ' other pending ones never match. Backslashes and single quotes in the serie are
            ' doubled before it goes into the literal; serie A'B is searched as 'A''B'. Any match
            ' sends the record to proceso 11 with the duplicate message as its note.
            If vs IsNot Nothing Then
                Dim yaexiste As String = "Ya existe una factura con la serie y el folio de la factura que está intentando generar, " & _
                                        "cambie la serie o el folio a uno disponible para generar la factura."
                notas_sql = yaexiste
                mensaje = notas_sql
                GoTo errorfinal
            End If

            'Revisa la validez de los folios
            If serieSQL = "" Then
                'Serie vacía
                If Not validaFoliosCFDi(" ", folio_fiscal, False, Now) Then
                    ' An empty serie is passed to validaFoliosCFDi as a single space, not an empty
                    ' string. The note still prints the empty serieSQL, so for folio 125 it reads
                    ' "Serie/folio/fecha: /125/" followed by the current time.
                    notas_sql = "Existe un problema con el certificado de sello digital o la validación " & _
                                "de su licencia, por favor revise la serie de la sucursal actual, los números de " & _
                                "folios y la fecha de su licencia. Serie/folio/fecha: " & serieSQL & _
                                "/" & folio_fiscal.ToString & "/" & Now.ToString
                    mensaje = notas_sql
                    GoTo errorfinal
                End If

            Else
                'Se elige una serie
                If Not validaFoliosCFDi(serieSQL, folio_fiscal, False, Now) Then
                    'Serie con información
                    notas_sql = "Existe un problema con el certificado de sello digital o la validación " & _
                                "de su licencia, por favor revise la serie de la sucursal actual, los números de " & _
                                "folios y la fecha de su licencia. Serie/folio/fecha: " & serieSQL & _
                                "/" & folio_fiscal.ToString & "/" & Now.ToString
                    ' Same note as the empty-serie branch; only the serie handed to the validation
                    ' differs.
                    mensaje = notas_sql
                    GoTo errorfinal
                End If
            End If

            ' From here until the XML stage, an exception is recorded as a failure while writing
            ' the certificate data.
            razonCancelacion = "ERROR en la actualización de datos de certificado."

            'Actualizar los datos de certificado
            SQLfacturas = "UPDATE facturas SET "
            ' The UPDATE is assembled in the shared SQLfacturas field from construirSQL2
            ' fragments. The Substring below cuts the last two characters, so the final fragment
            ' must end with the same ", " separator that follows addenda = 1, or the statement
            ' loses real text.
            SQLfacturas += "addenda = 1, "
            SQLfacturas += construirSQL2("Comprobante", "sello", "sello", "sello", False, 2, 0, 0)
            SQLfacturas += construirSQL2("Comprobante", "noAprobacion", "noAprobacion", cerNumAprobacion.ToString, _
                                         False, 5, 0, 0)
            SQLfacturas += construirSQL2("Comprobante", "anoAprobacion", "anoAprobacion", cerAño.ToString, _
                                         False, 5, 0, 0)
            SQLfacturas += construirSQL2("Comprobante", "noCertificado", "noCertificado", _
                                             empresa.sello_numero, False, 1, 20, 20)
            SQLfacturas += construirSQL2("Comprobante", "certificado", "certificado", _
                                         empresa.sello_cer_txt, False, 2, 0, 0)
            ' Drops the trailing separator before WHERE. For example "... certificado = 'x', "
            ' becomes "... certificado = 'x'".
            SQLfacturas = SQLfacturas.Substring(0, SQLfacturas.Length - 2)
            SQLfacturas += " WHERE Id = " & id_sql
            ejecutarSQL(SQLfacturas)

            ' Exceptions from here until stamping succeeds are recorded as XML-generation
            ' failures.
            razonCancelacion = "Error en el módulo de generación de XML"

            '1. Generación del XML
            pasarela_error = ""
            ' pasarela_error is cleared first so any text found there after a failure comes from
            ' this call. That text becomes the stored note, and the same cadenaOriginal variable
            ' is then handed to aTimbrar.
            If Not Generar_XML_CFDi(id_sql, cadenaOriginal, "01") Then
                notas_sql = pasarela_error
                mensaje = notas_sql
                GoTo errorfinal
            End If

            '2. Enviar la factura a timbrar
            If Not aTimbrar(id_sql, cadenaOriginal, "") Then
                ' A stamping failure reports through pasarela_error as well; the record ends at
                ' proceso 11 with that text as its note.
                notas_sql = pasarela_error
                mensaje = notas_sql
                GoTo errorfinal
            End If
            ' Every failure after this point keeps the document at proceso 3, because the stamp
            ' already exists.
            timbrado = True

            'Obtiene el conentido del pasarela_error
            sello_txt = pasarela_error

            'Crea el archivo XML
            pasarela_error = "Error al crear el archivo XML" & sello_txt
            ' If the XML file cannot be written, everything after it is skipped: PDF, print, mail
            ' and copies. The note includes the salida_XML path, and the record stays at proceso
            ' 3.
            If Not generaXMLcfdi(id_sql) Then
                notas_sql = "El proceso de generación y timbrado del documento se completó con éxito, pero no se ha podido generar el archivo XML. " & "Revise que esté disponible y que esté correcta la ruta de almacenamiento de los archivos XMLs " & "en la parte de configuración, no se ha podido guardar el documento en: " & _
                            empresa.Sucursal.salida_XML & ". No se enviarán los correos electrónicos ni " + _
                            "la impresión del documento. Intente generar de forma manual el archivo XML después de solucionar el error de la ruta. " & _
                            "Consulte a su proveedor de servicios para solucionar el error." & sello_txt
                mensaje = notas_sql
                GoTo finalerror
            End If

            ' This inner Try keeps PDF failures away from the outer Catch. Both a non-empty
            ' pasarela_error and a thrown exception lead to finalerror with the same note text.
            Try
                'Salida en formato PDF
                pasarela_error = ""
                ' generaPDFcfdi reports trouble by filling pasarela_error rather than by a return
                ' value, which is why pasarela_error is cleared just before the call.
                generaPDFcfdi(id_sql, "")
                If pasarela_error <> "" Then
                    notas_sql = pasarela_error & "El proceso de generación, timbrado y creación de archivo XML se completó con éxito, pero no se ha podido generar el archivo PDF. " & _
                                "Revise que esté disponible y que esté correcta la ruta de almacenamiento de los archivos PDFs " & _
                                "en la parte de configuración, no se ha podido guardar el documento en: " & _
                                empresa.Sucursal.salida_PDF & ". No se enviarán los correos electrónicos ni " + _
                                "la impresión del documento. Intente generar de forma manual el archivo PDF después de solucionar el error de la ruta. " & _
                                "Consulte a su proveedor de servicios para solucionar el error." & sello_txt
                    mensaje = notas_sql
                    GoTo finalerror
                End If
            Catch x As Exception
                ' The exception itself is not recorded. The note starts with whatever
                ' generaPDFcfdi left in pasarela_error.
                notas_sql = pasarela_error & "El proceso de generación, timbrado y creación de archivo XML se completó con éxito, pero no se ha podido generar el archivo PDF. " & _
                                "Revise que esté disponible y que esté correcta la ruta de almacenamiento de los archivos PDFs " & _
                                "en la parte de configuración, no se ha podido guardar el documento en: " & _
                                empresa.Sucursal.salida_PDF & ". No se enviarán los correos electrónicos ni " + _
                                "la impresión del documento. Intente generar de forma manual el archivo PDF después de solucionar el error de la ruta. " & _
                                "Consulte a su proveedor de servicios para solucionar el error." & sello_txt
                mensaje = notas_sql
                GoTo finalerror
            End Try

            ' Any exception from printing, mailing or copying reaches the outer Catch with
            ' timbrado already True. It therefore ends in finalerror at proceso 3 with this text
            ' as the note.
            razonCancelacion = "El proceso de generación y timbrado del documento se completó con éxito, pero se generó un error al imprimir, enviar los correos electrónicos o copiar los archivos."
            'Recupera el número de factura y serie
            serieSQL = ejecutarSQLregresar("SELECT serie FROM facturas WHERE Id = " & id_sql).ToString

            'Imprimir en la impresora predeterminada en el caso de ser manual o automático 
            If pImprimirPDF Then
                ' The serie is read again after generation and passed to ImprimePDF with the
                ' shared archivo_pdf path.
                ImprimePDF(archivo_pdf, serieSQL)
            End If

            'En el caso de que el correo esté habilitado se envían los correos 
            'al comprador y al lector de recibos 
            destinatariosAddenda = Trim(ejecutarSQLregresar("SELECT addMail FROM facturas WHERE Id = " _
                                                            & id_sql).ToString)

            If destinatariosAddenda <> "" Then
                Dim ic_addenda As Integer = CountSubStr(destinatariosAddenda, ";")
                Dim correos_addenda As String

                If ic_addenda = 0 Then
                    destinatariosAddenda += "<" & destinatariosAddenda & ">;"
                Else
                    correos_addenda = ""
                    For ix = 1 To (ic_addenda + 1)
                        correos_addenda += GetSubStr(destinatariosAddenda, ";", ix) + _
                            "<" & GetSubStr(destinatariosAddenda, ";", ix) & ">;"
                    Next
                    destinatariosAddenda = correos_addenda
                End If
            End If


            ' Values of five characters or fewer after trimming, including empty ones, send no
            ' extra mail to these recipients.
            If Trim(destinatariosAddenda).Length > 5 Then
                ' pAdjuntarFolio decides whether the invoice number from obtenerNumFactura is
                ' passed as the last argument or an empty string.
                If pAdjuntarFolio Then
                    enviarCorreo(archivo_pdf, archivo_xml, destinatariosAddenda, obtenerDestOcultos(id_sql), _
                                 obtenerNumFactura(id_sql))
                Else
                    enviarCorreo(archivo_pdf, archivo_xml, destinatariosAddenda, obtenerDestOcultos(id_sql), "")
                End If
            End If

            ' Three separate sends are made, keyed by the group number given to
            ' obtenerDestinatarios. Group 1 gets both files, group 2 only the PDF (empty XML path)
            ' and group 3 only the XML (empty PDF path); each send also gets the hidden
            ' recipients.
            If pEnviarCorreo Then
                If pAdjuntarFolio Then
                    enviarCorreo(archivo_pdf, archivo_xml, obtenerDestinatarios(id_sql, 1), obtenerDestOcultos(id_sql), _
                                 obtenerNumFactura(id_sql))


                    enviarCorreo(archivo_pdf, "", obtenerDestinatarios(id_sql, 2), obtenerDestOcultos(id_sql), _
                                 obtenerNumFactura(id_sql))

                    'Enviar correos al vendedor
                    enviarCorreo("", archivo_xml, obtenerDestinatarios(id_sql, 3), obtenerDestOcultos(id_sql), _
                                 obtenerNumFactura(id_sql))
                Else
                    'Enviar correos a los clientes  
                    enviarCorreo(archivo_pdf, archivo_xml, obtenerDestinatarios(id_sql, 1), obtenerDestOcultos(id_sql), "")

                    'Enviar a los correos cuando se requiere el pdf
                    enviarCorreo(archivo_pdf, "", obtenerDestinatarios(id_sql, 2), obtenerDestOcultos(id_sql), "")

                    'Enviar correos al vendedor
                    enviarCorreo("", archivo_xml, obtenerDestinatarios(id_sql, 3), obtenerDestOcultos(id_sql), "")
                End If
            End If

            'Copia hecho en la salida de entradas de nomina
            My.Computer.FileSystem.CopyFile(archivo_pdf, dir_entrada + "Upload\" & GetSubStr(archivo_pdf, "\", _
                                    CountSubStr(archivo_pdf, "\") + 1), True)

            ' Each copy keeps the file name after the last backslash and overwrites any existing
            ' file. For "C:\out\A12.pdf" CountSubStr gives 2, so piece 3, "A12.pdf", is taken. The
            ' Upload target is dir_entrada joined directly to "Upload\", so dir_entrada has to end
            ' with a backslash.
            My.Computer.FileSystem.CopyFile(archivo_xml, dir_entrada + "Upload\" & GetSubStr(archivo_xml, "\", _
                                        CountSubStr(archivo_xml, "\") + 1), True)

            'Copia en la ruta 6
            If activarRespaldos Then
                ' Backup copies into ruta6 are made only when activarRespaldos is on.
                My.Computer.FileSystem.CopyFile(archivo_pdf, ruta6 & GetSubStr(archivo_pdf, "\", _
                                        CountSubStr(archivo_pdf, "\") + 1), True)

                My.Computer.FileSystem.CopyFile(archivo_xml, ruta6 & GetSubStr(archivo_xml, "\", _
                                            CountSubStr(archivo_xml, "\") + 1), True)
            End If

            'Copia en carpeta por número de cliente
            If organizaCarpetas And numCliente <> "" Then
                ' numCliente is a shared field that Button5_Click clears before each load.
                ' Per-customer subfolder copies happen only when it is non-empty and
                ' organizaCarpetas is on.
                My.Computer.FileSystem.CopyFile(archivo_pdf, empresa.Sucursal.salida_PDF & numCliente & "\" & _
                                GetSubStr(archivo_pdf, "\", CountSubStr(archivo_pdf, "\") + 1), True)

                My.Computer.FileSystem.CopyFile(archivo_xml, empresa.Sucursal.salida_XML & numCliente & "\" & _
                                GetSubStr(archivo_xml, "\", CountSubStr(archivo_xml, "\") + 1), True)
            End If

            ' The success balloon shows the text aTimbrar left behind.
            Original = NotifyIcon1.BalloonTipText
            NotifyIcon1.BalloonTipText = "CFDI generado: " + sello_txt
            NotifyIcon1.ShowBalloonTip(2)
            NotifyIcon1.BalloonTipText = Original

            'Actualiza el estatus del registro 
            sqlUpdate = "UPDATE facturas SET proceso = 3 WHERE Id = " & id_sql
            ' The record is marked done only after printing, mail and copies. An exception in
            ' those steps goes to the outer Catch, which keeps proceso 3 with a note instead.
            ejecutarSQL(sqlUpdate)

        Catch ex As Exception
            ' razonCancelacion keeps the text of the last stage that set it. Once the document is
            ' stamped, the record keeps proceso 3 and the note names the stage that failed.
            notas_sql = razonCancelacion
            mensaje = notas_sql
            If timbrado Then
                GoTo finalerror
            End If
            GoTo errorfinal
        End Try

        ' Only the success path gets here. Every failure jumps with GoTo to one of the labels
        ' below, each of which returns on its own.
        Return True

' Reached when a check fails before stamping, or when the outer Try catches an exception before
' stamping. The record is set to proceso 11 and notas_sql is stored in notas.
errorfinal:
        Original = NotifyIcon1.BalloonTipText
        NotifyIcon1.BalloonTipText = mensaje
        NotifyIcon1.ShowBalloonTip(2)
        NotifyIcon1.BalloonTipText = Original
        '''''''''''''''''''''''''''
        sqlUpdate = "UPDATE facturas SET proceso = 11, notas = " & textoDB(notas_sql) & _
                    " WHERE Id = " & id_sql
        ' If the very first lookup threw, id_sql is still -1, and this update matches no row
        ' unless a row with Id -1 exists.
        ejecutarSQL(sqlUpdate)
        '''''''''''''''''''''''''
        Return False

' Only reached after aTimbrar succeeded, so the record goes to proceso 3 rather than 11 and True
' is returned. The caller then moves the source file to Hecho, and the note names the later step
' that failed.
finalerror:
        Original = NotifyIcon1.BalloonTipText
        NotifyIcon1.BalloonTipText = mensaje
        NotifyIcon1.ShowBalloonTip(2)
        NotifyIcon1.BalloonTipText = Original
        '''''''''''''''''''''''''''
        sqlUpdate = "UPDATE facturas SET proceso = 3, notas = " & textoDB(notas_sql) & _
                    " WHERE Id = " & id_sql
        ejecutarSQL(sqlUpdate)
        '''''''''''''''''''''''''
        Return True
    End Function

    ''' <summary>
    ''' The mode is saved as 1, 2 or 3 in cfd_automatio and the controls are switched to match.
    ''' RadioButton3_CheckedChanged has an identical body, so any change must be made in both.
    ''' CheckedChanged fires for the button losing its check as well as the one gaining it, but the
    ''' body only reads current states, so either firing gives the same result.
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles RadioButton1.CheckedChanged
        If RadioButton1.Checked Then
            My.Settings.cfd_automatio = 1
        End If
        If RadioButton2.Checked Then
            My.Settings.cfd_automatio = 2
        End If
        If RadioButton3.Checked Then
            My.Settings.cfd_automatio = 3
        End If
        My.Settings.Save()

        ' Automatic (1) and traditional (3) both keep Timer1 running and differ only in which
        ' picture and label are shown. Manual (2) stops Timer1 and enables the file box and the
        ' Button4 and Button5 controls.
        If RadioButton1.Checked Then
            Timer1.Enabled = True
            PictureBox1.Visible = True
            PictureBox2.Visible = False
            PictureBox3.Visible = False
            NotifyIcon1.Text = "El programa está ejecutándose en modo AUTOMÁTICO."
            Label19.Enabled = True
            Label31.Enabled = False
            Label20.Enabled = False
            Label21.Enabled = False
            TextBox3.Enabled = False
            Button4.Enabled = False
            Button5.Enabled = False
        ElseIf RadioButton2.Checked Then
            Timer1.Enabled = False
            PictureBox1.Visible = False
            PictureBox2.Visible = True
            PictureBox3.Visible = False
            NotifyIcon1.Text = "El programa está ejecutándose en modo MANUAL."
            Label19.Enabled = False
            Label31.Enabled = False
            Label20.Enabled = True
            Label21.Enabled = True
            TextBox3.Enabled = True
            Button4.Enabled = True
            Button5.Enabled = True
        Else
            Timer1.Enabled = True
            PictureBox1.Visible = False
            PictureBox2.Visible = False
            PictureBox3.Visible = True
            NotifyIcon1.Text = "El programa está ejecutándose en modo TRADICIONAL."
            Label19.Enabled = False
            Label31.Enabled = True
            Label20.Enabled = False
            Label21.Enabled = False
            TextBox3.Enabled = False
            Button4.Enabled = False
            Button5.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Manual processing of the file named in TextBox3. The result of cargar_XML picks the path:
    ''' -88 moves the file to Error with a notice, -1 stores a new record through guardar_XML, and a
    ''' positive value is an existing Id whose copies are regenerated. Any other negative value
    ''' becomes id_sql; procesar_sql then finds no row at proceso 10, returns False, and the file
    ''' goes to Error.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        Dim archivo_txt As String = ""
        Dim Original, serieCFDi As String
        Dim resultado_validacion, id_sql As Integer
        Dim pasoNo As Integer
        Dim rutaOrigen As String = ""

        Try
            archivo_txt = TextBox3.Text
            ' numCliente is cleared so a customer folder from an earlier document is not reused by
            ' procesar_sql.
            numCliente = ""
            rutaOrigen = ""

            ' resultado_validacion is only read after cargar_XML returns True, which is expected
            ' to fill it.
            If Not cargar_XML(archivo_txt, resultado_validacion) Then
                'Si regresa falso hubo un error
                Throw New ArgumentException("Error al importar los datos del ERP ElleNex")
            End If

            'Verifica si hubo diferencias en el XML cargado
            If resultado_validacion = -88 Then
                ' The move overwrites any file of the same name already in Error.
                My.Computer.FileSystem.MoveFile(archivo_txt, ruta1 & "Error\" & IO.Path.GetFileName(archivo_txt), True)
                Original = NotifyIcon1.BalloonTipText
                NotifyIcon1.BalloonTipText = "Se canceló un documento en el ERP, recuerde cancelarlo en el módulo " & _
                "de Facturación Electrónica."
                NotifyIcon1.ShowBalloonTip(2)
                NotifyIcon1.BalloonTipText = Original

                MsgBox("Se canceló un documento en el ERP, recuerde cancelarlo en el módulo " + _
                       "de Facturación Electrónica.", vbInformation, nombrePrograma)
                Exit Sub
            End If

            'Si el resultado de la validación es un número menor a 0, el documento es 
            'nuevo y debe de ingresarse a la base de datos. Si es un número positivo, el documento ya existe
            If resultado_validacion = -1 Then
                ' guardar_XML supplies the new record Id in id_sql; failure is turned into an
                ' exception so the Catch moves the file to Error.
                If Not guardar_XML(id_sql) Then
                    Throw New ArgumentException("Error al guardar los datos del ERP ElleNex")
                End If
            Else
                'El correo ya existe en la base de datos y debe de establecerse el valor
                id_sql = resultado_validacion
            End If

            'En el caso de que el número sea positivo, el documento debe de estar en la base de datos y debe de 
            'generarse su archivo XML
            If resultado_validacion > 0 Then
                'Crear XML
                generaXMLcfdi(id_sql)
                ' The existing-record path only rebuilds the XML and PDF and prints. No stamping
                ' or mail happens, and the file is moved to Hecho.
                generaPDFcfdi(id_sql, "")

                serieCFDi = ejecutarSQLregresar("SELECT serie FROM facturas WHERE Id = " & id_sql).ToString

                'Imprimir en la impresora predeterminada en el caso de ser manual o automático
                If pImprimirPDF Then
                    ImprimePDF(archivo_pdf, serieCFDi)
                End If

                Original = NotifyIcon1.BalloonTipText
                NotifyIcon1.BalloonTipText = "Copia del CFDi generada"
                NotifyIcon1.ShowBalloonTip(2)
                NotifyIcon1.BalloonTipText = Original

                'Mueve el archivo hacia hecho 
                My.Computer.FileSystem.MoveFile(archivo_txt, ruta1 & "Hecho\" & IO.Path.GetFileName(archivo_txt), True)

                MsgBox("Copia del CFDi generada", vbInformation, nombrePrograma)
                Exit Sub
            End If

            'Procesa el SQL 
            If procesar_sql(id_sql) Then
                ' procesar_sql also returns True when stamping succeeded but a later step failed,
                ' so a stamped document always lands in Hecho.
                My.Computer.FileSystem.MoveFile(archivo_txt, ruta1 & "Hecho\" & IO.Path.GetFileName(archivo_txt), True)
            Else
                My.Computer.FileSystem.MoveFile(archivo_txt, ruta1 & "Error\" & IO.Path.GetFileName(archivo_txt), True)
            End If
        Catch ex As Exception
            Original = NotifyIcon1.BalloonTipText
            NotifyIcon1.BalloonTipText = "Error en la lectura de " _
                 & "archivos, no se generó el CFD"
            NotifyIcon1.ShowBalloonTip(2)
            NotifyIcon1.BalloonTipText = Original

            ' Any exception in the steps above, including a failed move to Hecho, sends the file
            ' to Error.
            My.Computer.FileSystem.MoveFile(archivo_txt, ruta1 & "Error\" & IO.Path.GetFileName(archivo_txt), True)
            MsgBox("Error en la lectura de archivos, no se generó el CFD", vbInformation, nombrePrograma)
        End Try
    End Sub

    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub LinkLabel14_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel14.LinkClicked
        Preferencias.ShowDialog()
    End Sub

    Private Sub LinkLabel13_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel13.LinkClicked
        ListaClientes.mostrar()
    End Sub

    Private Sub LinkLabel15_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel15.LinkClicked
        'Muestra la ventana de contactos
        ContactosLocales.refreshContactos()
        ContactosLocales.ShowDialog()
    End Sub

    Private Sub LinkLabel16_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel16.LinkClicked
        'Muestra el menu de reportes 
        panelesInvisibles()
        ' panelesInvisibles hides the other panels and borrarSombra clears the previous highlight.
        ' The reports link is then shaded, and Label48 is placed 14 pixels above it as the marker.
        PanelReportes.Visible = True
        borrarSombra()
        LinkLabel16.BackColor = Color.WhiteSmoke
        Label48.Top = LinkLabel16.Top - 14
        Label48.Visible = True
    End Sub

    Private Sub LinkLabel18_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel18.LinkClicked
        'Abre la página del SAT
        Process.Start("www.sat.gob.mx")
    End Sub

    Private Sub LinkLabel19_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel19.LinkClicked
        'Abre la consulta de la validez del CFD
        Process.Start("http://www.sat.gob.mx/sitio_internet/asistencia_contribuyente/" + _
                      "principiantes/comprobantes_fiscales/66_20014.html")
    End Sub

    Private Sub LinkLabel20_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel20.LinkClicked
        'Abre el portal de Publicador de CFDi
        Try
            ' The portal address is a per-station system value. Any failure to start it, including
            ' an empty value, is reported through errorLocal instead of escaping the handler.
            Process.Start(obtenervalorsistema(nom_estacion, "portalCFDs"))
        Catch ex As Exception
            errorLocal("No es posible abrir su portal de publicación de CFDs. Si no " + _
                       "tiene el servicio, lo puede solicitar con su distribuidor.", ex)
        End Try
    End Sub

    Private Sub LinkLabel17_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel17.LinkClicked
        Process.Start("http://get.adobe.com/es/reader/")
    End Sub

    Private Sub LinkLabel22_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel22.LinkClicked
        CFDi_certificados.mostrar()
    End Sub

    Private Sub RadioButton3_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles RadioButton3.CheckedChanged
        If RadioButton1.Checked Then
            My.Settings.cfd_automatio = 1
        End If
        If RadioButton2.Checked Then
            My.Settings.cfd_automatio = 2
        End If
        If RadioButton3.Checked Then
            My.Settings.cfd_automatio = 3
        End If
        My.Settings.Save()

        If RadioButton1.Checked Then
            Timer1.Enabled = True
            PictureBox1.Visible = True
            PictureBox2.Visible = False
            PictureBox3.Visible = False
            NotifyIcon1.Text = "El programa está ejecutándose en modo AUTOMÁTICO."
            Label19.Enabled = True
            Label31.Enabled = False
            Label20.Enabled = False
            Label21.Enabled = False
            TextBox3.Enabled = False
            Button4.Enabled = False
            Button5.Enabled = False
        ElseIf RadioButton2.Checked Then
            Timer1.Enabled = False
            PictureBox1.Visible = False
            PictureBox2.Visible = True
            PictureBox3.Visible = False
            NotifyIcon1.Text = "El programa está ejecutándose en modo MANUAL."
            Label19.Enabled = False
            Label31.Enabled = False
            Label20.Enabled = True
            Label21.Enabled = True
            TextBox3.Enabled = True
            Button4.Enabled = True
            Button5.Enabled = True
        Else
            Timer1.Enabled = True
            PictureBox1.Visible = False
            PictureBox2.Visible = False
            PictureBox3.Visible = True
            NotifyIcon1.Text = "El programa está ejecutándose en modo TRADICIONAL."
            Label19.Enabled = False
            Label31.Enabled = True
            Label20.Enabled = False
            Label21.Enabled = False
            TextBox3.Enabled = False
            Button4.Enabled = False
            Button5.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Clears the count and the list before reading, so a failed read leaves "0 Archivos" and an
    ''' empty list, and the empty Catch hides the error. RadioButton4 to RadioButton8 choose ruta1
    ''' to ruta5. If none is checked, dirInfo stays Nothing and GetFiles throws into that Catch.
    ''' </summary>
    Private Sub refreshArchivos()
        Dim dirInfo As IO.DirectoryInfo = Nothing
        Dim archivos As IO.FileInfo()
        Dim tot_archivos As Integer

        tot_archivos = 0
        Label22.Text = tot_archivos.ToString & " Archivos"
        ListBox1.Items.Clear()

        Try

            'Cargar archivos de acuerdo a la opción seleccionada en el cuadro de opciones 
            If RadioButton4.Checked Then
                dirInfo = New IO.DirectoryInfo(ruta1)
            End If
            If RadioButton5.Checked Then
                dirInfo = New IO.DirectoryInfo(ruta2)
            End If
            If RadioButton6.Checked Then
                dirInfo = New IO.DirectoryInfo(ruta3)
            End If
            If RadioButton7.Checked Then
                dirInfo = New IO.DirectoryInfo(ruta4)
            End If
            If RadioButton8.Checked Then
                dirInfo = New IO.DirectoryInfo(ruta5)
            End If

            ' Only .xml files are listed, compared without regard to case. For ruta5 the filter is
            ' replaced by every file, which reads the folder a second time.
            archivos = dirInfo.GetFiles("*.*").Where(Function(f) f.Extension.ToLower = ".xml").ToArray()
            If RadioButton8.Checked Then
                archivos = dirInfo.GetFiles("*.*")
            End If


            For Each fila In archivos
                ListBox1.Items.Add(New ListItemData(fila.Name, 1))
                tot_archivos += 1
            Next

            Label22.Text = tot_archivos.ToString & " Archivos"


        Catch ex As Exception
        End Try

    End Sub

    Private Sub RadioButton4_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs)
        refreshArchivos()
    End Sub

    Private Sub RadioButton5_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles RadioButton5.CheckedChanged
        refreshArchivos()
    End Sub

    Private Sub RadioButton6_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles RadioButton6.CheckedChanged
        refreshArchivos()
    End Sub

    Private Sub RadioButton7_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles RadioButton7.CheckedChanged
        refreshArchivos()
    End Sub

    Private Sub RadioButton8_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles RadioButton8.CheckedChanged
        refreshArchivos()
    End Sub

    ''' <summary>
    ''' Every watcher reloads the list for whichever folder is currently selected, whatever folder
    ''' the change came from.
    ''' </summary>
    Private Sub FileSystemWatcher1_Changed(ByVal sender As Object, ByVal e As System.IO.FileSystemEventArgs) Handles FileSystemWatcher1.Changed
        refreshArchivos()
    End Sub

    Private Sub FileSystemWatcher2_Changed(ByVal sender As Object, ByVal e As System.IO.FileSystemEventArgs) Handles FileSystemWatcher2.Changed
        refreshArchivos()
    End Sub

    Private Sub FileSystemWatcher3_Changed(ByVal sender As Object, ByVal e As System.IO.FileSystemEventArgs) Handles FileSystemWatcher3.Changed
        refreshArchivos()
    End Sub

    Private Sub FileSystemWatcher4_Changed(ByVal sender As Object, ByVal e As System.IO.FileSystemEventArgs) Handles FileSystemWatcher4.Changed
        refreshArchivos()
    End Sub

    Private Sub FileSystemWatcher5_Changed(ByVal sender As Object, ByVal e As System.IO.FileSystemEventArgs) Handles FileSystemWatcher5.Changed
        refreshArchivos()
    End Sub

    ''' <summary>
    ''' Decides whether to start the certificate update on BackgroundWorker1. It runs immediately if
    ''' no last-update date exists or this station has no hour configured. Otherwise it runs when
    ''' today's configured hour has passed and the last update was on an earlier day. With hour
    ''' 06:00 and a last update yesterday, a tick at 07:10 starts it, while a tick at 05:50 does
    ''' not.
    ''' </summary>
    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick

        ' A worker that is already running is never started again; the tick just ends.
        If BackgroundWorker1.IsBusy Then
            Exit Sub
        End If

        If obtenervalorsistema("ultimaActualizacionCertificados") = "" Then
            GoTo ActCertificados
        End If

        If obtenervalorsistema(nom_estacion, "actualizarCertificadosHora") = "" Then
            GoTo ActCertificados
        End If

        Dim horaActualizacion As DateTime

        ' Today's date with the hour text configured for this station appended, converted
        ' implicitly to a DateTime.
        horaActualizacion = Format(Now(), "yyyy-MMM-dd") & " " & _
                                        obtenervalorsistema(nom_estacion, "actualizarCertificadosHora")

        ' Formatting both dates to day, month and year and parsing them back drops the time, so
        ' only calendar days are compared.
        If horaActualizacion <= Now() And _
            CDate(Format(CDate(obtenervalorsistema("ultimaActualizacionCertificados")), "dd-MMM-yyyy")) < _
            CDate(Format(Now(), "dd-MMM-yyyy")) Then
            GoTo ActCertificados
        End If

        Exit Sub

ActCertificados:
        Label32.Text = "Actualizando..."
        Label32.Visible = True
        ProgressBar1.Visible = True
        ' subproceso is a shared field set to 1 before the worker starts. Timer2 is stopped first
        ' so further ticks cannot queue another start.
        subproceso = 1
        Timer2.Enabled = False
        BackgroundWorker1.RunWorkerAsync()
    End Sub
End Class
