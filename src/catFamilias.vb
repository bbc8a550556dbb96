' Keeps a three-level family catalogue in the database through one modal dialog, which cargar
' fills before showing. Selection changes cascade. refreshitems fills ListBox1 and both family
' combos, then selects their first entry, which triggers refreshItems2 for ComboBox1 and
' refreshcombo3 for ComboBox2. refreshcombo3 in turn selects the first level-1 entry, which
' triggers refreshitems3. Each add, edit or delete handler builds SQL text around textoDB, runs it
' through ejecutarSQL, and calls the refresh for its own level, so lists, counters and button
' states are rebuilt from the database. Each add and edit first rejects a name that an
' ejecutarSQLregresar lookup finds among its siblings, compared in upper case.
Option Strict Off
Option Explicit On

''' <summary>
''' Catalogue form with three tabs: families, level-1 sub-families filtered by ComboBox1, and
''' level-2 sub-families filtered by ComboBox2 and ComboBox3. Sub-family rows point to their parents
''' by CLAVE text, not by Id, so renaming a parent also updates the child rows that carry its text,
''' while a delete changes only the row in its own table.
''' </summary>
Public Class catFamilias
    ''' <summary>
    ''' Holds the SQL text of the refresh method currently running. refreshItems2 calls
    ''' refreshcombo3, which overwrites it, so each method uses it right after building it and never
    ''' after calling another refresh.
    ''' </summary>
    Dim textoSQL As String

    ''' <summary>
    ''' Reloads every family, ordered by CLAVE, into ListBox1, ComboBox1 and ComboBox2 as identical
    ''' items. It then updates the counter and the edit and delete buttons, and empties the edit
    ''' box.
    ''' </summary>
    Private Sub refreshitems()
        On Error GoTo errorproc

        textoSQL = "SELECT * FROM familia ORDER BY CLAVE "
        ListBox1.Items.Clear()
        TextBox2.Text = ""
        ' If the query fails, execution jumps to errorproc with tblDatos still Nothing, which is
        ' why the cleanup there tests it before disposing.
        Dim tblDatos As DataTable = crearTablaDatos(textoSQL)
        Dim renglon As DataRow
        Dim conta As Integer = 0

        'combos
        ComboBox1.Items.Clear()
        ComboBox2.Items.Clear()

        For Each renglon In tblDatos.Rows
            ' Each item carries the CLAVE text shown in the list and the row Id. Deletes and edits
            ' use the Id, while the child tables are matched through the item's text.
            ListBox1.Items.Add(New ListItemData(renglon.Item("CLAVE").ToString, renglon.Item("Id")))

            'combos
            ComboBox1.Items.Add(New ListItemData(renglon.Item("CLAVE").ToString, renglon.Item("iD")))
            ComboBox2.Items.Add(New ListItemData(renglon.Item("CLAVE").ToString, renglon.Item("iD")))
            conta = conta + 1
        Next

        Label1.Text = conta.ToString + " Registros encontrados"

        ' With no families, edit and delete are disabled and the combos are left with no
        ' selection, so the lower tabs are not reloaded from here.
        If conta = 0 Then
            Button1.Enabled = False
            Button2.Enabled = False
        Else
            Button1.Enabled = True
            Button2.Enabled = True

            'cargar combos
            ComboBox1.SelectedIndex = 0
            ComboBox2.SelectedIndex = 0
        End If

        tblDatos.Dispose()
        tblDatos = Nothing

        Exit Sub
