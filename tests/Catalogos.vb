Imports System.Windows.Forms

''' <summary>
''' The catalog and administration forms of the administration panel, each through its own handlers
''' on a database of its own.
''' </summary>
Public Class Catalogos

    ''' <summary>
    ''' Runs accion while message boxes are answered Yes; each other modal form that opens is handed to
    ''' llenar on the form's own loop (so the boxes it raises are answered too) and closed if llenar
    ''' left it open, so no step can hang. Returns the texts of the message boxes.
    ''' </summary>
    Private Shared Function Abrir(accion As Action, Optional llenar As Action(Of Form) = Nothing) As String
        ' Holds an exception thrown inside llenar. llenar runs on the form's message loop, where a
        ' throw would leave the modal form open, so the exception is kept and thrown again after
        ' accion returns.
        Dim fallo As Exception = Nothing
        ' Yes answers the confirmation boxes, for example before a delete, so the action goes
        ' ahead.
        Using d As New Dialogos With {.Respuesta = DialogResult.Yes}
            ' BeginInvoke queues the work until the form's modal loop is pumping. Then the form is
            ' shown, and clicks inside llenar open their own modal forms and boxes, which pass
            ' through AlAbrir in turn.
            d.AlAbrir = Sub(f) f.BeginInvoke(Sub()
                                                 ' Mono keeps the last DialogResult when a form is shown again.
                                                 f.DialogResult = DialogResult.None
                                                 Try
                                                     If llenar IsNot Nothing Then llenar(f)
                                                 Catch ex As Exception
                                                     fallo = ex
                                                 End Try
                                                 ' If llenar neither closed the form nor set a
                                                 ' DialogResult, Close ends its ShowDialog, so accion
                                                 ' returns and does not hang.
                                                 If f.Visible AndAlso f.DialogResult = DialogResult.None Then f.Close()
                                             End Sub)
            ' Runs synchronously. It returns once every modal form it opened has been closed.
            accion()
            ' The original exception is kept as InnerException; the stack trace of the new one
            ' starts here.
            If fallo IsNot Nothing Then Throw New Exception(fallo.Message, fallo)
            ' Taken inside Using, before the Dialogos is disposed. Callers split it on vbLf and
            ' look at the start of each line.
            Return d.Todo
        End Using
    End Function

    Private Shared Function Valor(sql As String) As Object
        ' The raw value: COUNT(*) comes back as Long, hence the 0L and 1L comparisons below, and a
        ' query with no row gives Nothing.
        Return General.ejecutarSQLregresar(sql)
    End Function

    ''' <summary>Clicks button nombre, its tab brought to the front first as a user would.</summary>
    Private Shared Sub Clic(f As Form, nombre As String)
        ' Searches nested containers. If no control has that name, the (0) throws.
        Dim b = CType(f.Controls.Find(nombre, True)(0), Button)
        ' Button.PerformClick does nothing when the button cannot be selected, and a button on a
        ' tab page that isn't shown is not visible. Only a tab page that is the button's direct
        ' parent is handled.
        If TypeOf b.Parent Is TabPage Then CType(b.Parent.Parent, TabControl).SelectedTab = CType(b.Parent, TabPage)
        b.PerformClick()
    End Sub

    Private Shared Sub Escribir(f As Form, nombre As String, texto As String)
        f.Controls.Find(nombre, True)(0).Text = texto
    End Sub

    Private Shared Sub Elegir(f As Form, lista As String, texto As String)
        Dim l = CType(f.Controls.Find(lista, True)(0), ListBox)
        ' FindStringExact ignores case and returns -1 when nothing matches, which clears the
        ' selection.
        l.SelectedIndex = l.FindStringExact(texto)
    End Sub

    <Fact>
    Public Sub UsuariosYCambioDeClave()
        ' Each test makes its own database, so rows from other tests cannot change the counts.
        BaseDatos.Crear("jr_cat_usuarios")
        Dim lista As New usuariosLista
        ' Shown without being modal, so its buttons can be clicked. The add and edit forms then
        ' open modally inside Abrir.
        lista.Show()
        Abrir(Sub() lista.ActAdd.PerformClick(), Sub(f)
                                                     Dim u = DirectCast(f, usuarios)
                                                     u.TextBox1.Text = "ana" : u.TextBox2.Text = "Ana Pérez"
                                                     u.TextBox3.Text = "secreta" : u.TextBox4.Text = "secreta"
                                                     u.Button1.PerformClick()
                                                 End Sub)
        ' The stored clave is cifrarContraseña of the Id, as text, and the password, so the Id
        ' must be read before the hash can be checked.
        Dim id = CInt(Valor("SELECT Id FROM usuarios WHERE usuario = 'ana'"))
        ' The login's own comparison accepts the password.
        Assert.Equal(General.cifrarContraseña(CStr(id), "secreta"), Valor("SELECT clave FROM usuarios WHERE Id = " & id))

        ' The only user. The password fields stay empty in this edit, and the assertion two lines
        ' down shows the stored clave is unchanged.
        lista.ListBox1.SelectedIndex = 0
        Abrir(Sub() lista.Button1.PerformClick(), Sub(f)
                                                      DirectCast(f, usuarios).CheckBox1.Checked = True
                                                      DirectCast(f, usuarios).Button1.PerformClick()
                                                  End Sub)
        Assert.Equal(1, CInt(Valor("SELECT bloqueado FROM usuarios WHERE Id = " & id)))
        Assert.Equal(General.cifrarContraseña(CStr(id), "secreta"), Valor("SELECT clave FROM usuarios WHERE Id = " & id))

        ' cambioClave works on the user in logId.
        General.logId = id
        ' Two attempts in the same form: the wrong current password raises a message box but
        ' leaves the form open, and the second attempt, with the right password, saves "nueva".
        Dim textos = Abrir(Sub() Call New cambioClave().cargar(), Sub(f)
                                                           Dim c = DirectCast(f, cambioClave)
                                                           c.TextBox1.Text = "otra" : c.TextBox2.Text = "nueva" : c.TextBox3.Text = "nueva"
                                                           c.Button1.PerformClick()
                                                           c.TextBox1.Text = "secreta"
                                                           c.Button1.PerformClick()
                                                       End Sub)
        Assert.Contains("La contraseña actual no es válida.", textos)
        Assert.Equal(General.cifrarContraseña(CStr(id), "nueva"), Valor("SELECT clave FROM usuarios WHERE Id = " & id))

        lista.ListBox1.SelectedIndex = 0
        ' Delete; the confirmation is answered Yes, and Valor then finds no row.
        Abrir(Sub() lista.Button2.PerformClick())
        Assert.Null(Valor("SELECT Id FROM usuarios WHERE Id = " & id))
        lista.Close()
    End Sub

    <Fact>
    Public Sub ClientesConSusContactosYContactosInternos()
        BaseDatos.Crear("jr_cat_clientes")
        Dim lista As New ListaClientes
        ' Through Abrir, so any modal form or box that mostrar raises is answered or closed.
        Abrir(Sub() lista.mostrar())
        For Each razon In {"ACME SA", "OTRA SA"}
            Abrir(Sub() lista.ActAdd.PerformClick(), Sub(f)
                                                         Dim c = DirectCast(f, Clientes)
                                                         c.TextBox1.Text = razon : c.TextBox3.Text = "AAA010101AAA"
                                                         ' Index 1 is saved as tipoRazonSocial "MORAL", which
                                                         ' the assertion just below checks.
                                                         c.ComboBox1.SelectedIndex = 1
                                                         c.Button1.PerformClick()
                                                     End Sub)
        Next
        Assert.Equal("MORAL", Valor("SELECT tipoRazonSocial FROM clientes WHERE razonSocial = 'ACME SA'"))
        Assert.Equal(2, lista.ListBox1.Items.Count)

        ' The filter is typed in lower case and still matches the upper-case name, leaving one
        ' item.
        Abrir(Sub() lista.Button4.PerformClick(), Sub(f)
                                                      DirectCast(f, FiltroClientes).TextBox1.Text = "acme"
                                                      DirectCast(f, FiltroClientes).Button1.PerformClick()
                                                  End Sub)
        Assert.Equal("ACME SA", lista.ListBox1.Items(0).ToString())
        Assert.Equal(1, lista.ListBox1.Items.Count)

        ' Edit: a contact through the customer's contacts list, and the new name.
        lista.ListBox1.SelectedIndex = 0
        ' The edit form's Button3 opens the contacts list, and its Button1 opens a contact form.
        ' Each nested form reaches llenar in turn, so the handler branches on the type. Button3
        ' returns only after they close, and then the rename is saved.
        Abrir(Sub() lista.Button1.PerformClick(), Sub(f)
                                                      If TypeOf f Is Clientes Then
                                                          DirectCast(f, Clientes).Button3.PerformClick()
                                                          DirectCast(f, Clientes).TextBox1.Text = "ACME NUEVA SA"
                                                          DirectCast(f, Clientes).Button1.PerformClick()
                                                      ElseIf TypeOf f Is ContactosLocales Then
                                                          DirectCast(f, ContactosLocales).Button1.PerformClick()
                                                          DirectCast(f, ContactosLocales).Button7.PerformClick()
                                                      Else
                                                          Dim c = DirectCast(f, Contactos)
                                                          ' Unchecking CheckBox2 stores enviarXML 0.
                                                          ' enviarCorreo keeps its 1, as "1 0" below shows.
                                                          c.TextBox1.Text = "Luis" : c.TextBox3.Text = "luis@acme.mx" : c.CheckBox2.Checked = False
                                                          c.Button1.PerformClick()
                                                      End If
                                                  End Sub)
        Dim id = CInt(Valor("SELECT Id FROM clientes WHERE razonSocial = 'ACME NUEVA SA'"))
        Assert.Equal("1 0", Valor("SELECT CONCAT(enviarCorreo, ' ', enviarXML) FROM contactoscliente WHERE correo = 'luis@acme.mx' AND clienteId = " & id))

        lista.ListBox1.SelectedIndex = 0
        Dim mostrado = ""
        ' Button5 opens the customer read-only: its name is shown and GroupBox1 is disabled.
        Abrir(Sub() lista.Button5.PerformClick(), Sub(f) mostrado = DirectCast(f, Clientes).TextBox1.Text & DirectCast(f, Clientes).GroupBox1.Enabled.ToString())
        Assert.Equal("ACME NUEVA SAFalse", mostrado)

        lista.ListBox1.SelectedIndex = 0
        Abrir(Sub() lista.Button2.PerformClick())
        ' Deleting the customer also removes its contacts.
        Assert.Equal(0L, Valor("SELECT COUNT(*) FROM clientes WHERE Id = " & id))
        Assert.Equal(0L, Valor("SELECT COUNT(*) FROM contactoscliente WHERE clienteId = " & id))
        lista.Close()

        ' Internal contacts (clienteId 0): add, edit, delete.
        Dim internos As New ContactosLocales
        ' Loaded before Show, so the list is filled when it appears. Internal contacts are stored
        ' with clienteId 0.
        internos.refreshContactos()
        internos.Show()
        Abrir(Sub() internos.Button1.PerformClick(), Sub(f)
                                                         Dim c = DirectCast(f, Contactos)
                                                         c.TextBox1.Text = "Eva" : c.TextBox3.Text = "eva@empresa.mx" : c.Button1.PerformClick()
                                                     End Sub)
        internos.ListView1.Items(0).Selected = True
        Abrir(Sub() internos.Button2.PerformClick(), Sub(f)
                                                         DirectCast(f, Contactos).TextBox3.Text = "eva@otra.mx"
                                                         DirectCast(f, Contactos).Button1.PerformClick()
                                                     End Sub)
        Assert.Equal(0, CInt(Valor("SELECT clienteId FROM contactoscliente WHERE correo = 'eva@otra.mx'")))
        internos.ListView1.Items(0).Selected = True
        Abrir(Sub() internos.Button3.PerformClick())
        ' Zero for the whole table, because the customer's contact was already deleted together
        ' with the customer.
        Assert.Equal(0L, Valor("SELECT COUNT(*) FROM contactoscliente"))
        internos.Close()
    End Sub

    <Fact>
    Public Sub ProductosConSusCatalogos()
        BaseDatos.Crear("jr_cat_productos")
        ' A level-1 line under SIS, so ComboBox3 can offer TORNILLOS. The product then takes SIS
        ' for brand, line and family.
        General.ejecutarSQL("INSERT INTO sublinea1 SET CLAVE = 'TORNILLOS', CLAVE_LINEA = 'SIS'")
        Dim lista As New ListaProductos
        Abrir(Sub() lista.mostrar())
        Abrir(Sub() lista.Button1.PerformClick(), Sub(f)
                                                      Dim p = DirectCast(f, Productos)
                                                      p.TextBox1.Text = "T-10" : p.TextBox2.Text = "Tornillo de 10 mm"
                                                      p.ComboBox3.SelectedIndex = p.ComboBox3.FindStringExact("TORNILLOS")
                                                      p.NumericUpDown1.Value = 2.5D
                                                      p.Button1.PerformClick()
                                                  End Sub)
        ' PRECIO1 2.5 is stored and read back as 2.50, and IMPUESTO gets 16.00 without the form
        ' setting it.
        Assert.Equal("SIS SIS TORNILLOS SIS PZ 2.50 16.00", Valor("SELECT CONCAT_WS(' ', MARCA, LINEA, SUBLINEA1, FAMILIA, U_USO, ROUND(PRECIO1, 2), IMPUESTO) FROM producto WHERE CLAVE = 'T-10'"))

        Abrir(Sub() lista.Button8.PerformClick(), Sub(f)
                                                      ' Matches the description without regard to case.
                                                      DirectCast(f, FiltroProductos).TextBox2.Text = "tornillo"
                                                      DirectCast(f, FiltroProductos).Button1.PerformClick()
                                                  End Sub)
        Assert.Equal(1, lista.ListView1.Items.Count)

        ' Edit: the saved catalog values come back, the price changes.
        lista.ListView1.Items(0).Selected = True
        Dim linea = ""
        ' The edit form shows the saved line in ComboBox3 again, and the price changes from 2.5 to
        ' 3.
        Abrir(Sub() lista.Button2.PerformClick(), Sub(f)
                                                      Dim p = DirectCast(f, Productos)
                                                      linea = p.ComboBox3.Text
                                                      p.NumericUpDown1.Value = 3D
                                                      p.Button1.PerformClick()
                                                  End Sub)
        Assert.Equal("TORNILLOS", linea)
        Assert.Equal(3D, CDec(Valor("SELECT PRECIO1 FROM producto WHERE CLAVE = 'T-10'")))

        ' Picked through the selector an invoice line would use.
        Dim elegido As New objProducto
        ' seleccionar opens the filter first and then the list. A filter with no criteria leaves
        ' the one product, and picking it makes seleccionar return more than 0 and fill elegido.
        Abrir(Sub() Assert.True(New ListaProductos().seleccionar(elegido) > 0), Sub(f)
                                                                                     If TypeOf f Is FiltroProductos Then
                                                                                         DirectCast(f, FiltroProductos).Button1.PerformClick()
                                                                                     Else
                                                                                         DirectCast(f, ListaProductos).ListView1.Items(0).Selected = True
                                                                                         DirectCast(f, ListaProductos).Button5.PerformClick()
                                                                                     End If
                                                                                 End Sub)
        ' PRECIO1 prints as 3.00 because it keeps the two decimals read from the database.
        Assert.Equal("T-10 PZ 3.00", elegido.CLAVE & " " & elegido.U_USO & " " & elegido.PRECIO1)

        lista.ListView1.Items(0).Selected = True
        ' Delete, with the confirmation answered Yes.
        Abrir(Sub() lista.Button3.PerformClick())
        Assert.Equal(0L, Valor("SELECT COUNT(*) FROM producto"))
        lista.Close()
    End Sub

    ''' <summary>
    ''' On one catalog level: add, the same again (refused by the form's own check), rename; returns
    ''' how many rows then have the new name.
    ''' </summary>
    Private Shared Function Nivel(f As Form, alta As String, botonAlta As String, edicion As String, botonEdicion As String, lista As String, tabla As String, nombre As String) As Long
        ' The first add succeeds and the second is refused with "Ya existe". Callers count one
        ' such message per level.
        For i = 1 To 2
            Escribir(f, alta, nombre)
            Clic(f, botonAlta)
        Next
        ' The item is selected and renamed to nombre & "2".
        Elegir(f, lista, nombre)
        Escribir(f, edicion, nombre & "2")
        Clic(f, botonEdicion)
        Elegir(f, lista, nombre & "2")
        ' Editing an item to its own name must be accepted without counting as a duplicate.
        Escribir(f, edicion, nombre & "2") ' its own name again: no "Ya existe"
        Clic(f, botonEdicion)
        Elegir(f, lista, nombre & "2")
        ' 1 means the rename happened and neither the duplicate nor the second edit added a row.
        ' The names are fixed here, so splicing them into the SQL is harmless.
        Return CLng(Valor("SELECT COUNT(*) FROM " & tabla & " WHERE CLAVE = '" & nombre & "2'"))
    End Function

    <Fact>
    Public Sub CatalogosAltaDuplicadoEdicionYBaja()
        BaseDatos.Crear("jr_cat_catalogos")
        ' Single-level catalogs with their tables. Each form opens through Abrir.
        For Each c In {Tuple.Create(Of Action, String)(Sub() Call New catMoneda().cargar(), "moneda"),
                       Tuple.Create(Of Action, String)(Sub() Call New catUnidad().cargar(), "unidad"),
                       Tuple.Create(Of Action, String)(Sub() Call New catMetodo().cargar(), "metododepago"),
                       Tuple.Create(Of Action, String)(Sub() Call New catMarca().cargar(), "marca")}
            ' Set inside the lambda, which Abrir runs on the form's loop before it returns.
            Dim editados As Long
            Dim textos = Abrir(c.Item1, Sub(f)
                                            editados = Nivel(f, "TextBox1", "ActAdd", "TextBox2", "Button1", "ListBox1", c.Item2, "NUEVO")
                                            ' Button2 deletes the selected NUEVO2, with the
                                            ' confirmation answered Yes. Button3 ends the form, or
                                            ' Abrir closes it if it is still open.
                                            Clic(f, "Button2")
                                            Clic(f, "Button3")
                                        End Sub)
            Assert.Equal(1L, editados)
            ' Exactly one duplicate refusal per catalog, each at the start of a line of the box
            ' texts.
            Assert.Equal(1, textos.Split(vbLf).Count(Function(t) t.StartsWith("Ya existe un registro")))
            Assert.Equal(0L, Valor("SELECT COUNT(*) FROM " & c.Item2 & " WHERE CLAVE LIKE 'NUEVO%'"))
        Next

        ' Lines and families: three levels each, children under SIS and under the new level 1.
        For Each c In {Tuple.Create(Of Action, String)(Sub() Call New catLinea().cargar(), "linea"),
                       Tuple.Create(Of Action, String)(Sub() Call New catFamilias().cargar(), "familia")}
            ' Levels 1 and 2 of lines live in sublinea1 and sublinea2, and those of families in
            ' subfamilia1 and subfamilia2.
            Dim sub1 = If(c.Item2 = "linea", "sublinea", "subfamilia")
            Dim editados As New List(Of Long)
            Dim textos = Abrir(c.Item1, Sub(f)
                                            editados.Add(Nivel(f, "TextBox1", "ActAdd", "TextBox2", "Button1", "ListBox1", c.Item2, "N0"))
                                            editados.Add(Nivel(f, "TextBox4", "Button7", "TextBox3", "Button6", "ListBox2", sub1 & "1", "N1"))
                                            ' Level 2 goes under the first line (N02) in ComboBox2 and its level 1 (N12).
                                            Dim padre = CType(f.Controls.Find("ComboBox2", True)(0), ComboBox)
                                            ' Moving to 1 and then back to 0 raises
                                            ' SelectedIndexChanged even if 0 was already chosen.
                                            ' Setting the same index again raises no event.
                                            padre.SelectedIndex = 1
                                            padre.SelectedIndex = 0
                                            editados.Add(Nivel(f, "TextBox6", "Button11", "TextBox5", "Button10", "ListBox3", sub1 & "2", "N2"))
                                            ' Deletes the deepest level first: the level-2 item,
                                            ' then N12 on level 1, then N02 on level 0.
                                            Clic(f, "Button9")
                                            Elegir(f, "ListBox2", "N12")
                                            Clic(f, "Button5")
                                            Elegir(f, "ListBox1", "N02")
                                            Clic(f, "Button2")
                                            Clic(f, "Button3")
                                        End Sub)
            Assert.Equal({1L, 1L, 1L}, editados)
            ' One refusal for each of the three levels.
            Assert.Equal(3, textos.Split(vbLf).Count(Function(t) t.StartsWith("Ya existe un registro")))
            ' The three counts are added in one query. Valor returns the sum as Long.
            Assert.Equal(0L, Valor("SELECT (SELECT COUNT(*) FROM " & c.Item2 & " WHERE CLAVE LIKE 'N%') + (SELECT COUNT(*) FROM " & sub1 & "1) + (SELECT COUNT(*) FROM " & sub1 & "2)"))
        Next

        ' Local taxes: tipo RETENCION or TRASLADO; an edit may keep tipo and nombre and change the rate.
        Dim editado = ""
        Dim msj = Abrir(Sub() Call New catImpuestosLocales().cargar(), Sub(f)
                                                                 Dim c = DirectCast(f, catImpuestosLocales)
                                                                 For i = 1 To 2
                                                                     ' Added twice with the same tipo and nombre, so the
                                                                     ' second add is refused.
                                                                     c.ComboBox1.SelectedIndex = 0 : c.TextBox1.Text = "Cedular" : c.NumericUpDown1.Value = 2D
                                                                     c.ActAdd.PerformClick()
                                                                 Next
                                                                 c.ListView1.Items(0).Selected = True
                                                                 ' Changes only the rate, from 2 to 3, keeping tipo
                                                                 ' and nombre. The result shows the name stored in
                                                                 ' upper case and index 0 saved as RETENCION.
                                                                 c.NumericUpDown2.Value = 3D
                                                                 c.Button1.PerformClick()
                                                                 ' Read while the form is open, before the row is
                                                                 ' deleted.
                                                                 editado = CStr(Valor("SELECT CONCAT_WS(' ', tipo, nombre, tasa) FROM catimplocal"))
                                                                 c.ListView1.Items(0).Selected = True
                                                                 c.Button2.PerformClick()
                                                                 c.Button3.PerformClick()
                                                             End Sub)
        Assert.Equal("RETENCION CEDULAR 3.00", editado)
        Assert.Contains("Ya existe un registro con el mismo tipo y nombre", msj)
        Assert.Equal(0L, Valor("SELECT COUNT(*) FROM catimplocal"))
    End Sub

    <Fact>
    Public Sub ValoresEspecialesSerieDeUnaSucursal()
        BaseDatos.Crear("jr_cat_valores")
        Dim lista = ""
        Abrir(Sub() Call New CFDi_Mantenimiento().ShowDialog(), Sub(f)
                                                         Dim m = DirectCast(f, CFDi_Mantenimiento)
                                                         ' CheckBox2 turns on controlSeries.
                                                         m.CheckBox2.Checked = True
                                                         ' Branch 7 with serie B.
                                                         m.NumericUpDown1.Value = 7 : m.TextBox19.Text = "B"
                                                         ' Button13 adds the pair to ListView1, where the
                                                         ' branch is shown as F followed by two digits.
                                                         m.Button13.PerformClick()
                                                         lista = m.ListView1.Items(0).Text & "=" & m.ListView1.Items(0).SubItems(1).Text
                                                         m.Button7.PerformClick()
                                                     End Sub)
        ' The list shows F07, while the setting is stored under SSF07: Format(7, "00") gives "07".
        Assert.Equal("F07=B", lista)
        ' Read back as the CBB invoice reads the series of its branch.
        Assert.Equal("B", General.obtenervalorsistema("SSF" & Format(7, "00")))
        Assert.Equal("True", General.obtenervalorsistema("controlSeries"))
    End Sub

    <Fact>
    Public Sub MantenimientoDeDocumentos()
        BaseDatos.Crear("jr_cat_documentos")
        ' Folio 1 is unstamped (proceso 2, empty UUID) and folio 2 is stamped (proceso 3), so only
        ' folio 1 may be deleted.
        General.ejecutarSQL("INSERT INTO facturas SET serie = 'A', folio = 1, fecha = NOW(), proceso = 2, UUID = '', R_nombre = 'SIN TIMBRE', R_rfc = 'AAA010101AAA', total = 116, subTotal = 100, I_totalImpuestosTrasladados = 16; " &
                            "INSERT INTO facturas SET serie = 'A', folio = 2, fecha = NOW(), proceso = 3, UUID = 'AD2C0C3A-1B2C-4D5E-8F90-0123456789AB', R_nombre = 'TIMBRADA', R_rfc = 'AAA010101AAA', total = 232, subTotal = 200, I_totalImpuestosTrasladados = 32")
        Dim archivo = Path.Combine(Path.GetTempPath(), "jr_cat_reporte.xls")
        ' File.Delete does not throw when the file is missing, so the first run needs no check.
        File.Delete(archivo)
        Dim cuentas As New List(Of Integer)
        Dim textos = Abrir(Sub() Call New CFDi_Mtto().mostrar(), Sub(f)
                                                          ' Any other modal form here is the save dialog
                                                          ' raised by the export. Its Save button accepts the
                                                          ' FileName set below.
                                                          If TypeOf f IsNot CFDi_Mtto Then
                                                              f.Controls.OfType(Of Button)().First(Function(b) b.Text = "Save").PerformClick()
                                                              Return
                                                          End If
                                                          Dim m = DirectCast(f, CFDi_Mtto)
                                                          ' 2 rows at first. RadioButton2 with Button3 narrows
                                                          ' the list to 1, and RadioButton1 with Button3
                                                          ' restores it before the deletions.
                                                          cuentas.Add(m.ListView1.Items.Count)
                                                          m.RadioButton2.Checked = True : m.Button3.PerformClick()
                                                          cuentas.Add(m.ListView1.Items.Count)
                                                          m.RadioButton1.Checked = True : m.Button3.PerformClick()
                                                          For Each folio In {"2", "1"}
                                                              ' SubItems(2) is the folio column. Folio 2 comes
                                                              ' first: its refusal gives "ya está timbrado", and
                                                              ' folio 1 is then deleted, leaving 1 row.
                                                              m.ListView1.Items.Cast(Of ListViewItem)().First(Function(i) i.SubItems(2).Text = folio).Selected = True
                                                              m.eliminar()
                                                          Next
                                                          cuentas.Add(m.ListView1.Items.Count)
                                                          m.SaveFileDialog1.FileName = archivo
                                                          ' A private handler with no button to click, so it
                                                          ' is called by reflection with null arguments. It
                                                          ' opens the save dialog handled above.
                                                          GetType(CFDi_Mtto).GetMethod("LinkLabel2_LinkClicked", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(m, {Nothing, Nothing})
                                                          m.Button4.PerformClick()
                                                      End Sub)
        ' 2 at first, 1 after the filter, and 1 after the deletions, because the stamped folio is
        ' kept.
        Assert.Equal({2, 1, 1}, cuentas)
        Assert.Contains("ya está timbrado", textos)
        Assert.Equal(1L, Valor("SELECT COUNT(*) FROM facturas WHERE R_nombre = 'TIMBRADA'"))
        ' The export: an .xls workbook that holds the listed row.
        Using s = File.OpenRead(archivo)
            ' NPOI's HSSF reads the legacy .xls format the export writes.
            Dim hoja = New NPOI.HSSF.UserModel.HSSFWorkbook(s).GetSheetAt(0)
            ' Rows and cells may be missing in a sparse sheet, hence the null checks. Cell index 5
            ' is the sixth column, where the receiver's name is expected.
            Assert.Contains(Enumerable.Range(0, hoja.LastRowNum + 1), Function(i) hoja.GetRow(i) IsNot Nothing AndAlso hoja.GetRow(i).GetCell(5) IsNot Nothing AndAlso hoja.GetRow(i).GetCell(5).ToString() = "TIMBRADA")
        End Using
    End Sub

End Class
