Imports iTextSharp.text.pdf

''' <summary>
''' A company database with one stored invoice (facturas with its conceptos and traslados), the
''' station loaded as the program loads it at connect, and the settings the PDF layouts read.
''' </summary>
Public Class FacturaGuardada
    Implements IDisposable

    Public ReadOnly Carpeta As String = Path.Combine(Path.GetTempPath(), "jr_pdfs") & Path.DirectorySeparatorChar
    Public ReadOnly Id As Long

    Public Sub New()
        Directory.CreateDirectory(Carpeta)
        BaseDatos.Crear("jr_pdfs")
        General.nom_estacion = BaseDatos.Estacion
        Assert.True(General.empresa.cargar(BaseDatos.Estacion))
        With General.empresa.Sucursal
            .salida_PDF = Carpeta
            .pdf_mostrarPDF = False
            .pdf_logotipo = New Drawing.Bitmap(200, 80)
            .pdf_inferiorizq = New Drawing.Bitmap(90, 90)
            .CBBnumAprobacion = "12345"
        End With
        General.destino_PDF = Carpeta
        ' The CBB layout prints the issuer RFC of the licence.
        General.licenciaActual.RFC = "EMP010101AB1"

        General.ejecutarSQL("INSERT INTO facturas SET serie = 'PDFX', folio = 4711, fecha = '2013-05-02 10:20:30', version = '3.2', tipoDeComprobante = 'ingreso', " &
            "formaDePago = 'PAGO EN UNA SOLA EXHIBICION', metodoDePago = 'EFECTIVO', subTotal = 1000, descuento = 0, total = 1160, I_totalImpuestosTrasladados = 160, I_totalImpuestosRetenidos = 0, " &
            "totalLetra = 'MIL CIENTO SESENTA PESOS 00/100 M.N.', noCertificado = '00001000000202529199', sello = 'c2VsbG8=', cadenaOriginal = '||3.2|2013-05-02T10:20:30|ingreso||', RegimenFiscal = 'REGIMEN GENERAL', " &
            "E_rfc = 'EMP010101AB1', E_nombre = 'EMPRESA DE PRUEBA SA DE CV', E_UF_calle = 'REFORMA', E_UF_noExterior = '10', E_UF_colonia = 'CENTRO', E_UF_municipio = 'CUAUHTEMOC', E_UF_estado = 'DF', E_UF_pais = 'MEXICO', E_UF_codigoPostal = '06000', " &
            "R_rfc = 'CLI020202CD2', R_nombre = 'CLIENTE DE PRUEBA', R_DM_calle = 'JUAREZ', R_DM_noExterior = '5', R_DM_colonia = 'MODERNA', R_DM_municipio = 'MONTERREY', R_DM_estado = 'NUEVO LEON', R_DM_pais = 'MEXICO', R_DM_codigoPostal = '64000', " &
            "addcurrency = 'MXN', addcurrencyFunction = 1, Estado = 1, proceso = 3, UUID = '6F1D3C2A-0B4E-4C5D-9E8F-112233445566', fechaTimbrado = '2013-05-02 10:21:00', noCertificadoSAT = '00001000000104850000', selloSAT = 'c2F0', selloCFD = 'c2VsbG8=', " &
            "cadenaOriginalTimbre = '||1.0|6F1D3C2A-0B4E-4C5D-9E8F-112233445566|2013-05-02T10:21:00|c2VsbG8=|00001000000104850000||', LugarExpedicion = 'MEXICO DF', NumCtaPago = '1234', moneda = 'MXN', TipoCambio = '1', addenda = 0")
        Id = CLng(General.ejecutarSQLregresar("SELECT MAX(Id) FROM facturas"))
        General.ejecutarSQL("INSERT INTO conceptos SET idfactura = " & Id & ", cantidad = 2, unidad = 'PZA', noIdentificacion = 'ART-01', descripcion = 'ARTICULO DE PRUEBA', valorUnitario = 500, importe = 1000")
        General.ejecutarSQL("INSERT INTO traslados SET idFactura = " & Id & ", impuesto = 'IVA', tasa = 16, importe = 160")
        General.ejecutarSQL("INSERT INTO saldo SET facturaId = " & Id & ", cfdi = 1160, extras = 0, total = 1160, anticipo = 0, saldo = 1160")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        General.ipcfdDB.Close()
    End Sub
End Class

