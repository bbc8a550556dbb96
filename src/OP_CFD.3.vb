Imports MySql.Data.MySqlClient
Partial Module OP_CFD

    ''' <summary>
    ''' Builds one "campo = value, " fragment for an INSERT ... SET statement, after checking valor
    ''' against the rules for tipo. Tipo 1 is length-checked text, 2 is text with no length check, 3
    ''' is date-time, 4 is date, 5 is integer and 6 is decimal. A failed check puts the field name
    ''' in cadenaError and throws ArgumentException. For example, campo "cantidad", tipo 5 and valor
    ''' " 12 " give "cantidad = 12, ".
    ''' </summary>
    Public Function construirSQL2(ByVal nodo As String, ByVal atributo As String, _
                                 ByVal campo As String, ByVal valor As String, _
                                 ByVal opcional As Boolean, _
                                 ByVal tipo As Integer, _
                                 Optional ByVal min As Integer = 0, _
                                 Optional ByVal max As Integer = 0) As String

        Dim sql As String = ""
        ' This is cleared on entry so a failure in this call does not report a field from an
        ' earlier call. The numeric branches set it again before converting, so a conversion
        ' exception also leaves this field's name in it.
        cadenaError = ""

        ' Nothing becomes an empty string, so later checks treat a missing value and a blank value
        ' the same way.
        If String.IsNullOrEmpty(valor) Then
            valor = ""
        End If

        valor = Trim(valor)
        Select Case tipo
            Case 1  'Texto
                valor = Trim(valor)
                If String.IsNullOrEmpty(Trim(valor)) And opcional = False Then
                    cadenaError = "Error en la validación de tipos del dato: " + campo
                    Throw New ArgumentException("Dato inválido o fuera de rango")
                End If

                ' The length range is checked only for non-empty text. Because min and max default
                ' to 0, any non-empty tipo 1 value fails unless the caller passes max. For
                ' example, min 1 and max 20 accept "ABC", whose length is 3.
                If Not String.IsNullOrEmpty(valor) AndAlso (valor.Length < min Or valor.Length > max) Then
                    cadenaError = "Error en la validación de tipos del dato: " + campo
                    Throw New ArgumentException("Dato inválido o fuera de rango")

                End If

                ' The value part of the fragment is whatever textoDB returns for the trimmed text.
                sql = textoDB(valor)


            Case 2 'Texto no validable
                If String.IsNullOrEmpty(valor) And opcional = False Then
                    cadenaError = "Error en la validación de tipos del dato: " + campo
                    Throw New ArgumentException("Dato inválido o fuera de rango")
                End If

                sql = textoDB(valor)

            ' An empty optional value becomes SQL NULL.
            Case 3 'Fecha-Tiempo
                If String.IsNullOrEmpty(valor) And opcional = True Then
                    sql = "NULL"
                Else
                    ' Any other value must be at least 19 characters, laid out as year in
                    ' characters 0-3, month in 5-6, day in 8-9 and time in 11-18. It is reordered
                    ' to day-month-year plus time before fechaTiempoDB gets it. A shorter string,
                    ' including an empty mandatory one, makes Substring throw
                    ' ArgumentOutOfRangeException before the check below runs.
                    sql = fechaTiempoDB(valor.Substring(8, 2) + "-" + valor.Substring(5, 2) + "-" + valor.Substring(0, 4) + " " + valor.Substring(11, 8))
                End If
                ' A mandatory field is also rejected when fechaTiempoDB returns an empty string
                ' for the reordered value.
                If String.IsNullOrEmpty(sql) And opcional = False Then
                    cadenaError = "Error en la validación de tipos del dato: " + campo
                    Throw New ArgumentException("Dato inválido o fuera de rango")
                End If

            Case 4  'Fecha
                sql = fechaDB(valor)
                If String.IsNullOrEmpty(sql) And opcional = False Then
                    cadenaError = "Error en la validación de tipos del dato: " + campo
                    Throw New ArgumentException("Dato inválido o fuera de rango")
                End If

            Case 5  'Numérico Entero
                If String.IsNullOrEmpty(valor) And opcional = False Then
                    cadenaError = "Error en la validación de tipos del dato: " + campo
                    Throw New ArgumentException("Dato inválido o fuera de rango")
                ElseIf String.IsNullOrEmpty(valor) And opcional = True Then
                    sql = "NULL"
                Else
                    cadenaError = "Error en la validación de tipos del dato: " + campo
                    ' CInt throws on non-numeric text. The message set just above then names this
                    ' field for the caller's handler.
                    sql = CInt(valor)

                End If

            Case 6  'Numérico Decimal
                If String.IsNullOrEmpty(valor) And opcional = False Then
                    cadenaError = "Error en la validación de tipos del dato: " + campo
                    Throw New ArgumentException("Dato inválido o fuera de rango")
                ElseIf String.IsNullOrEmpty(valor) And opcional = True Then
                    sql = "NULL"
                Else
                    cadenaError = "Error en la validación de tipos del dato: " + campo
                    sql = CDec(valor.ToString)
                End If

        End Select
        ' Every fragment ends in ", " so callers can join fragments for several fields directly.
        ' The consumer removes the final two characters once before running the statement.
        sql = campo + " = " + sql + ", "
        Return sql

    End Function

    ''' <summary>
    ''' Writes one invoice inside a single transaction. It runs SQLfacturas first, then reads each
    ''' new key with last_insert_id() to link the child rows. Conceptos and parte keys are kept in
    ''' local arrays indexed from 1. In mat_informacionaduanera, mat_parte and
    ''' mat_informacionaduaneraparte, column 1 holds the parent's 1-based index and column 2 holds
    ''' the joined fragments. Returns True on commit. On any exception it rolls back, deletes by
    ''' id_back and returns False.
    ''' </summary>
    Public Function guardar_XML(ByRef id_back As Integer) As Boolean

        Dim id_factura As Integer
        Dim id_conceptos(max_conceptos) As Integer
        Dim id_parte(max_parte) As Integer
        Dim i As Integer

        ' This single message is reported for any failure in the block below.
        cadenaError = "Error al tratar de grabar datos en la base de datos"

        Try

            empezarTransac()

            'Guardar Inserciones
            ejecutarSQL(SQLfacturas)
            ' last_insert_id() is read straight after each insert, before another insert can
            ' replace it.
            id_factura = ejecutarSQLregresar("SELECT last_insert_id()")
            id_back = id_factura

            'Fin de inserciones en facturas

            'Inicio de inserciones de conceptos
            For i = 1 To max_conceptos
                ' Each entry is rewritten in place: first the trailing ", " is removed, then the
                ' INSERT prefix is added. A second call on the same arrays would cut and prefix
                ' them again, so they must be rebuilt before reuse.
                mat_conceptos(i) = mat_conceptos(i).Substring(0, mat_conceptos(i).Length - 2)


                mat_conceptos(i) = "INSERT INTO conceptos SET idfactura = " + id_factura.ToString + ", " _
                              + mat_conceptos(i)
                ejecutarSQL(mat_conceptos(i))
                id_conceptos(i) = ejecutarSQLregresar("SELECT last_insert_id()")

            Next



            'Fin de inserciones en conceptos

            'Inicio de inserciones a informacionaduanera

            For i = 1 To max_informacionaduanera
                mat_informacionaduanera(i, 2) = _
                    mat_informacionaduanera(i, 2).Substring(0, mat_informacionaduanera(i, 2).Length - 2)
                ' The concept index in column 1 picks the key saved when conceptos was inserted.
                ' For example, a "2" links this row to the second concepto.
                mat_informacionaduanera(i, 2) = "INSERT INTO informacionaduanera SET idConceptos = " _
                                + id_conceptos(CInt(mat_informacionaduanera(i, 1))).ToString + ", " + mat_informacionaduanera(i, 2)
                ejecutarSQL(mat_informacionaduanera(i, 2))
            Next


            'parte
            For i = 1 To max_parte

                mat_parte(i, 2) = _
                    mat_parte(i, 2).Substring(0, mat_parte(i, 2).Length - 2)
                mat_parte(i, 2) = "INSERT INTO parte SET idconceptos = " _
                                + id_conceptos(CInt(mat_parte(i, 1))).ToString + ", " + mat_parte(i, 2)
                ejecutarSQL(mat_parte(i, 2))
                ' Parte keys are saved so that informacionaduaneraparte rows can point at their
                ' parte through the same index scheme.
                id_parte(i) = ejecutarSQLregresar("SELECT last_insert_id()")
            Next

            'Inicio de inserciones a informacionaduanera de parte

            For i = 1 To max_informacionaduaneraparte
                mat_informacionaduaneraparte(i, 2) = _
                    mat_informacionaduaneraparte(i, 2).Substring(0, mat_informacionaduaneraparte(i, 2).Length - 2)
                mat_informacionaduaneraparte(i, 2) = "INSERT INTO informacionaduaneraparte SET idParte = " _
                                + id_parte(CInt(mat_informacionaduaneraparte(i, 1))).ToString + ", " + mat_informacionaduaneraparte(i, 2)
                ejecutarSQL(mat_informacionaduaneraparte(i, 2))
            Next


            'Fin de inserciones de partes + inforamcionaduanera

            'Inicio de inserciones a retencion

            For i = 1 To max_retencion
                mat_retencion(i) = mat_retencion(i).Substring(0, mat_retencion(i).Length - 2)
                mat_retencion(i) = "INSERT INTO retencion SET idFactura = " + id_factura.ToString + ", " + mat_retencion(i)
                ejecutarSQL(mat_retencion(i))
            Next

            'Fin de inserciones a retencion

            'Inicio de inserciones a traslados

            For i = 1 To max_traslados
                mat_traslados(i) = mat_traslados(i).Substring(0, mat_traslados(i).Length - 2)
                mat_traslados(i) = "INSERT INTO traslados SET idFactura = " + id_factura.ToString + ", " + mat_traslados(i)
                ejecutarSQL(mat_traslados(i))
            Next

            'Fin de inserciones a traslados

            confirmarTransac()

        Catch ex As Exception
            ' id_back is assigned only after the facturas insert. If the failure happens earlier,
            ' the value the caller passed in is what gets deleted.
            revertirTransac()
            eliminarFactura(id_back)
            errorLocal(cadenaError, ex)
            Return False
        End Try

        'Finaliza correctamente.

        Return True

    End Function

    ''' <summary>
    ''' Deletes an invoice and every row tied to it. Grandchild rows go before parte and conceptos,
    ''' and those go before facturas, so no delete has to find its parent rows already gone. These
    ''' deletes run outside any transaction started here. The first failing statement stops the rest
    ''' and returns False.
    ''' </summary>
    Function eliminarFactura(ByVal id As Integer) As Boolean
        Try
            ejecutarSQL("DELETE FROM traslados WHERE idFactura = " & id)
            ejecutarSQL("DELETE FROM retencion WHERE idFactura = " & id)
            ' In MySQL's multi-table DELETE form, only rows of the table named before FROM are
            ' removed. Parte and conceptos are joined only to find this invoice's rows.
            ejecutarSQL("DELETE informacionaduaneraparte FROM informacionaduaneraparte, parte, conceptos WHERE informacionaduaneraparte.idParte = parte.Id AND parte.idConceptos = conceptos.Id AND conceptos.idfactura = " & id)
            ejecutarSQL("DELETE parte FROM parte, conceptos WHERE parte.idConceptos = conceptos.Id and conceptos.idfactura = " & id)
            ejecutarSQL("DELETE informacionaduanera FROM informacionaduanera, conceptos WHERE informacionaduanera.idConceptos = conceptos.Id and conceptos.idfactura = " & id)
            ejecutarSQL("DELETE FROM conceptos WHERE idfactura = " & id)
            ejecutarSQL("DELETE FROM facturas WHERE Id = " & id)
            ' Extras and saldo are matched on facturaId, so removing facturas first does not
            ' prevent them from being found.
            ejecutarSQL("DELETE FROM extras WHERE facturaId = " & id)
            ejecutarSQL("DELETE FROM saldo WHERE facturaId = " & id)
            Return True
        Catch ex As Exception
            errorLocal("Error al eliminar el CFD", ex)
            Return False
        End Try
    End Function

End Module
