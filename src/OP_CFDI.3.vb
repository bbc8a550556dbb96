' Stamps a stored invoice through an external stamping service, saves the result, and can copy a
' summary of it to a remote MySQL registry. It also picks PDF generators by the branch's
' configured format, writes the stamped XML to disk, and offers iTextSharp helpers for placing
' text. aTimbrar needs the facturas row at proceso 1 and leaves it at proceso 3, and generaXMLcfdi
' only reads rows at proceso 3, so it depends on a prior successful stamp. Errors travel through
' the shared pasarela_error string: aTimbrar fills it, and the PDF wrappers clear it and then
' check whether the generator set it.
Imports MySql.Data.MySqlClient
Imports System.Math
Imports System.Security.Cryptography.X509Certificates
Imports System.Security
Imports System.Xml

Imports iTextSharp.text
Imports iTextSharp.text.pdf

Partial Module OP_CFDI


    ''' <summary>
    ''' Returns True only after the service answers "HECHO" with a stamped status and the record has
    ''' been updated; on any other outcome pasarela_error holds the reason and the record is left
    ''' unchanged.
    ''' </summary>
    Public Function aTimbrar(ByVal folio As Long, ByVal XMLsource As String, ByVal seriefolio As String) As Boolean

        Dim XMLtimbrado As String = ""
        Dim cadena_original_timbre As String = ""

        ' A generic message is set first so that every early return carries some error text.
        pasarela_error = "Error en el módulo de timbrado."

        SQLtext = "SELECT preXML, serie, folio, proceso FROM facturas WHERE Id = " & folio
        ' dbInfo is a shared reader that another caller may have left open, so it is closed before
        ' being reassigned.
        If Not dbInfo.IsClosed Then dbInfo.Close()
        dbInfo = CrearLector(SQLtext)
        If Not dbInfo.HasRows Then
            pasarela_error = "No es posible leer el registro del documento o no se encuentra en la base de datos."
            dbInfo.Close()
            Return False
        End If

        dbInfo.Read()
        ' Only proceso 1 is accepted, which also stops an already-stamped record (proceso 3) from
        ' being sent a second time.
        If CInt(dbInfo("proceso")) <> 1 Then
            pasarela_error = "El registro no está preparado para el proceso de timbrado o ya se ha realizado."
            dbInfo.Close()
            Return False

        End If

        Dim Timbra As New JaldaRel.timbrarBuzoneReal(dbInfo("serie").ToString & "_" & dbInfo("folio").ToString, licenciaActual.RFC, licenciaActual.FileType, 1, licenciaActual.SenderId, licenciaActual.SSP)

        ' Up to three automatic attempts: x runs 1, 2, 3, and on "HECHO" it jumps to 100 and then
        ' 101, ending the loop at once.
        Dim x As Integer = 1
        While x < 4
            XMLtimbrado = Timbra.timbrar(dbInfo("preXML").ToString, dbInfo("serie").ToString & dbInfo("folio").ToString)
            If XMLtimbrado = "HECHO" Then
                x = 100
            End If
            x = x + 1
        End While

        If XMLtimbrado <> "HECHO" Then
            ' After the automatic attempts fail, each Yes from the user buys two more attempts (x
            ' = 1, 2); the outer loop ends on No or on success.
            While MsgBox("La red está saturada, se recomienda intentar de nuevo la certificación, ¿Desea intentar de nuevo la certificación?)", MsgBoxStyle.YesNo, nombrePrograma) = MsgBoxResult.Yes
                x = 1
                While x < 3
                    XMLtimbrado = Timbra.timbrar(dbInfo("preXML").ToString, dbInfo("serie").ToString & dbInfo("folio").ToString)
                    If XMLtimbrado = "HECHO" Then
                        x = 100
                    End If
                    x = x + 1
                End While
                If XMLtimbrado = "HECHO" Then Exit While
            End While
        End If

        ' Any reply other than "HECHO" is the service's own message, and it is passed on as the
        ' error.
        If XMLtimbrado <> "HECHO" Then
            pasarela_error = XMLtimbrado

            dbInfo.Close()
            Return False
        End If

        ' Status "7" or "5" counts as stamped, and "10" and "99" abort. Any other status falls
        ' through and is saved as if it were stamped.
        Select Case Timbra.response.datosAdicionales.status
            Case "7", "5"
                pasarela_error = "Documento Timbrado: " & Timbra.response.UUID
            Case "10"
                pasarela_error = "Documento Enviado pero no ha sido timbrado. "
                dbInfo.Close()
                Return False
            Case "99"
                pasarela_error = "ERROR en la devolución del timbre."
                dbInfo.Close()
                Return False
        End Select

        ' The final XML is spliced: the pre-XML up to its own <cfdi:Complemento>, or without its
        ' last 20 characters when it has none (IndexOf <= 0), plus the stamped XML from its
        ' <cfdi:Complemento> to the end.
        If dbInfo("preXML").ToString.IndexOf("<cfdi:Complemento>") <= 0 Then
            XMLtimbrado = dbInfo("preXML").ToString.Substring(0, dbInfo("preXML").ToString.Length - 20)
        Else
            XMLtimbrado = dbInfo("preXML").ToString.Substring(0, dbInfo("preXML").ToString.IndexOf("<cfdi:Complemento>"))
        End If
        XMLtimbrado = XMLtimbrado & (Timbra.response.xmlCFDTimbrado.ToString.Substring(Timbra.response.xmlCFDTimbrado.ToString.IndexOf("<cfdi:Complemento>")))

        ' Builds the stamp's original string as "||version|UUID|date|selloCFD|noCertificadoSAT||",
        ' with each field passed through texto_co and the date formatted to the second.
        cadena_original_timbre = "||" & texto_co(Timbra.response.version) & "|" & texto_co(Timbra.response.UUID) & "|" & texto_co(Format(Timbra.response.fechaTimbrado, "yyyy-MM-ddTHH:mm:ss")) & "|" & texto_co(Timbra.response.selloCFD.ToString) & "|" & texto_co(Timbra.response.noCertificadoSAT) & "||"

        ' Every value needed from the reader has been read by now, so it is closed before the
        ' update runs.
        dbInfo.Close()
        ' Moving proceso to 3 is what lets generaXMLcfdi find the record later.
        SQLtext = "UPDATE facturas SET proceso = 3, xmlCFDTimbrado = " & textoDB(XMLtimbrado) & ", UUID = " & textoDB(Timbra.response.UUID) & ", selloSAT = " & textoDB(Timbra.response.selloSAT) & ", T_version = " & textoDB(Timbra.response.version) & ", noCertificadoSAT = " & textoDB(Timbra.response.noCertificadoSAT) & ", selloCFD = " & textoDB(Timbra.response.selloCFD) & ", fechaTimbrado = " & fechaTiempoDB(Timbra.response.fechaTimbrado.ToString) & ", batchId = " & textoDB(Timbra.response.datosAdicionales.batchId) & ", cadenaOriginalTimbre = " & textoDB(cadena_original_timbre) & " WHERE Id = " & folio
        ejecutarSQL(SQLtext)

        ' The registry result is ignored, so a failed registration does not change the True
        ' returned for a successful stamp.
        If licenciaActual.r_activo Then registrarTimbre(folio)

        Return True

    End Function

    ''' <summary>
    ''' Copies the stamped invoice's summary into a remote MySQL database whose host, user and
    ''' database come from the current license. Any exception makes it return False.
    ''' </summary>
    Public Function registrarTimbre(ByVal folio As Long) As Boolean
        Dim mysqlconx As New MySqlConnection
        Try

            If mysqlconx.State = ConnectionState.Open Then mysqlconx.Close()
            mysqlconx.ConnectionString = "server=" & licenciaActual.r_host & ";user id=" & licenciaActual.r_usuario & ";password=" & licenciaActual.r_password & ";persist security info=false;database=" & licenciaActual.r_db & ";port=3306"

            Dim dbRegistro As DataTable
            Dim comandoSQL As MySqlCommand
            Dim senSQL As String = ""
            Dim registro As DataRow
            dbRegistro = crearTablaDatos("SELECT Id, serie, folio, fecha, total, E_rfc, E_nombre, UUID, fechaTimbrado, batchId FROM facturas WHERE Id = " & folio.ToString)
            ' Test mode writes to table registro, and normal mode writes to registros1.
            If empresa.Sucursal.modo_prueba Then
                senSQL = "INSERT INTO registro SET "
            Else
                senSQL = "INSERT INTO registros1 SET "
            End If

            ' Uses MySQL's INSERT ... SET form, where each non-null column adds "name = value, ".
            ' Null columns are left out, so the remote table's defaults apply to them.
            For Each registro In dbRegistro.Rows
                If Not IsDBNull(registro("E_rfc")) Then senSQL = senSQL & "rfc = " & textoDB(registro("E_rfc").ToString) & ", "
                If Not IsDBNull(registro("E_nombre")) Then senSQL = senSQL & "razonSocial = " & textoDB(registro("E_nombre").ToString) & ", "

                senSQL = senSQL & "serieLic = " & textoDB(licenciaActual.NumeroSerie) & ", "

                If Not IsDBNull(registro("fecha")) Then senSQL = senSQL & "fechaFactura = '" & Format(CDate(registro("fecha").ToString), "yyyy-MM-dd HH:mm:ss") & "', "
                If Not IsDBNull(registro("folio")) Then senSQL = senSQL & "folio = " & registro("folio").ToString & ", "
                If Not IsDBNull(registro("serie")) Then senSQL = senSQL & "serie = " & textoDB(registro("serie").ToString) & ", "
                If Not IsDBNull(registro("total")) Then senSQL = senSQL & "importe = " & registro("total").ToString & ", "
                If Not IsDBNull(registro("UUID")) Then senSQL = senSQL & "UUID = " & textoDB(registro("UUID").ToString) & ", "
                If Not IsDBNull(registro("fechaTimbrado")) Then senSQL = senSQL & "fechaTimbre = '" & Format(CDate(registro("fechaTimbrado").ToString), "yyyy-MM-dd HH:mm:ss") & "', "
                If Not IsDBNull(registro("batchId")) Then senSQL = senSQL & "batchId = " & textoDB(registro("batchId").ToString) & ", "


            Next
            ' Removes the trailing ", ". If no row was found, this cuts into the SET keyword
            ' instead, the execute throws, and the Catch returns False.
            senSQL = senSQL.Substring(0, senSQL.Length - 2)
            dbRegistro.Dispose()
            dbRegistro = Nothing

            mysqlconx.Open()
            comandoSQL = New MySqlCommand(senSQL, mysqlconx)
            comandoSQL.ExecuteNonQuery()
            mysqlconx.Close()

            Return True

        Catch ex As Exception
            ' The exception is discarded, and only the False result reports the failure.
            mysqlconx.Close()
            Return False
        End Try
    End Function

    ''' <summary>
    ''' "Estándar" uses the base layout and "Estado de Cuenta" uses the alternate one. An
    ''' unrecognized format renders nothing, yet it returns True because pasarela_error stays empty.
    ''' </summary>
    Public Function generaPDFcfdi(ByVal folio As Long, ByRef serie As String) As Boolean
        pasarela_error = ""
        Select Case empresa.Sucursal.pdf_formato
            Case "Estándar"
                Genera_PDF_base_CFDi(folio, serie)
            Case "Estado de Cuenta"
                Genera_PDF_altefen_CFDi(folio, serie)
        End Select
        ' Success is judged only by whether the generator wrote something into pasarela_error.
        If pasarela_error <> "" Then
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Both formats route to the same quote generator.
    ''' </summary>
    Public Function generaPDFcfdi_cotiza(ByVal folio As Long, ByRef serie As String) As Boolean
        pasarela_error = ""
        Select Case empresa.Sucursal.pdf_formato
            Case "Estándar"
                Genera_PDF_base_CFDi_cotiza(folio, serie)
            Case "Estado de Cuenta"
                Genera_PDF_base_CFDi_cotiza(folio, serie)
        End Select
        If pasarela_error <> "" Then
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' File name is salida_XML &amp; RFC &amp; "_" &amp; [serie &amp; "_"] &amp; folio &amp;
    ''' ".xml". For example, RFC R, serie A and folio 15 give "&lt;salida&gt;R_A_15.xml", while
    ''' serie "VACIO" or null gives "&lt;salida&gt;R_15.xml". It returns False when no row has
    ''' proceso 3.
    ''' </summary>
    Public Function generaXMLcfdi(ByVal folio As Long) As Boolean
        Dim dbFacturas As DataTable
        Dim factura As DataRow
        Dim NombreArchivoXML As String = ""
        SQLtext = "SELECT * FROM facturas WHERE proceso = 3 and Id = " & folio
        dbFacturas = crearTablaDatos(SQLtext)
        For Each factura In dbFacturas.Rows
            If Not IsDBNull(factura("serie")) Then
                If Not factura("serie").ToString = "VACIO" And Not factura("serie").ToString = "PRUEBA VACIO" Then NombreArchivoXML = factura("serie").ToString & "_"
            End If
            NombreArchivoXML = empresa.Sucursal.salida_XML & factura("E_rfc").ToString & "_" & NombreArchivoXML & factura("folio").ToString & ".xml"
            ' An existing file of the same name is overwritten, not appended to, and the path is
            ' published in OP_CFD.archivo_xml.
            My.Computer.FileSystem.WriteAllText(NombreArchivoXML, factura("xmlCFDTimbrado").ToString, False)
            OP_CFD.archivo_xml = NombreArchivoXML
            ' Returning inside the loop means only the first matching row is written.
            Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' Both formats route to the same CFD generator.
    ''' </summary>
    Public Function generaPDFcfd(ByVal folio As Long, ByRef serie As String) As Boolean
        pasarela_error = ""
        Select Case empresa.Sucursal.pdf_formato
            Case "Estándar"
                Genera_PDF_base_CFD(folio, serie)
            Case "Estado de Cuenta"
                Genera_PDF_base_CFD(folio, serie)
        End Select
        If pasarela_error <> "" Then
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Both formats route to the same CFD quote generator.
    ''' </summary>
    Public Function generaPDFcfd_cotiza(ByVal folio As Long, ByRef serie As String) As Boolean
        pasarela_error = ""
        Select Case empresa.Sucursal.pdf_formato
            Case "Estándar"
                Genera_PDF_base_CFD_cotiza(folio, serie)
            Case "Estado de Cuenta"
                Genera_PDF_base_CFD_cotiza(folio, serie)
        End Select
        If pasarela_error <> "" Then
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Sets the fill color and font, then draws one line of text at X, Y with the given rotation.
    ''' Only the codes "cen", "izq" and "der" draw anything; any other code leaves the page
    ''' unchanged.
    ''' </summary>
    Public Sub cbtexto(ByRef cb As PdfContentByte, ByVal R As Integer, ByVal G As Integer, ByVal B As Integer, ByVal Fuente As BaseFont, ByVal tamaño As Integer, ByVal alineacion As String, ByVal X As Single, ByVal Y As Single, ByVal rotacion As Single, ByVal texto As String)

        cb.setRGBColorFill(R, G, B)
        cb.setFontAndSize(Fuente, tamaño)

        Select Case alineacion
            Case "cen"
                cb.showTextAligned(PdfContentByte.ALIGN_CENTER, texto, X, Y, rotacion)
            Case "izq"
                cb.showTextAligned(PdfContentByte.ALIGN_LEFT, texto, X, Y, rotacion)
            Case "der"
                cb.showTextAligned(PdfContentByte.ALIGN_RIGHT, texto, X, Y, rotacion)

        End Select
    End Sub

    ''' <summary>
    ''' Finds how many leading words of texto fit in the column. On return, texto holds the part
    ''' that fits and textoRestante holds the rest. Each pass resets the column, adds the growing
    ''' line, and runs go with the prueba flag.
    ''' </summary>
    Public Sub dividePartida(ByVal ct As ColumnText, ByVal xd As Single, ByVal yd As Single, ByVal xup As Single, ByVal yup As Single, ByVal interlineado As Single, ByVal alineacion As String, ByVal fuente As iTextSharp.text.Font, ByVal prueba As Boolean, ByRef texto As String, ByRef textoRestante As String)

        Dim linea As String = ""
        Dim partidaCopia As String = texto
        Dim terminar As Boolean = True

        linea = ""
        partidaCopia = texto
        terminar = True

        ' Starts from "nothing fits", so if the first word already overflows, texto comes back
        ' empty and textoRestante comes back whole; empty input returns two empty strings.
        textoRestante = texto
        texto = ""


        'Corta las hojas
        While terminar And textoRestante.Length > 0
            Select Case alineacion
                Case "cen"
                    ct.setSimpleColumn(xd, yd, xup, yup, interlineado, 1) 'Centrado
                Case "izq"
                    ct.setSimpleColumn(xd, yd, xup, yup, interlineado, 0) 'Izquierdo
                Case "der"
                    ct.setSimpleColumn(xd, yd, xup, yup, interlineado, 2) 'Derecho
                Case "jus"
                    ct.setSimpleColumn(xd, yd, xup, yup, interlineado, 3) 'Justificado
            End Select

            ' Takes one word at a time and keeps its trailing space. Example: for "uno dos tres",
            ' the first pass tries "uno " and the second tries "uno dos ".
            Dim espacio As Integer = partidaCopia.IndexOf(" ")
            If espacio >= 0 Then
                linea = linea & partidaCopia.Substring(0, espacio + 1)
                partidaCopia = partidaCopia.Substring(espacio + 1)
            Else
                linea = linea & partidaCopia
                partidaCopia = ""
            End If

            ct.addText(New Phrase(0.0F, linea, fuente))
            ct.go(prueba)
            ' Stops once the y line reaches within one leading of the bottom. The last accepted
            ' state stands, so if "uno dos tres" overflows on the third pass, texto = "uno dos "
            ' and textoRestante = "tres".
            If ct.getYLine() <= yd + interlineado Then
                '' Si ya estamos en el extremo inferior cierra el while.
                terminar = False
            Else
                texto = linea
                textoRestante = partidaCopia
            End If

        End While
    End Sub

    ''' <summary>
    ''' Lays out the text in the given rectangle and returns the column's final y line, so a caller
    ''' can place the next block beneath it. An unknown alignment code skips setSimpleColumn and
    ''' leaves the column's previous rectangle in use.
    ''' </summary>
    Public Function cttexto(ByVal ct As ColumnText, ByVal xd As Single, ByVal yd As Single, ByVal xup As Single, ByVal yup As Single, ByVal interlineado As Single, ByVal alineacion As String, ByVal fuente As iTextSharp.text.Font, ByVal prueba As Boolean, ByVal texto As String) As Single

        'Escribir un texto considerando posición, alineación y tamaño
        Select Case alineacion
            Case "cen"
                ct.setSimpleColumn(xd, yd, xup, yup, interlineado, 1)   'Centrado
            Case "izq"
                ct.setSimpleColumn(xd, yd, xup, yup, interlineado, 0)   'Izquierdo
            Case "der"
                ct.setSimpleColumn(xd, yd, xup, yup, interlineado, 2)   'Derecho
            Case "jus"
                ct.setSimpleColumn(xd, yd, xup, yup, interlineado, 3)   'Justificado
        End Select

        ct.addText(New Phrase(9.0F, texto, fuente))
        ct.go(prueba)

        Return ct.getYLine()
    End Function

End Module