Public Class PDFs
    Implements IClassFixture(Of FacturaGuardada)

    Private ReadOnly factura As FacturaGuardada

    Public Sub New(factura As FacturaGuardada)
        Me.factura = factura
    End Sub

    ' The text drawn on every page, joined, and the width x height of every picture in the file.
    Private Shared Sub Leer(archivo As String, ByRef texto As String, ByRef imagenes As List(Of String))
        Dim lector As New PdfReader(archivo)
        Dim sb As New Text.StringBuilder
        For p = 1 To lector.NumberOfPages
            Dim tokens As New PrTokeniser(lector.GetPageContent(p))
            While tokens.NextToken()
                If tokens.TokenType = PrTokeniser.TK_STRING Then sb.Append(tokens.StringValue).Append(" ")
            End While
        Next
        imagenes = New List(Of String)
        For i = 0 To lector.XrefSize - 1
            Dim obj = TryCast(lector.GetPdfObject(i), PdfDictionary)
            If obj IsNot Nothing AndAlso PdfName.Image.Equals(obj.Get(PdfName.Subtype)) Then
                imagenes.Add(obj.Get(PdfName.Width).ToString & "x" & obj.Get(PdfName.Height).ToString)
            End If
        Next
        lector.Close()
        texto = sb.ToString
    End Sub

    ' Re-creating a stored document's PDF in each layout the program has: CFDI in both formats,
    ' CFD, CBB, quote/order, and the cancelled ones (Estado 0, as the cancel jobs leave the row).
    ' Each shows the logo; CFDI the QR of its stamp, CBB its QR picture.
    <Theory>
    <InlineData("cfdi", "Estándar", 1)>
    <InlineData("cfdi", "Estado de Cuenta", 1)>
    <InlineData("cfdi", "Estándar", 0)>
    <InlineData("cfd", "Estándar", 1)>
    <InlineData("cfd", "Estándar", 0)>
    <InlineData("cbb", "Estándar", 1)>
    <InlineData("cbb", "Estándar", 0)>
    <InlineData("cfdi_cotiza", "Estándar", 1)>
    <InlineData("cfd_cotiza", "Estándar", 1)>
    Public Sub ElPDFLlevaLosDatosDelComprobante(rutina As String, formato As String, estado As Integer)
        Dim archivo = factura.Carpeta & "EMP010101AB1_PDFX_4711.pdf"
        General.empresa.Sucursal.pdf_formato = formato
        General.ejecutarSQL("UPDATE facturas SET Estado = " & estado & " WHERE Id = " & factura.Id)
        General.pasarela_error = ""
        Using dialogos As New Dialogos
            Select Case rutina
                Case "cfdi" : OP_CFDI.generaPDFcfdi(factura.Id, "")
                Case "cfd" : OP_CFDI.generaPDFcfd(factura.Id, "")
                Case "cbb" : OP_CFDI.generaPDFcbb(factura.Id, If(estado = 0, "CANCELA", ""))
                Case "cfdi_cotiza" : OP_CFDI.generaPDFcfdi_cotiza(factura.Id, "")
                Case "cfd_cotiza" : OP_CFDI.generaPDFcfd_cotiza(factura.Id, "")
            End Select
            Assert.Equal("", dialogos.Todo)
        End Using
        Assert.Equal("", General.pasarela_error)
        Assert.Equal(archivo, OP_CFD.archivo_pdf)

        Dim texto As String = "", imagenes As List(Of String) = Nothing
        Leer(archivo, texto, imagenes)
        For Each dato In {"PDFX", "4711", "EMP010101AB1", "CLI020202CD2", "1,160.00"}
            Assert.Contains(dato, texto)
        Next
        Assert.Equal(estado = 0, texto.Contains("C A N C E L A D A"))
        Assert.Contains("200x80", imagenes)
        If rutina = "cfdi" Then Assert.Contains("111x111", imagenes)
        If rutina = "cbb" Then Assert.Contains("90x90", imagenes)
    End Sub

    ' A CBB item whose description runs low on the page (its amount is one line): the closing block
    ' goes to a page of its own instead of over the description's last lines.
    <Fact>
    Public Sub ElCierreDelCBBNoTapaLaDescripcionLarga()
        General.ejecutarSQL("UPDATE conceptos SET descripcion = '" & String.Join(vbLf, Enumerable.Range(1, 40).Select(Function(i) "RENGLON " & i)) & "' WHERE idfactura = " & factura.Id)
        Try
            Using New Dialogos
                OP_CFDI.generaPDFcbb(factura.Id, "")
            End Using
            Dim lector As New PdfReader(OP_CFD.archivo_pdf)
            Assert.Equal(2, lector.NumberOfPages)
            lector.Close()
        Finally
            General.ejecutarSQL("UPDATE conceptos SET descripcion = 'ARTICULO DE PRUEBA' WHERE idfactura = " & factura.Id)
        End Try
    End Sub

    ' A fee invoice (cfd_tipo "1") in the CFD layouts prints fees, IVA, their sum, then the ISR and
    ' the IVA withheld as its retencion rows hold them, and the total.
    <Fact>
    Public Sub ElReciboDeHonorariosSumaYDesglosaLasRetenciones()
        General.cfd_tipo = "1"
        General.ejecutarSQL("INSERT INTO retencion (idFactura, impuesto, importe) VALUES (" & factura.Id & ", 'ISR', 100), (" & factura.Id & ", 'IVA', 106.67)")
        Try
            For Each generar As Action In {Sub() Assert.True(OP_CFD.Generar_PDF(factura.Id, "")), Sub() OP_CFD.Genera_PDF_base(factura.Id, "")}
                Using New Dialogos ' the station's logo files these layouts look for aren't there
                    generar()
                End Using
                Dim texto As String = "", imagenes As List(Of String) = Nothing
                Leer(OP_CFD.archivo_pdf, texto, imagenes)
                Assert.Contains(" 1,000.00 160.00 1,160.00 100.00 106.67 1,160.00 ", Text.RegularExpressions.Regex.Replace(texto, " +", " "))
            Next
        Finally
            General.cfd_tipo = "0"
            General.ejecutarSQL("DELETE FROM retencion")
        End Try
    End Sub

    ' An invoice stored without its transferred-tax total (as the ERP import leaves an optional
    ' total it doesn't get) fails inside the totals' text: the failure is reported and the file closed.
    <Fact>
    Public Sub UnTotalVacioFallaYCierraElArchivo()
        General.ejecutarSQL("UPDATE facturas SET I_totalImpuestosTrasladados = NULL WHERE Id = " & factura.Id)
        Try
            Assert.False(OP_CFDI.generaPDFcfd(factura.Id, ""))
            Assert.Equal("Error al generar el archivo PDF", General.pasarela_error)
            File.Open(OP_CFD.archivo_pdf, FileMode.Open, FileAccess.ReadWrite, FileShare.None).Close()
        Finally
            General.ejecutarSQL("UPDATE facturas SET I_totalImpuestosTrasladados = 160 WHERE Id = " & factura.Id)
        End Try
    End Sub
End Class
