''' <summary>
''' Maintains three levels of catalog records (linea, sublinea1 and sublinea2) in a modal form that
''' has an add, edit and delete panel for each level. Child rows point to their parents by CLAVE
''' text, not by Id: sublinea1 rows carry CLAVE_LINEA, and sublinea2 rows carry both CLAVE_LINEA and
''' CLAVE_SUBLINEA1. Renames are copied down into those columns. cargar loads the linea list before
''' showing the form. Choosing the first item in ComboBox1 and ComboBox2 fires their change
''' handlers, which fill the lower panels, and ComboBox2 in turn drives ComboBox3.
''' </summary>
Public Class catLinea
    ''' <summary>
    ''' Shared scratch buffer for SQL text; each method that uses it assigns a fresh statement
    ''' before running it.
    ''' </summary>
    Dim textoSQL As String
    ''' <summary>
    ''' Reloads all linea rows into ListBox1, ComboBox1 and ComboBox2 from one result, so all three
    ''' show the same CLAVE order. It then counts the rows to set Label1 and to enable or disable
    ''' the edit and delete buttons.
    ''' </summary>
    Private Sub refreshitems()
        ' Any failure jumps to ErrorHandler, which reports it through errorLocal and then disposes
        ' the table if it was created.
        On Error GoTo ErrorHandler

        textoSQL = "SELECT * FROM linea ORDER BY CLAVE "

        'Limpiamos la lista
        ListBox1.Items.Clear()

        ' The edit box is emptied because the previous selection no longer exists once the list is
        ' rebuilt.
        Me.TextBox2.Text = "" 'Limpiamos el cuadro de texto

        Dim tabla As DataTable
        Dim registro As DataRow
        Dim contador As Integer
        'Creamos una nueva tabla
        tabla = crearTablaDatos(textoSQL)
        contador = 0
        ' Clearing both combos drops their selection, so the later SelectedIndex = 0 is a real
        ' change and fires the handlers that fill the sublinea panels.
        Me.ComboBox1.Items.Clear() 'Limpiamos el combo
        Me.ComboBox2.Items.Clear() 'Limpiamos el combo
        For Each registro In tabla.Rows

            ' The display text is CLAVE, the value the child tables store as their parent key; the
            ' Id travels in the item so updates and deletes can target the row by key.
            ListBox1.Items.Add(New ListItemData(registro.Item("CLAVE").ToString, registro.Item("Id")))
            ComboBox1.Items.Add(New ListItemData(registro.Item("CLAVE").ToString, registro.Item("iD"))) 'agregamos al combo
            ComboBox2.Items.Add(New ListItemData(registro.Item("CLAVE").ToString, registro.Item("iD"))) 'agregamos al combo
            contador += 1
        Next

        Me.Label1.Text = contador.ToString & " Registros encontrados"
        If contador = 0 Then 'Si no hay registros, no permitimos editar ni eliminar
            ' With zero rows the combos get no selection, so neither sublinea handler runs from
            ' here.
            Me.Button1.Enabled = False
            Me.Button2.Enabled = False
        Else
            Me.Button1.Enabled = True
            Me.Button2.Enabled = True
            ' Selecting the first linea raises ComboBox1_SelectedIndexChanged and
            ' ComboBox2_SelectedIndexChanged, which run refreshItems2 and refreshcombo3. Without
            ' these two lines the lower panels would not be reloaded after a linea change.
            Me.ComboBox1.SelectedIndex = 0
            Me.ComboBox2.SelectedIndex = 0
        End If

        ' The table is only needed to fill the controls, so it is released as soon as the loop
        ' ends.
        tabla.Dispose()
        tabla = Nothing
        Exit Sub
' The message is shown before cleanup; tabla may still be Nothing if crearTablaDatos itself
' failed, hence the check.
ErrorHandler:
        errorLocal("Se generó un error en la búsqueda de registros.", Err.GetException)
        On Error Resume Next
        If tabla IsNot Nothing Then
            tabla.Dispose()
            tabla = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Lists the sublinea1 rows whose CLAVE_LINEA equals the linea text selected in ComboBox1, and
    ''' enables Button6 and Button5 only when at least one row is found. It reads
    ''' ComboBox1.SelectedItem, so it relies on that combo having a selection; it is reached from
    ''' the combo's change handler and after each sublinea1 add, edit or delete.
    ''' </summary>
    Private Sub refreshItems2()
        On Error GoTo ErrorHandler

        ' The parent is matched by name: if the chosen linea's CLAVE is L, the filter becomes
        ' CLAVE_LINEA equal to the literal textoDB builds from L.
        textoSQL = "SELECT * FROM sublinea1 WHERE CLAVE_LINEA = " & textoDB(ComboBox1.SelectedItem.ToString) & " ORDER BY CLAVE "

        'Limpiamos la lista
        ListBox2.Items.Clear()

        Me.TextBox3.Text = "" 'Limpiamos el cuadro de texto

        Dim tabla As DataTable
        Dim registro As DataRow
        Dim contador As Integer
        'Creamos una nueva tabla
        tabla = crearTablaDatos(textoSQL)
        contador = 0

        For Each registro In tabla.Rows
            ListBox2.Items.Add(New ListItemData(registro.Item("CLAVE").ToString, registro.Item("Id")))
            contador += 1
        Next

        ' Label7 counts only the sublinea1 rows of the chosen linea, not the whole table.
        Me.Label7.Text = contador.ToString & " Registros encontrados"
        If contador = 0 Then 'Si no hay registros, no permitimos editar ni eliminar
            Me.Button6.Enabled = False
            Me.Button5.Enabled = False
        Else
            Me.Button6.Enabled = True
            Me.Button5.Enabled = True
        End If

        tabla.Dispose()
        tabla = Nothing
        Exit Sub
ErrorHandler:
        errorLocal("Se generó un error en la búsqueda de registros.", Err.GetException)
        On Error Resume Next
        If tabla IsNot Nothing Then
            tabla.Dispose()
            tabla = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Fills ComboBox3 with the sublinea1 rows under the linea chosen in ComboBox2. This is the
    ''' middle step of the sublinea2 panel's two-combo selection; ComboBox3's change handler then
    ''' loads the sublinea2 list.
    ''' </summary>
    Private Sub refreshcombo3()
        'refrescar la lista de combo3
        On Error GoTo ErrorHandler
        textoSQL = "SELECT * FROM sublinea1 WHERE CLAVE_LINEA = " & textoDB(ComboBox2.SelectedItem.ToString) & " ORDER BY CLAVE "

        'Creamos una nueva tabla
        Dim tabla As DataTable
        Dim registro As DataRow
        Dim contador As Integer
        tabla = crearTablaDatos(textoSQL)
        contador = 0
        Me.ComboBox3.Items.Clear() 'Limpiamos el combo

        For Each registro In tabla.Rows
            ComboBox3.Items.Add(New ListItemData(registro.Item("CLAVE").ToString, registro.Item("iD"))) 'agregamos al combo
            contador += 1
        Next

        ' With no sublinea1 rows, ComboBox3 gets no selection and refreshitems3 will not run. So
        ' the sublinea2 list and edit box are cleared here and the add, edit and delete buttons
        ' disabled; otherwise they would keep showing the previous parent's rows.
        If contador = 0 Then
            Button9.Enabled = False
            Button10.Enabled = False
            button11.enabled = false
            ListBox3.Items.Clear()
            Textbox5.text = ""
        Else
            Button9.Enabled = True
            Button10.Enabled = True
            Button11.enabled = true
            ' Selecting the first sublinea1 raises ComboBox3_SelectedIndexChanged, which loads the
            ' matching sublinea2 rows.
            Me.ComboBox3.SelectedIndex = 0
        End If

        tabla.Dispose()
        tabla = Nothing
        Exit Sub
