' Runs a preferences dialog that loads the current printing and document settings into its
' controls, checks that the quote and order series do not clash with existing series, and then
' stores the values. When compilacion is "cfdi" the settings live on empresa.Sucursal; otherwise
' each one is written as a per-station system value. The dialog also manages print rules: adding
' or deleting a rule writes to reglasimpresion, reloads the rules through cargarreglasimpresion,
' and redraws the list from matImpresoras. CheckBox3 controls whether the print-rule controls can
' be used.
Imports System.Data.DataRowView
Imports MySql.Data.MySqlClient

Public Class Preferencias

    ''' <summary>
    ''' Validation runs before saving so that nothing is stored when a series clashes. The dialog
    ''' result is set only after both steps return True.
    ''' </summary>
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click

        If Me.ValidateFormData() = False Then
            Exit Sub
        End If

        If Me.SaveFormData = False Then
            Exit Sub
        End If

        ' When the form is shown with ShowDialog, setting DialogResult closes it and reports OK to
        ' the caller. Any earlier Exit Sub leaves the dialog open.
        Me.DialogResult = Windows.Forms.DialogResult.OK

    End Sub

    ''' <summary>
    ''' A failing assignment stops the save, restores the cursor and returns False, so the dialog
    ''' stays open.
    ''' </summary>
    Private Function SaveFormData() As Boolean

        On Error GoTo L0

        Me.Cursor = Windows.Forms.Cursors.WaitCursor

        ' In the non-cfdi branch each Boolean is stored as its ToString text ("True" or "False"),
        ' which PopulateCurrentValues turns back into a Boolean with CType. activarCalendario is
        ' set only in the cfdi branch.
        If compilacion = "cfdi" Then
            empresa.Sucursal.modo_prueba = CheckBox5.Checked
            empresa.Sucursal.pdf_mostrarPDF = CheckBox1.Checked
            empresa.Sucursal.enviarCorreo = CheckBox2.Checked
            empresa.Sucursal.adjuntarFolio = CheckBox4.Checked
            empresa.Sucursal.imprimirPDF = CheckBox3.Checked
            empresa.Sucursal.recordarModo = CheckBox6.Checked
            empresa.Sucursal.precios_con_iva = CheckBox7.Checked
            empresa.Sucursal.activarCalendario = CheckBox8.Checked

            empresa.Sucursal.rutaAcrobat = TextBox2.Text
        Else
            establecervalorsistema(nom_estacion, "modoPrueba", CheckBox5.Checked.ToString)

            ' The test-mode label on CFDi_Principal is updated at once, so the main form matches
            ' the new value without reloading.
            CFDi_Principal.Label30.Visible = CheckBox5.Checked

            establecervalorsistema(nom_estacion, "mostrarPDF", CheckBox1.Checked.ToString)
            establecervalorsistema(nom_estacion, "enviarCorreo", CheckBox2.Checked.ToString)
            establecervalorsistema(nom_estacion, "adjuntarFolio", CheckBox4.Checked.ToString)
            establecervalorsistema(nom_estacion, "imprimirPDF", CheckBox3.Checked.ToString)
            establecervalorsistema(nom_estacion, "recordarModo", CheckBox6.Checked.ToString)
            establecervalorsistema(nom_estacion, "preciosConIva", CheckBox7.Checked.ToString)
            ' Para acrobat
            establecervalorsistema(nom_estacion, "rutaAcrobat", TextBox2.Text)
        End If

        ' These globals are set in both branches, so the rest of the program uses the new values
        ' straight away.
        pEnviarCorreo = CheckBox2.Checked
        pAdjuntarFolio = CheckBox4.Checked
        pImprimirPDF = CheckBox3.Checked

        rutaAcrobat = TextBox2.Text

        ' Both series are trimmed here just as ValidateFormData trims them, so the stored value is
        ' the one that was checked.
        empresa.Sucursal.serieCotiza = Trim(TextBox1.Text)
        empresa.Sucursal.seriePedido = Trim(TextBox3.Text)

        Me.Cursor = Windows.Forms.Cursors.Default

        Return True
