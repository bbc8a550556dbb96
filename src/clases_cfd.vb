''' <summary>
''' Holds plain data classes with public fields: a list item pairing display text with an integer,
''' records filled from the sucursales and clientes tables, a product line, a statement that totals
''' CFDI charges, and a QR image generator. Each of the two cargar methods passes a SELECT text to
''' crearTablaDatos, copies the non-null columns of the returned rows into same-named fields, and
''' disposes the table. Callers read and write the fields directly, so a load or calculation must
''' run before the derived fields are read. For edocta, the caller fills mat, maxItems, cfdi and
''' anticipo, and calcular then derives pagos, total and saldo.
''' </summary>
Public Class ListItemData

    Public ItemText As String
    Public ItemData As Integer

    Public Sub New(ByVal displayText As String, ByVal itemID As Integer)

        ItemText = displayText

        ItemData = itemID

    End Sub

    ''' <summary>
    ''' Returning ItemText lets any control that displays items through ToString show the text,
    ''' while ItemData keeps the integer key.
    ''' </summary>
    Public Overrides Function ToString() As String

        Return ItemText

    End Function

    ''' <summary>
    ''' An Integer argument is compared with ItemData, so an item built as ("X", 7) gives True for
    ''' Equals(7). Any other argument falls back to Object's reference equality.
    ''' </summary>
    Public Overrides Function Equals(ByVal obj As Object) As Boolean

        If TypeOf (obj) Is Integer Then

            Return (CType(obj, Integer) = ItemData)

        Else

            Return MyBase.Equals(obj)

        End If

    End Function

    ''' <summary>
    ''' Because the conversion is Widening, an item can be assigned to an Integer without a cast and
    ''' yields ItemData. A Nothing item throws NullReferenceException here.
    ''' </summary>
    Public Shared Widening Operator CType(ByVal sourceItem As ListItemData) As Integer

        Return sourceItem.ItemData

    End Operator

End Class

Public Class ssucursal
    Public Id As Integer
    Public numero As Integer
    Public nombre As String
    Public d_calle As String
    Public d_noExterior As String
    Public d_noInterior As String
    Public d_colonia As String
    Public d_localidad As String
    Public d_referencia As String
    Public d_municipio As String
    Public d_estado As String
    Public d_pais As String
    Public d_codigoPostal As String
    Public e_calle As String
    Public e_noExterior As String
    Public e_noInterior As String
    Public e_colonia As String
    Public e_localidad As String
    Public e_referencia As String
    Public e_municipio As String
    Public e_estado As String
    Public e_pais As String
    Public e_codigoPostal As String
    Public serie As String
    ''' <summary>
    ''' Loads the row whose Id equals num_suc. On success Id keeps num_suc. On an Id of 0, no
    ''' matching row, or any exception, Id and numero end as 0, so callers can test Id = 0 for
    ''' failure. A field whose column is null keeps the value it held before, except d_noExterior
    ''' and d_noInterior, which become empty.
    ''' </summary>
    Public Sub cargar(ByVal num_suc As Integer)
        Dim tabla As DataTable = Nothing
        Id = num_suc
        ' Zero is treated as no record: no query runs and the other fields are left untouched.
        If Id = 0 Then
            numero = 0
            Exit Sub
        End If
        Try
            tabla = crearTablaDatos("SELECT * FROM sucursales WHERE Id = " & Id.ToString)
            If tabla.Rows.Count = 0 Then
                Id = 0
                numero = 0
                Exit Sub
            End If
            ' If several rows come back, later rows overwrite earlier ones, so the last row's
            ' values remain.
            For Each r As DataRow In tabla.Rows
                If Not IsDBNull(r.Item("numero")) Then
                    numero = CInt(r.Item("numero"))
                End If
                ' nombre is read without a null check, and DBNull.ToString gives an empty string.
                nombre = r("nombre").ToString
                If Not IsDBNull(r.Item("d_calle")) Then
                    d_calle = r.Item("d_calle").ToString
                End If
                If Not IsDBNull(r.Item("d_noExterior")) Then
                    d_noExterior = r("d_noExterior").ToString
                Else
                    d_noExterior = ""
                End If
                If Not IsDBNull(r.Item("d_noInterior")) Then
                    d_noInterior = r("d_noInterior").ToString
                Else
                    d_noInterior = ""
                End If
                If Not IsDBNull(r.Item("d_colonia")) Then
                    d_colonia = r("d_colonia").ToString
                End If
                If Not IsDBNull(r.Item("d_localidad")) Then
                    d_localidad = r.Item("d_localidad").ToString
                End If
                If Not IsDBNull(r.Item("d_referencia")) Then
                    d_referencia = r("d_referencia").ToString
                End If
                If Not IsDBNull(r.Item("d_municipio")) Then
                    d_municipio = r.Item("d_municipio").ToString
                End If
                If Not IsDBNull(r.Item("d_estado")) Then
                    d_estado = r("d_estado").ToString
                End If
                If Not IsDBNull(r.Item("d_pais")) Then
                    d_pais = r.Item("d_pais").ToString
                End If
                If Not IsDBNull(r.Item("d_codigoPostal")) Then
                    d_codigoPostal = r("d_codigoPostal").ToString
                End If
                If Not IsDBNull(r.Item("e_calle")) Then
                    e_calle = r.Item("e_calle").ToString
                End If
                If Not IsDBNull(r.Item("e_noExterior")) Then
                    e_noExterior = r("e_noExterior").ToString
                End If
                If Not IsDBNull(r.Item("e_noInterior")) Then
                    e_noInterior = r("e_noInterior").ToString
                End If
                If Not IsDBNull(r.Item("e_colonia")) Then
                    e_colonia = r("e_colonia").ToString
                End If
                If Not IsDBNull(r.Item("e_localidad")) Then
                    e_localidad = r.Item("e_localidad").ToString
                End If
                If Not IsDBNull(r.Item("e_referencia")) Then
                    e_referencia = r("e_referencia").ToString
                End If
                If Not IsDBNull(r.Item("e_municipio")) Then
                    e_municipio = r.Item("e_municipio").ToString
                End If
                If Not IsDBNull(r.Item("e_estado")) Then
                    e_estado = r("e_estado").ToString
                End If
                If Not IsDBNull(r.Item("e_pais")) Then
                    e_pais = r.Item("e_pais").ToString
                End If
                If Not IsDBNull(r.Item("e_codigoPostal")) Then
                    e_codigoPostal = r("e_codigoPostal").ToString
                End If
                If Not IsDBNull(r.Item("serie")) Then
                    serie = r("serie").ToString
                End If
            Next
            tabla.Dispose()
            tabla = Nothing
        Catch ex As Exception
            Id = 0
            numero = 0
            If tabla IsNot Nothing Then
                tabla.Dispose()
                tabla = Nothing
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Sets Id and numero to 0, the same values cargar leaves after a failed load. nombre stays
    ''' Nothing until a load fills it.
    ''' </summary>
    Sub New()
        numero = 0
        Id = 0
    End Sub
    Public Overrides Function ToString() As String
        Return nombre
    End Function
End Class
Public Class objProducto
    Public Id As Integer
    Public CLAVE As String
    Public DESCRIPCION As String
    Public MARCA As String
    Public PRECIO1 As Decimal
    Public U_USO As String
    Public IMPUESTO As Decimal
    Public IMPORTADO As Integer
    Public COSTO As Decimal
    Public BLOQUEADO As Integer
    Public CANTIDAD As Decimal
    Public PU As Decimal
    Public DESCUENTO As Decimal
    Public IMPORTE As Decimal
    Public TASA As Decimal
    Public TOTAL_IMPUESTO As Decimal
    Public datosExt As Boolean

    ''' <summary>
    ''' Id starts at -1 and BLOQUEADO at 1. Every other number starts at 0, the strings are empty
    ''' and datosExt is False.
    ''' </summary>
    Public Sub New()
        Id = -1
        CLAVE = ""
        DESCRIPCION = ""
        MARCA = ""
        PRECIO1 = 0
        U_USO = ""
        IMPUESTO = 0
        IMPORTADO = 0
        COSTO = 0
        BLOQUEADO = 1
        CANTIDAD = 0
        PU = 0
        DESCUENTO = 0
        IMPORTE = 0
        TASA = 0
        TOTAL_IMPUESTO = 0
        datosExt = False
    End Sub
End Class
Public Class nota
    Public concepto As String              'Descripción de la nota de cargo asociada al CFDI
    Public importe As Decimal               'El monto total asociado a la nota de cargo
    Public notas As String             'Campo libre para el usuario
End Class 'CLASE QUE ALMACENA LOS IMPORTES POR CONCEPTO DENTRO DE UN ESTADO DE CUENTA

Public Class edocta
    Public mat(50) As nota                      'DE 0 A 50 ITEMS TOTAL DE 51 ITEMS MAXIMO RESPONSABILIDAD DEL USUARIO
    Public maxItems As Integer                  'ITEMS UTILIZADOS
    Public cfdi As Decimal                      'TOTAL CFDI
    Public pagos As Decimal                     'TOTAL OBTENIDO COMO LA SUMA DE CARGOS POR CONCEPTO
    Public total As Decimal                     'TOTAL OBTENIDO COMO LA SUMA DEL TOTAL MAS PAGOS
    Public anticipo As Decimal                  'TOTAL DE PAGOS REALIZADOS
    Public saldo As Decimal                     'TOTAL DESPUES DE APLICAR ANTICIPOS
    Public Sub New()
        maxItems = 0
        cfdi = 0
        pagos = 0
        total = 0
        anticipo = 0
        saldo = 0

    End Sub

    ''' <summary>
    ''' Sums importe over mat(0) to mat(maxItems - 1), then sets total = cfdi + pagos and saldo =
    ''' total - anticipo. For example, cfdi 1000 with items of 150 and 50 gives pagos 200 and total
    ''' 1200, and an anticipo of 300 gives saldo 900. pagos is reset first so repeated calls do not
    ''' accumulate. Each slot in that range must hold a nota, since an unset slot is Nothing and
    ''' throws. A maxItems above 51 runs past the array.
    ''' </summary>
    Public Sub calcular()
        pagos = 0
        For f As Integer = 0 To maxItems - 1
            pagos = pagos + mat(f).importe
        Next
        total = cfdi + pagos
        saldo = total - anticipo
    End Sub