ErrorHandler:
        errorLocal("Se generó un error en la búsqueda de registros.", Err.GetException)
        On Error Resume Next
        If tabla IsNot Nothing Then
            tabla.Dispose()
            tabla = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Lists the sublinea2 rows that match both the linea in ComboBox2 and the sublinea1 in
    ''' ComboBox3. Both filters are needed because sublinea1 names are only kept unique within one
    ''' linea, so the same sublinea1 name can appear under two lineas.
    ''' </summary>
    Private Sub refreshitems3()
        On Error GoTo ErrorHandler

        ' Both parent names come from the combos' item text, the same CLAVE strings stored in the
        ' child columns.
        textoSQL = "SELECT * FROM sublinea2 WHERE CLAVE_LINEA = " & textoDB(ComboBox2.SelectedItem.ToString) &
        " AND CLAVE_SUBLINEA1 = " & textoDB(ComboBox3.SelectedItem.ToString) &
        " ORDER BY CLAVE "

        'Limpiamos la lista
        ListBox3.Items.Clear()
        Me.TextBox5.Text = "" 'Limpiamos el cuadro de texto

        Dim tabla As DataTable
        Dim registro As DataRow
        Dim contador As Integer
        'Creamos una nueva tabla
        tabla = crearTablaDatos(textoSQL)
        contador = 0

        For Each registro In tabla.Rows
            ListBox3.Items.Add(New ListItemData(registro.Item("CLAVE").ToString, registro.Item("Id")))
            contador += 1
        Next
        Me.Label8.Text = contador.ToString & " Registros encontrados"
        ' Button11 (add) is left as refreshcombo3 set it, since adding needs only a chosen
        ' sublinea1, not existing sublinea2 rows.
        If contador = 0 Then 'Si no hay registros, no permitimos editar ni eliminar
            Me.Button9.Enabled = False
            Me.Button10.Enabled = False
        Else
            Me.Button9.Enabled = True
            Me.Button10.Enabled = True

        End If
        tabla.Dispose()
        tabla = Nothing
        Exit Sub
ErrorHandler:
        errorLocal("Se generó un error en la búsqueda de registros.", Err.GetException)
        On Error Resume Next
        If tabla IsNot Nothing Then
            tabla.Dispose()
            tabla = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Entry point for the form: the list is filled before ShowDialog, because ShowDialog blocks
    ''' until the form closes.
    ''' </summary>
    Public Sub cargar()
        Call refreshitems() 'Refrescamos la lista

        Me.ShowDialog()
    End Sub
    ''' <summary>
    ''' Each panel has its own close button (Button3, Button4, Button8), and each one closes the
    ''' whole form.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Deletes the selected linea by Id after a Yes/No confirmation. The count check runs before
    ''' the selection check, so with a single linea the delete is refused outright. With two or more
    ''' and nothing selected, it returns without a message.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        On Error GoTo ErrorHandler
        'Verificar que haya algo seleccionado
        If ListBox1.Items.Count < 2 Then
            MsgBox("No es posible eliminar el último elemento de la lista, el sistema debe tener al menos uno.", MsgBoxStyle.Information, nombrePrograma)
            Exit Sub
        End If
        If ListBox1.SelectedIndex = -1 Then
            Exit Sub
        End If

        ' The item's ItemData supplies the Id for the DELETE. Afterwards refreshitems rebuilds all
        ' three linea controls and reselects the first linea in each combo.
        Dim item As ListItemData
        item = ListBox1.SelectedItem

        Dim res As MsgBoxResult
        res = MsgBox("¿Realmente quiere eliminar el registro " & Me.ListBox1.SelectedItem.ToString & "? ", MsgBoxStyle.Question + MsgBoxStyle.YesNo, nombrePrograma)
        If res <> vbYes Then Exit Sub

        'Eliminar el registro seleccionado
        ejecutarSQL("DELETE FROM linea WHERE Id = " & item.ItemData.ToString)
        MsgBox("Registro eliminado.", MsgBoxStyle.Information, nombrePrograma)
        'Actualizamos la lista
        refreshitems()
        Exit Sub