errorproc:
        errorLocal("Se generó un error en la búsqueda de registros.", Err.GetException)
        ' Resume Next keeps a second failure during cleanup from re-entering the handler.
        On Error Resume Next
        If tblDatos IsNot Nothing Then tblDatos.Dispose()
        tblDatos = Nothing
    End Sub

    ''' <summary>
    ''' Lists the level-1 sub-families whose CLAVE_FAMILIA equals the text of ComboBox1's selection.
    ''' It expects that combo to have a selection, because SelectedItem.ToString is evaluated while
    ''' building the query and a missing selection ends in errorproc.
    ''' </summary>
    Private Sub refreshItems2()
        On Error GoTo errorproc

        textoSQL = "SELECT * FROM subfamilia1 WHERE CLAVE_FAMILIA = " + textoDB(ComboBox1.SelectedItem.ToString) + " ORDER BY CLAVE "
        ListBox2.Items.Clear()
        TextBox3.Text = ""

        Dim tblDatos As DataTable = crearTablaDatos(textoSQL)
        Dim renglon As DataRow
        Dim conta As Integer = 0
        For Each renglon In tblDatos.Rows
            ListBox2.Items.Add(New ListItemData(renglon.Item("CLAVE").ToString, renglon.Item("Id")))
            conta = conta + 1
        Next

        Label7.Text = conta.ToString + " Registros encontrados"

        If conta = 0 Then
            Button6.Enabled = False
            Button5.Enabled = False
        Else
            Button6.Enabled = True
            Button5.Enabled = True
        End If

        tblDatos.Dispose()
        tblDatos = Nothing

        ' ComboBox3 on tab 3 lists the same subfamilia1 table, so it is rebuilt after any level-1
        ' change. It follows ComboBox2's family, not ComboBox1's.
        refreshcombo3()

        Exit Sub
errorproc:
        errorLocal("Se generó un error en la búsqueda de registros.", Err.GetException)
        On Error Resume Next
        If tblDatos IsNot Nothing Then tblDatos.Dispose()
        tblDatos = Nothing
    End Sub

    ''' <summary>
    ''' Fills ComboBox3 with the level-1 sub-families of ComboBox2's family. Selecting its first
    ''' entry triggers refreshitems3. When there is nothing to select, no event fires, so the tab-3
    ''' list, edit box and buttons 9 to 11 are cleared or disabled here instead.
    ''' </summary>
    Private Sub refreshcombo3()
        On Error GoTo errorproc
        Dim tblDatos As DataTable
        Dim renglon As DataRow
        Dim conta As Integer

        ' With no family chosen in ComboBox2 no query can be built, so the tab is emptied and the
        ' method leaves before touching tblDatos.
        If ComboBox2.SelectedIndex > -1 Then
            textoSQL = "SELECT * FROM subfamilia1 WHERE CLAVE_FAMILIA = " + textoDB(ComboBox2.SelectedItem.ToString) + " ORDER BY CLAVE "
        Else
            conta = 0
            ComboBox3.Items.Clear()
            Button9.Enabled = False
            Button10.Enabled = False
            Button11.Enabled = False
            ListBox3.Items.Clear()
            TextBox5.Text = ""
            Exit Sub
        End If

        tblDatos = crearTablaDatos(textoSQL)
        conta = 0
        ComboBox3.Items.Clear()

        For Each renglon In tblDatos.Rows
            ComboBox3.Items.Add(New ListItemData(renglon.Item("CLAVE").ToString, renglon.Item("iD")))
            conta = conta + 1
        Next

        ' This method and the no-family branch are the only places Button11 (add) changes state. A
        ' level-2 entry can therefore be added only while at least one level-1 parent exists,
        ' because refreshitems3 touches just buttons 9 and 10.
        If conta = 0 Then
            Button9.Enabled = False
            Button10.Enabled = False
            Button11.Enabled = False
            ListBox3.Items.Clear()
            TextBox5.Text = ""
        Else
            Button9.Enabled = True
            Button10.Enabled = True
            Button11.Enabled = True
            ' Raises SelectedIndexChanged on ComboBox3, which runs refreshitems3 for the first
            ' level-1 entry.
            ComboBox3.SelectedIndex = 0
        End If

        tblDatos.Dispose()
        tblDatos = Nothing

        Exit Sub
