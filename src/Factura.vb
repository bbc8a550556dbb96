' Windows form for capturing an invoice, quote, order or credit note. nueva picks the document
' kind, series and next folio, runs the license and seal-certificate checks for invoices and
' credit notes, and then opens the form modally. While the form is open, buttons, link labels and
' function keys select or capture the customer and add, edit or remove rows in ListView1, and each
' change is followed by calcular. Rows pass to and from the Partidas dialogs through the shared
' Fproducto record. generar, reached with F12, reshapes the extra e-mail recipients and then calls
' the CFD or CFDi generator that matches accion and empresa.tipo.
Imports System.Drawing.Printing
Imports MySql.Data.MySqlClient
Imports System.Security.Cryptography
Partial Public Class Factura
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Line items with nine columns in this order: clave, uso, cantidad, descripcion, p.u.,
    ''' importe, total impuesto, tasa, descuento. f_agregar writes them and f_editar reads them back
    ''' by that index, so the order must stay the same in both.
    ''' </summary>
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents NumericUpDown1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents DateTimePicker1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents RichTextBox1 As System.Windows.Forms.RichTextBox
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Local taxes. When this list holds any row, Label11 spells out Label14 instead of Label9.
    ''' </summary>
    Friend WithEvents ListView2 As System.Windows.Forms.ListView
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents LinkLabel5 As System.Windows.Forms.LinkLabel
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents Label35 As System.Windows.Forms.Label
    ''' <summary>
    ''' Currency choice. An item that reads USD after trimming switches the amount in words to
    ''' DOLARES; anything else gives PESOS.
    ''' </summary>
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox3 As System.Windows.Forms.ComboBox
    Friend WithEvents LinkLabel8 As System.Windows.Forms.LinkLabel

    ''' <summary>
    ''' Document kind set by nueva: 1 factura, 2 cotización, 3 pedido, 4 nota de crédito. generar
    ''' reads it to choose the generator.
    ''' </summary>
    Private accion As Integer
    ''' <summary>
    ''' Holds the row most recently added by f_agregar or f_agregar_c.
    ''' </summary>
    Dim nuevoItem As ListViewItem
    ''' <summary>
    ''' Test-mode flag copied from the branch in nueva and passed to the folio validators.
    ''' </summary>
    Dim modoPrueba As Boolean
    ''' <summary>
    ''' Currency word handed to numerosAletras. It is reset to PESOS on every Label9 change.
    ''' </summary>
    Dim textoMoneda As String

    ''' <summary>
    ''' Entry point. It resets the form, sets the shared serie and folio, and may refuse to open the
    ''' form: each failed check ends with Exit Sub before ShowDialog, so the user sees only the
    ''' message box.
    ''' </summary>
    Public Sub nueva(ByVal var_accion As Integer)

        limpiar()
        accion = var_accion

        'los siguientes anchos definidos, estan configurados en:
        'verficador de factura, este debe aparecer en la forma de captura
        ListView1.Columns(0).Width = 90 'clave
        ListView1.Columns(1).Width = 60 'uso
        ListView1.Columns(2).Width = 73 'cantidad
        ListView1.Columns(3).Width = 360 'descripcion
        ListView1.Columns(4).Width = 88 'p.u.
        ListView1.Columns(5).Width = 90 'importe

        ' Any accion outside 1 to 4 leaves serie and Label1 as they were.
        Select Case accion
            Case 1 'factura
                serie = empresa.sucursal_fiscal.serie
                Label1.Text = "FACTURA"
            Case 2 'cotización
                serie = empresa.Sucursal.serieCotiza
                Label1.Text = "COTIZACIÓN"
            Case 3 'pedido
                serie = empresa.Sucursal.seriePedido
                Label1.Text = "PEDIDO"
            Case 4  'nota de credito
                serie = empresa.Sucursal.serieNC
                Label1.Text = "NOTA DE CRÉDITO"
        End Select

        modoPrueba = empresa.Sucursal.modo_prueba

        ' The next folio is the highest stored folio for the series plus one. If folios 1 to 41
        ' exist for series A, folio becomes 42; if the series has no rows, MAX returns DBNull,
        ' folio starts at 0 and becomes 1. The query runs twice, once for the null test and once
        ' to read the value.
        If IsDBNull(ejecutarSQLregresar("SELECT MAX(folio) as lastid FROM facturas WHERE serie LIKE '" & MySqlHelper.EscapeString(If(serie, "")) & "'")) = True Then
            folio = 0
        Else
            folio = CInt(ejecutarSQLregresar("SELECT MAX(folio) as lastid FROM facturas WHERE serie LIKE '" & MySqlHelper.EscapeString(If(serie, "")) & "'"))
        End If
        folio += 1

        ' Only invoices and credit notes go through the license and certificate checks; quotes and
        ' orders skip them.
        If accion = 1 Or accion = 4 Then
            If compilacion = "cfd" Then

                ' With the cfd build, an empty series is sent to validaFolios as a single space,
                ' not as an empty string.
                If serie = "" Then
                    If validaFolios(" ", folio, modoPrueba, Now) = False Then
                        MsgBox("Existe un problema con la validación de su licencia, por favor revise la serie de la sucursal actual, los números de folios y la fecha de su licencia. Serie/folio/fecha: " & serie & "/" & folio.ToString & "/" & Now.ToString, MsgBoxStyle.Exclamation, nombrePrograma)
                        Exit Sub
                    End If
                Else
                    If validaFolios(serie, folio, modoPrueba, Now) = False Then
                        MsgBox("Existe un problema con la validación de su licencia, por favor revise la serie de la sucursal actual, los números de folios y la fecha de su licencia. Serie/folio/fecha: " & serie & "/" & folio.ToString & "/" & Now.ToString, MsgBoxStyle.Exclamation, nombrePrograma)
                        Exit Sub
                    End If
                End If

            End If

            ' The cfdi build validates the series exactly as stored, including when it is empty.
            If compilacion = "cfdi" Then
                If validaFoliosCFDi(serie, folio, modoPrueba, Now) = False Then
                    MsgBox("Existe un problema con la validación de su licencia, por favor revise la serie de la sucursal actual, los números de folios y la fecha de su licencia. Serie / folio / fecha: " & serie & " / " & folio.ToString & " / " & Now.ToString, MsgBoxStyle.Exclamation, nombrePrograma)
                    Exit Sub
                End If
            End If

            ' An expired seal certificate blocks invoices and credit notes unless the branch is in
            ' test mode.
            If empresa.sello_hasta < Now And empresa.Sucursal.modo_prueba = False Then
                MsgBox("El certificado de sello digital está vencido, por favor renueve u obtenga su certificado de sello digital. Si tiene alguna duda, consulte con su distribuidor o visite la página www.soporte-facturacion.example y envie un correo para soporte técnico con sus datos", MsgBoxStyle.Exclamation, nombrePrograma)
                Exit Sub
            End If
        End If


        TextBox1.Text = serie
        NumericUpDown1.Value = folio

        ' Preloads a customer before the form opens and shows it only when the load succeeds.
        If cliente.cargar(1, 2) Then
            mostrarCliente()
        End If

        ' Captions follow empresa.tipo. The REC types relabel the totals and show the six
        ' retention labels; the FAC types hide them and show only the local-tax link. Any other
        ' tipo leaves the captions from a previous call.
        Select Case empresa.tipo
            Case "CFD_FAC", "CFDI_FAC" 'FACTURA DIRECTA
                Select Case accion
                    Case 1 '=factura directa
                        Me.Text = "Factura (CREAR FACTURA DIRECTA) serie = " & serie
                    Case 2 'cotización
                        Me.Text = "COTIZACION serie = " & serie
                    Case 3 'pedido
                        Me.Text = "PEDIDO serie = " & serie
                    Case 4  'nota de credito
                        Me.Text = "NOTA DE CREDITO serie = " & serie
                End Select

                Label5.Text = "SUB TOTAL: $"
                Label10.Text = "TOTAL: $"

                Label20.Visible = False
                Label18.Visible = False
                Label15.Visible = False
                Label19.Visible = False
                Label17.Visible = False
                Label14.Visible = False
                LinkLabel5.Visible = True

            Case "CFD_REC", "CFDI_REC" 'RECIBO DE HONORARIOS
                Select Case accion
                    Case 1     'Factura Directa
                        Me.Text = "Factura (CREAR FACTURA DIRECTA) HONORARIOS serie = " & serie
                    Case 2   'cotización
                        Me.Text = "COTIZACION HONORARIOS serie = " & serie
                    Case 3 'pedido
                        Me.Text = "PEDIDO HONORARIOS serie = " & serie
                    Case 4  'nota de credito
                        Me.Text = "NOTA DE CREDITO serie = " & serie
                End Select
                Label5.Text = "IMPORTE: $"
                Label10.Text = "SUB TOTAL: $"

                ' The "##0" format rounds the percentage to a whole number, so a cfd_isr of 10
                ' gives "Retención ISR 10%: $".
                Label20.Text = "Retención ISR " & Format(empresa.cfd_isr, "##0") & "%: $"
                Label18.Text = "Retención I.V.A. " & Format(empresa.cfd_iva, "##0") & "%: $"

                Label20.Visible = True
                Label18.Visible = True
                Label15.Visible = True
                Label19.Visible = True
                Label17.Visible = True
                Label14.Visible = True
                LinkLabel5.Visible = False

        End Select

        ' The date can be changed only when the branch enables the calendar; otherwise it stays at
        ' the Now set by limpiar.
        DateTimePicker1.Enabled = empresa.Sucursal.activarCalendario
        ' Modal call: nueva does not return until the form closes, and all capture happens in the
        ' event handlers meanwhile.
        Me.ShowDialog()

    End Sub

    ''' <summary>
    ''' Puts every total back to 0.00, empties both lists and the customer box, and reloads the
    ''' combos. nueva calls it first so that no data from a previous document carries over.
    ''' </summary>
    Sub limpiar()

        DateTimePicker1.Value = Now
        Label6.Text = "0.00"
        Label7.Text = "0.00"
        Label9.Text = "0.00"
        Label19.Text = "0.00"
        Label17.Text = "0.00"
        Label14.Text = "0.00"

        RichTextBox1.Text = ""
        ListView1.Items.Clear()
        Label13.Text = ""
        Label21.Text = ""

        TextBox2.Text = ""
        Label16.Text = "0.00" ' total retencion
        Label31.Text = "0.00" ' total impuesto
        ListView2.Items.Clear() 'impuestos locales

        LinkLabel5.Text = "MOSTRAR impuestos locales"

        TextBox3.Text = "0.00"

        refreshCombo()

        TextBox5.Text = ""
        TextBox8.Text = "1.00"

        refreshMoneda()

        ' Fixed height restored on each new document, after which the form is recentred.
        Me.Height = 602
        Me.CenterToScreen()

    End Sub

    ''' <summary>
    ''' Sets cliente.email from TextBox2 and dispatches to the generator. Cancelling the e-mail
    ''' prompt is the only way out before generation.
    ''' </summary>
    Private Sub generar()

        ' Blank text or text without an "@" counts as no address; answering Yes generates with
        ' cliente.email emptied.
        If Trim(TextBox2.Text) = "" Or Not TextBox2.Text.Contains("@") Then
            If MsgBox("No capturó el campo de correo electrónico extra o no es una dirección de correo electrónico válida. ¿Quiere generar el documento?", MsgBoxStyle.YesNo, nombrePrograma) = MsgBoxResult.No Then
                Exit Sub
            End If
            cliente.email = ""
        Else
            cliente.email = TextBox2.Text
            destinatariosAddenda = Trim(cliente.email)

            If destinatariosAddenda <> "" Then
                ' A value with no ";" is a single address, so "a@x" becomes "a@x<a@x>;".
                Dim cuentaEmails As Int32 = CountSubStr(destinatariosAddenda, ";")
                If cuentaEmails = 0 Then 'es solo una cuenta de correo
                    destinatariosAddenda = destinatariosAddenda & "<" & destinatariosAddenda & ">;"
                Else
                    Dim cadena As String = ""

                    ' With n separators the loop runs n + 1 times and appends each GetSubStr piece
                    ' as piece<piece>;. The rebuilt string replaces the typed one in
                    ' cliente.email.
                    For ks As Integer = 1 To cuentaEmails + 1
                        cadena = cadena & GetSubStr(destinatariosAddenda, ";", ks) & "<" & GetSubStr(destinatariosAddenda, ";", ks) & ">;"
                    Next

                    destinatariosAddenda = cadena
                End If
            End If

            cliente.email = destinatariosAddenda
        End If

        ' Credit notes use the same generators as invoices, and quotes and orders share the cotiza
        ' generators. A tipo outside the four known values generates nothing.
        Select Case accion
            Case 1
                If empresa.tipo = "CFD_FAC" Or empresa.tipo = "CFD_REC" Then
                    genera_CFD()
                End If

                If empresa.tipo = "CFDI_FAC" Or empresa.tipo = "CFDI_REC" Then
                    genera_CFDi()
                End If

            Case 2, 3 'cotización, pedido
                If empresa.tipo = "CFD_FAC" Or empresa.tipo = "CFD_REC" Then
                    genera_CFD_cotiza()
                End If

                If empresa.tipo = "CFDI_FAC" Or empresa.tipo = "CFDI_REC" Then
                    genera_CFDi_cotiza()
                End If

            Case 4 'NC
                If empresa.tipo = "CFD_FAC" Or empresa.tipo = "CFD_REC" Then
                    genera_CFD()
                End If

                If empresa.tipo = "CFDI_FAC" Or empresa.tipo = "CFDI_REC" Then
                    genera_CFDi()
                End If

        End Select
    End Sub

    ''' <summary>
    ''' Keyboard shortcuts: F3 and F11 click the customer buttons, F5 and F4 add a row through the
    ''' two add dialogs, F6 edits, F7 deletes, F12 generates, and Up moves focus to the item list.
    ''' </summary>
    Private Sub Factura_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        Select Case e.KeyCode
            Case Keys.F3

                Button1.PerformClick()
                'se produce el evento click del boton1

            Case Keys.F11

                Button2.PerformClick()
                'se produce el evento click del boton2

            Case Keys.F5

                f_agregar()

            Case Keys.F6

                f_editar()

            Case Keys.F7

                f_eliminar()

            Case Keys.F4

                f_agregar_c()

            Case Keys.F12

                generar()

            Case Keys.Up

                ' Selects the first row so that F6 or F7 has a target right away.
                ListView1.Focus()
                If ListView1.Items.Count > 0 Then
                    ListView1.Items(0).Selected = True
                End If

        End Select


    End Sub

    ''' <summary>
    ''' Keeps the amount in words in step with the totals, because any change to Label9 comes
    ''' through here.
    ''' </summary>
    Private Sub Label9_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label9.TextChanged

        textoMoneda = "PESOS"

        If ComboBox2.SelectedItem IsNot Nothing Then
            If Trim(ComboBox2.SelectedItem.ToString) = "USD" Then
                textoMoneda = "DOLARES"
            Else
                textoMoneda = "PESOS"
            End If
        End If

        ' A FAC-type document with no local taxes spells out Label9. Every other case spells out
        ' Label14, and only when it is not empty, so Label11 otherwise keeps its last text.
        If (empresa.tipo = "CFD_FAC" Or empresa.tipo = "CFDI_FAC") And ListView2.Items.Count = 0 Then 'FACTURA DIRECTA

            Label11.Text = numerosAletras(Label9.Text, textoMoneda)
        ElseIf Label14.Text <> "" Then
            Label11.Text = numerosAletras(Label14.Text, textoMoneda)
        End If

    End Sub

    ''' <summary>
    ''' Picks a customer from the list dialog, where a negative result means cancelled. A failed
    ''' load also leaves the current customer and totals untouched.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click

        Dim seleccionar As Integer

        seleccionar = ListaClientes.seleccionar

        If seleccionar < 0 Then
            Exit Sub
        End If

        If cliente.cargar(seleccionar, 1) = False Then Exit Sub

        mostrarCliente()
        ' Recalculates because the totals can depend on the customer, for example on the
        ' tipoRazonSocial passed to the item dialogs.
        calcular()

    End Sub

    ''' <summary>
    ''' Rebuilds the customer box in three blocks: name at 13 pt, RFC at 12 pt, and the address at
    ''' 10 pt regular.
    ''' </summary>
    Private Sub mostrarCliente()

        Dim localidad As String = ""

        RichTextBox1.Text = ""
        ' Font and colour must be set before each AppendText, because they apply to the text
        ' appended at the current selection.
        RichTextBox1.SelectionFont = New Font("Microsoft Sans Serif", 13.0F, FontStyle.Bold)
        RichTextBox1.SelectionColor = Color.SteelBlue
        RichTextBox1.AppendText(cliente.razonSocial & vbLf)
        RichTextBox1.SelectionFont = New Font("Microsoft Sans Serif", 12.0F, FontStyle.Bold)
        RichTextBox1.SelectionColor = Color.SteelBlue

        RichTextBox1.AppendText("R.F.C.: " & cliente.rfc & vbLf)
        RichTextBox1.SelectionFont = New Font("Microsoft Sans Serif", 10.0F, FontStyle.Regular)
        RichTextBox1.SelectionColor = Color.SteelBlue

        ' The locality and its trailing comma appear only when present, so an empty locality
        ' leaves no stray ", ".
        If cliente.d_localidad <> "" Then
            localidad = cliente.d_localidad & ", "
        End If

        RichTextBox1.AppendText(cliente.d_calle & " " & cliente.d_noExterior & " " & cliente.d_noInterior & ", Colonia " & cliente.d_colonia & "." & vbLf & localidad & cliente.d_municipio & ", " & cliente.d_estado & "." & vbLf & cliente.d_pais & ", C.P. " & cliente.d_codigoPostal & ".")

        Label21.Text = "PERSONA " & cliente.tipoRazonSocial

    End Sub

    ''' <summary>
    ''' Captures a one-off customer straight into cliente. The display and totals refresh only when
    ''' the dialog reports a capture.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim capturar As Boolean

        capturar = ClienteTemporal.capturar(cliente)

        If capturar = True Then
            mostrarCliente()
            calcular()
        End If
    End Sub

    Private Sub LinkLabel2_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        f_agregar()
    End Sub

    ''' <summary>
    ''' Opens the item dialog. If it fills Fproducto and returns True, one row is appended in the
    ''' column order f_editar expects.
    ''' </summary>
    Private Sub f_agregar()
        Dim agregar As Boolean

        agregar = Partidas.agregar(Fproducto, cliente.tipoRazonSocial)

        If agregar = True Then
            nuevoItem = ListView1.Items.Add(Fproducto.CLAVE)
            ' Needed so that the blue-on-WhiteSmoke style and font of the cantidad cell take
            ' effect; without it, every cell uses the row's style.
            nuevoItem.UseItemStyleForSubItems = False
            nuevoItem.SubItems.Add(Fproducto.U_USO)
            nuevoItem.SubItems.Add(Format(Fproducto.CANTIDAD, "#,##0.00###"), Color.Blue, Color.WhiteSmoke, fuente)
            nuevoItem.SubItems.Add(Fproducto.DESCRIPCION)
            nuevoItem.SubItems.Add(Format(Fproducto.PU, "#,##0.00###"))
            nuevoItem.SubItems.Add(Format(Fproducto.IMPORTE, "#,##0.00###"))
            nuevoItem.SubItems.Add(Format(Fproducto.TOTAL_IMPUESTO, "#,##0.00###"))
            ' Tasa and descuento are stored with ToString here, while f_editar writes them with
            ' Format; CDec reads back both forms.
            nuevoItem.SubItems.Add(Fproducto.TASA.ToString())
            nuevoItem.SubItems.Add(Fproducto.DESCUENTO.ToString)

            calcular() 'tipoFactura
        End If
    End Sub

    ''' <summary>
    ''' Same as f_agregar, but opens the alternate add dialog, Partidas.agregar_c. It is reached
    ''' only through F4.
    ''' </summary>
    Private Sub f_agregar_c()
        Dim agregar As Boolean

        agregar = Partidas.agregar_c(Fproducto, cliente.tipoRazonSocial)

        If agregar = True Then
            nuevoItem = ListView1.Items.Add(Fproducto.CLAVE)
            nuevoItem.UseItemStyleForSubItems = False
            nuevoItem.SubItems.Add(Fproducto.U_USO)
            nuevoItem.SubItems.Add(Format(Fproducto.CANTIDAD, "#,##0.00###"), Color.Blue, Color.WhiteSmoke, fuente)
            nuevoItem.SubItems.Add(Fproducto.DESCRIPCION)
            nuevoItem.SubItems.Add(Format(Fproducto.PU, "#,##0.00###"))
            nuevoItem.SubItems.Add(Format(Fproducto.IMPORTE, "#,##0.00###"))
            nuevoItem.SubItems.Add(Format(Fproducto.TOTAL_IMPUESTO, "#,##0.00###"))
            nuevoItem.SubItems.Add(Fproducto.TASA.ToString())
            nuevoItem.SubItems.Add(Fproducto.DESCUENTO.ToString)

            calcular() 'tipoFactura
        End If
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        f_editar()
    End Sub

    ''' <summary>
    ''' Edits the first selected row. The row is copied into Fproducto, the edit dialog changes it,
    ''' and the values are written back only if the dialog returns True.
    ''' </summary>
    Private Sub f_editar()
        Dim editar As Boolean

        If ListView1.SelectedItems.Count = 0 Then Exit Sub

        'toma los valores que se tienen en el registro seleccionado del listview
        Fproducto.CLAVE = ListView1.SelectedItems(0).Text
        Fproducto.U_USO = ListView1.SelectedItems(0).SubItems(1).Text
        ' The cells hold text formatted as "#,##0.00###", so CDec must parse the group separators
        ' back. For example, "1,234.50" becomes 1234.5 under a culture that uses a comma for
        ' grouping.
        Fproducto.CANTIDAD = CDec(ListView1.SelectedItems(0).SubItems(2).Text)
        Fproducto.DESCRIPCION = ListView1.SelectedItems(0).SubItems(3).Text
        Fproducto.PU = CDec(ListView1.SelectedItems(0).SubItems(4).Text)
        Fproducto.IMPORTE = CDec(ListView1.SelectedItems(0).SubItems(5).Text)
        Fproducto.TOTAL_IMPUESTO = CDec(ListView1.SelectedItems(0).SubItems(6).Text)
        Fproducto.TASA = CDec(ListView1.SelectedItems(0).SubItems(7).Text)
        Fproducto.DESCUENTO = CDec(ListView1.SelectedItems(0).SubItems(8).Text)

        editar = Partidas.editar(Fproducto, cliente.tipoRazonSocial)

        If editar = True Then
            'si cambio algún valor se actualiza
            ListView1.SelectedItems(0).SubItems(0).Text = Fproducto.CLAVE
            ListView1.SelectedItems(0).SubItems(1).Text = Fproducto.U_USO
            ListView1.SelectedItems(0).SubItems(2).Text = Format(Fproducto.CANTIDAD, "#,##0.00###")
            ListView1.SelectedItems(0).SubItems(3).Text = Fproducto.DESCRIPCION
            ListView1.SelectedItems(0).SubItems(4).Text = Format(Fproducto.PU, "#,##0.00###")
            ListView1.SelectedItems(0).SubItems(5).Text = Format(Fproducto.IMPORTE, "#,##0.00###")
            ListView1.SelectedItems(0).SubItems(6).Text = Format(Fproducto.TOTAL_IMPUESTO, "#,##0.00###")
            ListView1.SelectedItems(0).SubItems(7).Text = Format(Fproducto.TASA, "#,##0.00###")
            ListView1.SelectedItems(0).SubItems(8).Text = Format(Fproducto.DESCUENTO, "#,##0.00###")
        End If

        ' Runs even when the edit is cancelled, so the totals are recomputed either way.
        calcular() 'tipoFactura
    End Sub

    Private Sub LinkLabel3_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel3.LinkClicked
        f_eliminar()
    End Sub

    ''' <summary>
    ''' Deletes the first selected row after confirmation. Any runtime error jumps to errorLocal,
    ''' which reports it with a fixed message.
    ''' </summary>
    Private Sub f_eliminar()

        On Error GoTo errorLocal
        If ListView1.SelectedItems.Count = 0 Then Exit Sub

        ' The prompt shows the first five cells (clave, uso, cantidad, descripcion and p.u.) so
        ' the user can recognise the row.
        If MsgBox("¿Realmente quiere eliminar el registro de la partida " & ListView1.SelectedItems(0).SubItems(0).Text & " - " & ListView1.SelectedItems(0).SubItems(1).Text & " - " & ListView1.SelectedItems(0).SubItems(2).Text & " - " & ListView1.SelectedItems(0).SubItems(3).Text & " - " & ListView1.SelectedItems(0).SubItems(4).Text & " - ", MsgBoxStyle.YesNo + MsgBoxStyle.Question, nombrePrograma) = MsgBoxResult.Yes Then
            ' Only the first selected row is removed, even when several are selected, and calcular
            ' then refreshes the totals.
            ListView1.SelectedItems(0).Remove()
            calcular() 'tipoFactura
        End If

        Exit Sub

errorLocal:
        errorLocal("Error al eliminar el registro de la partida.", Err.GetException)

    End Sub

End Class