ErrorHandler:
        errorLocal("Error al eliminar el registro.", Err.GetException)
    End Sub

    ''' <summary>
    ''' The Click and SelectedIndexChanged handlers both copy the chosen name into TextBox2, where
    ''' Button1 takes it as the new name.
    ''' </summary>
    Private Sub ListBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox1.Click
        'Copiar el texto del elemento seleccionado al cuadro de texto
        If ListBox1.SelectedIndex > -1 Then
            Me.TextBox2.Text = ListBox1.Items(ListBox1.SelectedIndex).ToString
        End If
    End Sub

    ''' <summary>
    ''' Adds a linea from TextBox1. The duplicate test compares both sides in upper case, and the
    ''' stored CLAVE is upper-cased too, so typing abc when ABC exists is refused.
    ''' </summary>
    Private Sub ActAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ActAdd.Click
        On Error GoTo ErrorHandler
        If Trim(Me.TextBox1.Text) = "" Then
            MsgBox("Debe escribir el nombre en el cuadro de texto arriba del botón Agregar.", MsgBoxStyle.Exclamation, nombrePrograma)
            Me.TextBox1.Focus()
            Exit Sub
        End If
        'Verificamos que no exista otro con el mismo nombre
        textoSQL = "SELECT * FROM linea WHERE " & _
            "UCASE(CLAVE) = " & textoDB(Trim(Me.TextBox1.Text)).ToUpper

        ' ToUpper is applied to the whole literal returned by textoDB, which lines it up with
        ' UCASE(CLAVE) on the database side. Any result other than Nothing is taken to mean a
        ' matching row already exists.
        Dim row As Object
        row = ejecutarSQLregresar(textoSQL)

        If Not row Is Nothing Then
            MsgBox("Ya existe un registro con el mismo nombre, no es posible registrar uno nuevo", MsgBoxStyle.Exclamation, nombrePrograma)
            Me.TextBox1.Focus()
            Exit Sub
        End If

        'Prepara consulta para registrar un nuevo registro
        textoSQL = "INSERT INTO linea SET "

        ' Trim wraps the upper-cased text, so leading and trailing spaces are not stored.
        textoSQL = textoSQL & "CLAVE = " & textoDB(Trim(Me.TextBox1.Text.ToUpper)) & ";"


        'agrega registro a la base de datos
        ejecutarSQL(textoSQL)

        'limpia el cuadro de texto
        Me.TextBox1.Text = ""
        Me.TextBox1.Focus() 'Coloca el focus del teclado en el cuadro de texto

        'efectua un refresh de los datos
        MsgBox("Hecho.", MsgBoxStyle.Information, nombrePrograma)
        ' refreshitems reloads the list and reselects the first linea in both combos, which
        ' reloads the sublinea panels as well.
        Call refreshitems()
        Exit Sub