' Only an error jumps to this label; a normal run has already returned True.
L0:
        Me.Cursor = Windows.Forms.Cursors.Default
        errorLocal("Error al guardar las preferencias.", Err.GetException)
        Return False

    End Function

    Private Sub Preferencias_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.PopulateCurrentValues()

    End Sub

    Private Sub PopulateCurrentValues()

        ' A line that fails, such as a stored value that cannot convert to Boolean, is skipped.
        ' That control keeps its current state and loading goes on.
        On Error Resume Next

        ' The remember-mode option is shown only when the licence mode is anything other than
        ' "NORMAL".
        If licenciaActual.Modo = "NORMAL" Then
            Label14.Visible = False
            CheckBox6.Visible = False
        Else
            Label14.Visible = True
            CheckBox6.Visible = True
        End If

        If compilacion = "cfdi" Then
            CheckBox5.Checked = empresa.Sucursal.modo_prueba
            CheckBox1.Checked = empresa.Sucursal.pdf_mostrarPDF
            CheckBox2.Checked = empresa.Sucursal.enviarCorreo
            CheckBox4.Checked = empresa.Sucursal.adjuntarFolio
            CheckBox3.Checked = empresa.Sucursal.imprimirPDF
            CheckBox6.Checked = empresa.Sucursal.recordarModo
            CheckBox7.Checked = empresa.Sucursal.precios_con_iva
            CheckBox8.Checked = empresa.Sucursal.activarCalendario
        Else
            CheckBox5.Checked = CType(obtenervalorsistema(nom_estacion, "modoPrueba"), Boolean)
            CheckBox1.Checked = CType(obtenervalorsistema(nom_estacion, "mostrarPDF"), Boolean)
            CheckBox2.Checked = CType(obtenervalorsistema(nom_estacion, "enviarCorreo"), Boolean)
            CheckBox4.Checked = CType(obtenervalorsistema(nom_estacion, "adjuntarFolio"), Boolean)
            CheckBox3.Checked = CType(obtenervalorsistema(nom_estacion, "imprimirPDF"), Boolean)
            CheckBox6.Checked = CType(obtenervalorsistema(nom_estacion, "recordarModo"), Boolean)
            CheckBox7.Checked = CType(obtenervalorsistema(nom_estacion, "preciosConIva"), Boolean)
        End If

        ' This repeats CheckBox3_CheckedChanged, because that handler fires only when Checked
        ' actually changes. A box that stays unchecked would otherwise never update the dependent
        ' controls.
        If CheckBox3.Checked = True Then
            NumericUpDown1.Enabled = True
            Button1.Enabled = True
            Button13.Enabled = True
            Button3.Enabled = True
            LinkLabel2.Enabled = True
            TextBox19.Enabled = True
        Else
            NumericUpDown1.Enabled = False
            Button1.Enabled = False
            Button13.Enabled = False
            Button3.Enabled = False
            LinkLabel2.Enabled = False
            TextBox19.Enabled = False
        End If

        ' The list is refreshed after the enabling above, so the final LinkLabel2 state also
        ' depends on whether any rules exist.
        Me.refreshImpresoras()

        ' The Acrobat path comes from the global rutaAcrobat in both modes, not from the
        ' branch-specific store read above.
        TextBox2.Text = rutaAcrobat

        TextBox1.Text = empresa.Sucursal.serieCotiza
        TextBox3.Text = empresa.Sucursal.seriePedido

    End Sub

    ''' <summary>
    ''' Rebuilds the print-rule list from rows 1 through maxMat of matImpresoras. Column 0 of each
    ''' row, the rule Id, goes into the item Tag, and columns 1–3 are shown as the three list
    ''' columns. With maxMat = 0 the loop does not run and the list stays empty.
    ''' </summary>
    Private Sub refreshImpresoras()

        ' Any error jumps to an empty label, so the list may be left partly filled and nothing is
        ' reported.
        On Error GoTo L0

        Dim IT As Integer
        Dim Item As ListViewItem

        ListView1.Items.Clear()

        For IT = 1 To maxMat
            Item = ListView1.Items.Add(matImpresoras(IT, 1))
            Item.SubItems.Add(matImpresoras(IT, 2))
            Item.SubItems.Add(matImpresoras(IT, 3))
            Item.Tag = matImpresoras(IT, 0)
        Next

        ListView1.Columns(0).Width = 71
        ListView1.Columns(1).Width = 63
        ListView1.Columns(2).Width = 277

        ' Deleting is possible only when a rule is listed and printing is enabled. For example,
        ' with 3 rules and CheckBox3 unchecked, the link stays disabled.
        If ListView1.Items.Count = 0 Then
            LinkLabel2.Enabled = False
        Else
            LinkLabel2.Enabled = CheckBox3.Checked
        End If

        Exit Sub
L0:
    End Sub

    ''' <summary>
    ''' Runs six lookups and stops at the first match, showing its message and returning False. The
    ''' quote series (TextBox1) is checked against sucursales.serie and the station values
    ''' seriePedido and serieNC. The order series (TextBox3) is checked against sucursales.serie,
    ''' serieCotiza and serieNC. An empty box is searched for as the empty series.
    ''' </summary>
    Private Function ValidateFormData() As Boolean

        Dim sql As String
        Dim res As Object

        Try

            sql = "SELECT * FROM sucursales WHERE serie = " & textoDB(Trim(TextBox1.Text))
            res = ejecutarSQLregresar(sql)

            ' A result other than Nothing is treated as an existing matching row.
            If res IsNot Nothing Then
                MsgBox("Ya existe una sucursal con la misma serie en facturación, no es posible registrar la misma serie para cotizaciones.", MsgBoxStyle.Exclamation, nombrePrograma)
                Return False
            End If

            sql = "SELECT * FROM sucursales WHERE serie = " & textoDB(Trim(TextBox3.Text))
            res = ejecutarSQLregresar(sql)

            If res IsNot Nothing Then
                MsgBox("Ya existe una sucursal con la misma serie en facturación, no es posible registrar la misma serie para pedidos.", MsgBoxStyle.Exclamation, nombrePrograma)
                Return False
            End If

            sql = "SELECT * FROM valorsistemaestacion WHERE nombreValor = 'seriePedido' AND datosValor = " & textoDB(Trim(TextBox1.Text))
            res = ejecutarSQLregresar(sql)

            If res IsNot Nothing Then
                MsgBox("Ya existe una estación con la misma serie en pedidos, no es posible registrar la misma serie para cotizaciones.", MsgBoxStyle.Exclamation, nombrePrograma)
                Return False
            End If

            sql = "SELECT * FROM valorsistemaestacion WHERE nombreValor = 'serieNC' AND datosValor = " & textoDB(Trim(TextBox1.Text))
            res = ejecutarSQLregresar(sql)

            If res IsNot Nothing Then
                MsgBox("Ya existe una estación con la misma serie en Notas de Crédito, no es posible registrar la misma serie para cotizaciones.", MsgBoxStyle.Exclamation, nombrePrograma)
                Return False
            End If


            sql = "SELECT * FROM valorsistemaestacion WHERE nombreValor = 'serieCotiza' AND datosValor = " & textoDB(Trim(TextBox3.Text))
            res = ejecutarSQLregresar(sql)

            If res IsNot Nothing Then
                MsgBox("Ya existe una estación con la misma serie en cotizaciones, no es posible registrar la misma serie para pedidos.", MsgBoxStyle.Exclamation, nombrePrograma)
                Return False
            End If

            sql = "SELECT * FROM valorsistemaestacion WHERE nombreValor = 'serieNC' AND datosValor = " & textoDB(Trim(TextBox3.Text))
            res = ejecutarSQLregresar(sql)

            If res IsNot Nothing Then
                MsgBox("Ya existe una estación con la misma serie en Notas de Crédito, no es posible registrar la misma serie para pedidos.", MsgBoxStyle.Exclamation, nombrePrograma)
                Return False
            End If

        Catch ex As Exception
            ' Any exception during the lookups returns False without a message, so the dialog
            ' stays open and nothing is saved.
            Return False
        End Try

        Return True

    End Function

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim sel As String

        sel = Impresoras.seleccionar_impresora()

        If sel <> "" Then
            TextBox4.Text = sel
        End If

    End Sub

    Private Sub NumericUpDown1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            NumericUpDown1.Value = Convert.ToInt32(NumericUpDown1.Value)
            If Convert.ToInt32(NumericUpDown1.Value) < 0 Then
                NumericUpDown1.Value = 0
            End If
        Catch ex As Exception
            NumericUpDown1.Value = 0
        End Try
    End Sub

    Private Sub Button1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Whatever the selector returns is copied over, including an empty string. Button13
        ' rejects empty text and the placeholder text before inserting.
        TextBox4.Text = Impresoras.seleccionar_impresora()
    End Sub

    Private Sub Button13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button13.Click


        Try
            Dim sql As String

            ' This placeholder must match the text restored after a successful insert below.
            If TextBox4.Text = "" Or TextBox4.Text = "Seleccione una impresora..." Then
                MsgBox("Seleccione una impresora", MsgBoxStyle.Exclamation, nombrePrograma)
                Exit Sub
            End If

            If Convert.ToInt32(NumericUpDown1.Value) < 0 Then
                MsgBox("Seleccione un número de copias válido.", MsgBoxStyle.Exclamation, nombrePrograma)
                Exit Sub
            End If

            ' The rule is tied to this workstation, and its series is stored in upper case
            ' whatever case was typed.
            sql = "INSERT INTO reglasimpresion SET serie = " & textoDB(UCase(TextBox19.Text)) & _
                ", copias = " & textoDB(NumericUpDown1.Value.ToString) & _
                ", impresora = " & textoDB(TextBox4.Text) & _
                ", estacion = " & textoDB(nom_estacion)

            ejecutarSQL(sql)
            ' The rules are reloaded before refreshImpresoras runs, because that method draws only
            ' from matImpresoras.
            cargarreglasimpresion()
            refreshImpresoras()

            ' The inputs are reset for the next rule, with copies back at 1 and the printer box
            ' back to its placeholder.
            TextBox19.Text = ""
            NumericUpDown1.Value = 1
            TextBox4.Text = "Seleccione una impresora..."
            TextBox19.Focus()

        Catch ex As Exception
            errorGeneral("Error al tratar de establecer un valor de configuración de la estación de trabajo. Revise la configuración de la estación de trabajo.", ex)
        End Try

    End Sub

    Private Sub LinkLabel2_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked

        On Error GoTo L0

        ' Only the first selected item is used, even if several are selected.
        If ListView1.SelectedItems.Count = 0 Then Exit Sub

        If MsgBox("¿Realmente quiere eliminar el registro de la regla de impresión con serie " & _
                ListView1.SelectedItems(0).Text & "?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, _
                nombrePrograma) <> MsgBoxResult.Yes Then
            Exit Sub
        End If

        ' Tag holds the rule Id that refreshImpresoras copied from column 0 of matImpresoras.
        ejecutarSQL("DELETE FROM reglasimpresion WHERE Id = " & ListView1.SelectedItems(0).Tag.ToString)

        cargarreglasimpresion()

        refreshImpresoras()

        MsgBox("Registro de la regla de impresión eliminado.", MsgBoxStyle.Information, nombrePrograma)

        Exit Sub
L0:
        errorLocal("Error al eliminar el registro de la regla de impresión.", Err.GetException)
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' The file browser opens at the current Acrobat path. Cancelling leaves TextBox2
        ' unchanged, and the path is stored only when the dialog is accepted.
        OpenFileDialog1.DefaultExt = "exe"
        OpenFileDialog1.FileName = TextBox2.Text
        OpenFileDialog1.Filter = "Acrobat (AcroRd32.exe)|AcroRd32.exe|Todos los archivos (*.*)|*.*"
        OpenFileDialog1.FilterIndex = 1
        OpenFileDialog1.Title = "Seleccione el archivo del programa Acrobat Reader"
        OpenFileDialog1.Multiselect = False

        If OpenFileDialog1.ShowDialog <> DialogResult.OK Then
            Exit Sub
        End If

        TextBox2.Text = OpenFileDialog1.FileName
    End Sub

    ''' <summary>
    ''' Enables or disables the print-rule inputs, the delete link and the Acrobat browse button
    ''' together, following the PDF printing option.
    ''' </summary>
    Private Sub CheckBox3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox3.CheckedChanged

        If CheckBox3.Checked = True Then
            NumericUpDown1.Enabled = True
            Button1.Enabled = True
            Button13.Enabled = True
            Button3.Enabled = True
            LinkLabel2.Enabled = True
            TextBox19.Enabled = True
        Else
            NumericUpDown1.Enabled = False
            Button1.Enabled = False
            Button13.Enabled = False
            Button3.Enabled = False
            LinkLabel2.Enabled = False
            TextBox19.Enabled = False
        End If

    End Sub
End Class
