''' <summary>
''' Lists invoices from the facturas table for a chosen date range and status filter, and can delete
''' an unstamped invoice or export the list as a report. refreshRegistros drives everything: it
''' queries the table, fills ListView1, and at the same time builds the tab-separated report text in
''' file_data. eliminar and generar_reporte both call refreshRegistros again, so the list and the
''' report always reflect the current filters. generar_reporte writes file_data to a .txt file and
''' then asks Excel to reopen it as tab-delimited and save it as .xls.
''' </summary>
Public Class CFDi_Mtto

    ''' <summary>
    ''' Tab-separated report text. refreshRegistros rebuilds it from scratch on every call, and
    ''' generar_reporte writes it to disk.
    ''' </summary>
    Dim file_data As String

    ''' <summary>
    ''' Sets the default filter (all documents, from seven days ago through tomorrow) and loads the
    ''' list before the form opens modally.
    ''' </summary>
    Public Sub mostrar()
        Me.RadioButton1.Checked = True
        Me.DateTimePicker1.Value = DateAdd(DateInterval.Day, -7, Now)
        Me.DateTimePicker2.Value = DateAdd(DateInterval.Day, 1, Now)
        refreshRegistros()
        Me.ShowDialog()
    End Sub

    ''' <summary>
    ''' Builds the SQL from the pickers and radio buttons, fills ListView1 with one row per invoice,
    ''' and writes the report text with a subtotal line after each serie and a grand total line.
    ''' Rows arrive ordered by serie, so a change in serie marks the end of a group.
    ''' </summary>
    Public Sub refreshRegistros()
        Dim sql As String

        Dim enc_fnt As New Font("Arial", 9, FontStyle.Regular)

        Dim registro_status As String
        Dim registro_color As Color
        Dim lsti As ListViewItem

        Dim num_folios As Integer
        num_folios = 0

        Dim subtotal_importe As Decimal
        subtotal_importe = 0

        Dim subtotal_impuestos As Decimal
        subtotal_impuestos = 0

        Dim subtotal_total As Decimal
        subtotal_total = 0

        Dim rowTemp As DataRow

        Dim tsa As DataTable

        Dim cuenta_registros As Integer

        Dim control_serie As String
        control_serie = ""

        Dim total_importe As Decimal
        Dim total_impuestos As Decimal
        Dim total_total As Decimal
        total_importe = 0
        total_impuestos = 0
        total_total = 0

        ' Any runtime error jumps to ListarRegistros_Err, which reports it and disposes the table.
        On Error GoTo ListarRegistros_Err

        ' The report header is built before the date check below. If that check fails, file_data
        ' holds only this header and the column titles.
        file_data = "EMPRESA: " & licenciaActual.Licenciatario & vbNewLine & vbNewLine
        file_data = file_data & "Reporte de Comprobantes Fiscales Digitales (Facturas)." & vbNewLine & vbNewLine
        If Me.RadioButton1.Checked = True Then
            file_data = file_data & "Filtro:" & vbTab & "Todos los documentos." & vbNewLine & vbNewLine
        End If
        If Me.RadioButton2.Checked = True Then
            file_data = file_data & "Filtro:" & vbTab & "Documentos timbrados." & vbNewLine & vbNewLine
        End If
        If Me.RadioButton3.Checked = True Then
            file_data = file_data & "Filtro:" & vbTab & "Documentos con errores." & vbNewLine & vbNewLine
        End If

        file_data = file_data & "De la fecha: " & vbTab & Format(Me.DateTimePicker1.Value, "dd-MMMM-yyyy") & vbNewLine
        file_data = file_data & "a la fecha: " & vbTab & Format(Me.DateTimePicker2.Value, "dd-MMMM-yyyy") & vbNewLine
        file_data = file_data & "Generado: " & vbTab & Format(Now, "dd-MMMM-yyyy hh:mm:ss") & vbNewLine & vbNewLine

        file_data = file_data & "ESTADO" & vbTab & "SERIE" & vbTab & "FOLIO" & vbTab
        file_data = file_data & "FECHA" & vbTab & "RFC RECEPTOR" & vbTab & "NOMBRE RECEPTOR" & vbTab
        file_data = file_data & "SUB TOTAL" & vbTab & "IMPUESTOS" & vbTab & "TOTAL" & vbTab
        file_data = file_data & "FOLIO FISCAL (UUID)" & vbTab & "NOTAS" & vbNewLine

        ' Equal dates pass this check, since only a start date later than the end date is
        ' rejected.
        If Me.DateTimePicker1.Value > Me.DateTimePicker2.Value Then
            MsgBox("La fecha inicial debe ser menor a la fecha final del periodo de tiempo.", MsgBoxStyle.Exclamation, nombrePrograma)
            Exit Sub
        End If

        sql = "SELECT Estado, proceso, Id, serie, folio, UUID, notas, R_nombre, total, fecha, R_rfc, subTotal, I_totalImpuestosTrasladados FROM facturas WHERE "
        sql = sql & "fecha >= '" & Format(Me.DateTimePicker1.Value, "yyyy-MM-dd") & "' AND "
        ' The upper bound is the day after the end picker's date, formatted without a time, so
        ' records dated on the end day itself still fall inside the range.
        sql = sql & "fecha <= '" & Format(DateAdd(DateInterval.Day, 1, Me.DateTimePicker2.Value), "yyyy-MM-dd") & "' "

        ' proceso 3 and 4 are the values shown below as "Activo" and "Cancelado". The third radio
        ' button takes every other proceso value.
        If Me.RadioButton2.Checked = True Then
            sql = sql & "AND (proceso = 3 OR proceso = 4) "
        End If

        If Me.RadioButton3.Checked = True Then
            sql = sql & "AND proceso <> 3 and proceso <> 4 "
        End If

        sql = sql & "ORDER BY serie, folio"

        tsa = crearTablaDatos(sql)

        registro_status = ""

        Me.ListView1.Items.Clear()
        cuenta_registros = 0
        For Each rowTemp In tsa.Rows

            cuenta_registros = cuenta_registros + 1

            ' Maps proceso to a label and text color. Any other value matches no case, so the row
            ' reuses the status and color left from the previous row (empty for the first row).
            Select Case rowTemp.Item("proceso").ToString
                Case "3"
                    registro_status = "Activo"
                    registro_color = Color.Blue
                Case "4"
                    registro_status = "Cancelado"
                    registro_color = Color.Maroon
                Case "1", "10"
                    registro_status = "x Timbrar"
                    registro_color = Color.Black
                Case "2", "11"
                    registro_status = "ERROR"
                    registro_color = Color.Red
                Case "0"
                    ' With proceso 0, the license mode decides the label. In CBB mode the row
                    ' becomes "Activo" and therefore counts toward the amount totals.
                    If licenciaActual.Modo = "CBB" Then
                        registro_status = "Activo"
                    Else
                        registro_status = "Nulo"
                    End If
                    registro_color = Color.Indigo
            End Select

            lsti = Me.ListView1.Items.Add(registro_status)
            ' Needed so the per-subitem colors and font passed below take effect instead of the
            ' item's own style.
            lsti.UseItemStyleForSubItems = False
            ' Subitem order matters elsewhere: eliminar reads serie at 1, folio at 2, fecha at 3,
            ' name at 5 and UUID at 6.
            lsti.SubItems.Add(rowTemp.Item("serie").ToString, registro_color, Color.WhiteSmoke, enc_fnt)
            lsti.SubItems.Add(rowTemp.Item("folio").ToString, registro_color, Color.WhiteSmoke, enc_fnt)
            lsti.SubItems.Add(Format(rowTemp.Item("fecha"), "yyyy-MMMM-dd HH:mm:ss"), Color.Black, Color.WhiteSmoke, enc_fnt)
            ' The format always shows two decimals and up to five. For example, 1234.5 gives
            ' $1,234.50 and 1234.56789 gives $1,234.56789.
            lsti.SubItems.Add(Format(rowTemp.Item("total"), "$#,##0.00###"), Color.Black, Color.WhiteSmoke, enc_fnt)
            lsti.SubItems.Add(rowTemp.Item("R_nombre").ToString, Color.Black, Color.WhiteSmoke, enc_fnt)
            lsti.SubItems.Add(rowTemp.Item("UUID").ToString, Color.Black, Color.WhiteSmoke, enc_fnt)
            lsti.SubItems.Add(rowTemp.Item("notas").ToString, Color.Black, Color.WhiteSmoke, enc_fnt)

            lsti.SubItems.Add(rowTemp.Item("R_rfc").ToString, Color.Black, Color.WhiteSmoke, enc_fnt)
            lsti.SubItems.Add(Format(rowTemp.Item("subTotal"), "$#,##0.00###"), Color.Black, Color.WhiteSmoke, enc_fnt)
            lsti.SubItems.Add(Format(rowTemp.Item("I_totalImpuestosTrasladados"), "$#,##0.00###"), Color.Black, Color.WhiteSmoke, enc_fnt)


            ' The record Id is kept on the item so eliminar can pass it to eliminarFactura.
            lsti.Tag = rowTemp.Item("Id")

            ' Seeds the group tracker with the first row's serie so that no subtotal line is
            ' written before the first group.
            If control_serie = "" Then
                control_serie = rowTemp.Item("serie").ToString
            End If

            ' On a serie change, writes the finished group's subtotal line, then resets the
            ' counters before the current row is added to the new group.
            If rowTemp.Item("serie").ToString <> control_serie Then
                file_data = file_data & vbTab
                file_data = file_data & "Folios:" & vbTab
                file_data = file_data & num_folios.ToString & vbTab
                file_data = file_data & vbTab
                file_data = file_data & vbTab
                file_data = file_data & vbTab
                file_data = file_data & Format(subtotal_importe, "$#,##0.00###") & vbTab
                file_data = file_data & Format(subtotal_impuestos, "$#,##0.00###") & vbTab
                file_data = file_data & Format(subtotal_total, "$#,##0.00###") & vbTab
                file_data = file_data & vbNewLine & vbNewLine
                control_serie = rowTemp.Item("serie").ToString
                subtotal_importe = 0
                subtotal_total = 0
                subtotal_impuestos = 0
                num_folios = 0
            End If

            file_data = file_data & registro_status & vbTab
            file_data = file_data & rowTemp.Item("serie").ToString & vbTab
            file_data = file_data & rowTemp.Item("folio").ToString & vbTab
            file_data = file_data & Format(rowTemp.Item("fecha"), "dd-MMM-yyyy HH:mm:ss") & vbTab
            file_data = file_data & rowTemp.Item("R_rfc").ToString & vbTab
            file_data = file_data & rowTemp.Item("R_nombre").ToString & vbTab
            ' Only "Activo" rows show their amounts. Every other status prints $0.00, so the
            ' columns still line up under the headers.
            If registro_status = "Activo" Then
                file_data = file_data & Format(rowTemp.Item("subTotal"), "$#,##0.00###") & vbTab
            Else
                file_data = file_data & "$0.00" & vbTab
            End If
            If registro_status = "Activo" Then
                file_data = file_data & Format(rowTemp.Item("I_totalImpuestosTrasladados"), "$#,##0.00###") & vbTab
            Else
                file_data = file_data & "$0.00" & vbTab
            End If
            If registro_status = "Activo" Then
                file_data = file_data & Format(rowTemp.Item("total"), "$#,##0.00###") & vbTab
            Else
                file_data = file_data & "$0.00" & vbTab
            End If


            file_data = file_data & rowTemp.Item("UUID").ToString & vbTab
            file_data = file_data & rowTemp.Item("notas").ToString & vbTab
            file_data = file_data & vbNewLine

            ' The folio count includes every row of the group, but the amounts below add only
            ' "Activo" rows. For example, three rows, two active with totals 100 and 50, give
            ' "Folios: 3" and $150.00.
            num_folios = num_folios + 1

            If registro_status = "Activo" Then
                subtotal_importe = subtotal_importe + rowTemp.Item("subTotal")
            End If
            If registro_status = "Activo" Then
                subtotal_impuestos = subtotal_impuestos + rowTemp.Item("I_totalImpuestosTrasladados")
            End If
            If registro_status = "Activo" Then
                subtotal_total = subtotal_total + rowTemp.Item("total")
            End If

            If registro_status = "Activo" Then
                total_importe = total_importe + rowTemp.Item("subTotal")
            End If
            If registro_status = "Activo" Then
                total_impuestos = total_impuestos + rowTemp.Item("I_totalImpuestosTrasladados")
            End If
            If registro_status = "Activo" Then
                total_total = total_total + rowTemp.Item("total")
            End If

        Next

        ' Writes the subtotal line for the last group, which the loop never closes because no
        ' later serie change follows. With no rows, this line shows zero folios.
        file_data = file_data & vbTab
        file_data = file_data & "Folios:" & vbTab
        file_data = file_data & num_folios.ToString & vbTab
        file_data = file_data & vbTab
        file_data = file_data & vbTab
        file_data = file_data & vbTab
        file_data = file_data & Format(subtotal_importe, "$#,##0.00###") & vbTab
        file_data = file_data & Format(subtotal_impuestos, "$#,##0.00###") & vbTab
        file_data = file_data & Format(subtotal_total, "$#,##0.00###") & vbTab
        file_data = file_data & vbNewLine & vbNewLine & vbNewLine

        file_data = file_data & "TOTALES:" & vbTab
        file_data = file_data & "Folios:" & vbTab
        ' The grand total counts every listed row, while the grand amounts include only "Activo"
        ' rows.
        file_data = file_data & cuenta_registros.ToString & vbTab
        file_data = file_data & vbTab
        file_data = file_data & vbTab
        file_data = file_data & vbTab
        file_data = file_data & Format(total_importe, "$#,##0.00###") & vbTab
        file_data = file_data & Format(total_impuestos, "$#,##0.00###") & vbTab
        file_data = file_data & Format(total_total, "$#,##0.00###") & vbTab
        file_data = file_data & vbNewLine & vbNewLine


        Me.Label5.Text = cuenta_registros.ToString & " Registros encontrados."

        ' Only the first eight columns are resized. The widths for RFC, subtotal and taxes are
        ' left as designed.
        Me.ListView1.Columns.Item(0).Width = 67
        Me.ListView1.Columns.Item(1).Width = 48
        Me.ListView1.Columns.Item(2).Width = 51
        Me.ListView1.Columns.Item(3).Width = 132
        Me.ListView1.Columns.Item(4).Width = 110
        Me.ListView1.Columns.Item(5).Width = 200
        Me.ListView1.Columns.Item(6).Width = 240
        Me.ListView1.Columns.Item(7).Width = 800


        tsa.Dispose()
        tsa = Nothing

        Exit Sub

ListarRegistros_Err:
        errorLocal("Se generó un error al buscar los registros de los documentos.", Err.GetException)
        On Error Resume Next
        If tsa Is Nothing = False Then
            tsa.Dispose()
            tsa = Nothing
        End If

    End Sub

    ''' <summary>
    ''' F7 deletes the selected invoice and F10 reloads the list. F6 has no action.
    ''' </summary>
    Private Sub CFDi_Mtto_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Select Case e.KeyCode
            Case Keys.F7
                eliminar()
            Case Keys.F6

            Case Keys.F10
                refreshRegistros()
        End Select
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        refreshRegistros()
    End Sub

    Private Sub LinkLabel3_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel3.LinkClicked
        eliminar()
    End Sub

    ''' <summary>
    ''' Deletes the first selected invoice after confirmation, but only when it has no folio fiscal.
    ''' </summary>
    Public Sub eliminar()

        On Error GoTo Eliminar_Err

        If Me.ListView1.SelectedItems.Count = 0 Then Exit Sub
        ' Subitem 6 holds the UUID, so text longer than two characters is treated as a stamped
        ' document and blocks deletion.
        If Len(Me.ListView1.SelectedItems.Item(0).SubItems(6).Text) > 2 Then
            MsgBox("El documento seleccionado ya está timbrado. No es posible eliminar el registro.", MsgBoxStyle.Exclamation, nombrePrograma)
            Exit Sub
        End If
        ' CDate must read back the date text written in refreshRegistros. If parsing fails,
        ' control goes to Eliminar_Err and nothing is deleted.
        If MsgBox("¿Realmente quiere eliminar el documento " & Me.ListView1.SelectedItems.Item(0).SubItems(1).Text & "-" & Me.ListView1.SelectedItems.Item(0).SubItems(2).Text & " " & Format(CDate(Me.ListView1.SelectedItems.Item(0).SubItems(3).Text), "yyyy-MMM-dd") & " a nombre de " & Me.ListView1.SelectedItems.Item(0).SubItems(5).Text & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, nombrePrograma) = MsgBoxResult.No Then Exit Sub
        eliminarFactura(CInt(Me.ListView1.SelectedItems.Item(0).Tag.ToString))
        MsgBox("Documento eliminado.", MsgBoxStyle.Information, nombrePrograma)
        ' Reloads the list so the deleted row disappears and the report text is rebuilt.
        refreshRegistros()

        Exit Sub
Eliminar_Err:
        errorLocal("Error al eliminar el registro del documento.", Err.GetException)
    End Sub

    Private Sub LinkLabel2_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        generar_reporte()
    End Sub

    Private Sub Label11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label11.Click
        generar_reporte()
    End Sub

    ''' <summary>
    ''' Asks for a file name, writes file_data as a .txt file, then has Excel convert that file to
    ''' .xls and shows it. The .txt file stays on disk either way.
    ''' </summary>
    Private Sub generar_reporte()
        Me.SaveFileDialog1.DefaultExt = "xls"
        Me.SaveFileDialog1.Filter = "Archivos Excel (*.xls;)|*.XLS;|Todos los archivos (*.*)|*.*"
        Me.SaveFileDialog1.FilterIndex = 1
        Me.SaveFileDialog1.Title = "Seleccione el nombre del archivo a generar."

        If Me.SaveFileDialog1.ShowDialog <> Windows.Forms.DialogResult.OK Then
            Exit Sub
        End If

        Dim file As String
        ' Drops the last four characters of the chosen name, assuming a ".xls" extension. For
        ' example, ventas.xls becomes ventas, giving ventas.txt and ventas.xls.
        file = Me.SaveFileDialog1.FileName.Substring(0, Len(Me.SaveFileDialog1.FileName) - 4)

        ' Rebuilds file_data with the current filters so the report matches what the list shows.
        refreshRegistros()

        Try
            ' False overwrites any existing file. The system's default ANSI encoding is used for
            ' accented text.
            Dim sw As New System.IO.StreamWriter(file & ".txt", False, System.Text.Encoding.Default)

            sw.Write(file_data)

            sw.Close()
            sw.Dispose()

        Catch ex As Exception
            ' The Excel step is skipped after this message.
            MsgBox("No es posible generar el archivo del reporte.", MsgBoxStyle.Exclamation, nombrePrograma)
            Exit Sub
        End Try

        Try

            Dim r_xls As Microsoft.Office.Interop.Excel.Application = CreateObject("Excel.Application", "")

            ' The final True marks tab as the delimiter, so each tab-separated field in file_data
            ' lands in its own cell. No text qualifier is used, so quotes in names stay literal.
            r_xls.Workbooks.OpenText(file & ".txt", , , , Microsoft.Office.Interop.Excel.XlTextQualifier.xlTextQualifierNone, , True)
            ' Saves in the legacy workbook format that matches the .xls extension.
            r_xls.ActiveWorkbook.SaveAs(file & ".xls", Microsoft.Office.Interop.Excel.XlFileFormat.xlWorkbookNormal)

            r_xls.Visible = True

        Catch ex As Exception
            ' The .txt file written above is still available here, which is why the message tells
            ' the user to open it manually.
            MsgBox("No tiene una versión válida de EXCEL en su equipo. Se generó el archivo TXT. No fue posible generar el archivo XLS. Abra Excel y abra el archivo con extensión TXT.", MsgBoxStyle.Exclamation, nombrePrograma)
        End Try

    End Sub

End Class