ErrorHandler:
        errorLocal("Se generó un error al tratar de ingresar el registro, revise la información y que la base de datos esté disponible.", Err.GetException)
    End Sub

    ''' <summary>
    ''' Renames the selected linea by Id, then copies the new name into the CLAVE_LINEA column of
    ''' both child tables so their rows stay attached by text.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        On Error GoTo ErrorHandler
        'verifica que haya algo seleccionado
        If ListBox1.SelectedIndex = -1 Then
            MsgBox("Debe seleccionar un registro de la lista para editarlo..", MsgBoxStyle.Exclamation, nombrePrograma)
            Exit Sub
        End If

        Dim item As ListItemData
        item = ListBox1.SelectedItem

        If Trim(Me.TextBox2.Text) = "" Then
            MsgBox("Debe escribir el nombre en el cuadro de texto arriba del botón Editar.", MsgBoxStyle.Exclamation, nombrePrograma)
            Me.TextBox2.Focus()
            Exit Sub
        End If
        'Verificamos que no exista otro con el mismo nombre
        textoSQL = "SELECT * FROM linea WHERE " & _
            "UCASE(CLAVE) = " & textoDB(Trim(Me.TextBox2.Text)).ToUpper & " AND Id <> " & item.ItemData

        ' The selected record is excluded from this check. Saving its current name, or a
        ' change in case only, is allowed.
        Dim row As Object
        row = ejecutarSQLregresar(textoSQL)

        If Not row Is Nothing Then
            MsgBox("Ya existe un registro con el mismo nombre, no es posible registrar uno nuevo", MsgBoxStyle.Exclamation, nombrePrograma)
            Me.TextBox2.Focus()
            Exit Sub
        End If

        'Prepara consulta para editar el registro
        textoSQL = "UPDATE linea SET "

        ' Unlike add, the edited name is trimmed but kept in the case typed; for example, renaming
        ' ABC to Abc stores Abc.
        textoSQL = textoSQL & "CLAVE = " & textoDB(Trim(Me.TextBox2.Text)) & " WHERE Id = " & item.ItemData & ";"


        'Edita la base de datos
        ejecutarSQL(textoSQL)
        ' item.ToString still holds the old name, because the list is refreshed only afterwards;
        ' these updates therefore have to come before refreshitems. For example, renaming A to B
        ' changes every sublinea1 and sublinea2 row with CLAVE_LINEA A to B.
        ejecutarSQL("UPDATE sublinea1 SET CLAVE_LINEA = " & textoDB(Trim(Me.TextBox2.Text)) & " WHERE CLAVE_LINEA = " & textoDB(item.ToString) & ";")
        ejecutarSQL("UPDATE sublinea2 SET CLAVE_LINEA = " & textoDB(Trim(Me.TextBox2.Text)) & " WHERE CLAVE_LINEA = " & textoDB(item.ToString) & ";")
        'Reporta edición exitosa.
        MsgBox("Hecho.", MsgBoxStyle.Information, nombrePrograma)
        Me.TextBox2.Text = ""

        'efectua un refresh de los datos	
        Call refreshitems()
        Exit Sub
ErrorHandler:
        errorLocal("Se generó un error al tratar de editar el registro, revise la información y que la base de datos esté disponible.", Err.GetException)
    End Sub

    ''' <summary>
    ''' Enter only moves focus to the matching button; the action runs when that button is then
    ''' pressed, for example by a second Enter.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        If e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Enter) Then
            Me.ActAdd.Focus()
        End If
    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        If e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Enter) Then
            Me.Button1.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Changing the chosen linea in the sublinea1 panel reloads that panel's list.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        refreshItems2()
    End Sub

    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged
        If ListBox1.SelectedIndex > -1 Then
            Me.TextBox2.Text = ListBox1.Items(ListBox1.SelectedIndex).ToString
        End If
    End Sub
    ''' <summary>
    ''' Adds a sublinea1 under the linea chosen in ComboBox1. Duplicates are checked only within
    ''' that linea and ignoring case, and the new CLAVE is stored trimmed and in upper case.
    ''' </summary>
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        On Error GoTo ErrorHandler

        If Trim(Me.TextBox4.Text) = "" Then
            MsgBox("Debe escribir el nombre en el cuadro de texto arriba del botón Agregar.", MsgBoxStyle.Exclamation, nombrePrograma)
            Me.TextBox4.Focus()
            Exit Sub
        End If

        'Verificamos que no exista otro con el mismo nombre
        textoSQL = "SELECT * FROM sublinea1 WHERE CLAVE_LINEA = " & textoDB(ComboBox1.SelectedItem.ToString) & " AND " &
            "UCASE(CLAVE) = " & textoDB(Trim(Me.TextBox4.Text.ToUpper))

        Dim row As Object
        row = ejecutarSQLregresar(textoSQL)

        If Not row Is Nothing Then
            MsgBox("Ya existe un registro con el mismo nombre, no es posible registrar uno nuevo", MsgBoxStyle.Exclamation, nombrePrograma)
            Me.TextBox4.Focus()
            Exit Sub
        End If

        'Prepara consulta para registrar un nuevo registro
        textoSQL = "INSERT INTO sublinea1 SET "

        ' CLAVE_LINEA stores the parent's CLAVE text from ComboBox1, the same value refreshItems2
        ' filters on.
        textoSQL = textoSQL & "CLAVE = " & textoDB(Trim(Me.TextBox4.Text.ToUpper)) & ", CLAVE_LINEA = " & textoDB(ComboBox1.SelectedItem.ToString) & ";"


        'agrega registro a la base de datos
        ejecutarSQL(textoSQL)

        'limpia el cuadro de texto
        Me.TextBox4.Text = ""
        Me.TextBox4.Focus() 'Coloca el focus del teclado en el cuadro de texto

        'efectua un refresh de los datos
        MsgBox("Hecho.", MsgBoxStyle.Information, nombrePrograma)
        Call refreshItems2()
        Exit Sub