End Class

Public Class objcliente
    Public Id As Integer
    Public nombre As String
    Public razonSocial As String
    Public rfc As String
    Public numcli As Integer
    Public d_calle As String
    Public d_noExterior As String
    Public d_noInterior As String
    Public d_colonia As String
    Public d_localidad As String
    Public d_referencia As String
    Public d_municipio As String
    Public d_estado As String
    Public d_pais As String
    Public d_codigoPostal As String
    Public email As String
    Public email_pdf As String
    Public email_xml As String
    Public email_ambos As String
    Public email_ocultos As String
    Public tipoRazonSocial As String

    ''' <summary>
    ''' With tipo 1, id_cli is matched against clientes.Id; with any other value it is matched
    ''' against numcli. Returns True only if at least one row was read. Any error, including a null
    ''' Id column, jumps to L0, which disposes the table and returns False.
    ''' </summary>
    Public Function cargar(ByVal id_cli As Integer, ByVal tipo As Integer) As Boolean
        On Error GoTo L0
        Dim my_tabla As DataTable
        If tipo = 1 Then
            my_tabla = crearTablaDatos("SELECT * FROM clientes WHERE clientes.Id = " & id_cli)
        Else
            my_tabla = crearTablaDatos("SELECT * FROM clientes WHERE clientes.numcli = " & id_cli)
        End If
        Dim cont As Integer = 0
        For Each r As DataRow In my_tabla.Rows
            ' Each row first resets the fields, so values left from an earlier load are cleared
            ' before this row's non-null columns are copied in.
            Id = -1
            nombre = ""
            razonSocial = "-"
            rfc = ""
            numcli = -1
            d_calle = ""
            d_noExterior = ""
            d_noInterior = ""
            d_colonia = ""
            d_localidad = ""
            d_referencia = ""
            d_municipio = ""
            d_estado = ""
            d_pais = "-"
            d_codigoPostal = ""
            tipoRazonSocial = ""
            email = ""

            Id = CInt(r("Id"))
            If Not IsDBNull(r.Item("nombre")) Then
                nombre = r.Item("nombre").ToString
            End If
            If Not IsDBNull(r.Item("razonSocial")) Then
                razonSocial = r.Item("razonSocial").ToString
            End If
            If Not IsDBNull(r.Item("rfc")) Then
                rfc = r.Item("rfc").ToString
            End If
            If Not IsDBNull(r.Item("numcli")) Then
                numcli = CInt(r.Item("numcli"))
            End If
            If Not IsDBNull(r.Item("d_calle")) Then
                d_calle = r.Item("d_calle").ToString
            End If
            If Not IsDBNull(r.Item("d_noExterior")) Then
                d_noExterior = r.Item("d_noExterior").ToString
            End If
            If Not IsDBNull(r.Item("d_noInterior")) Then
                d_noInterior = r.Item("d_noInterior").ToString
            End If
            If Not IsDBNull(r.Item("d_colonia")) Then
                d_colonia = r.Item("d_colonia").ToString
            End If
            If Not IsDBNull(r.Item("d_localidad")) Then
                d_localidad = r.Item("d_localidad").ToString
            End If
            If Not IsDBNull(r.Item("d_referencia")) Then
                d_referencia = r.Item("d_referencia").ToString
            End If
            If Not IsDBNull(r.Item("d_municipio")) Then
                d_municipio = r.Item("d_municipio").ToString
            End If
            If Not IsDBNull(r.Item("d_estado")) Then
                d_estado = r.Item("d_estado").ToString
            End If
            If Not IsDBNull(r.Item("d_pais")) Then
                d_pais = r.Item("d_pais").ToString
            End If
            If Not IsDBNull(r.Item("d_codigoPostal")) Then
                d_codigoPostal = r.Item("d_codigoPostal").ToString
            End If
            email = ""
            ' tipoRazonSocial is read without a null check, so a DBNull value becomes an empty
            ' string.
            tipoRazonSocial = r.Item("tipoRazonSocial").ToString
            cont += 1
        Next
        my_tabla.Dispose()
        my_tabla = Nothing

        ' These lookups run even when no row matched, using Id as it stood before the call, which
        ' is -1 on a fresh object. The values 2, 3 and 1 are passed for email_pdf, email_xml and
        ' email_ambos respectively.
        email_pdf = obtenerDestinatariosCliente(Id, 2)
        email_xml = obtenerDestinatariosCliente(Id, 3)
        email_ambos = obtenerDestinatariosCliente(Id, 1)
        email_ocultos = obtenerDestOcultos(Id)

        If cont = 0 Then
            Return False
        Else
            Return True
        End If

' L0 is reached only through On Error, and On Error Resume Next stops a failure during cleanup
' from escaping. my_tabla is still Nothing here if the query itself failed.
L0:
        On Error Resume Next
        If my_tabla IsNot Nothing Then
            my_tabla.Dispose()
            my_tabla = Nothing
        End If
        Return False
    End Function

    Public Sub New()
        Id = -1
        nombre = ""
        razonSocial = "-"
        rfc = ""
        numcli = -1
        d_calle = ""
        d_noExterior = ""
        d_noInterior = ""
        d_colonia = ""
        d_localidad = ""
        d_referencia = ""
        d_municipio = ""
        d_estado = ""
        d_pais = "-"
        d_codigoPostal = ""
        email = ""
        tipoRazonSocial = ""
    End Sub
End Class
Public Class QRcode
    Public QR_imagen As Bitmap
    Public cadError As String

    ''' <summary>
    ''' Encodes cadenaSource as a QR symbol into QR_imagen and returns True. On empty input or an
    ''' encoder exception it returns False with cadError set. QR_imagen is not cleared first, so
    ''' after a failure it still holds the previous image.
    ''' </summary>
    Public Function generar(ByVal cadenaSource As String) As Boolean
        Dim QRencode As New ThoughtWorks.QRCode.Codec.QRCodeEncoder
        cadError = ""
        If cadenaSource = "" Then
            cadError = "No existen datos para generar el código bidimensional"
            Return False
        End If
        ' Byte mode, the fixed version 5 (a 37 by 37 module symbol under the QR standard) and the
        ' lowest error correction level L together set how much data fits. Scale 3 is the module
        ' size handed to the encoder.
        QRencode.QRCodeEncodeMode = ThoughtWorks.QRCode.Codec.QRCodeEncoder.ENCODE_MODE.BYTE
        QRencode.QRCodeScale = 3
        QRencode.QRCodeVersion = 5
        QRencode.QRCodeErrorCorrect = ThoughtWorks.QRCode.Codec.QRCodeEncoder.ERROR_CORRECTION.L
        Try
            QR_imagen = QRencode.Encode(cadenaSource)
        Catch ex As Exception
            cadError = ex.Message
            Return False
        End Try

        Return True
    End Function
End Class
