''' <summary>
''' Captures and issues a direct invoice from a modal form. nueva resets the form, takes the serie
''' from a branch setting, proposes the next folio as the highest stored folio for that serie plus
''' one, checks it with the license routine that matches the build, preloads a customer and opens
''' the dialog. Invoice lines live only as formatted text in ListView1, in the eight-column order
''' f_agregar writes, and calcular re-sums them into the total labels after every add, edit, delete
''' or customer change; those label texts are what later gets saved. generar, reached by F10 or
''' Button3, picks genera_CFD or genera_CFDi by cfd_tipo; each validates, stores the invoice and its
''' lines in one transaction through guardarDatosFactura, and then builds, prints, emails and copies
''' the output files. serie, folio, modoPrueba and cliente are shared across these steps, as are
''' module-level buffers such as SQLfacturas, mat_conceptos, mat_traslados, destinatariosAddenda,
''' archivo_pdf and archivo_xml.
''' </summary>
Public Class FacturaCBB

    ''' <summary>
    ''' One product buffer reused for every add and edit: Partidas.agregar or Partidas.editar fills
    ''' it, and its values are then copied into a ListView row, so the rows, not this object, hold
    ''' the invoice lines.
    ''' </summary>
    Dim Fproducto As New objProducto
    Dim accion As Int32

    ''' <summary>
    ''' Customer currently on the invoice. nueva and Button1 load it with cargar, and Button2 fills
    ''' it through ClienteTemporal.capturar. Its tipoRazonSocial decides whether calcular applies
    ''' retentions, and generar overwrites its email with the extra address typed in TextBox2.
    ''' </summary>
    Dim cliente As New objcliente

    Dim p_cantidad As Decimal = 0
    Dim p_pu As Decimal = 0
    Dim p_impuesto As Decimal = 0

    Dim p_codigo As String = ""
    Dim p_unidad As String = ""
    Dim p_descripcion As String = ""
    Dim p_importe As Decimal = 0
    Dim p_tasa As Decimal = 0

    ''' <summary>
    ''' Last row created by f_agregar; kept at class level only so the subitems can be appended to
    ''' it one after another.
    ''' </summary>
    Dim nuevoItem As ListViewItem
    ''' <summary>
    ''' Font applied only to the quantity cell that f_agregar adds, together with its
    ''' blue-on-WhiteSmoke colours.
    ''' </summary>
    Dim fuente As New Font("Arial", 9, FontStyle.Regular)
    ''' <summary>
    ''' Set by nueva from the branch setting and shown in TextBox1. The validators read it back from
    ''' TextBox1, so whatever the user typed there is what gets checked, saved and used for
    ''' printing.
    ''' </summary>
    Dim serie As String = ""
    ''' <summary>
    ''' Proposed next number, computed in nueva as the stored maximum plus one. The validators
    ''' replace it with the NumericUpDown1 value before the duplicate and license checks.
    ''' </summary>
    Dim folio As Integer = 0
    ''' <summary>
    ''' Test-mode flag passed to the folio license checks. In non-cfdi builds it also adds the
    ''' "PRUEBA " prefix to serie, which gives test invoices their own folio sequence.
    ''' </summary>
    Dim modoPrueba As Boolean

    ''' <summary>
    ''' Whole-number percentages read from system settings in nueva. calcular applies each one to
    ''' the invoice total: a value of 10 withholds 10% of the total.
    ''' </summary>
    Public cfd_isr As Integer
    Public cfd_iva As Integer

    ''' <summary>
    ''' Prepares the form for a new invoice and shows it modally. The license check runs before
    ''' ShowDialog, so a rejected serie/folio returns early and the form never opens. Because
    ''' ShowDialog is the last step, this call blocks until the dialog closes.
    ''' </summary>
    Public Sub nueva()

        ' The lines, labels and customer display are cleared first. Setting the total labels to
        ' "0.00" can fire the TextChanged handlers, which refresh the amount in words.
        limpiar()
        accion = 1

        ' Only the first six columns get widths here. Rows carry eight subitems, and the tax and
        ' rate values sit in subitems 6 and 7.
        ListView1.Columns(0).Width = 90
        ListView1.Columns(1).Width = 60
        ListView1.Columns(2).Width = 73
        ListView1.Columns(3).Width = 360
        ListView1.Columns(4).Width = 88
        ListView1.Columns(5).Width = 90


        ' The setting key is "SSF" plus the branch number padded to two digits, so branch 3 reads
        ' the key "SSF03".
        serie = obtenervalorsistema("SSF" & Format(objSucursal.numero, "00"))

        ' In cfdi builds, test mode comes from the branch configuration and the serie is left
        ' unchanged. In other builds it comes from the station setting, and a true value prefixes
        ' the serie.
        If compilacion = "cfdi" Then

            modoPrueba = empresa.Sucursal.modo_prueba
        Else

            modoPrueba = obtenervalorsistema(nom_estacion, "modoPrueba")

            ' With serie "A" in test mode the serie becomes "PRUEBA A". The folio query below then
            ' searches only test invoices and starts its own count.
            If modoPrueba = True Then
                serie = "PRUEBA " & serie
            End If

        End If

        ' If the setting cannot be read or converted, the percentage falls back to 0 and "0" is
        ' written back as the stored value. The same applies to cfd_iva below.
        Try
            cfd_isr = obtenervalorsistema("cfd_isr")
        Catch ex As Exception
            cfd_isr = 0
            establecervalorsistema("cfd_isr", "0")
        End Try

        Try
            cfd_iva = obtenervalorsistema("cfd_iva")
        Catch ex As Exception
            cfd_iva = 0
            establecervalorsistema("cfd_iva", "0")
        End Try

        ' MAX over no matching rows returns NULL, which the IsDBNull branch turns into 0, so a new
        ' serie starts at folio 1. Backslashes and single quotes are doubled before the serie is
        ' embedded in the literal. The same query runs a second time to get the value when it is
        ' not NULL.
        If IsDBNull(ejecutarSQLregresar("SELECT MAX(folio) as lastid FROM facturas WHERE serie LIKE '" & serie.Replace("\", "\\").Replace("'", "''") & "'")) Then
            folio = 0
        Else
            folio = ejecutarSQLregresar("SELECT MAX(folio) as lastid FROM facturas WHERE serie LIKE '" & serie.Replace("\", "\\").Replace("'", "''") & "'")
        End If

        ' Example: if serie "A" has folios up to 41, MAX returns 41 and the proposed folio is 42.
        folio = folio + 1

        ' The "cfd" build checks with validaFolios. An empty serie is passed as a single space,
        ' while the message still shows the empty serie. A False result stops nueva before the
        ' dialog is shown.
        If compilacion = "cfd" Then

            If serie = "" Then

                If Not validaFolios(" ", folio, modoPrueba, Now) Then
                    MsgBox("Existe un problema con la validación de su licencia, por favor revise la serie de la sucursal actual, los números de folios y la fecha de su licencia. Serie/folio/fecha: " & serie & "/" & folio.ToString & "/" & Now.ToString, MsgBoxStyle.Exclamation, nombrePrograma)
                    Exit Sub
                End If

            Else

                If Not validaFolios(serie, folio, modoPrueba, Now) Then
                    MsgBox("Existe un problema con la validación de su licencia, por favor revise la serie de la sucursal actual, los números de folios y la fecha de su licencia. Serie/folio/fecha: " & serie & "/" & folio.ToString & "/" & Now.ToString, MsgBoxStyle.Exclamation, nombrePrograma)
                    Exit Sub
                End If

            End If

        End If



        ' The "cfdi" build runs the same check through validaFoliosCFDi, with the same
        ' single-space substitution and the same early exit.
        If compilacion = "cfdi" Then

            If serie = "" Then

                If Not validaFoliosCFDi(" ", folio, modoPrueba, Now) Then
                    MsgBox("Existe un problema con la validación de su licencia, por favor revise la serie de la sucursal actual, los números de folios y la fecha de su licencia. Serie/folio/fecha: " & serie & "/" & folio.ToString & "/" & Now.ToString, MsgBoxStyle.Exclamation, nombrePrograma)
                    Exit Sub
                End If

            Else

                If Not validaFoliosCFDi(serie, folio, modoPrueba, Now) Then
                    MsgBox("Existe un problema con la validación de su licencia, por favor revise la serie de la sucursal actual, los números de folios y la fecha de su licencia. Serie/folio/fecha: " & serie & "/" & folio.ToString & "/" & Now.ToString, MsgBoxStyle.Exclamation, nombrePrograma)
                    Exit Sub
                End If

            End If

        End If

        ' Both values stay editable, and validarFactura and validarFacturaCFDi read them back from
        ' these controls.
        TextBox1.Text = serie
        NumericUpDown1.Value = folio


        ' The customer panel is filled only when cargar(1, 2) reports success; otherwise it stays
        ' empty, as limpiar left it.
        If cliente.cargar(1, 2) Then mostrarCliente()

        ' cfd_tipo "0"/"10" is the plain invoice and "1"/"11" is the honorarios invoice with
        ' withholding lines. Any other value leaves the title and labels as they were.
        Select Case cfd_tipo

            Case "0", "10" '"0 = SERVICIOS, 1 = HONORARIOS" 

                Me.Text = "Factura (CREAR FACTURA DIRECTA) serie = " & serie

                Label5.Text = "SUB TOTAL: $"
                Label10.Text = "TOTAL: $"

                ' These are the captions and values for ISR retention, IVA retention and net
                ' total. They are hidden for plain invoices, although calcular still fills them.
                Label20.Visible = False
                Label18.Visible = False
                Label15.Visible = False
                Label19.Visible = False
                Label17.Visible = False
                Label14.Visible = False

            Case "1", "11" '"0 = SERVICIOS, 1 = HONORARIOS" 

                Me.Text = "Factura (CREAR FACTURA DIRECTA) HONORARIOS serie = " & serie
                Label5.Text = "Honorarios: $"
                Label10.Text = "SUB TOTAL: $"

                ' The captions show the configured percentages, so with cfd_isr = 10 the caption
                ' reads "Retención ISR 10%: $".
                Label20.Text = "Retención ISR " & cfd_isr & "%: $"
                Label18.Text = "Retención I.V.A. " & cfd_iva & "%: $"

                Label20.Visible = True
                Label18.Visible = True
                Label15.Visible = True
                Label19.Visible = True
                Label17.Visible = True
                Label14.Visible = True

        End Select

        ' genera_CFD and genera_CFDi set DialogResult to OK on success, and that closes this
        ' dialog.
        Me.ShowDialog()


    End Sub

    ''' <summary>
    ''' Resets the visible state: the date becomes now, every total label becomes "0.00", and the
    ''' customer panel, rows, line summary, person type and extra email box are emptied. The cliente
    ''' object, serie and folio are not touched here.
    ''' </summary>
    Public Sub limpiar()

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

    End Sub

    Private Sub generar()

        ' Both tests run because the operator is Or. An empty box or one without "@" makes the
        ' code ask the user. Answering No cancels generation. Answering Yes clears cliente.email,
        ' so the customer-copy email is skipped later because its length check fails.
        If Trim(TextBox2.Text) = "" Or Not TextBox2.Text.Contains("@") Then

            If MsgBox("No capturó el campo de correo electrónico extra o no es una dirección de correo electrónico válida. ¿Quiere generar el documento?", MsgBoxStyle.YesNo,
            nombrePrograma) = MsgBoxResult.No Then
                Exit Sub
            Else
                cliente.email = ""
            End If
        Else
            ' A plausible address replaces the customer's stored email for this invoice.
            ' guardarDatosFactura turns it into the recipient list, and the extra address is also
            ' saved as the Mail field.
            cliente.email = TextBox2.Text
        End If

        ' Types "0"/"1" go through the CFD path and "10"/"11" through the CBB path. Any other
        ' cfd_tipo produces nothing.
        If cfd_tipo = "0" Or cfd_tipo = "1" Then
            genera_CFD()
        End If

        If cfd_tipo = "10" Or cfd_tipo = "11" Then
            genera_CFDi()
        End If

    End Sub

    Private Sub Factura_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        ' Keyboard shortcuts: F9 picks a customer, F8 captures a temporary one, F5/F6/F7 add, edit
        ' and delete lines, F10 generates, and Up moves focus to the list and selects its first
        ' row.
        Select Case e.KeyCode

            Case Keys.F9

                Button1.PerformClick()

            Case Keys.F8

                Button2.PerformClick()

            Case Keys.F5

                f_agregar()

            Case Keys.F6

                f_editar()

            Case Keys.F7

                f_eliminar()

            Case Keys.F10

                generar()

            Case Keys.Up

                ListView1.Focus()
                If ListView1.Items.Count > 0 Then ListView1.Items(0).Selected = True

        End Select

    End Sub

    Private Sub Label9_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label9.TextChanged

        ' For plain invoices the amount in words follows the gross total. For honorarios,
        ' Label14_TextChanged does this from the net total instead. Label11 is later saved as
        ' totalLetra.
        If cfd_tipo = "0" Or cfd_tipo = "10" Then
            Label11.Text = numerosAletras(Label9.Text, "PESOS")
        End If

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        Dim num As Integer

        ' A negative number means no customer was chosen, and the current customer stays as it is.
        num = ListaClientes.seleccionar
        If num < 0 Then Exit Sub

        ' calcular runs after the customer changes because retentions depend on tipoRazonSocial: a
        ' FISICA customer gets zero retention.
        If Not cliente.cargar(num, 1) Then Exit Sub

        mostrarCliente()
        calcular()

    End Sub

    ''' <summary>
    ''' Redraws the customer panel as three styled blocks: the name in 13 pt bold, the RFC in 12 pt
    ''' bold and the address in 10 pt. Each SelectionFont and SelectionColor is set just before
    ''' AppendText, so the style applies to the text appended next.
    ''' </summary>
    Private Sub mostrarCliente()

        Dim localidad As String = ""

        RichTextBox1.Text = ""
        RichTextBox1.SelectionFont = New System.Drawing.Font("Microsoft Sans Serif", 13.0, FontStyle.Bold)
        RichTextBox1.SelectionColor = Color.SteelBlue
        RichTextBox1.AppendText(cliente.razonSocial & vbLf)

        RichTextBox1.SelectionFont = New System.Drawing.Font("Microsoft Sans Serif", 12.0, FontStyle.Bold)
        RichTextBox1.SelectionColor = Color.SteelBlue
        RichTextBox1.AppendText("R.F.C.: " & cliente.rfc & vbLf)

        RichTextBox1.SelectionFont = New System.Drawing.Font("Microsoft Sans Serif", 10.0, FontStyle.Regular)
        RichTextBox1.SelectionColor = Color.SteelBlue

        ' The locality and its trailing ", " appear only when a locality exists, so an empty value
        ' does not leave a stray comma before the municipality.
        If cliente.d_localidad <> "" Then localidad = cliente.d_localidad & ", "

        RichTextBox1.AppendText(cliente.d_calle & " " & cliente.d_noExterior & " " & cliente.d_noInterior & ", Colonia " & cliente.d_colonia & "." & vbLf & localidad & cliente.d_municipio & ", " & cliente.d_estado & "." & vbLf & cliente.d_pais & ", C.P. " & cliente.d_codigoPostal & ".")

        Me.Label21.Text = "PERSONA " & cliente.tipoRazonSocial

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        ' The panel and totals refresh only when capture is confirmed, so cancelling keeps the
        ' previous customer and totals.
        If ClienteTemporal.capturar(cliente) Then
            mostrarCliente()
            calcular()
        End If

    End Sub

    Private Sub LinkLabel2_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked

        f_agregar()

    End Sub

    Private Sub f_agregar()


        ' Partidas.agregar returns True when the user accepts a line. Customer type is passed
        ' along with the buffer. The order of the subitems added here fixes the column indexes
        ' that every other method reads: 0 clave, 1 unit, 2 quantity, 3 description, 4 unit price,
        ' 5 amount, 6 tax, 7 rate.
        If Partidas.agregar(Fproducto, cliente.tipoRazonSocial) Then

            nuevoItem = ListView1.Items.Add(Fproducto.CLAVE)

            ' Without this, the row style would override the colours and font given to the
            ' quantity cell.
            nuevoItem.UseItemStyleForSubItems = False

            nuevoItem.SubItems.Add(Fproducto.U_USO)
            ' The "#,##0.00###" pattern keeps two to five decimals with thousands grouping: 1.5
            ' shows as "1.50" and 1234.123456 as "1,234.12346". calcular and the save routines
            ' parse these texts back with CDec.
            nuevoItem.SubItems.Add(Format(Fproducto.CANTIDAD, "#,##0.00###"), Color.Blue, Color.WhiteSmoke, fuente)
            nuevoItem.SubItems.Add(Fproducto.DESCRIPCION)
            nuevoItem.SubItems.Add(Format(Fproducto.PU, "#,##0.00###"))
            nuevoItem.SubItems.Add(Format(Fproducto.IMPORTE, "#,##0.00###"))
            ' Tax and rate are stored with plain ToString, without grouping, unlike the formatted
            ' quantity, price and amount.
            nuevoItem.SubItems.Add(Fproducto.TOTAL_IMPUESTO.ToString)
            nuevoItem.SubItems.Add(Fproducto.TASA.ToString)

            calcular()

        End If

    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked

        f_editar()

    End Sub

    ''' <summary>
    ''' The selected row is copied into Fproducto before Partidas.editar runs. It is written
    ''' back only when editar returns True, while calcular runs either way. Written-back numbers
    ''' keep two decimals, whereas rows added by f_agregar keep up to five.
    ''' </summary>
    Private Sub f_editar()

        If ListView1.SelectedItems.Count = 0 Then Exit Sub

        ' These indexes must match the order in which f_agregar adds subitems. The text is read
        ' back into the buffer so the editor starts from the row's current values.
        Fproducto.CLAVE = ListView1.SelectedItems(0).Text
        Fproducto.U_USO = ListView1.SelectedItems(0).SubItems(1).Text
        Fproducto.CANTIDAD = ListView1.SelectedItems(0).SubItems(2).Text
        Fproducto.DESCRIPCION = ListView1.SelectedItems(0).SubItems(3).Text
        Fproducto.PU = ListView1.SelectedItems(0).SubItems(4).Text
        Fproducto.IMPORTE = ListView1.SelectedItems(0).SubItems(5).Text
        Fproducto.TOTAL_IMPUESTO = ListView1.SelectedItems(0).SubItems(6).Text
        Fproducto.TASA = ListView1.SelectedItems(0).SubItems(7).Text
        Fproducto.DESCUENTO = Fproducto.CANTIDAD * Fproducto.PU - Fproducto.IMPORTE ' the row has no discount column

        If Partidas.editar(Fproducto, cliente.tipoRazonSocial) Then
            ListView1.SelectedItems(0).SubItems(0).Text = Fproducto.CLAVE
            ListView1.SelectedItems(0).SubItems(1).Text = Fproducto.U_USO
            ListView1.SelectedItems(0).SubItems(2).Text = Format(Fproducto.CANTIDAD, "#,##0.00")
            ListView1.SelectedItems(0).SubItems(3).Text = Fproducto.DESCRIPCION
            ListView1.SelectedItems(0).SubItems(4).Text = Format(Fproducto.PU, "#,##0.00")
            ListView1.SelectedItems(0).SubItems(5).Text = Format(Fproducto.IMPORTE, "#,##0.00")
            ListView1.SelectedItems(0).SubItems(6).Text = Format(Fproducto.TOTAL_IMPUESTO, "#,##0.00")
            ListView1.SelectedItems(0).SubItems(7).Text = Format(Fproducto.TASA, "#,##0.00")
        End If

        calcular()

    End Sub

    Private Sub LinkLabel3_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel3.LinkClicked

        f_eliminar()

    End Sub

    Private Sub f_eliminar()

        ' Any runtime error in this method jumps to L0 and is reported through errorLocal.
        On Error GoTo L0

        'eliminar
        If ListView1.SelectedItems.Count = 0 Then Exit Sub

        ' The confirmation lists the first five columns of the selected row: clave, unit,
        ' quantity, description and unit price.
        If MsgBox("¿Realmente quiere eliminar el registro de la partida " & _
                        ListView1.SelectedItems(0).SubItems(0).Text & " - " & _
                        ListView1.SelectedItems(0).SubItems(1).Text & " - " & _
                        ListView1.SelectedItems(0).SubItems(2).Text & " - " & _
                        ListView1.SelectedItems(0).SubItems(3).Text & " - " & _
                        ListView1.SelectedItems(0).SubItems(4).Text & " - ", _
                        MsgBoxStyle.Question + MsgBoxStyle.YesNo, nombrePrograma) = MsgBoxResult.Yes Then

            ListView1.SelectedItems(0).Remove()
            calcular()
        End If

        ' Leaves before the label so a successful or cancelled delete does not fall into the error
        ' report.
        Exit Sub