errorproc:
        errorLocal("Se generó un error en la búsqueda de registros.", Err.GetException)
        On Error Resume Next
        If tblDatos IsNot Nothing Then tblDatos.Dispose()
        tblDatos = Nothing
    End Sub

    ''' <summary>
    ''' Lists level-2 rows matching both parent texts, ComboBox2's family and ComboBox3's level-1
    ''' entry. Two level-1 entries with the same name under different families therefore keep
    ''' separate children.
    ''' </summary>
    Private Sub refreshitems3()
        On Error GoTo errorproc

        textoSQL = "SELECT * FROM subfamilia2 WHERE CLAVE_FAMILIA = " + textoDB(ComboBox2.SelectedItem.ToString) + " AND CLAVE_SUBFAMILIA1 = " + textoDB(ComboBox3.SelectedItem.ToString) + " ORDER BY CLAVE "
        ListBox3.Items.Clear()
        TextBox5.Text = ""

        Dim tblDatos As DataTable = crearTablaDatos(textoSQL)
        Dim renglon As DataRow
        Dim conta As Integer = 0
        For Each renglon In tblDatos.Rows
            ListBox3.Items.Add(New ListItemData(renglon.Item("CLAVE").ToString, renglon.Item("Id")))
            conta = conta + 1
        Next

        Label8.Text = conta.ToString + " Registros encontrados"

        ' Only delete and edit follow this count; add stays as refreshcombo3 left it.
        If conta = 0 Then
            Button9.Enabled = False
            Button10.Enabled = False
        Else
            Button9.Enabled = True
            Button10.Enabled = True
        End If

        tblDatos.Dispose()
        tblDatos = Nothing

        Exit Sub
errorproc:
        errorLocal("Se generó un error en la búsqueda de registros.", Err.GetException)
        On Error Resume Next
        If tblDatos IsNot Nothing Then tblDatos.Dispose()
        tblDatos = Nothing
    End Sub

    ''' <summary>
    ''' Entry point. It loads the lists before ShowDialog so the form opens filled, and the cascade
    ''' of combo selections fills the other two tabs as well.
    ''' </summary>
    Public Sub cargar()
        refreshitems()
        Me.ShowDialog()
    End Sub

    ''' <summary>
    ''' Button4 and Button8 below close the dialog in the same way.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Me.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        On Error GoTo errorproc
        ' At least one family must remain, so with one item left the delete is refused before the
        ' selection or the confirmation is even checked.
        If ListBox1.Items.Count < 2 Then
            MsgBox("No es posible eliminar el último elemento de la lista, el sistema debe tener al menos uno.", MsgBoxStyle.Information, nombrePrograma)
            Exit Sub
        End If

        If ListBox1.SelectedIndex = -1 Then Exit Sub
        ' The item is captured before the confirmation dialog, and the delete uses its Id.
        Dim elemento As ListItemData = ListBox1.SelectedItem
        If MsgBox("¿Realmente quiere eliminar el registro " + ListBox1.SelectedItem.ToString + "? ", MsgBoxStyle.Question + MsgBoxStyle.YesNo, nombrePrograma) <> MsgBoxResult.Yes Then Exit Sub

        ejecutarSQL("DELETE FROM familia WHERE Id = " + elemento.ItemData.ToString)
        MsgBox("Registro eliminado.", MsgBoxStyle.Information, nombrePrograma)
        ' Reloading resets both family combos to the first entry, so tabs 2 and 3 are rebuilt too.
        refreshitems()

        Exit Sub
errorproc:
        errorLocal("Error al eliminar el registro.", Err.GetException)
    End Sub

    ''' <summary>
    ''' Click and SelectedIndexChanged both copy the selected name into TextBox2. Click also covers
    ''' re-clicking the already selected row after the box was edited, which raises no index change.
    ''' </summary>
    Private Sub ListBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox1.Click
        If ListBox1.SelectedIndex > -1 Then
            TextBox2.Text = ListBox1.Items(ListBox1.SelectedIndex).ToString

        End If
    End Sub

    Private Sub ActAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ActAdd.Click
        On Error GoTo errorproc
        ' Whitespace-only names count as empty.
        If Trim(TextBox1.Text) = "" Then
            MsgBox("Debe escribir el nombre en el cuadro de texto arriba del botón Agregar.", MsgBoxStyle.Exclamation, nombrePrograma)
            TextBox1.Focus()
            Exit Sub
        End If

        ' ToUpper is applied to the quoted literal returned by textoDB and compared with
        ' UCASE(CLAVE), so the check ignores case: typing " tornillos " finds an existing
        ' TORNILLOS.
        Dim consulta As String = "SELECT * FROM familia WHERE UCASE(CLAVE) = " + textoDB(Trim(TextBox1.Text)).ToUpper
        ' A non-Nothing result from ejecutarSQLregresar is taken to mean a matching row exists.
        If ejecutarSQLregresar(consulta) IsNot Nothing Then
            MsgBox("Ya existe un registro con el mismo nombre, no es posible registrar uno nuevo", MsgBoxStyle.Exclamation, nombrePrograma)
            TextBox1.Focus()
            Exit Sub
        End If

        consulta = "INSERT INTO familia SET "
        ' New families are stored trimmed and upper-cased, the same form the duplicate check
        ' compares against.
        consulta = consulta + "CLAVE = " + textoDB(Trim(TextBox1.Text.ToUpper)) + ";"

        ejecutarSQL(consulta)

        TextBox1.Text = ""
        TextBox1.Focus()
        MsgBox("Hecho.", MsgBoxStyle.Information, nombrePrograma)
        refreshitems()

        Exit Sub
errorproc:
        errorLocal("Se generó un error al tratar de ingresar el registro, revise la información y que la base de datos esté disponible.", Err.GetException)
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        On Error GoTo errorproc
        If ListBox1.SelectedIndex = -1 Then
            MsgBox("Debe seleccionar un registro de la lista para editarlo..", MsgBoxStyle.Exclamation, nombrePrograma)
            Exit Sub
        End If
        Dim elemento As ListItemData = ListBox1.SelectedItem

        ' The new name comes from TextBox2, which the ListBox1 handlers fill with the selected
        ' name.
        If Trim(TextBox2.Text) = "" Then
            MsgBox("Debe escribir el nombre en el cuadro de texto arriba del botón Editar.", MsgBoxStyle.Exclamation, nombrePrograma)
            TextBox2.Focus()
            Exit Sub
        End If

        ' Any other family whose upper-cased name matches the new text blocks the edit.
        Dim consulta As String = "SELECT * FROM familia WHERE UCASE(CLAVE) = " + textoDB(Trim(TextBox2.Text)).ToUpper + " AND Id <> " & elemento.ItemData
        If ejecutarSQLregresar(consulta) IsNot Nothing Then
            MsgBox("Ya existe un registro con el mismo nombre, no es posible registrar uno nuevo", MsgBoxStyle.Exclamation, nombrePrograma)
            TextBox2.Focus()
            Exit Sub
        End If

        consulta = "UPDATE familia SET "
        ' Unlike ActAdd, the edit keeps the typed case. Because the duplicate check excludes this
        ' Id, changing only the case of a name is allowed, e.g. TORNILLOS to Tornillos.
        consulta = consulta + "CLAVE = " + textoDB(Trim(TextBox2.Text)) + " WHERE Id = " & elemento.ItemData & ";"
        ejecutarSQL(consulta)
        ' Children are matched by the old text held in elemento, the list item captured before the
        ' rename. Both level-1 and level-2 rows carry the family text, so both tables are renamed.
        ejecutarSQL("UPDATE subfamilia1 SET CLAVE_FAMILIA = " + textoDB(Trim(TextBox2.Text)) + " WHERE CLAVE_FAMILIA = " + textoDB(elemento.ToString) + ";")
        ejecutarSQL("UPDATE subfamilia2 SET CLAVE_FAMILIA = " + textoDB(Trim(TextBox2.Text)) + " WHERE CLAVE_FAMILIA = " + textoDB(elemento.ToString) + ";")
        MsgBox("Hecho.", MsgBoxStyle.Information, nombrePrograma)
        TextBox2.Text = ""
        refreshitems()

        Exit Sub
errorproc:
        errorLocal("Se generó un error al tratar de editar el registro, revise la información y que la base de datos esté disponible.", Err.GetException)
    End Sub

    ''' <summary>
    ''' Enter only moves focus to the matching button; it does not run the action.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        If e.KeyChar = Chr(13) Then ActAdd.Focus()
    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        If e.KeyChar = Chr(13) Then Button1.Focus()
    End Sub

    ''' <summary>
    ''' Fires on every family change for tab 2, including the SelectedIndex = 0 set by refreshitems.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        refreshItems2()
    End Sub

    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged
        If ListBox1.SelectedIndex > -1 Then
            TextBox2.Text = ListBox1.Items(ListBox1.SelectedIndex).ToString

        End If
    End Sub

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        On Error GoTo errorproc
        If Trim(TextBox4.Text) = "" Then
            MsgBox("Debe escribir el nombre en el cuadro de texto arriba del botón Agregar.", MsgBoxStyle.Exclamation, nombrePrograma)
            TextBox4.Focus()
            Exit Sub
        End If

        ' Here ToUpper is applied to the text before textoDB. The check is limited to ComboBox1's
        ' family, so the same level-1 name may exist under different families.
        Dim consulta As String = "SELECT * FROM subfamilia1 WHERE CLAVE_FAMILIA = " + textoDB(ComboBox1.SelectedItem.ToString) + " AND UCASE(CLAVE) = " + textoDB(Trim(TextBox4.Text.ToUpper))
        If ejecutarSQLregresar(consulta) IsNot Nothing Then
            MsgBox("Ya existe un registro con el mismo nombre, no es posible registrar uno nuevo", MsgBoxStyle.Exclamation, nombrePrograma)
            TextBox4.Focus()
            Exit Sub
        End If

        consulta = "INSERT INTO subfamilia1 SET "
        ' The parent link is ComboBox1's item text, stored in CLAVE_FAMILIA; the new name is
        ' stored trimmed and upper-cased.
        consulta = consulta + "CLAVE = " + textoDB(Trim(TextBox4.Text.ToUpper)) + ", " + "CLAVE_FAMILIA = " + textoDB(ComboBox1.SelectedItem.ToString) + ";"
        ejecutarSQL(consulta)

        TextBox4.Text = ""
        TextBox4.Focus()
        MsgBox("Hecho.", MsgBoxStyle.Information, nombrePrograma)

        ' refreshItems2 also rebuilds ComboBox3 on tab 3.
        refreshItems2()

        Exit Sub
errorproc:
        errorLocal("Se generó un error al tratar de ingresar el registro, revise la información y que la base de datos esté disponible.", Err.GetException)
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Me.Close()
    End Sub

    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        Me.Close()
    End Sub

    Private Sub ListBox2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox2.Click
        If ListBox2.SelectedIndex > -1 Then
            TextBox3.Text = ListBox2.Items(ListBox2.SelectedIndex).ToString

        End If
    End Sub

    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        If e.KeyChar = Chr(13) Then Button7.Focus()
    End Sub

    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        If e.KeyChar = Chr(13) Then Button6.Focus()
    End Sub

    ''' <summary>
    ''' Unlike families, level-1 entries have no minimum count. The last one may be deleted, and
    ''' refreshItems2 then disables edit and delete.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        On Error GoTo errorproc
        If ListBox2.SelectedIndex = -1 Then Exit Sub
        Dim elemento As ListItemData = ListBox2.SelectedItem
        If MsgBox("¿Realmente quiere eliminar el registro " + ListBox2.SelectedItem.ToString + "? ", MsgBoxStyle.Question + MsgBoxStyle.YesNo, nombrePrograma) <> MsgBoxResult.Yes Then Exit Sub

        ejecutarSQL("DELETE FROM subfamilia1 WHERE Id = " + elemento.ItemData.ToString)
        MsgBox("Registro eliminado.", MsgBoxStyle.Information, nombrePrograma)
        refreshItems2()

        Exit Sub