ErrorHandler:
        errorLocal("Se generó un error al tratar de ingresar el registro, revise la información y que la base de datos esté disponible.", Err.GetException)
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Me.Close()
    End Sub

    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        Me.Close()
    End Sub

    Private Sub ListBox2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox2.Click
        'Copiar el texto del elemento seleccionado al cuadro de texto
        If ListBox2.SelectedIndex > -1 Then
            Me.TextBox3.Text = ListBox2.Items(ListBox2.SelectedIndex).ToString
        End If
    End Sub

    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        If e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Enter) Then
            Me.Button7.Focus()
        End If
    End Sub

    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        If e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Enter) Then
            Me.Button6.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Deletes the selected sublinea1 by Id after confirmation. Unlike the linea panel there is no
    ''' minimum count, so the last sublinea1 of a linea can be removed.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click

        On Error GoTo ErrorHandler

        If ListBox2.SelectedIndex = -1 Then
            Exit Sub
        End If

        Dim item As ListItemData
        item = ListBox2.SelectedItem

        Dim res As MsgBoxResult
        res = MsgBox("¿Realmente quiere eliminar el registro " & Me.ListBox2.SelectedItem.ToString & "? ", MsgBoxStyle.Question + MsgBoxStyle.YesNo, nombrePrograma)
        If res <> vbYes Then Exit Sub

        'Eliminar el registro seleccionado
        ejecutarSQL("DELETE FROM sublinea1 WHERE Id = " & item.ItemData.ToString)
        MsgBox("Registro eliminado.", MsgBoxStyle.Information, nombrePrograma)
        'Actualizamos la lista
        refreshItems2()
        Exit Sub
ErrorHandler:
        errorLocal("Error al eliminar el registro.", Err.GetException)
    End Sub

    ''' <summary>
    ''' Renames the selected sublinea1, checking for duplicates only under the linea chosen in
    ''' ComboBox1.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click

        On Error GoTo ErrorHandler
        'verifica que haya algo seleccionado
        If ListBox2.SelectedIndex = -1 Then
            MsgBox("Debe seleccionar un registro de la lista para editarlo..", MsgBoxStyle.Exclamation, nombrePrograma)
            Exit Sub
        End If

        Dim item As ListItemData
        item = ListBox2.SelectedItem

        If Trim(Me.TextBox3.Text) = "" Then
            MsgBox("Debe escribir el nombre en el cuadro de texto arriba del botón Editar.", MsgBoxStyle.Exclamation, nombrePrograma)
            Me.TextBox3.Focus()
            Exit Sub
        End If

        'Verificamos que no exista otro con el mismo nombre
        textoSQL = "SELECT * FROM sublinea1 WHERE CLAVE_LINEA = " & textoDB(ComboBox1.SelectedItem.ToString) & " AND " &
            "UCASE(CLAVE) = " & textoDB(Trim(Me.TextBox3.Text.ToUpper)) & " AND Id <> " & item.ItemData

        ' As with lines, the record being edited is excluded, so an unchanged name is allowed.
        Dim row As Object
        row = ejecutarSQLregresar(textoSQL)

        If Not row Is Nothing Then
            MsgBox("Ya existe un registro con el mismo nombre, no es posible registrar uno nuevo", MsgBoxStyle.Exclamation, nombrePrograma)
            Me.TextBox3.Focus()
            Exit Sub
        End If

        'Prepara consulta para editar el registro
        textoSQL = "UPDATE sublinea1 SET "

        ' sublinea2 rows that hold the old name in CLAVE_SUBLINEA1 are updated to the new name too.
        textoSQL = textoSQL & "CLAVE = " & textoDB(Trim(Me.TextBox3.Text)) & " WHERE Id = " & item.ItemData & ";"


        'Edita la base de datos
        ejecutarSQL(textoSQL)
        ' For example, renaming X to Y under linea L updates sublinea2 rows that have CLAVE_LINEA
        ' L and CLAVE_SUBLINEA1 X. Rows under another linea that also use the name X are left
        ' alone, because sublinea1 names are only unique per linea.
        ejecutarSQL("UPDATE sublinea2 SET CLAVE_SUBLINEA1 = " & textoDB(Trim(Me.TextBox3.Text)) & " WHERE CLAVE_LINEA = " & textoDB(ComboBox1.SelectedItem.ToString) & " AND CLAVE_SUBLINEA1 = " & textoDB(item.ToString) & ";")
        'Reporta edición exitosa.
        MsgBox("Hecho.", MsgBoxStyle.Information, nombrePrograma)
        Me.TextBox3.Text = ""

        'efectua un refresh de los datos	
        Call refreshItems2()
        Exit Sub