L0:
        errorLocal("Error al eliminar el registro de la partida.", Err.GetException)

    End Sub

    ''' <summary>
    ''' Rebuilds every total label from the row texts, so the labels always reflect the rows as they
    ''' are now. Example: two rows with amounts 100.00 and 50.00 and taxes 16.00 and 8.00 give
    ''' subtotal 150.00, IVA 24.00 and total 174.00. For a non-FISICA customer with 10% ISR and 10%
    ''' IVA retention, each retention is 17.40 and the net is 174.00 − 17.40 − 17.40 = 139.20.
    ''' </summary>
    Private Sub calcular()

        Dim l As Integer

        Dim l_cantidad As Decimal = 0
        Dim l_subtotal As Decimal = 0
        Dim l_iva As Decimal = 0
        Dim l_total As Decimal = 0

        ' With no rows, all totals go back to "0.00" and the quantity summary is blanked, matching
        ' limpiar.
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

        For l = 0 To ListView1.Items.Count - 1
            ' The quantity, amount and tax columns are parsed with CDec, so the grouped text such
            ' as "1,234.50" written by f_agregar and f_editar must parse under the current
            ' culture.
            l_cantidad += CDec(ListView1.Items(l).SubItems(2).Text)
            l_subtotal += CDec(ListView1.Items(l).SubItems(5).Text)
            l_iva += CDec(ListView1.Items(l).SubItems(6).Text)
        Next l

        Label6.Text = Format(l_subtotal, "#,##0.00")
        Label7.Text = Format(l_iva, "#,##0.00")

        l_total = l_subtotal + l_iva

        Label9.Text = Format(l_total, "#,##0.00")

        ' Retention percentages apply to the total including IVA, and only when the customer type
        ' is not "FISICA". This happens for every cfd_tipo, even when the retention labels are
        ' hidden.
        If cliente.tipoRazonSocial = "FISICA" Then
            Label19.Text = "0.00"
            Label17.Text = "0.00"
        Else
            Label19.Text = Format(((l_total * cfd_isr) / 100), "#,##0.00")
            Label17.Text = Format(((l_total * cfd_iva) / 100), "#,##0.00")
        End If

        ' The net is computed from the already-rounded label texts, so it always equals the
        ' displayed total minus the two displayed retentions.
        Label14.Text = Format(CDec(Label9.Text) - CDec(Label19.Text) - CDec(Label17.Text), "#,##0.00")

        ' Quantities of all rows are summed regardless of unit, so 2 pieces plus 1.5 kg shows as
        ' 3.50.
        Label13.Text = "Total de cantidades: " & Format(l_cantidad, "#,##0.00") & "."

    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click

        generar()

    End Sub

    ''' <summary>
    ''' Order matters: validate, store the invoice in a transaction, then build the XML. If the XML
    ''' fails, the stored invoice is deleted so the serie/folio can be reused. If the PDF fails, the
    ''' stored invoice and XML stay, the user is told, and printing, email and copies are all
    ''' skipped.
    ''' </summary>
    Private Sub genera_CFD()

        ' -1 until guardarDatosFactura returns the new invoice id through its ByRef parameter.
        Dim id_factura As Int32 = -1

        If Not validarFactura() Then Exit Sub
        If Not guardarDatosFactura(id_factura) Then Exit Sub

        If Not Generar_XML(id_factura) Then

            eliminarFactura(id_factura)
            MsgBox("Error al generar el archivo XML.", MsgBoxStyle.Exclamation, nombrePrograma)
            Exit Sub

        End If

        'CFD
        If Not Generar_PDF(id_factura, serie) Then

            MsgBox("Se generó un error al crear el archivo PDF, el CFD y el XML se generó con éxito, no se envió ningún correo electrónico, trate de re-imprimir el archivo PDF, necesitará enviar los correos electrónicos de forma manual.", MsgBoxStyle.Exclamation, nombrePrograma)
            Exit Sub

        Else

            ' Printing happens only when pImprimirPDF is on.
            If pImprimirPDF Then ImprimePDF(archivo_pdf, serie)

            ' The customer copy goes to destinatariosAddenda, which guardarDatosFactura built from
            ' cliente.email. Emails of five characters or fewer, including the one cleared by
            ' generar, send nothing. With pAdjuntarFolio on, the invoice number is passed as the
            ' last argument.
            If Trim(cliente.email).Length > 5 Then

                If pAdjuntarFolio Then
                    enviarCorreo(archivo_pdf, archivo_xml, destinatariosAddenda, obtenerDestOcultos(id_factura), obtenerNumFactura(id_factura))
                Else
                    enviarCorreo(archivo_pdf, archivo_xml, destinatariosAddenda, obtenerDestOcultos(id_factura), "")
                End If

            End If

            ' The stored recipient groups get different attachments: group 1 receives PDF and XML,
            ' group 2 only the PDF and group 3 only the XML. An empty string is passed in place of
            ' the omitted file.
            If pEnviarCorreo Then
                If pAdjuntarFolio Then
                    enviarCorreo(archivo_pdf, archivo_xml, obtenerDestinatarios(id_factura, 1), obtenerDestOcultos(id_factura), obtenerNumFactura(id_factura))
                    enviarCorreo(archivo_pdf, "", obtenerDestinatarios(id_factura, 2), obtenerDestOcultos(id_factura), obtenerNumFactura(id_factura))
                    enviarCorreo("", archivo_xml, obtenerDestinatarios(id_factura, 3), obtenerDestOcultos(id_factura), obtenerNumFactura(id_factura))
                Else
                    enviarCorreo(archivo_pdf, archivo_xml, obtenerDestinatarios(id_factura, 1), obtenerDestOcultos(id_factura), "")
                    enviarCorreo(archivo_pdf, "", obtenerDestinatarios(id_factura, 2), obtenerDestOcultos(id_factura), "")
                    enviarCorreo("", archivo_xml, obtenerDestinatarios(id_factura, 3), obtenerDestOcultos(id_factura), "")
                End If
            End If

        End If

        'actualiza web
        If rreplica Then
            ' Errors from actualizaWEB are caught and ignored, so a failed web update does not
            ' stop the local copies or the final message.
            Try
                actualizaWEB(id_factura, archivo_pdf, archivo_xml)
            Catch ex As Exception
            End Try
        End If
        'actualiza web

        'copia a la primera salida principal
        My.Computer.FileSystem.CopyFile(archivo_pdf, dir_entrada & "Upload\" & GetSubStr(archivo_pdf, "\", CountSubStr(archivo_pdf, "\") + 1), True)
        ' The file name is taken with GetSubStr at index one past the number of backslashes in the
        ' path, that is, the last segment when the path is split on "\". Copies overwrite existing
        ' files of the same name.
        My.Computer.FileSystem.CopyFile(archivo_xml, dir_entrada & "Upload\" & GetSubStr(archivo_xml, "\", CountSubStr(archivo_xml, "\") + 1), True)
        'copia a la primera salida principal

        'respaldo directo
        If activarRespaldos Then
            ' Backup copies go to ruta6 only when activarRespaldos is set.
            My.Computer.FileSystem.CopyFile(archivo_pdf, ruta6 & GetSubStr(archivo_pdf, "\", CountSubStr(archivo_pdf, "\") + 1), True)
            My.Computer.FileSystem.CopyFile(archivo_xml, ruta6 & GetSubStr(archivo_xml, "\", CountSubStr(archivo_xml, "\") + 1), True)
        End If
        'respaldo directo

        'si se encuentra activa la opcion para organizar las carpetas
        If organizaCarpetas And numCliente <> "" Then
            ' Per-customer folders are used only when organizaCarpetas is on and numCliente is not
            ' empty: PDF and XML go into subfolders named numCliente under the branch's PDF and
            ' XML output paths.
            My.Computer.FileSystem.CopyFile(archivo_pdf, empresa.Sucursal.salida_PDF & numCliente & "\" & GetSubStr(archivo_pdf, "\", CountSubStr(archivo_pdf, "\") + 1), True)
            My.Computer.FileSystem.CopyFile(archivo_xml, empresa.Sucursal.salida_XML & numCliente & "\" & GetSubStr(archivo_xml, "\", CountSubStr(archivo_xml, "\") + 1), True)
        End If

        MsgBox("Proceso terminado: GENERACION DE CFD.", MsgBoxStyle.Information, nombrePrograma)

        ' The tray tip text is saved, replaced for this balloon and restored, so later balloons
        ' show their usual text. ShowBalloonTip takes its timeout in milliseconds.
        Dim strTemp As String = CFDi_Principal.NotifyIcon1.BalloonTipText
        CFDi_Principal.NotifyIcon1.BalloonTipText = "CFD generado"
        CFDi_Principal.NotifyIcon1.ShowBalloonTip(2)
        CFDi_Principal.NotifyIcon1.BalloonTipText = strTemp

        ' Setting DialogResult closes the modal dialog opened in nueva.
        Me.DialogResult = Windows.Forms.DialogResult.OK

    End Sub

    ''' <summary>
    ''' Same order as genera_CFD but with the CBB validator and no XML step. generaPDFcbb builds the
    ''' PDF, and only the PDF is printed, emailed and copied. A PDF failure leaves the stored
    ''' invoice in place and stops before printing, email and copies.
    ''' </summary>
    Private Sub genera_CFDi()

        Dim id_factura As Int32 = -1
        Dim contenidoQR As String
        Dim contenidoCBB As String = ""
        Dim ID As String = ""

        If Not validarFacturaCFDi() Then Exit Sub
        If Not guardarDatosFactura(id_factura) Then Exit Sub

        'pasarela
        pasarela_error = ""
        Try

            pasarela_error = ""
            generaPDFcbb(id_factura, "")


            ' A non-empty pasarela_error after the call counts as a failure, just like a thrown
            ' exception.
            If pasarela_error <> "" Then
                MsgBox(pasarela_error & "El proceso de generación, timbrado y creación de archivo XML se completó con éxito, pero no se ha podido generar el archivo PDF. Revise que esté disponible y que esté correcta la ruta de almacenamiento de los archivos PDFs en la parte de configuración, no se ha podido guardar el documento en: " & empresa.Sucursal.salida_PDF & ". No se enviarán los correos electrónicos ni la impresión del documento. Intente generar de forma manual el archivo PDF después de solucionar el error de la ruta. Consulte a su proveedor de servicios para solucionar el error.", MsgBoxStyle.Exclamation, nombrePrograma)
                Exit Sub
            End If

        Catch ex As Exception
            MsgBox("El proceso de generación, timbrado y creación de archivo XML se completó con éxito, pero no se ha podido generar el archivo PDF. Revise que esté disponible y que esté correcta la ruta de almacenamiento de los archivos PDFs en la parte de configuración, no se ha podido guardar el documento en: " & empresa.Sucursal.salida_PDF & ". No se enviarán los correos electrónicos ni la impresión del documento. Intente generar de forma manual el archivo PDF después de solucionar el error de la ruta. Consulte a su proveedor de servicios para solucionar el error.", MsgBoxStyle.Exclamation, nombrePrograma)
            Exit Sub
        End Try


        If pImprimirPDF Then ImprimePDF(archivo_pdf, serie)

        ' Only the PDF is attached, with "" for the XML. The five-character threshold and the
        ' pAdjuntarFolio choice work as in genera_CFD.
        If Trim(cliente.email).Length > 5 Then
            If pAdjuntarFolio Then
                enviarCorreo(archivo_pdf, "", destinatariosAddenda, obtenerDestOcultos(id_factura), obtenerNumFactura(id_factura))
            Else
                enviarCorreo(archivo_pdf, "", destinatariosAddenda, obtenerDestOcultos(id_factura), "")
            End If
        End If

        ' Only recipient group 2, the PDF-only group, is mailed in this path.
        If pEnviarCorreo Then
            If pAdjuntarFolio Then
                enviarCorreo(archivo_pdf, "", obtenerDestinatarios(id_factura, 2), obtenerDestOcultos(id_factura), obtenerNumFactura(id_factura))
            Else
                enviarCorreo(archivo_pdf, "", obtenerDestinatarios(id_factura, 2), obtenerDestOcultos(id_factura), "")
            End If
        End If

        'copia a la primera salida principal
        My.Computer.FileSystem.CopyFile(archivo_pdf, dir_entrada & "Upload\" & GetSubStr(archivo_pdf, "\", CountSubStr(archivo_pdf, "\") + 1), True)
        'copia a la primera salida principal

        'respaldo directo
        If activarRespaldos Then
            My.Computer.FileSystem.CopyFile(archivo_pdf, ruta6 & GetSubStr(archivo_pdf, "\", CountSubStr(archivo_pdf, "\") + 1), True)
        End If
        'respaldo directo

        'si se encuentra activa la opcion para organizar las carpetas
        If organizaCarpetas And numCliente <> "" Then
            My.Computer.FileSystem.CopyFile(archivo_pdf, empresa.Sucursal.salida_PDF & numCliente & "\" & GetSubStr(archivo_pdf, "\", CountSubStr(archivo_pdf, "\") + 1), True)
        End If

        MsgBox("Proceso terminado: GENERACION DE CBB.", MsgBoxStyle.Information, nombrePrograma)

        Dim strTemp As String = CFDi_Principal.NotifyIcon1.BalloonTipText
        CFDi_Principal.NotifyIcon1.BalloonTipText = "CBB generado"
        CFDi_Principal.NotifyIcon1.ShowBalloonTip(2)
        CFDi_Principal.NotifyIcon1.BalloonTipText = strTemp

        Me.DialogResult = Windows.Forms.DialogResult.OK

    End Sub

    ''' <summary>
    ''' Checks run in this order and the first failure shows its message: customer present (Id -1
    ''' means none), at least one row and a gross total above zero, serie/folio not already stored,
    ''' then the license check for the folio. serie and folio are taken from the controls here, so
    ''' user edits to them are respected.
    ''' </summary>
    Private Function validarFactura() As Boolean

        If cliente.Id = -1 Then
            MsgBox("Debe capturar los datos del cliente antes de generar la factura.", MsgBoxStyle.Exclamation, nombrePrograma)
            Return False
        End If

        ' The gross total in Label9 is tested, even for honorarios invoices, whose saved total is
        ' the net Label14.
        If ListView1.Items.Count = 0 Or CDec(Label9.Text) <= 0 Then
            MsgBox("Debe capturar las partidas de la factura y que el importe total sea mayor que cero antes de generar la factura.", MsgBoxStyle.Exclamation, nombrePrograma)
            Return False
        End If

        serie = TextBox1.Text
        folio = NumericUpDown1.Value

        ' Exact equality is used here, unlike the LIKE in nueva. A lookup that returns Nothing
        ' means the pair is free.
        If ejecutarSQLregresar("SELECT folio FROM facturas WHERE serie = '" & serie.Replace("\", "\\").Replace("'", "''") & "' AND folio = " & folio.ToString) IsNot Nothing Then
            MsgBox("Ya existe una factura con la serie y el folio de la factura que está intentando generar, cambie la serie o el folio a uno disponible para generar la factura.", MsgBoxStyle.Exclamation, nombrePrograma)
            Return False
        End If


        If serie = "" Then

            ' An empty serie is validated as a single space, as in nueva.
            If Not validaFolios(" ", folio, modoPrueba, Now) Then
                MsgBox("Existe un problema con la validación de su licencia, por favor revise la serie de la sucursal actual, los números de folios y la fecha de su licencia. Serie/folio/fecha: " & serie & "/" & folio.ToString & "/" & Now.ToString, MsgBoxStyle.Exclamation, nombrePrograma)
                Return False
            End If

        Else

            If Not validaFolios(serie, folio, modoPrueba, Now) Then
                MsgBox("Existe un problema con la validación de su licencia, por favor revise la serie de la sucursal actual, los números de folios y la fecha de su licencia. Serie/folio/fecha: " & serie & "/" & folio.ToString & "/" & Now.ToString, MsgBoxStyle.Exclamation, nombrePrograma)
                Return False
            End If

        End If

        Return True

    End Function

    ''' <summary>
    ''' Same sequence as validarFactura, but the license check goes through validaFoliosCFDi.
    ''' </summary>
    Private Function validarFacturaCFDi() As Boolean

        If cliente.Id = -1 Then
            MsgBox("Debe capturar los datos del cliente antes de generar la factura.", MsgBoxStyle.Exclamation, nombrePrograma)
            Return False
        End If

        If ListView1.Items.Count = 0 Or CDec(Label9.Text) <= 0 Then
            MsgBox("Debe capturar las partidas de la factura y que el importe total sea mayor que cero antes de generar la factura.", MsgBoxStyle.Exclamation, nombrePrograma)
            Return False
        End If

        serie = TextBox1.Text
        folio = NumericUpDown1.Value

        If ejecutarSQLregresar("SELECT folio FROM facturas WHERE serie = '" & serie.Replace("\", "\\").Replace("'", "''") & "' AND folio = " & folio.ToString) IsNot Nothing Then
            MsgBox("Ya existe una factura con la serie y el folio de la factura que está intentando generar, cambie la serie o el folio a uno disponible para generar la factura.", MsgBoxStyle.Exclamation, nombrePrograma)
            Return False
        End If


        If serie = "" Then

            If Not validaFoliosCFDi(" ", folio, modoPrueba, Now) Then
                MsgBox("Existe un problema con la validación de su licencia, por favor revise la serie de la sucursal actual, los números de folios y la fecha de su licencia. Serie/folio/fecha: " & serie & "/" & folio.ToString & "/" & Now.ToString, MsgBoxStyle.Exclamation, nombrePrograma)
                Return False
            End If

        Else

            If Not validaFoliosCFDi(serie, folio, modoPrueba, Now) Then
                MsgBox("Existe un problema con la validación de su licencia, por favor revise la serie de la sucursal actual, los números de folios y la fecha de su licencia. Serie/folio/fecha: " & serie & "/" & folio.ToString & "/" & Now.ToString, MsgBoxStyle.Exclamation, nombrePrograma)
                Return False
            End If

        End If

        Return True

    End Function

    ''' <summary>
    ''' Builds one INSERT for facturas plus row inserts for lines, transfers and retentions, and
    ''' runs them in a single transaction. On success it returns True with the new facturas id in
    ''' id_back. Every SET fragment, like the literal "addenda = 1, ", ends with a comma and a
    ''' space, and the last two characters are trimmed before prefixing. The max_ counters and mat_
    ''' arrays are module-level and are reset first so a previous invoice's entries are not reused.
    ''' </summary>
    Private Function guardarDatosFactura(ByRef id_back As Int32) As Boolean

        id_back = 0
        max_conceptos = 0
        max_informacionaduanera = 0
        max_parte = 0
        max_informacionaduaneraparte = 0
        max_retencion = 0
        max_traslados = 0

        Dim i As Integer
        Dim contador As Integer
        Dim l As Integer
        Dim idfact As Integer
        Dim id As Integer
        Dim k As Integer
        Dim id_con() As Integer
        Dim id_parte() As Integer
        Dim n As Integer
        Dim moneda As String
        Dim l_total As Decimal


        ' Up to 20 distinct tax rates are grouped in slots 1..20; slot 0 is not used.
        Dim tasa(20) As Decimal
        Dim importe_trs(20) As Decimal

        moneda = "MXN"

        Try
            moneda = "MXN"

            SQLfacturas = ""

            SQLfacturas += construirSQL2("NotaDeCredito", "Numcli", "addNumcli", cliente.numcli.ToString, True, 5, 0, 0)
            SQLfacturas += construirSQL2("NotaDeCredito", "Folio", "nCredito", "0", True, 2, 0, 0)
            SQLfacturas += construirSQL2("NotaDeCredito", "FechNota", "fechaNC", Now.ToString, True, 4, 0, 0)
            SQLfacturas += construirSQL2("NotaDeCredito", "currency", "addcurrency", moneda, True, 2, 0, 0)
            SQLfacturas += construirSQL2("NotaDeCredito", "currencyFunction", "addcurrencyFunction", "1", True, 6, 0, 0)

            id = folio

            SQLfacturas += construirSQL2("Pedido", "Ordcli", "addOrdcli", "0", True, 2, 0, 0)
            SQLfacturas += construirSQL2("Pedido", "Numped", "addNumped", folio.ToString, True, 2, 0, 0)
            SQLfacturas += construirSQL2("Pedido", "Fechped", "addFechped", Now.ToString, True, 4, 0, 0)
            SQLfacturas += construirSQL2("Pedido", "FechVencimiento", "addFechVencimiento", Now.ToString, True, 4, 0, 0)
            SQLfacturas += construirSQL2("Pedido", "ViaEmbarque", "addViaEmbarque", "", True, 2, 0, 0)
            SQLfacturas += construirSQL2("Pedido", "Consig1", "addConsig1", "", True, 2, 0, 0)
            SQLfacturas += construirSQL2("Pedido", "Consig2", "addConsig2", "", True, 2, 0, 0)
            SQLfacturas += construirSQL2("Pedido", "Consig3", "addConsig3", "", True, 2, 0, 0)
            SQLfacturas += construirSQL2("Pedido", "Consig4", "addConsig4", "", True, 2, 0, 0)
            SQLfacturas += construirSQL2("Pedido", "AgteVta", "addAgteVta", "", True, 2, 0, 0)
            SQLfacturas += construirSQL2("Pedido", "ComDocCl", "addComDocCl", "", True, 2, 0, 0)
            SQLfacturas += construirSQL2("Pedido", "ComDocZv", "addComDocZv", "", True, 2, 0, 0)
            SQLfacturas += construirSQL2("Pedido", "ComDocUp", "addComDocUp", "", True, 2, 0, 0)
            SQLfacturas += construirSQL2("Pedido", "addInstAd", "addInstAd", "", True, 2, 0, 0)

            ' The Mail field is written only when the extra box looks like an address, using the
            ' same test generar applies.
            If Not Trim(TextBox2.Text) = "" And TextBox2.Text.Contains("@") Then
                SQLfacturas += construirSQL2("Pedido", "Mail", "addMail", TextBox2.Text, True, 2, 0, 0)
            End If

            SQLfacturas += construirSQL2("", "fechaCancelacion", "fechaCancelacion", Now.ToString, True, 4, 0, 0)

            ' The recipient list is rewritten so each address appears as itself followed by itself
            ' in angle brackets. "P" becomes "P<P>;", and "P;Q" (one separator, so contador = 1)
            ' becomes "P<P>;Q<Q>;". An empty email leaves the list empty.
            destinatariosAddenda = Trim(cliente.email)
            If Not destinatariosAddenda = "" Then

                'DESTINATARIOS
                contador = CountSubStr(destinatariosAddenda, ";")
                If contador = 0 Then
                    destinatariosAddenda = destinatariosAddenda & "<" & destinatariosAddenda & ">;"
                Else
                    Dim destinatario As String = ""
                    For n = 1 To (contador + 1)
                        destinatario &= GetSubStr(destinatariosAddenda, ";", n) & "<" & GetSubStr(destinatariosAddenda, ";", n) & ">;"
                    Next
                    destinatariosAddenda = destinatario
                End If

            End If

            SQLfacturas += "addenda = 1, "

            'Comprobante

            'CADENAS DEL XML

            cadenaError = "Error al grabar los datos de la factura."

            SQLfacturas += construirSQL2("Comprobante", "serie", "serie", serie, True, 1, 1, 30)
            SQLfacturas += construirSQL2("Comprobante", "venta", "venta", id.ToString, False, 5, 0, 0)
            SQLfacturas += construirSQL2("Comprobante", "ventaOriginal", "ventaOriginal", id.ToString, False, 2, 0, 0)
            SQLfacturas += construirSQL2("Comprobante", "folio", "folio", folio.ToString, False, 6, 0, 0)
            SQLfacturas += construirSQL2("Comprobante", "fecha", "fecha", Format(Now, "yyyy-MM-ddTHH:mm:ss"), False, 3, 0, 0)
            SQLfacturas += construirSQL2("Comprobante", "sello", "sello", "sello", False, 2, 0, 0)
            SQLfacturas += construirSQL2("Comprobante", "noAprobacion", "noAprobacion", empresa.Sucursal.CBBnumAprobacion, False, 5, 0, 0)
            SQLfacturas += construirSQL2("Comprobante", "anoAprobacion", "anoAprobacion", "2011", False, 5, 0, 0)
            SQLfacturas += construirSQL2("Comprobante", "formaDePago", "formaDePago", "Pago en una sola exhibición.", False, 2, 0, 0)
            SQLfacturas += construirSQL2("Comprobante", "noCertificado", "noCertificado", "12345678911234567890", False, 1, 20, 20)
            SQLfacturas += construirSQL2("Comprobante", "certificado", "certificado", "1", False, 2, 0, 0)
            SQLfacturas += construirSQL2("Comprobante", "condicionesDePago", "condicionesDePago", "CONTADO", True, 2, 0, 0)
            SQLfacturas += construirSQL2("Comprobante", "subTotal", "subTotal", Label6.Text, False, 6, 0, 0)
            SQLfacturas += construirSQL2("Comprobante", "descuento", "descuento", "0", True, 6, 0, 0)
            SQLfacturas += construirSQL2("Comprobante", "motivoDescuento", "motivoDescuento", "N/A", True, 2, 0, 0)
            ' The saved total is the gross Label9 for plain invoices and the net after retentions,
            ' Label14, for honorarios.
            If cfd_tipo = "0" Or cfd_tipo = "10" Then
                SQLfacturas += construirSQL2("Comprobante", "total", "total", Label9.Text, False, 6, 0, 0)
            Else
                SQLfacturas += construirSQL2("Comprobante", "total", "total", Label14.Text, False, 6, 0, 0)
            End If


            SQLfacturas += construirSQL2("Comprobante", "metodoDePago", "metodoDePago", "", True, 2, 0, 0)
            SQLfacturas += construirSQL2("Comprobante", "tipoDeComprobante", "tipoDeComprobante", "ingreso", False, 2, 0, 0)
            SQLfacturas += "Estado = 1, "

            'Emisor
            SQLfacturas += construirSQL2("Emisor", "rfc", "E_rfc", dbRFC, False, 1, 12, 13)
            SQLfacturas += construirSQL2("Emisor", "nombre", "E_nombre", dbRazonSocial, False, 2, 0, 0)

            SQLfacturas += construirSQL2("Emisor_DF", "calle", "E_UF_calle", objSucursal.d_calle, False, 2, 0, 0)
            SQLfacturas += construirSQL2("Emisor_DF", "noExterior", "E_UF_noExterior", objSucursal.d_noExterior, True, 2, 0, 0)
            SQLfacturas += construirSQL2("Emisor_DF", "noInterior", "E_UF_noInterior", objSucursal.d_noInterior, True, 2, 0, 0)
            SQLfacturas += construirSQL2("Emisor_DF", "colonia", "E_UF_colonia", objSucursal.d_colonia, True, 2, 0, 0)
            SQLfacturas += construirSQL2("Emisor_DF", "localidad", "E_UF_localidad", objSucursal.d_localidad, True, 2, 0, 0)
            SQLfacturas += construirSQL2("Emisor_DF", "referencia", "E_UF_referencia", objSucursal.d_referencia, True, 2, 0, 0)
            SQLfacturas += construirSQL2("Emisor_DF", "municipio", "E_UF_municipio", objSucursal.d_municipio, False, 2, 0, 0)
            SQLfacturas += construirSQL2("Emisor_DF", "estado", "E_UF_estado", objSucursal.d_estado, False, 2, 0, 0)
            SQLfacturas += construirSQL2("Emisor_DF", "pais", "E_UF_pais", objSucursal.d_pais, False, 2, 0, 0)
            SQLfacturas += construirSQL2("Emisor_DF", "codigoPostal", "E_UF_codigoPostal", objSucursal.d_codigoPostal, False, 2, 0, 0)

            SQLfacturas += construirSQL2("Emisor_EE", "calle", "E_EE_calle", objSucursal.e_calle, True, 2, 0, 0)
            SQLfacturas += construirSQL2("Emisor_EE", "noExterior", "E_EE_noExterior", objSucursal.e_noExterior, True, 2, 0, 0)
            SQLfacturas += construirSQL2("Emisor_EE", "noInterior", "E_EE_noInterior", objSucursal.e_noInterior, True, 2, 0, 0)
            SQLfacturas += construirSQL2("Emisor_EE", "colonia", "E_EE_colonia", objSucursal.e_colonia, True, 2, 0, 0)
            SQLfacturas += construirSQL2("Emisor_EE", "localidad", "E_EE_localidad", objSucursal.e_localidad, True, 2, 0, 0)
            SQLfacturas += construirSQL2("Emisor_EE", "referencia", "E_EE_referencia", objSucursal.e_referencia, True, 2, 0, 0)
            SQLfacturas += construirSQL2("Emisor_EE", "municipio", "E_EE_municipio", objSucursal.e_municipio, True, 2, 0, 0)
            SQLfacturas += construirSQL2("Emisor_EE", "estado", "E_EE_estado", objSucursal.e_estado, True, 2, 0, 0)
            SQLfacturas += construirSQL2("Emisor_EE", "pais", "E_EE_pais", objSucursal.e_pais, False, 2, 0, 0)
            SQLfacturas += construirSQL2("Emisor_EE", "codigoPostal", "E_EE_codigoPostal", objSucursal.e_codigoPostal, True, 2, 0, 0)

            'Receptor
            SQLfacturas += construirSQL2("Receptor", "rfc", "R_rfc", cliente.rfc, False, 1, 12, 13)
            SQLfacturas += construirSQL2("Receptor", "nombre", "R_nombre", cliente.razonSocial, True, 2, 0, 0)

            SQLfacturas += construirSQL2("Receptor_D", "calle", "R_DM_calle", cliente.d_calle, True, 2, 0, 0)
            SQLfacturas += construirSQL2("Receptor_D", "noExterior", "R_DM_noExterior", cliente.d_noExterior, True, 2, 0, 0)
            SQLfacturas += construirSQL2("Receptor_D", "noInterior", "R_DM_noInterior", cliente.d_noInterior, True, 2, 0, 0)
            SQLfacturas += construirSQL2("Receptor_D", "colonia", "R_DM_colonia", cliente.d_colonia, True, 2, 0, 0)
            SQLfacturas += construirSQL2("Receptor_D", "localidad", "R_DM_localidad", cliente.d_localidad, True, 2, 0, 0)
            SQLfacturas += construirSQL2("Receptor_D", "referencia", "R_DM_referencia", cliente.d_referencia, True, 2, 0, 0)
            SQLfacturas += construirSQL2("Receptor_D", "municipio", "R_DM_municipio", cliente.d_municipio, True, 2, 0, 0)
            SQLfacturas += construirSQL2("Receptor_D", "estado", "R_DM_estado", cliente.d_estado, True, 2, 0, 0)
            SQLfacturas += construirSQL2("Receptor_D", "pais", "R_DM_pais", cliente.d_pais, False, 2, 0, 0)
            SQLfacturas += construirSQL2("Receptor_D", "codigoPostal", "R_DM_codigoPostal", cliente.d_codigoPostal, True, 2, 0, 0)

            SQLfacturas += construirSQL2("Comprobante", "", "totalLetra", Label11.Text, True, 2, 0, 0)
            SQLfacturas += construirSQL2("Comprobante", "", "iva", Label7.Text, True, 6, 0, 0)

            'CONCEPTOS
            max_conceptos = 0
            l_total = 0
            n = 0

            ' One concept string is built per row, in list order, from the row texts, using the
            ' same column indexes f_agregar writes.
            For i = 0 To ListView1.Items.Count - 1

                max_conceptos = max_conceptos + 1
                mat_conceptos(max_conceptos) = ""

                mat_conceptos(max_conceptos) += construirSQL2("Concepto", "cantidad", "cantidad", ListView1.Items(i).SubItems(2).Text, False, 6, 0, 0)
                mat_conceptos(max_conceptos) += construirSQL2("Concepto", "unidad", "unidad", ListView1.Items(i).SubItems(1).Text, True, 2, 0, 0)
                mat_conceptos(max_conceptos) += construirSQL2("Concepto", "noIdentificacion", "noIdentificacion", ListView1.Items(i).SubItems(0).Text, True, 2, 0, 0)
                mat_conceptos(max_conceptos) += construirSQL2("Concepto", "descripcion", "descripcion", ListView1.Items(i).SubItems(3).Text, False, 2, 0, 0)
                mat_conceptos(max_conceptos) += construirSQL2("Concepto", "valorUnitario", "valorUnitario", ListView1.Items(i).SubItems(4).Text, False, 6, 0, 0)
                mat_conceptos(max_conceptos) += construirSQL2("Concepto", "importe", "importe", ListView1.Items(i).SubItems(5).Text, False, 6, 0, 0)

                ' Tcanfac receives the sum of quantities, not of amounts.
                l_total += CDec(ListView1.Items(i).SubItems(2).Text)

                ' Groups tax by rate. Setting k to 1000 ends the search loop, and Next then leaves
                ' k at 1001. With no match the loop ends with k = n + 1, at most 21, so k < 100
                ' means "new rate". Example: rates 16, 16, 0 with taxes 16, 8, 0 give slot 1 =
                ' (16, 24) and slot 2 = (0, 0).
                If n = 0 Then
                    n = 1
                    tasa(1) = ListView1.Items(i).SubItems(7).Text
                    importe_trs(1) = ListView1.Items(i).SubItems(6).Text

                Else
                    For k = 1 To n
                        If tasa(k) = CDec(ListView1.Items(i).SubItems(7).Text) Then
                            importe_trs(k) += CDec(ListView1.Items(i).SubItems(6).Text)
                            k = 1000
                        End If
                    Next

                    If k < 100 Then
                        n = n + 1
                        tasa(n) = ListView1.Items(i).SubItems(7).Text
                        importe_trs(n) = ListView1.Items(i).SubItems(6).Text
                    End If
                End If

            Next i

            SQLfacturas += construirSQL2("Pedido", "Tcanfac", "addTcanfac", l_total.ToString, True, 2, 0, 0)

            ' An empty entry is left after the last used slot of each array: the concepts here and
            ' the customs, part and transfer arrays below, which stay at zero entries.
            mat_conceptos(max_conceptos + 1) = ""

            'informacionaduanera
            mat_informacionaduanera(max_informacionaduanera + 1, 1) = "0"
            mat_informacionaduanera(max_informacionaduanera + 1, 2) = ""

            'parte
            mat_parte(max_parte + 1, 1) = "0"
            mat_parte(max_parte + 1, 2) = ""

            'informacionaduaneraparte
            mat_informacionaduaneraparte(max_informacionaduaneraparte + 1, 1) = "0"
            mat_informacionaduaneraparte(max_informacionaduaneraparte + 1, 2) = ""

            ' Total withheld is the sum of the two retention labels, and total transferred is the
            ' IVA label.
            SQLfacturas += construirSQL2("Impuestos", "totalImpuestosRetenidos", "I_totalImpuestosRetenidos", (CDec(Label19.Text) + CDec(Label17.Text)).ToString, True, 6, 0, 0)
            SQLfacturas += construirSQL2("Impuestos", "totalImpuestosTrasladados", "I_totalImpuestosTrasladados", Label7.Text, True, 6, 0, 0)

            'traslados
            For l = 1 To n
                max_traslados = max_traslados + 1
                mat_traslados(max_traslados) = ""
                mat_traslados(max_traslados) += construirSQL2("Traslado", "impuesto", "impuesto", "IVA", False, 2, 0, 0)
                mat_traslados(max_traslados) += construirSQL2("Traslado", "tasa", "tasa", tasa(l).ToString, False, 6, 0, 0)
                mat_traslados(max_traslados) += construirSQL2("Traslado", "importe", "importe", importe_trs(l).ToString, False, 6, 0, 0)
            Next l

            mat_traslados(max_traslados + 1) = ""

        Catch ex As Exception
            errorLocal(cadenaError, ex)
            guardarDatosFactura = False
            Exit Function
        End Try

        ' Removes the trailing ", " from the last fragment so the SET list ends cleanly.
        SQLfacturas = SQLfacturas.Substring(0, SQLfacturas.Length - 2)

        SQLfacturas = "INSERT INTO facturas SET " & SQLfacturas


        ReDim id_con(100)
        ReDim id_parte(100)

        cadenaError = "Error al tratar de grabar datos en la base de datos"

        Try
            ' The invoice row is inserted first because each line, transfer and retention row
            ' needs its id, read back with last_insert_id.
            empezarTransac()

            ejecutarSQL(SQLfacturas)
            idfact = ejecutarSQLregresar("SELECT last_insert_id()")
            id_back = idfact

            ' Each concept string is trimmed of its trailing ", " and tied to the invoice with
            ' idfactura.
            For i = 1 To max_conceptos
                mat_conceptos(i) = mat_conceptos(i).Substring(0, mat_conceptos(i).Length - 2)
                mat_conceptos(i) = "INSERT INTO conceptos SET idfactura = " & idfact & ", " & mat_conceptos(i)
                ejecutarSQL(mat_conceptos(i))
                id_con(i) = ejecutarSQLregresar("SELECT last_insert_id()")
            Next i

            ' Transfer rows are written only for plain invoice types.
            If cfd_tipo = "0" Or cfd_tipo = "10" Then

                'traslados
                For i = 1 To max_traslados
                    mat_traslados(i) = mat_traslados(i).Substring(0, mat_traslados(i).Length - 2)
                    mat_traslados(i) = "INSERT INTO traslados SET idFactura = " & idfact & ", " & mat_traslados(i)
                    ejecutarSQL(mat_traslados(i))
                Next

            End If

            ' Honorarios invoices store retention rows instead, and only for amounts above zero.
            ' InvariantCulture writes the decimal point as ".", so 17.40 is sent as 17.40 whatever
            ' the machine's culture.
            If cfd_tipo = "1" Or cfd_tipo = "11" Then

                If CDec(Label19.Text) > 0 Then
                    SQLfacturas = "INSERT INTO retencion SET idFactura = " & idfact & ", impuesto = 'ISR', importe = " & CDec(Label19.Text).ToString(System.Globalization.CultureInfo.InvariantCulture)
                    ejecutarSQL(SQLfacturas)
                End If

                If CDec(Label17.Text) > 0 Then
                    SQLfacturas = "INSERT INTO retencion SET idFactura = " & idfact & ", impuesto = 'IVA', importe = " & CDec(Label17.Text).ToString(System.Globalization.CultureInfo.InvariantCulture)
                    ejecutarSQL(SQLfacturas)
                End If

            End If

            confirmarTransac()

        Catch ex As Exception
            ' After rolling back, eliminarFactura also gets id_back, which is still 0 if the
            ' failure happened before the invoice row was inserted.
            revertirTransac()
            eliminarFactura(id_back)
            errorLocal(cadenaError, ex)
            guardarDatosFactura = False
            Exit Function
        End Try

        guardarDatosFactura = True

    End Function

    ''' <summary>
    ''' Builds and stores the invoice exactly like guardarDatosFactura, with three differences: Mail
    ''' is always taken from cliente.email, the approval and certificate fields come from the cer*
    ''' values rather than fixed text, and FechNota is passed with a different type argument. The
    ''' totals, line texts, rate grouping and transaction handling follow the same rules.
    ''' </summary>
    Private Function guardarDatosFacturaCFDi(ByRef id_back As Int32) As Boolean

        id_back = 0
        max_conceptos = 0
        max_informacionaduanera = 0
        max_parte = 0
        max_informacionaduaneraparte = 0
        max_retencion = 0
        max_traslados = 0

        Dim i As Integer
        Dim contador As Integer
        Dim l As Integer
        Dim idfact As Integer
        Dim id As Integer
        Dim k As Integer
        Dim id_con() As Integer
        Dim id_parte() As Integer
        Dim n As Integer
        Dim moneda As String
        Dim l_total As Decimal


        Dim tasa(20) As Decimal
        Dim importe_trs(20) As Decimal

        moneda = "MXN"

        Try
            moneda = "MXN"

            SQLfacturas = ""

            SQLfacturas += construirSQL2("NotaDeCredito", "Numcli", "addNumcli", cliente.numcli.ToString, True, 5, 0, 0)
            SQLfacturas += construirSQL2("NotaDeCredito", "Folio", "nCredito", "0", True, 2, 0, 0)
            SQLfacturas += construirSQL2("NotaDeCredito", "FechNota", "fechaNC", Now.ToString, True, 3, 0, 0)
            SQLfacturas += construirSQL2("NotaDeCredito", "currency", "addcurrency", moneda, True, 2, 0, 0)
            SQLfacturas += construirSQL2("NotaDeCredito", "currencyFunction", "addcurrencyFunction", "1", True, 6, 0, 0)

            id = folio

            SQLfacturas += construirSQL2("Pedido", "Ordcli", "addOrdcli", "0", True, 2, 0, 0)
            SQLfacturas += construirSQL2("Pedido", "Numped", "addNumped", folio.ToString, True, 2, 0, 0)
            SQLfacturas += construirSQL2("Pedido", "Fechped", "addFechped", Now.ToString, True, 4, 0, 0)
            SQLfacturas += construirSQL2("Pedido", "FechVencimiento", "addFechVencimiento", Now.ToString, True, 4, 0, 0)
            SQLfacturas += construirSQL2("Pedido", "ViaEmbarque", "addViaEmbarque", "", True, 2, 0, 0)
            SQLfacturas += construirSQL2("Pedido", "Consig1", "addConsig1", "", True, 2, 0, 0)
            SQLfacturas += construirSQL2("Pedido", "Consig2", "addConsig2", "", True, 2, 0, 0)
            SQLfacturas += construirSQL2("Pedido", "Consig3", "addConsig3", "", True, 2, 0, 0)
            SQLfacturas += construirSQL2("Pedido", "Consig4", "addConsig4", "", True, 2, 0, 0)
            SQLfacturas += construirSQL2("Pedido", "AgteVta", "addAgteVta", "", True, 2, 0, 0)
            SQLfacturas += construirSQL2("Pedido", "ComDocCl", "addComDocCl", "", True, 2, 0, 0)
            SQLfacturas += construirSQL2("Pedido", "ComDocZv", "addComDocZv", "", True, 2, 0, 0)
            SQLfacturas += construirSQL2("Pedido", "ComDocUp", "addComDocUp", "", True, 2, 0, 0)
            SQLfacturas += construirSQL2("Pedido", "addInstAd", "addInstAd", "", True, 2, 0, 0)
            ' Written even when cliente.email is empty, unlike the conditional Mail field in
            ' guardarDatosFactura.
            SQLfacturas += construirSQL2("Pedido", "Mail", "addMail", cliente.email, True, 2, 0, 0)

            SQLfacturas += construirSQL2("", "fechaCancelacion", "fechaCancelacion", Now.ToString, True, 4, 0, 0)


            '#FACTURAS DIRECTAS

            destinatariosAddenda = Trim(cliente.email)
            If Not destinatariosAddenda = "" Then

                'DESTINATARIOS
                contador = CountSubStr(destinatariosAddenda, ";")
                If contador = 0 Then
                    destinatariosAddenda = destinatariosAddenda & "<" & destinatariosAddenda & ">;"
                Else
                    Dim destinatario As String = ""
                    For n = 1 To (contador + 1)
                        destinatario &= GetSubStr(destinatariosAddenda, ";", n) & "<" & GetSubStr(destinatariosAddenda, ";", n) & ">;"
                    Next
                    destinatariosAddenda = destinatario
                End If

            End If
            '#FACTURAS DIRECTAS

            SQLfacturas += "addenda = 1, "


            'Comprobante

            'CADENAS DEL XML
            'cfdi

            cadenaError = "Error al grabar los datos de la factura."


            SQLfacturas += construirSQL2("Comprobante", "serie", "serie", serie, True, 1, 1, 30)
            SQLfacturas += construirSQL2("Comprobante", "venta", "venta", id.ToString, False, 5, 0, 0)
            SQLfacturas += construirSQL2("Comprobante", "ventaOriginal", "ventaOriginal", id.ToString, False, 2, 0, 0)
            SQLfacturas += construirSQL2("Comprobante", "folio", "folio", folio.ToString, False, 6, 0, 0)
            SQLfacturas += construirSQL2("Comprobante", "fecha", "fecha", Format(Now, "yyyy-MM-ddTHH:mm:ss"), False, 3, 0, 0)
            SQLfacturas += construirSQL2("Comprobante", "sello", "sello", "sello", False, 2, 0, 0)
            ' Approval number, approval year, certificate number and certificate come from
            ' cerNumAprobacion, cerAño, cerNumero and cerCertificado.
            SQLfacturas += construirSQL2("Comprobante", "noAprobacion", "noAprobacion", cerNumAprobacion.ToString, False, 5, 0, 0)
            SQLfacturas += construirSQL2("Comprobante", "anoAprobacion", "anoAprobacion", cerAño.ToString, False, 5, 0, 0)
            SQLfacturas += construirSQL2("Comprobante", "formaDePago", "formaDePago", "Pago en una sola exhibición.", False, 2, 0, 0)
            SQLfacturas += construirSQL2("Comprobante", "noCertificado", "noCertificado", cerNumero, False, 1, 20, 20)
            SQLfacturas += construirSQL2("Comprobante", "certificado", "certificado", cerCertificado, False, 2, 0, 0)
            SQLfacturas += construirSQL2("Comprobante", "condicionesDePago", "condicionesDePago", "CONTADO", True, 2, 0, 0)
            SQLfacturas += construirSQL2("Comprobante", "subTotal", "subTotal", Label6.Text, False, 6, 0, 0)
            SQLfacturas += construirSQL2("Comprobante", "descuento", "descuento", "0", True, 6, 0, 0)
            SQLfacturas += construirSQL2("Comprobante", "motivoDescuento", "motivoDescuento", "N/A", True, 2, 0, 0)
            If cfd_tipo = "0" Or cfd_tipo = "10" Then
                SQLfacturas += construirSQL2("Comprobante", "total", "total", Label9.Text, False, 6, 0, 0)
            Else
                SQLfacturas += construirSQL2("Comprobante", "total", "total", Label14.Text, False, 6, 0, 0)
            End If


            SQLfacturas += construirSQL2("Comprobante", "metodoDePago", "metodoDePago", "", True, 2, 0, 0)
            SQLfacturas += construirSQL2("Comprobante", "tipoDeComprobante", "tipoDeComprobante", "ingreso", False, 2, 0, 0)
            SQLfacturas += "Estado = 1, "

            'emisor
            SQLfacturas += construirSQL2("Emisor", "rfc", "E_rfc", dbRFC, False, 1, 12, 13)
            SQLfacturas += construirSQL2("Emisor", "nombre", "E_nombre", dbRazonSocial, False, 2, 0, 0)

            SQLfacturas += construirSQL2("Emisor_DF", "calle", "E_UF_calle", objSucursal.d_calle, False, 2, 0, 0)
            SQLfacturas += construirSQL2("Emisor_DF", "noExterior", "E_UF_noExterior", objSucursal.d_noExterior, True, 2, 0, 0)
            SQLfacturas += construirSQL2("Emisor_DF", "noInterior", "E_UF_noInterior", objSucursal.d_noInterior, True, 2, 0, 0)
            SQLfacturas += construirSQL2("Emisor_DF", "colonia", "E_UF_colonia", objSucursal.d_colonia, True, 2, 0, 0)
            SQLfacturas += construirSQL2("Emisor_DF", "localidad", "E_UF_localidad", objSucursal.d_localidad, True, 2, 0, 0)
            SQLfacturas += construirSQL2("Emisor_DF", "referencia", "E_UF_referencia", objSucursal.d_referencia, True, 2, 0, 0)
            SQLfacturas += construirSQL2("Emisor_DF", "municipio", "E_UF_municipio", objSucursal.d_municipio, False, 2, 0, 0)
            SQLfacturas += construirSQL2("Emisor_DF", "estado", "E_UF_estado", objSucursal.d_estado, False, 2, 0, 0)
            SQLfacturas += construirSQL2("Emisor_DF", "pais", "E_UF_pais", objSucursal.d_pais, False, 2, 0, 0)
            SQLfacturas += construirSQL2("Emisor_DF", "codigoPostal", "E_UF_codigoPostal", objSucursal.d_codigoPostal, False, 2, 0, 0)


            SQLfacturas += construirSQL2("Emisor_EE", "calle", "E_EE_calle", objSucursal.e_calle, True, 2, 0, 0)
            SQLfacturas += construirSQL2("Emisor_EE", "noExterior", "E_EE_noExterior", objSucursal.e_noExterior, True, 2, 0, 0)
            SQLfacturas += construirSQL2("Emisor_EE", "noInterior", "E_EE_noInterior", objSucursal.e_noInterior, True, 2, 0, 0)
            SQLfacturas += construirSQL2("Emisor_EE", "colonia", "E_EE_colonia", objSucursal.e_colonia, True, 2, 0, 0)
            SQLfacturas += construirSQL2("Emisor_EE", "localidad", "E_EE_localidad", objSucursal.e_localidad, True, 2, 0, 0)
            SQLfacturas += construirSQL2("Emisor_EE", "referencia", "E_EE_referencia", objSucursal.e_referencia, True, 2, 0, 0)
            SQLfacturas += construirSQL2("Emisor_EE", "municipio", "E_EE_municipio", objSucursal.e_municipio, True, 2, 0, 0)
            SQLfacturas += construirSQL2("Emisor_EE", "estado", "E_EE_estado", objSucursal.e_estado, True, 2, 0, 0)
            SQLfacturas += construirSQL2("Emisor_EE", "pais", "E_EE_pais", objSucursal.e_pais, False, 2, 0, 0)
            SQLfacturas += construirSQL2("Emisor_EE", "codigoPostal", "E_EE_codigoPostal", objSucursal.e_codigoPostal, True, 2, 0, 0)

            'Receptor
            SQLfacturas += construirSQL2("Receptor", "rfc", "R_rfc", cliente.rfc, False, 1, 12, 13)
            SQLfacturas += construirSQL2("Receptor", "nombre", "R_nombre", cliente.razonSocial, True, 2, 0, 0)

            SQLfacturas += construirSQL2("Receptor_D", "calle", "R_DM_calle", cliente.d_calle, True, 2, 0, 0)
            SQLfacturas += construirSQL2("Receptor_D", "noExterior", "R_DM_noExterior", cliente.d_noExterior, True, 2, 0, 0)
            SQLfacturas += construirSQL2("Receptor_D", "noInterior", "R_DM_noInterior", cliente.d_noInterior, True, 2, 0, 0)
            SQLfacturas += construirSQL2("Receptor_D", "colonia", "R_DM_colonia", cliente.d_colonia, True, 2, 0, 0)
            SQLfacturas += construirSQL2("Receptor_D", "localidad", "R_DM_localidad", cliente.d_localidad, True, 2, 0, 0)
            SQLfacturas += construirSQL2("Receptor_D", "referencia", "R_DM_referencia", cliente.d_referencia, True, 2, 0, 0)
            SQLfacturas += construirSQL2("Receptor_D", "municipio", "R_DM_municipio", cliente.d_municipio, True, 2, 0, 0)
            SQLfacturas += construirSQL2("Receptor_D", "estado", "R_DM_estado", cliente.d_estado, True, 2, 0, 0)
            SQLfacturas += construirSQL2("Receptor_D", "pais", "R_DM_pais", cliente.d_pais, False, 2, 0, 0)
            SQLfacturas += construirSQL2("Receptor_D", "codigoPostal", "R_DM_codigoPostal", cliente.d_codigoPostal, True, 2, 0, 0)

            SQLfacturas += construirSQL2("Comprobante", "", "totalLetra", Label11.Text, True, 2, 0, 0)
            SQLfacturas += construirSQL2("Comprobante", "", "iva", Label7.Text, True, 6, 0, 0)

            'CONCEPTOS
            max_conceptos = 0
            l_total = 0
            n = 0
            For i = 0 To ListView1.Items.Count - 1

                max_conceptos = max_conceptos + 1
                mat_conceptos(max_conceptos) = ""

                mat_conceptos(max_conceptos) += construirSQL2("Concepto", "cantidad", "cantidad", ListView1.Items(i).SubItems(2).Text, False, 6, 0, 0)
                mat_conceptos(max_conceptos) += construirSQL2("Concepto", "unidad", "unidad", ListView1.Items(i).SubItems(1).Text, True, 2, 0, 0)
                mat_conceptos(max_conceptos) += construirSQL2("Concepto", "noIdentificacion", "noIdentificacion", ListView1.Items(i).SubItems(0).Text, True, 2, 0, 0)
                mat_conceptos(max_conceptos) += construirSQL2("Concepto", "descripcion", "descripcion", ListView1.Items(i).SubItems(3).Text, False, 2, 0, 0)
                mat_conceptos(max_conceptos) += construirSQL2("Concepto", "valorUnitario", "valorUnitario", ListView1.Items(i).SubItems(4).Text, False, 6, 0, 0)
                mat_conceptos(max_conceptos) += construirSQL2("Concepto", "importe", "importe", ListView1.Items(i).SubItems(5).Text, False, 6, 0, 0)

                l_total += CDec(ListView1.Items(i).SubItems(2).Text)

                If n = 0 Then
                    n = 1
                    tasa(1) = ListView1.Items(i).SubItems(7).Text
                    importe_trs(1) = ListView1.Items(i).SubItems(6).Text

                Else
                    For k = 1 To n
                        If tasa(k) = CDec(ListView1.Items(i).SubItems(7).Text) Then
                            importe_trs(k) += CDec(ListView1.Items(i).SubItems(6).Text)
                            k = 1000
                        End If
                    Next

                    If k < 100 Then
                        n = n + 1
                        tasa(n) = ListView1.Items(i).SubItems(7).Text
                        importe_trs(n) = ListView1.Items(i).SubItems(6).Text
                    End If
                End If

            Next i

            SQLfacturas += construirSQL2("Pedido", "Tcanfac", "addTcanfac", l_total.ToString, True, 2, 0, 0)

            mat_conceptos(max_conceptos + 1) = ""

            'informacionaduanera
            mat_informacionaduanera(max_informacionaduanera + 1, 1) = "0"
            mat_informacionaduanera(max_informacionaduanera + 1, 2) = ""

            'parte
            mat_parte(max_parte + 1, 1) = "0"
            mat_parte(max_parte + 1, 2) = ""

            'informacionaduaneraparte
            mat_informacionaduaneraparte(max_informacionaduaneraparte + 1, 1) = "0"
            mat_informacionaduaneraparte(max_informacionaduaneraparte + 1, 2) = ""

            SQLfacturas += construirSQL2("Impuestos", "totalImpuestosRetenidos", "I_totalImpuestosRetenidos", (CDec(Label19.Text) + CDec(Label17.Text)).ToString, True, 6, 0, 0)
            SQLfacturas += construirSQL2("Impuestos", "totalImpuestosTrasladados", "I_totalImpuestosTrasladados", Label7.Text, True, 6, 0, 0)

            'traslados
            For l = 1 To n
                max_traslados = max_traslados + 1
                mat_traslados(max_traslados) = ""
                mat_traslados(max_traslados) += construirSQL2("Traslado", "impuesto", "impuesto", "IVA", False, 2, 0, 0)
                mat_traslados(max_traslados) += construirSQL2("Traslado", "tasa", "tasa", tasa(l).ToString, False, 6, 0, 0)
                mat_traslados(max_traslados) += construirSQL2("Traslado", "importe", "importe", importe_trs(l).ToString, False, 6, 0, 0)
            Next l

            mat_traslados(max_traslados + 1) = ""

        Catch ex As Exception
            errorLocal(cadenaError, ex)
            guardarDatosFacturaCFDi = False
            Exit Function
        End Try

        SQLfacturas = SQLfacturas.Substring(0, SQLfacturas.Length - 2)

        SQLfacturas = "INSERT INTO facturas SET " & SQLfacturas

        ReDim id_con(100)
        ReDim id_parte(100)

        cadenaError = "Error al tratar de grabar datos en la base de datos"

        Try
            empezarTransac()

            ejecutarSQL(SQLfacturas)
            idfact = ejecutarSQLregresar("SELECT last_insert_id()")
            id_back = idfact

            For i = 1 To max_conceptos
                mat_conceptos(i) = mat_conceptos(i).Substring(0, mat_conceptos(i).Length - 2)
                mat_conceptos(i) = "INSERT INTO conceptos SET idfactura = " & idfact & ", " & mat_conceptos(i)
                ejecutarSQL(mat_conceptos(i))
                id_con(i) = ejecutarSQLregresar("SELECT last_insert_id()")
            Next i

            ' As in guardarDatosFactura, transfers are stored for plain types and retentions for
            ' honorarios types.
            If cfd_tipo = "0" Or cfd_tipo = "10" Then

                'traslados
                For i = 1 To max_traslados
                    mat_traslados(i) = mat_traslados(i).Substring(0, mat_traslados(i).Length - 2)
                    mat_traslados(i) = "INSERT INTO traslados SET idFactura = " & idfact & ", " & mat_traslados(i)
                    ejecutarSQL(mat_traslados(i))
                Next

            End If

            If cfd_tipo = "1" Or cfd_tipo = "11" Then

                If CDec(Label19.Text) > 0 Then
                    SQLfacturas = "INSERT INTO retencion SET idFactura = " & idfact & ", impuesto = 'ISR', importe = " & CDec(Label19.Text).ToString(System.Globalization.CultureInfo.InvariantCulture)
                    ejecutarSQL(SQLfacturas)
                End If

                If CDec(Label17.Text) > 0 Then
                    SQLfacturas = "INSERT INTO retencion SET idFactura = " & idfact & ", impuesto = 'IVA', importe = " & CDec(Label17.Text).ToString(System.Globalization.CultureInfo.InvariantCulture)
                    ejecutarSQL(SQLfacturas)
                End If

            End If

            confirmarTransac()

        Catch ex As Exception
            revertirTransac()
            eliminarFactura(id_back)
            errorLocal(cadenaError, ex)
            guardarDatosFacturaCFDi = False
            Exit Function
        End Try

        guardarDatosFacturaCFDi = True

    End Function

    Private Sub Label14_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label14.TextChanged

        ' For honorarios invoices the amount in words follows the net total after retentions,
        ' matching the total that gets saved for them.
        If cfd_tipo = "1" Or cfd_tipo = "11" Then
            Label11.Text = numerosAletras(Label14.Text, "PESOS")
        End If

    End Sub

    Private Sub Factura_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click

    End Sub

End Class
