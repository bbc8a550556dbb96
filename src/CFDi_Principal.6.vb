' Handles cancelling invoices and running the automatic invoice pipeline for this form. The
' cancellation handler finds an invoice row in facturas by serie and folio, asks the user to
' confirm, calls the stamping service when required, marks the row cancelled, then regenerates,
' mails, prints and copies its PDF. The timer handler takes one row queued with proceso = 10 on
' each tick. It validates the folio, writes certificate data, builds and stamps the XML, produces
' the XML and PDF files, then prints, mails and copies them, and finally sets proceso to 3 or to
' 11. The steps communicate through shared state: pasarela_error carries error text from each
' step, archivo_pdf and archivo_xml hold file paths, and TrackBar1 decides whether Timer5 runs.
Imports System.Net.Mail
Imports System.Security.Cryptography
Imports MySql.Data.MySqlClient
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.html
Imports System.Drawing
Imports Scripting
Imports System.Xml
Imports System.Xml.XPath
Imports cfdiOpenssl
Imports newcfdi
Imports System.Text.Encoding
Imports System.Convert
Imports ThoughtWorks.QRCode
Imports ThoughtWorks.QRCode.Codec
Imports System.Linq
Imports System.Security.Cryptography.X509Certificates
Imports System.Security.Cryptography.Pkcs
Imports ObtaDex.pasarela


Partial Public Class CFDi_Principal
    Inherits System.Windows.Forms.Form