errorproc:
        errorLocal("Error al eliminar el registro.", Err.GetException)
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        On Error GoTo errorproc
        If ListBox2.SelectedIndex = -1 Then
            MsgBox("Debe seleccionar un registro de la lista para editarlo..", MsgBoxStyle.Exclamation, nombrePrograma)
            Exit Sub
        End If
        Dim elemento As ListItemData = ListBox2.SelectedItem

        If Trim(TextBox3.Text) = "" Then
            MsgBox("Debe escribir el nombre en el cuadro de texto arriba del botón Editar.", MsgBoxStyle.Exclamation, nombrePrograma)
            TextBox3.Focus()
            Exit Sub
        End If

        ' Excluding this row's Id lets the entry keep its own name with a different case.
        Dim consulta As String = "SELECT * FROM subfamilia1 WHERE CLAVE_FAMILIA = " + textoDB(ComboBox1.SelectedItem.ToString) + " AND UCASE(CLAVE) = " + textoDB(Trim(TextBox3.Text.ToUpper)) + " AND Id <> " & elemento.ItemData
        If ejecutarSQLregresar(consulta) IsNot Nothing Then
            MsgBox("Ya existe un registro con el mismo nombre, no es posible registrar uno nuevo", MsgBoxStyle.Exclamation, nombrePrograma)
            TextBox3.Focus()
            Exit Sub
        End If

        consulta = "UPDATE subfamilia1 SET "
        consulta = consulta + "CLAVE = " + textoDB(Trim(TextBox3.Text)) + " WHERE Id = " & elemento.ItemData & ";"
        ejecutarSQL(consulta)
        ' Level-2 rows are matched on both the family text and the old level-1 text, because
        ' level-1 names are unique only within a family. Renaming M6 under TORNILLOS leaves M6
        ' under TUERCAS and its children alone.
        ejecutarSQL("UPDATE subfamilia2 SET CLAVE_SUBFAMILIA1 = " + textoDB(Trim(TextBox3.Text)) + " WHERE CLAVE_FAMILIA = " + textoDB(ComboBox1.SelectedItem.ToString) + " AND CLAVE_SUBFAMILIA1 = " + textoDB(elemento.ToString) + ";")
        MsgBox("Hecho.", MsgBoxStyle.Information, nombrePrograma)
        TextBox3.Text = ""

        ' refreshItems2 reloads tab 2 and, through refreshcombo3, the level-1 choices on tab 3.
        refreshItems2()

        Exit Sub