ErrorHandler:
        errorLocal("Se generó un error al tratar de editar el registro, revise la información y que la base de datos esté disponible.", Err.GetException)
    End Sub

    ''' <summary>
    ''' Enter in the sublinea2 add box moves focus to Button11.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            Me.Button11.Focus()
        End If
    End Sub

    ''' <summary>
    ''' ComboBox2 picks the linea for the sublinea2 panel; changing it rebuilds ComboBox3, which in
    ''' turn reloads the sublinea2 list.
    ''' </summary>
    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged
        refreshcombo3()
    End Sub

    ''' <summary>
    ''' Each new sublinea1 choice reloads the sublinea2 list and clears its edit box.
    ''' </summary>
    Private Sub ComboBox3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox3.SelectedIndexChanged
        refreshitems3()
    End Sub

    ''' <summary>
    ''' Adds a sublinea2 under the pair chosen in ComboBox2 and ComboBox3, checking duplicates
    ''' within that pair only and ignoring case. refreshcombo3 disables this button when the chosen
    ''' linea has no sublinea1.
    ''' </summary>
    Private Sub Button11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button11.Click
        On Error GoTo ErrorHandler
        If Trim(Me.TextBox6.Text) = "" Then
            MsgBox("Debe escribir el nombre en el cuadro de texto arriba del botón Agregar.", MsgBoxStyle.Exclamation, nombrePrograma)
            Me.TextBox6.Focus()
            Exit Sub
        End If

        'Verificamos que no exista otro con el mismo nombre
        textoSQL = "SELECT * FROM sublinea2 WHERE CLAVE_LINEA = " & textoDB(ComboBox2.SelectedItem.ToString) &
            " AND CLAVE_SUBLINEA1 = " & textoDB(ComboBox3.SelectedItem.ToString) &
            " AND UCASE(CLAVE) = " & textoDB(Trim(Me.TextBox6.Text.ToUpper))

        Dim row As Object
        row = ejecutarSQLregresar(textoSQL)

        If Not row Is Nothing Then
            MsgBox("Ya existe un registro con el mismo nombre, no es posible registrar uno nuevo", MsgBoxStyle.Exclamation, nombrePrograma)
            Me.TextBox6.Focus()
            Exit Sub
        End If

        'Prepara consulta para registrar un nuevo registro
        textoSQL = "INSERT INTO sublinea2 SET "

        ' Both parent names are stored on the new row, since refreshitems3 filters on the pair.
        textoSQL = textoSQL & "CLAVE = " & textoDB(Trim(Me.TextBox6.Text.ToUpper)) & ", CLAVE_LINEA = " & textoDB(ComboBox2.SelectedItem.ToString) &
            ", CLAVE_SUBLINEA1 = " & textoDB(ComboBox3.SelectedItem.ToString) & ";"


        'agrega registro a la base de datos
        ejecutarSQL(textoSQL)

        'limpia el cuadro de texto
        Me.TextBox6.Text = ""
        Me.TextBox6.Focus() 'Coloca el focus del teclado en el cuadro de texto

        'efectua un refresh de los datos
        MsgBox("Hecho.", MsgBoxStyle.Information, nombrePrograma)
        Call refreshitems3()
        Exit Sub