#Region "LINKS"

    ''' <summary>
    ''' Cancels the invoice identified by the serie in TextBox9 and the folio in NumericUpDown1. In
    ''' CBB mode only the local record and the PDF change. In every other mode the stamping service
    ''' must accept the cancellation before the database row is touched, so a rejected request
    ''' leaves the invoice untouched and still stamped.
    ''' </summary>
    Private Sub LinkLabel36_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel36.LinkClicked

        Dim sSQL As String = ""
        Dim dtt As DataTable
        Dim row As DataRow

        ' Companies of type CFD_FAC or CFD_REC are handled entirely by cancela_cfd, and none of
        ' the logic below runs for them.
        If empresa.tipo = "CFD_FAC" Or empresa.tipo = "CFD_REC" Then
            cancela_cfd()
            Exit Sub
        End If

        Try
            'Obtiene la informacion del CFD con base al ID seleccionado
            sSQL = "SELECT Id, serie, folio, R_nombre, total, Estado, addNumcli, proceso, UUID FROM facturas WHERE serie LIKE '" & MySqlHelper.EscapeString(TextBox9.Text) & "' and folio = " & NumericUpDown1.Value

            ' LIKE without wildcards behaves as an equality test, but a % or _ typed into TextBox9
            ' still acts as a wildcard. An empty serie box therefore matches only rows whose serie
            ' is empty.
            dtt = crearTablaDatos(sSQL)

            ' When no row matches there is nothing to cancel, so the user is warned and the
            ' handler stops.
            If dtt.Rows.Count = 0 Then
                MsgBox("La factura no esta registrada.", MsgBoxStyle.Exclamation + MsgBoxStyle.ApplicationModal, nombrePrograma)
                Exit Sub
            End If

            ' Every matching row goes through the checks and the confirmation, but any Exit Sub
            ' inside the loop also abandons the rows that have not been visited yet.
            For Each row In dtt.Rows
                'revisa si ya se encuentra cancelada
                If CInt(row("Estado")) = 0 Or CInt(row("proceso")) = 4 Then
                    MsgBox("El documento ya se ecuentra cancelado.", MsgBoxStyle.Exclamation + MsgBoxStyle.ApplicationModal, nombrePrograma)
                    Exit Sub
                End If

                'revisa si se encuentra timbrado
                If licenciaActual.Modo <> "CBB" Then
                    ' Outside CBB mode only rows with proceso 3, the value the timer writes after
                    ' stamping, may be cancelled, because the service works from the stamped UUID.
                    If CInt(row("proceso")) <> 3 Then
                        MsgBox("El documento no esta generado o timbrado.", MsgBoxStyle.Exclamation + MsgBoxStyle.ApplicationModal, nombrePrograma)
                        Exit Sub
                    End If
                End If

                'confirma cancelacion
                If licenciaActual.Modo = "CBB" Then
                    ' The CBB prompt omits the UUID. For example, serie A, folio 15 and a total of
                    ' 1234.5 appear as "A-15 … $ 1,234.50".
                    If MsgBox("¿Confirma que desea cancelar la factura " & row("serie").ToString() & "-" & row("folio").ToString() & " a nombre de " & row("R_nombre").ToString() & " por un importe total de " & Format(row("total"), "$ #,##0.00") & " ?", MsgBoxStyle.YesNo, nombrePrograma) = MsgBoxResult.No Then
                        Exit Sub
                    End If
                Else
                    If MsgBox("¿Confirma que desea cancelar la factura " & row("serie").ToString() & "-" & row("folio").ToString() & " a nombre de " & row("R_nombre").ToString() & " por un importe total de " & Format(row("total"), "$ #,##0.00") & " y con el FOLIO FISCAL " & row("UUID").ToString() & " ?", MsgBoxStyle.YesNo, nombrePrograma) = MsgBoxResult.No Then
                        Exit Sub
                    End If
                End If


                'codigo de prueba del nuevo pasarela
                'cancela eb el pasatela
                Dim oCancelacion As cancelaCFDi
                Dim oCancelacionM As cancelaCFDiReal

                'valida que tipo de servicio se va a usar
                Dim errores As String


                ' CBB invoices are never sent to the cancellation service; only the row's status
                ' fields and the PDF are updated.
                If licenciaActual.Modo = "CBB" Then
                    'SOLO GUARDA EL ESTADO DE CANCELACION Y EL PROCESO DE CANCELACION
                    sSQL = "UPDATE facturas SET Estado = 0, proceso = 4, fechaCancelacion = " & fechaTiempoDB(Now) & " WHERE Id = " & CInt(row("Id"))
                    ejecutarSQL(sSQL)

                    'genera y envia el pdf
                    generaPDFcbb(CLng(row("Id")), "CANCELA")
                    ' The cancellation PDF is printed from OP_CFD.archivo_pdf, and only when
                    ' pImprimirPDF is set.
                    If pImprimirPDF Then
                        ImprimePDF(OP_CFD.archivo_pdf, row("SERIE").ToString)
                    End If

                    MsgBox("El documento ha sido cancelado.", MsgBoxStyle.Information, nombrePrograma)

                    'resetea el documento
                    NumericUpDown1.Value = 1
                    ' Clears the inputs for the next cancellation. The Exit Sub that follows ends
                    ' the loop after the first CBB row.
                    TextBox9.Text = ""
                    TextBox9.Focus()
                    Exit Sub
                Else

                    ' modo_prueba picks the test cancellation class, otherwise the production one
                    ' is used. Both classes take SenderId and SSP from the license and return
                    ' "HECHO" when the call itself completed; any other return value is error
                    ' text.
                    If empresa.Sucursal.modo_prueba Then
                        oCancelacion = New cancelaCFDi(licenciaActual.SenderId, licenciaActual.SSP)
                        errores = oCancelacion.cancelar(row("UUID").ToString)
                        If errores <> "HECHO" Then
                            MsgBox(errores, MsgBoxStyle.Exclamation, nombrePrograma)
                            Exit Sub
                        Else
                            ' Each of these assignments replaces errores, so a rejection in test
                            ' mode shows only ErrorDescription. The production branch instead
                            ' joins all three fields.
                            errores = oCancelacion.respuesta(0).Status.ToString
                            errores = oCancelacion.respuesta(0).FieldName
                            errores = oCancelacion.respuesta(0).ErrorDescription
                            ' Only status 201 in the first response entry is treated as an
                            ' accepted cancellation; any other status aborts before the database
                            ' changes.
                            If oCancelacion.respuesta(0).Status <> 201 Then
                                MsgBox(errores, MsgBoxStyle.Exclamation, nombrePrograma)
                                Exit Sub
                            End If
                        End If
                    Else
                        oCancelacionM = New cancelaCFDiReal(licenciaActual.SenderId, licenciaActual.SSP)
                        errores = oCancelacionM.cancelar(row("UUID").ToString)
                        If errores <> "HECHO" Then
                            MsgBox(errores, MsgBoxStyle.Exclamation, nombrePrograma)
                            Exit Sub
                        Else
                            ' Builds the message as status, field name and description separated
                            ' by " | ". For example, status 300 with field X and description Y
                            ' gives "300 | X | Y".
                            errores = oCancelacionM.respuesta(0).Status.ToString
                            errores &= " | " & oCancelacionM.respuesta(0).FieldName
                            errores &= " | " & oCancelacionM.respuesta(0).ErrorDescription
                            If oCancelacionM.respuesta(0).Status <> 201 Then
                                MsgBox(errores, MsgBoxStyle.Exclamation, nombrePrograma)
                                Exit Sub
                            End If
                        End If
                    End If

                    'SOLO GUARDA EL ESTADO DE CANCELACION Y EL PROCESO DE CANCELACION
                    sSQL = "UPDATE facturas SET Estado = 0, proceso = 4, fechaCancelacion = " & fechaTiempoDB(Now) & " WHERE Id = " & CInt(row("Id"))
                    ' This UPDATE runs only after the service has accepted, so the stored state
                    ' never claims a cancellation the service refused.
                    ejecutarSQL(sSQL)
                    'Genera el PDF con los procesos marcados por la tabal de configuración
                    pasarela_error = ""
                    generaPDFcfdi(CLng(row("Id")), "")
                    If pasarela_error <> "" Then
                        ' The cancellation is already recorded at this point; only the mailing,
                        ' printing and copying of the PDF are skipped.
                        MsgBox("Se generó un error al crear el archivo PDF de la cancelación,el CFDi está cancelado pero no se envió ningún correo electrónico, necesitará enviar los correos electrónicos de forma manual.", MsgBoxStyle.Exclamation, nombrePrograma)
                    Else
                        ' numCliente decides below whether a copy also goes into a folder for that
                        ' client.
                        If Not IsDBNull(row("addNumcli")) Then
                            numCliente = row("addNumcli").ToString()
                        Else
                            numCliente = ""
                        End If

                        ' Builds the Upload path from dir_entrada plus the PDF's file name.
                        ' CountSubStr counts the backslashes, and GetSubStr takes the piece after
                        ' the last one; for example, "C:\out\A15.pdf" has 2 backslashes, so piece
                        ' 3 is "A15.pdf".
                        Dim gg As String = dir_entrada & "Upload\" & GetSubStr(archivo_pdf, "\", CountSubStr(archivo_pdf, "\") + 1)
                        My.Computer.FileSystem.CopyFile(archivo_pdf, gg, True)

                        If pEnviarCorreo Then
                            ' Recipient groups 1 and 2 from obtenerDestinatarios both receive the
                            ' Upload copy of the cancellation PDF.
                            enviarCorreoCancelacion(gg, "", obtenerDestinatarios(CInt(row("Id")), 1), "", obtenerNumFactura(CInt(row("Id"))))
                            enviarCorreoCancelacion(gg, "", obtenerDestinatarios(CInt(row("Id")), 2), "", obtenerNumFactura(CInt(row("Id"))))
                        End If

                        If pImprimirPDF Then
                            ImprimePDF(OP_CFD.archivo_pdf, row("SERIE").ToString)
                        End If

                        ' The backup copy in ruta6 overwrites any existing file with the same
                        ' name.
                        If activarRespaldos Then
                            My.Computer.FileSystem.CopyFile(archivo_pdf, ruta6 & GetSubStr(archivo_pdf, "\", CountSubStr(archivo_pdf, "\") + 1), True)
                        End If

                        ' A client folder copy needs both organizaCarpetas and a client number;
                        ' the folder is named after the number and sits under salida_PDF.
                        If organizaCarpetas = True And numCliente <> "" Then
                            My.Computer.FileSystem.CopyFile(archivo_pdf, empresa.Sucursal.salida_PDF & numCliente & "\" & GetSubStr(archivo_pdf, "\", CountSubStr(archivo_pdf, "\") + 1), True)
                        End If

                    End If

                    MsgBox("El documento con folio fiscal " & row("UUID").ToString & " ha sido cancelado.", MsgBoxStyle.Information, nombrePrograma)

                    'resetea el documento
                    NumericUpDown1.Value = 1
                    TextBox9.Text = ""
                    TextBox9.Focus()
                End If
            Next
        Catch ex As Exception
            ' An exception is reported through errorLocal, but any UPDATE that already ran remains
            ' in effect.
            errorLocal("Error en el proceso", ex)
        End Try

    End Sub

    ''' <summary>
    ''' Pressing Enter moves focus from serie to folio and, in the next handler, from folio to the
    ''' cancel link, so the whole cancellation can be driven from the keyboard.
    ''' </summary>
    Private Sub TextBox9_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        If e.KeyChar = Chr(13) Then
            Me.NumericUpDown1.Focus()
        End If
    End Sub

    Private Sub NumericUpDown1_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles NumericUpDown1.KeyPress
        If e.KeyChar = Chr(13) Then
            Me.LinkLabel36.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Hides every panel, then shows the automation panel matching the license mode; any mode other
    ''' than SQL or XML leaves no panel visible.
    ''' </summary>
    Private Sub LinkLabel34_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel34.LinkClicked
        panelesInvisibles()
        If licenciaActual.Modo = "SQL" Then Me.PanelAutomatizacionSQL.Visible = True
        If licenciaActual.Modo = "XML" Then Me.PanelProcesos.Visible = True
        borrarSombra()
    End Sub

    ''' <summary>
    ''' TrackBar value 0 means manual mode: Timer5 stops and the setting cfd_automatio is stored as
    ''' 2. Any other value means automatic mode: the timer starts and the setting is stored as 1.
    ''' The setting is saved immediately so the choice survives a restart.
    ''' </summary>
    Private Sub TrackBar1_Scroll(sender As System.Object, e As System.EventArgs) Handles TrackBar1.Scroll
        If TrackBar1.Value = 0 Then
            Me.Timer5.Enabled = False
            Me.Label68.BackColor = Color.WhiteSmoke
            Me.Label64.BackColor = Color.WhiteSmoke
            Me.Label65.BackColor = Color.WhiteSmoke
            TrackBar1.BackColor = Me.PanelAutomatizacionSQL.BackColor
            Me.Label67.BackColor = Color.White
            Me.Label69.BackColor = Color.White
            Me.Label66.BackColor = Color.White
            My.Settings.cfd_automatio = 2
            Me.Timer5.Enabled = False
            Me.PictureBox1.Visible = False
            Me.PictureBox2.Visible = True
            Me.PictureBox3.Visible = False
            NotifyIcon1.Text = "El programa está ejecutándose en modo MANUAL."
        Else
            Me.Timer5.Enabled = True
            Me.Label68.BackColor = Color.White
            Me.Label64.BackColor = Color.White
            Me.Label65.BackColor = Color.White
            TrackBar1.BackColor = Color.SteelBlue
            Me.Label67.BackColor = Color.WhiteSmoke
            Me.Label69.BackColor = Color.WhiteSmoke
            Me.Label66.BackColor = Color.WhiteSmoke
            My.Settings.cfd_automatio = 1
            Me.Timer5.Enabled = True
            Me.PictureBox1.Visible = True
            Me.PictureBox2.Visible = False
            Me.PictureBox3.Visible = False
            NotifyIcon1.Text = "El programa está ejecutándose en modo AUTOMÁTICO."
        End If
        My.Settings.Save()
    End Sub

    ''' <summary>
    ''' Each tick processes at most one queued invoice. Failures before stamping set proceso 11,
    ''' failures after stamping keep proceso 3 with notes, and full success sets proceso 3. Every
    ''' exit path re-enables Timer5 according to TrackBar1.
    ''' </summary>
    Private Sub Timer5_Tick(sender As System.Object, e As System.EventArgs) Handles Timer5.Tick
        Dim notas_previa As String = "Error en la lectura del documento en la base de datos, no se generó el CFDi"
        Dim msg As String
        Dim folio_elegido As Long
        Dim Id As Integer = -1
        Dim txt, folio, Serie As String
        Dim sSQL As String = ""
        Dim timbrado As Boolean = False
        Serie = ""
        txt = ""

        ' In manual mode ticks are ignored even if the timer is still enabled.
        If TrackBar1.Value = 0 Then
            Exit Sub
        End If

        Try
            ' proceso 10 marks a queued invoice, and LIMIT 1 takes one per tick. A result of 0 or
            ' less means the queue is empty.
            Id = ejecutarSQLregresar("SELECT Id FROM facturas WHERE proceso = 10 LIMIT 1")

            If Id <= 0 Then
                Exit Sub
            End If

            ' The timer is stopped before the long steps, so no later tick starts a second invoice
            ' until this one reaches an exit that restarts it.
            Timer5.Enabled = False

            ' folio is reused as the error text saved into notas, while txt names the current
            ' stage so the catch block can report where the exception happened.
            folio = "-"
            txt = "Error en la sección de validación."

            'Valida que el folio asignado sea el correcto
            folio_elegido = ejecutarSQLregresar("SELECT folio FROM facturas WHERE Id = " & Id)
            ' The next query searches for a non-queued row with the same serie and folio. Any
            ' result other than Nothing means the number is taken, and the queued row fails with
            ' proceso 11.
            Serie = ejecutarSQLregresar("SELECT serie FROM facturas WHERE Id = " & Id)
            'consulta que el folio esté disponible
            If ejecutarSQLregresar("SELECT folio FROM facturas WHERE proceso <> 10 AND serie = '" & MySqlHelper.EscapeString(If(Serie, "")) & "' AND folio = " & folio_elegido.ToString()) Is Nothing = False Then
                folio = "Ya existe una factura con la serie y el folio de la factura que está intentando generar, cambie la serie o el folio a uno disponible para generar la factura."
                notas_previa = folio
                GoTo error_exit
            End If

            'valida que el folio sea el mayor
            If Serie = "" Then
                ' An empty serie is passed to validaFoliosCFDi as a single space; both branches
                ' report the same message.
                If validaFoliosCFDi(" ", folio_elegido, False, Now) = False Then
                    folio = "Existe un problema con el certificado de sello digital o la validación de su licencia, por favor revise la serie de la sucursal actual, los números de folios y la fecha de su licencia. Serie/folio/fecha: " & Serie & "/" & folio_elegido.ToString() & "/" & Now.ToString()
                    notas_previa = folio
                    GoTo error_exit
                End If
            Else
                If validaFoliosCFDi(Serie, folio_elegido, False, Now) = False Then
                    folio = "Existe un problema con el certificado de sello digital o la validación de su licencia, por favor revise la serie de la sucursal actual, los números de folios y la fecha de su licencia. Serie/folio/fecha: " & Serie & "/" & folio_elegido.ToString() & "/" & Now.ToString()
                    notas_previa = folio
                    GoTo error_exit
                End If
            End If

            txt = "ERROR en la actualización de datos de certificado."
            ' Builds an UPDATE that sets addenda = 1 plus the seal and certificate columns, one
            ' construirSQL2 fragment per column.
            OP_CFD.SQLfacturas = "UPDATE facturas SET "
            OP_CFD.SQLfacturas &= "addenda = 1, "

            OP_CFD.SQLfacturas &= construirSQL2("Comprobante", "sello", "sello", "sello", False, 2, 0, 0)
            OP_CFD.SQLfacturas &= construirSQL2("Comprobante", "noAprobacion", "noAprobacion", cerNumAprobacion.ToString(), False, 5, 0, 0)
            OP_CFD.SQLfacturas &= construirSQL2("Comprobante", "anoAprobacion", "anoAprobacion", cerAño.ToString(), False, 5, 0, 0)
            OP_CFD.SQLfacturas &= construirSQL2("Comprobante", "noCertificado", "noCertificado", empresa.sello_numero, False, 1, 20, 20)
            OP_CFD.SQLfacturas &= construirSQL2("Comprobante", "certificado", "certificado", empresa.sello_cer_txt, False, 2, 0, 0)

            'cierra el codigo sql de facturas
            OP_CFD.SQLfacturas = OP_CFD.SQLfacturas.Substring(0, OP_CFD.SQLfacturas.Length - 2)
            ' The Substring before this line removes the last two characters, the separator after
            ' the final SET item, so WHERE follows a complete assignment list.
            OP_CFD.SQLfacturas = OP_CFD.SQLfacturas & " WHERE Id = " & Id

            ' Certificate data is written to the row before XML generation starts.
            ejecutarSQL(OP_CFD.SQLfacturas)

            txt = "Error en el módulo de generación de XML"
            'Genera el XML del servicio de pasarela
            pasarela_error = ""

            ' Generar_XML_CFDi and aTimbrar report failures through pasarela_error, which becomes
            ' the note for a proceso 11 row.
            If Generar_XML_CFDi(Id, sSQL, "01") = False Then
                folio = pasarela_error
                notas_previa = folio
                GoTo error_exit
            End If

            'timbra la factura
            If OP_CFDI.aTimbrar(Id, sSQL, "") = False Then
                folio = pasarela_error
                notas_previa = folio
                GoTo error_exit
            End If
            ' From here on the invoice is stamped. Later failures go to error_exit_xml, which
            ' keeps proceso 3, so the row never returns to 11.
            timbrado = True

            ' msg keeps whatever pasarela_error held after stamping; it is appended to later
            ' messages and shown in the success balloon.
            msg = pasarela_error
            'Genera el archivo XML del CFDi, si este falla marca como error el proceso, pero sigue contando el CFDi
            pasarela_error = "Error al crear el archivo XML" & msg
            ' pasarela_error is preset with a prefix so a failure inside generaXMLcfdi leaves
            ' descriptive text behind.
            If OP_CFDI.generaXMLcfdi(Id) = False Then
                folio = "El proceso de generación y timbrado del documento se completó con éxito, pero no se ha podido generar el archivo XML. Revise que esté disponible y que esté correcta la ruta de almacenamiento de los archivos XMLs en la parte de configuración, no se ha podido guardar el documento en: " & empresa.Sucursal.salida_XML & ". No se enviarán los correos electrónicos ni la impresión del documento. Intente generar de forma manual el archivo XML después de solucionar el error de la ruta. Consulte a su proveedor de servicios para solucionar el error." & msg
                notas_previa = folio
                'si el archivo XML no se puede generar, nunca se generan los correos necesarios
                GoTo error_exit_xml
            Else
                ' The inner Try sends a PDF exception to the stamped error path instead of the
                ' outer catch.
                Try
                    'Genera el PDF con los procesos marcados por la tabal de configuración
                    pasarela_error = ""
                    generaPDFcfdi(Id, "")

                    ' Text left in pasarela_error after generaPDFcfdi means the PDF was not
                    ' created.
                    If pasarela_error <> "" Then
                        folio = pasarela_error & "El proceso de generación, timbrado y creación de archivo XML se completó con éxito, pero no se ha podido generar el archivo PDF. Revise que esté disponible y que esté correcta la ruta de almacenamiento de los archivos PDFs en la parte de configuración, no se ha podido guardar el documento en: " & empresa.Sucursal.salida_PDF & ". No se enviarán los correos electrónicos ni la impresión del documento. Intente generar de forma manual el archivo PDF después de solucionar el error de la ruta. Consulte a su proveedor de servicios para solucionar el error." & msg
                        notas_previa = folio
                        'si el archivo PDF no se puede generar, nunca se generan los correos necesarios
                        GoTo error_exit_xml
                    End If
                Catch ex As Exception
                    folio = pasarela_error & "El proceso de generación, timbrado y creación de archivo XML se completó con éxito, pero no se ha podido generar el archivo PDF. Revise que esté disponible y que esté correcta la ruta de almacenamiento de los archivos PDFs en la parte de configuración, no se ha podido guardar el documento en: " & empresa.Sucursal.salida_PDF & ". No se enviarán los correos electrónicos ni la impresión del documento. Intente generar de forma manual el archivo PDF después de solucionar el error de la ruta. Consulte a su proveedor de servicios para solucionar el error." & msg
                    notas_previa = folio
                    'si el archivo PDF no se puede generar, nunca se generan los correos necesarios
                    GoTo error_exit_xml
                End Try
            End If

            txt = "El proceso de generación y timbrado del documento se completó con éxito, pero se generó un error al imprimir, enviar los correos electrónicos o copiar los archivos."
            ' ToString on a Nothing result would throw, and that exception lands in the outer
            ' catch as a stamped-stage error.
            Serie = ejecutarSQLregresar("SELECT serie FROM facturas WHERE Id = " & Id).ToString()

            ' Printing here follows the branch's imprimirPDF setting, not pImprimirPDF.
            If empresa.Sucursal.imprimirPDF Then
                ImprimePDF(OP_CFD.archivo_pdf, Serie)
            End If

            'enviar correo a addenda
            Dim tmp_dest_addenda As Integer
            Dim tmp_dest_addenda_array As String

            ' addMail may hold several addresses separated by ";".
            destinatariosAddenda = Trim(ejecutarSQLregresar("SELECT addMail FROM facturas WHERE Id = " & Id).ToString())


            ' Rewrites each address a as "a<a>;". A single "a" becomes "a<a>;", and "a;b" has 1
            ' separator, so the loop runs over 2 pieces and yields "a<a>;b<b>;".
            If destinatariosAddenda <> "" Then
                tmp_dest_addenda = CountSubStr(destinatariosAddenda, ";")
                If tmp_dest_addenda = 0 Then
                    destinatariosAddenda &= "<" & destinatariosAddenda & ">;"
                Else
                    tmp_dest_addenda_array = ""
                    For tmp_dest_indice As Integer = 1 To tmp_dest_addenda + 1
                        tmp_dest_addenda_array &= GetSubStr(destinatariosAddenda, ";", tmp_dest_indice) & "<" & GetSubStr(destinatariosAddenda, ";", tmp_dest_indice) & ">;"
                    Next
                    destinatariosAddenda = tmp_dest_addenda_array
                End If

            End If

            ' Text of 5 characters or fewer is treated as no addenda recipients.
            If Trim(destinatariosAddenda).Length > 5 Then
                ' pAdjuntarFolio decides whether the invoice number from obtenerNumFactura is
                ' passed as the last argument.
                If pAdjuntarFolio Then
                    enviarCorreo(archivo_pdf, archivo_xml, destinatariosAddenda, obtenerDestOcultos(Id), obtenerNumFactura(Id))
                Else
                    enviarCorreo(archivo_pdf, archivo_xml, destinatariosAddenda, obtenerDestOcultos(Id), "")
                End If
            End If

            ' Group 1 receives the PDF and the XML, group 2 only the PDF, and group 3 only the
            ' XML; all three get the blind copies from obtenerDestOcultos.
            If pEnviarCorreo Then
                If pAdjuntarFolio Then
                    enviarCorreo(archivo_pdf, archivo_xml, obtenerDestinatarios(Id, 1), obtenerDestOcultos(Id), obtenerNumFactura(Id))
                    enviarCorreo(archivo_pdf, "", obtenerDestinatarios(Id, 2), obtenerDestOcultos(Id), obtenerNumFactura(Id))
                    enviarCorreo("", archivo_xml, obtenerDestinatarios(Id, 3), obtenerDestOcultos(Id), obtenerNumFactura(Id))
                Else
                    enviarCorreo(archivo_pdf, archivo_xml, obtenerDestinatarios(Id, 1), obtenerDestOcultos(Id), "")
                    enviarCorreo(archivo_pdf, "", obtenerDestinatarios(Id, 2), obtenerDestOcultos(Id), "")
                    enviarCorreo("", archivo_xml, obtenerDestinatarios(Id, 3), obtenerDestOcultos(Id), "")
                End If
            End If

            'copia el PDF a la carpeta de out
            My.Computer.FileSystem.CopyFile(archivo_pdf, dir_entrada & "Upload\" & GetSubStr(archivo_pdf, "\", CountSubStr(archivo_pdf, "\") + 1), True)
            'copia el XML a la carpeta de out
            My.Computer.FileSystem.CopyFile(archivo_xml, dir_entrada & "Upload\" & GetSubStr(archivo_xml, "\", CountSubStr(archivo_xml, "\") + 1), True)

            ' The Upload copies above and these backup copies overwrite files of the same name. A
            ' copy failure reaches the outer catch and, because timbrado is True, keeps proceso 3
            ' with txt as the note.
            If activarRespaldos Then
                'copia el PDF a la carpeta de respaldos
                My.Computer.FileSystem.CopyFile(archivo_pdf, ruta6 & GetSubStr(archivo_pdf, "\", CountSubStr(archivo_pdf, "\") + 1), True)
                'copia el XML a la carpeta de respaldos
                My.Computer.FileSystem.CopyFile(archivo_xml, ruta6 & GetSubStr(archivo_xml, "\", CountSubStr(archivo_xml, "\") + 1), True)
            End If

            'copia el PDF y el XML a la carpeta del cliente
            If organizaCarpetas = True And numCliente <> "" Then
                ' numCliente is not assigned in this handler, so it holds whatever value was last
                ' set elsewhere, such as by the cancellation handler.
                My.Computer.FileSystem.CopyFile(archivo_pdf, empresa.Sucursal.salida_PDF & numCliente & "\" & GetSubStr(archivo_pdf, "\", CountSubStr(archivo_pdf, "\") + 1), True)
                My.Computer.FileSystem.CopyFile(archivo_xml, empresa.Sucursal.salida_XML & numCliente & "\" & GetSubStr(archivo_xml, "\", CountSubStr(archivo_xml, "\") + 1), True)
            End If

            '----------------------------------------------------------
            'GENERADO CORRECTAMENTE ....

            'envía un globo informativo con el resultado del proceso
            Dim tape As String
            ' The tray icon's balloon text is saved, the result is shown, and the old text is
            ' restored.
            tape = NotifyIcon1.BalloonTipText
            NotifyIcon1.BalloonTipText = "CFDI generado: " & msg
            NotifyIcon1.ShowBalloonTip(2)
            NotifyIcon1.BalloonTipText = tape

            'actualiza la tabla para pasar al siguiente estado
            sSQL = "UPDATE facturas SET proceso = 3 WHERE Id = " & Id
            ' Only a run in which every step succeeded ends here, with proceso 3 and no notes
            ' written.
            ejecutarSQL(sSQL)
        Catch ex As Exception
            ' timbrado decides which label applies: an exception after stamping must not mark the
            ' row as 11.
            folio = txt
            notas_previa = folio
            If timbrado Then
                GoTo error_exit_xml
            End If
            GoTo error_exit
        End Try

        ' Restores the timer according to the mode, because a user could switch to manual while
        ' the tick was running.
        If TrackBar1.Value = 0 Then
            Me.Timer5.Enabled = False
        Else
            Me.Timer5.Enabled = True
        End If

        Exit Sub
' Reached only before stamping succeeded. proceso 11 takes the row out of the proceso = 10 queue,
' so it is not retried, and notas records the reason.
error_exit:
        'envía un globo informativo con el resultado del proceso
        Dim tape1 As String
        tape1 = NotifyIcon1.BalloonTipText
        NotifyIcon1.BalloonTipText = notas_previa
        NotifyIcon1.ShowBalloonTip(2)
        NotifyIcon1.BalloonTipText = tape1

        'cambia el estado de validacion para marcar que no se ha podido validar o generar el documento
        sSQL = "UPDATE facturas SET proceso = 11, notas = " & textoDB(folio) & " WHERE Id = " & Id
        ejecutarSQL(sSQL)

        If TrackBar1.Value = 0 Then
            Me.Timer5.Enabled = False
        Else
            Me.Timer5.Enabled = True
        End If

        Exit Sub
' Reached when the invoice was stamped but a later step (XML or PDF file, printing, mailing or
' copying) failed. The invoice keeps proceso = 3, and the notes explain which stage failed.
error_exit_xml:
        'envía un globo informativo con el resultado del proceso
        Dim tape2 As String
        tape2 = NotifyIcon1.BalloonTipText
        NotifyIcon1.BalloonTipText = notas_previa
        NotifyIcon1.ShowBalloonTip(2)
        NotifyIcon1.BalloonTipText = tape2

        'marca como error el estado de generacion de XML o PDF
        sSQL = "UPDATE facturas SET proceso = 3, notas = " & textoDB(folio) & " WHERE Id = " & Id
        ejecutarSQL(sSQL)

        If TrackBar1.Value = 0 Then
            Me.Timer5.Enabled = False
        Else
            Me.Timer5.Enabled = True
        End If
    End Sub


    ''' <summary>
    ''' Opens the maintenance form.
    ''' </summary>
    Private Sub LinkLabel21_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel21.LinkClicked
        CFDi_Mtto.mostrar()
    End Sub

    ''' <summary>
    ''' Opens the PDF format form.
    ''' </summary>
    Private Sub LinkLabel37_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel37.LinkClicked
        CFDi_FormatoPDF.mostrar()
    End Sub

    Private Sub LinkLabel38_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel38.LinkClicked
        ' Opens an external download page in the default browser through Process.Start.
        Process.Start("http://java.com/es/download/")
    End Sub

    Private Sub LinkLabel39_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel39.LinkClicked
        ' Opens the SAT public CFDI verification page in the default browser.
        Process.Start("https://verificacfdi.facturaelectronica.sat.gob.mx/")
    End Sub

    Private Sub LinkLabel40_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel40.LinkClicked
        ' Opens a SAT consultation page for checking receipts.
        Process.Start("https://www.consulta.sat.gob.mx/SICOFI_WEB/ModuloSituacionFiscal/VerificacionComprobantes.asp")
    End Sub

    Private Sub LinkLabel41_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel41.LinkClicked
        ' Opens a SAT receipt validator page.
        Process.Start("https://www.consulta.sat.gob.mx/SICOFI_WEB/ModuloECFD_Plus/ValidadorComprobantes/Validador.asp")
    End Sub

    Private Sub PictureBox5_Click(sender As System.Object, e As System.EventArgs) Handles PictureBox5.Click
        ' Opens an external PDF reader download page.
        Process.Start("http://get.adobe.com/es/reader/")
    End Sub

    Private Sub PictureBox6_Click(sender As System.Object, e As System.EventArgs) Handles PictureBox6.Click
        ' Opens the same download page as LinkLabel38.
        Process.Start("http://java.com/es/download/")
    End Sub

#End Region

End Class