errorproc:
        errorLocal("Se generó un error al tratar de editar el registro, revise la información y que la base de datos esté disponible.", Err.GetException)
    End Sub

    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        If e.KeyChar = Chr(13) Then Button11.Focus()
    End Sub

    ''' <summary>
    ''' Changing the family on tab 3 rebuilds ComboBox3, which in turn reloads ListBox3 when it has
    ''' entries.
    ''' </summary>
    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged
        refreshcombo3()
    End Sub

    ''' <summary>
    ''' Runs for every level-1 change on tab 3, including the SelectedIndex = 0 set by
    ''' refreshcombo3.
    ''' </summary>
    Private Sub ComboBox3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox3.SelectedIndexChanged
        refreshitems3()
    End Sub

    Private Sub Button11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button11.Click
        On Error GoTo errorproc
        If Trim(TextBox6.Text) = "" Then
            MsgBox("Debe escribir el nombre en el cuadro de texto arriba del botón Agregar.", MsgBoxStyle.Exclamation, nombrePrograma)
            TextBox6.Focus()
            Exit Sub
        End If

        ' The duplicate check covers only siblings under the same family and level-1 pair.
        Dim consulta As String = "SELECT * FROM subfamilia2 WHERE CLAVE_FAMILIA = " + textoDB(ComboBox2.SelectedItem.ToString) + " AND CLAVE_SUBFAMILIA1 = " + textoDB(ComboBox3.SelectedItem.ToString) + " AND UCASE(CLAVE) = " + textoDB(Trim(TextBox6.Text.ToUpper))
        If ejecutarSQLregresar(consulta) IsNot Nothing Then
            MsgBox("Ya existe un registro con el mismo nombre, no es posible registrar uno nuevo", MsgBoxStyle.Exclamation, nombrePrograma)
            TextBox6.Focus()
            Exit Sub
        End If

        consulta = "INSERT INTO subfamilia2 SET "
        ' Both parent links are stored as the combos' text, and the new name is stored trimmed and
        ' upper-cased.
        consulta = consulta + "CLAVE = " + textoDB(Trim(TextBox6.Text.ToUpper)) + ", " + "CLAVE_FAMILIA = " + textoDB(ComboBox2.SelectedItem.ToString) + ", " + "CLAVE_SUBFAMILIA1 = " + textoDB(ComboBox3.SelectedItem.ToString) + ";"
        ejecutarSQL(consulta)

        TextBox6.Text = ""
        TextBox6.Focus()
        MsgBox("Hecho.", MsgBoxStyle.Information, nombrePrograma)

        refreshitems3()

        Exit Sub