ErrorHandler:
        errorLocal("Se generó un error al tratar de ingresar el registro, revise la información y que la base de datos esté disponible.", Err.GetException)
    End Sub

    ''' <summary>
    ''' Renames the selected sublinea2, excluding its own Id from the duplicate check so an
    ''' unchanged name passes. No other table is updated by this rename.
    ''' </summary>
    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click

        On Error GoTo ErrorHandler
        'verifica que haya algo seleccionado
        If ListBox3.SelectedIndex = -1 Then
            MsgBox("Debe seleccionar un registro de la lista para editarlo..", MsgBoxStyle.Exclamation, nombrePrograma)
            Exit Sub
        End If

        Dim item As ListItemData
        item = ListBox3.SelectedItem

        If Trim(Me.TextBox5.Text) = "" Then
            MsgBox("Debe escribir el nombre en el cuadro de texto arriba del botón Editar.", MsgBoxStyle.Exclamation, nombrePrograma)
            Me.TextBox5.Focus()
            Exit Sub
        End If
        'Verificamos que no exista otro con el mismo nombre
        textoSQL = "SELECT * FROM sublinea2 WHERE CLAVE_LINEA = " & textoDB(ComboBox2.SelectedItem.ToString) &
            " AND CLAVE_SUBLINEA1 = " & textoDB(ComboBox3.SelectedItem.ToString) &
            " AND UCASE(CLAVE) = " & textoDB(Trim(Me.TextBox5.Text.ToUpper)) & " AND Id <> " & item.ItemData

        Dim row As Object
        row = ejecutarSQLregresar(textoSQL)

        If Not row Is Nothing Then
            MsgBox("Ya existe un registro con el mismo nombre, no es posible registrar uno nuevo", MsgBoxStyle.Exclamation, nombrePrograma)
            Me.TextBox5.Focus()
            Exit Sub
        End If

        'Prepara consulta para editar el registro
        textoSQL = "UPDATE sublinea2 SET "

        ' As with the other edits, the name is trimmed but not upper-cased.
        textoSQL = textoSQL & "CLAVE = " & textoDB(Trim(Me.TextBox5.Text)) & " WHERE Id = " & item.ItemData & ";"


        'Edita la base de datos
        ejecutarSQL(textoSQL)
        'Reporta edición exitosa.
        MsgBox("Hecho.", MsgBoxStyle.Information, nombrePrograma)
        Me.TextBox5.Text = ""

        'efectua un refresh de los datos	
        Call refreshitems3()
        Exit Sub