errorproc:
        errorLocal("Se generó un error al tratar de ingresar el registro, revise la información y que la base de datos esté disponible.", Err.GetException)
    End Sub

    ''' <summary>
    ''' Edits only the level-2 row; no table in this form refers to it, so nothing cascades.
    ''' </summary>
    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click
        On Error GoTo errorproc
        If ListBox3.SelectedIndex = -1 Then
            MsgBox("Debe seleccionar un registro de la lista para editarlo..", MsgBoxStyle.Exclamation, nombrePrograma)
            Exit Sub
        End If
        Dim elemento As ListItemData = ListBox3.SelectedItem

        If Trim(TextBox5.Text) = "" Then
            MsgBox("Debe escribir el nombre en el cuadro de texto arriba del botón Editar.", MsgBoxStyle.Exclamation, nombrePrograma)
            TextBox5.Focus()
            Exit Sub
        End If

        ' Same scope as the add check, minus this row's own Id, so a case-only change passes.
        Dim consulta As String = "SELECT * FROM subfamilia2 WHERE CLAVE_FAMILIA = " + textoDB(ComboBox2.SelectedItem.ToString) + " AND CLAVE_SUBFAMILIA1 = " + textoDB(ComboBox3.SelectedItem.ToString) + " AND UCASE(CLAVE) = " + textoDB(Trim(TextBox5.Text.ToUpper)) + " AND Id <> " & elemento.ItemData
        If ejecutarSQLregresar(consulta) IsNot Nothing Then
            MsgBox("Ya existe un registro con el mismo nombre, no es posible registrar uno nuevo", MsgBoxStyle.Exclamation, nombrePrograma)
            TextBox5.Focus()
            Exit Sub
        End If

        consulta = "UPDATE subfamilia2 SET "
        consulta = consulta + "CLAVE = " + textoDB(Trim(TextBox5.Text)) + " WHERE Id = " & elemento.ItemData & ";"
        ejecutarSQL(consulta)
        MsgBox("Hecho.", MsgBoxStyle.Information, nombrePrograma)
        TextBox5.Text = ""

        refreshitems3()

        Exit Sub
errorproc:
        errorLocal("Se generó un error al tratar de editar el registro, revise la información y que la base de datos esté disponible.", Err.GetException)
    End Sub

    ''' <summary>
    ''' Keeps TextBox3 in step with the tab-2 selection, as the ListBox1 handlers do for TextBox2.
    ''' </summary>
    Private Sub ListBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox2.SelectedIndexChanged
        If ListBox2.SelectedIndex > -1 Then
            TextBox3.Text = ListBox2.Items(ListBox2.SelectedIndex).ToString

        End If
    End Sub

    Private Sub ListBox3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox3.Click
        If ListBox3.SelectedIndex > -1 Then
            TextBox5.Text = ListBox3.Items(ListBox3.SelectedIndex).ToString

        End If
    End Sub

    ''' <summary>
    ''' Keeps TextBox5 in step with the tab-3 selection; the Click handler above covers re-clicking
    ''' the selected row.
    ''' </summary>
    Private Sub ListBox3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox3.SelectedIndexChanged
        If ListBox3.SelectedIndex > -1 Then
            TextBox5.Text = ListBox3.Items(ListBox3.SelectedIndex).ToString

        End If
    End Sub

    ''' <summary>
    ''' Deletes by Id after confirmation. refreshitems3 then recounts and disables edit and delete
    ''' if the list is empty.
    ''' </summary>
    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        On Error GoTo errorproc
        If ListBox3.SelectedIndex = -1 Then Exit Sub
        Dim elemento As ListItemData = ListBox3.SelectedItem
        If MsgBox("¿Realmente quiere eliminar el registro " + ListBox3.SelectedItem.ToString + "? ", MsgBoxStyle.Question + MsgBoxStyle.YesNo, nombrePrograma) <> MsgBoxResult.Yes Then Exit Sub

        ejecutarSQL("DELETE FROM subfamilia2 WHERE Id = " + elemento.ItemData.ToString)
        MsgBox("Registro eliminado.", MsgBoxStyle.Information, nombrePrograma)
        refreshitems3()

        Exit Sub
errorproc:
        errorLocal("Error al eliminar el registro.", Err.GetException)
    End Sub

    ''' <summary>
    ''' Enter moves focus to Button10 without running the edit.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        If e.KeyChar = Chr(13) Then Button10.Focus()
    End Sub


End Class