ErrorHandler:
        errorLocal("Se generó un error al tratar de editar el registro, revise la información y que la base de datos esté disponible.", Err.GetException)
    End Sub

    ''' <summary>
    ''' Keeps TextBox3 in step with the selection, including keyboard moves that do not raise Click.
    ''' </summary>
    Private Sub ListBox2_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox2.SelectedIndexChanged
        'Copiar el texto del elemento seleccionado al cuadro de texto
        If ListBox2.SelectedIndex > -1 Then
            Me.TextBox3.Text = ListBox2.Items(ListBox2.SelectedIndex).ToString
        End If
    End Sub

    ''' <summary>
    ''' The Click and SelectedIndexChanged handlers both copy the chosen sublinea2 name into
    ''' TextBox5 for Button10.
    ''' </summary>
    Private Sub ListBox3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox3.Click
        'Copiar el texto del elemento seleccionado al cuadro de texto
        If ListBox3.SelectedIndex > -1 Then
            Me.TextBox5.Text = ListBox3.Items(ListBox3.SelectedIndex).ToString
        End If
    End Sub

    Private Sub ListBox3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox3.SelectedIndexChanged
        'Copiar el texto del elemento seleccionado al cuadro de texto
        If ListBox3.SelectedIndex > -1 Then
            Me.TextBox5.Text = ListBox3.Items(ListBox3.SelectedIndex).ToString
        End If
    End Sub

    ''' <summary>
    ''' Deletes the selected sublinea2 by Id after confirmation, then reloads the list for the same
    ''' ComboBox2 and ComboBox3 choice.
    ''' </summary>
    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click

        On Error GoTo ErrorHandler

        If ListBox3.SelectedIndex = -1 Then
            Exit Sub
        End If

        Dim item As ListItemData
        item = ListBox3.SelectedItem

        Dim res As MsgBoxResult
        res = MsgBox("¿Realmente quiere eliminar el registro " & Me.ListBox3.SelectedItem.ToString & "? ", MsgBoxStyle.Question + MsgBoxStyle.YesNo, nombrePrograma)
        If res <> vbYes Then Exit Sub

        'Eliminar el registro seleccionado
        ejecutarSQL("DELETE FROM sublinea2 WHERE Id = " & item.ItemData.ToString)
        MsgBox("Registro eliminado.", MsgBoxStyle.Information, nombrePrograma)
        'Actualizamos la lista
        refreshitems3()
        Exit Sub
ErrorHandler:
        errorLocal("Error al eliminar el registro.", Err.GetException)
    End Sub

    ''' <summary>
    ''' Enter in the sublinea2 edit box moves focus to Button10.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            Me.Button10.Focus()
        End If
    End Sub
End Class
