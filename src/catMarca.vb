''' <summary>
''' Maintains the brand catalog in the marca table through a modal form. cargar fills the list and
''' shows the dialog. Each add, edit or delete runs its SQL and then calls refreshMarca to rebuild
''' the list from the database. Each list entry is a ListItemData that pairs the CLAVE text with the
''' row Id, and edit and delete read that Id from the selected entry to target their statements.
''' Name checks compare uppercased values, so names that differ only in case count as duplicates,
''' and deletion refuses to remove the last remaining brand.
''' </summary>
Public Class catMarca

    'Catálogo de marcas de producto.

    Dim textoSQL As String

    ''' <summary>
    ''' Reloads ListBox1 from the database and updates the count label and the Edit and Delete
    ''' buttons. It is the only place the list is filled, so every change must call it afterwards to
    ''' keep the list in sync with the table.
    ''' </summary>
    Private Sub refreshMarca()

        On Error GoTo error1


        textoSQL = "SELECT * FROM marca ORDER BY CLAVE "

        ListBox1.Items.Clear()
        Dim datos As DataTable = crearTablaDatos(textoSQL)

        Dim rsTempo As DataRow
        Dim contador As Integer = 0
        For Each rsTempo In datos.Rows
            ' The Id carried with each entry is the value that Button1_Click and Button2_Click put
            ' into their WHERE clauses.
            ListBox1.Items.Add(New ListItemData(rsTempo.Item("CLAVE").ToString, rsTempo.Item("Id")))
            contador += 1
        Next

        Label1.Text = contador.ToString & " Registros encontrados"
        ' With no rows, Edit and Delete are disabled; for example, 0 rows shows "0 Registros
        ' encontrados" with both buttons off.
        If contador = 0 Then
            Button1.Enabled = False
            Button2.Enabled = False
        Else
            Button1.Enabled = True
            Button2.Enabled = True
        End If

        datos.Dispose()
        datos = Nothing

        Exit Sub
error1:
        errorLocal("Se generó un error en la búsqueda de registros.", Err.GetException)
        ' Cleanup continues past any further error so that disposing cannot raise inside the
        ' handler; datos is still Nothing here if crearTablaDatos itself failed.
        On Error Resume Next
        If Not datos Is Nothing Then
            datos.Dispose()
            datos = Nothing
        End If

    End Sub
    ''' <summary>
    ''' Fills the list before ShowDialog so the modal form opens already populated; ShowDialog
    ''' returns only when the form closes, for example through Button3.
    ''' </summary>
    Public Sub cargar()
        'Actualizar las cosas.
        refreshMarca()
        ShowDialog()  'Mostrar como hijo del formulario principal.
    End Sub


    Private Sub Button3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button3.Click
        Me.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button2.Click

        'Eliminar un registro.
        On Error GoTo error1
        'Borrar el elemento seleccionado.
        If ListBox1.Items.Count < 2 Then
            ' The count is checked before the selection, so with a single brand this message
            ' appears even when nothing is selected.
            MsgBox("No es posible eliminar el último elemento de la lista, el sistema debe tener al menos uno.", MsgBoxStyle.Information, nombrePrograma)
            Exit Sub
        End If
        If ListBox1.SelectedIndex = -1 Then
            Exit Sub
        End If

        Dim datosL As ListItemData
        datosL = ListBox1.SelectedItem

        If MsgBox("¿Realmente quiere eliminar el registro " & ListBox1.SelectedItem.ToString & "? ", vbQuestion + vbYesNo, nombrePrograma) <> vbYes Then
            Exit Sub
        End If

        ' Deletes by the Id stored in the selected entry rather than by its displayed name.
        ejecutarSQL("DELETE FROM marca WHERE Id = " & datosL.ItemData.ToString)
        MsgBox("Registro eliminado.", vbInformation, nombrePrograma)

        refreshMarca()

        Exit Sub


error1:
        errorLocal("Error al eliminar el registro.", Err.GetException)
    End Sub

    Private Sub ListBox1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.Click
        'Actualizar el selecccionado.
        If ListBox1.SelectedIndex = -1 Then
            Exit Sub
        End If
        ' Copies the selected name into TextBox2, which Button1_Click then saves back under the
        ' same entry's Id.
        TextBox2.Text = ListBox1.Items(ListBox1.SelectedIndex).ToString
    End Sub


    Private Sub ActAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ActAdd.Click
        'Agregar un registro.
        On Error GoTo error1

        If Trim(TextBox1.Text) = "" Then
            MsgBox("Debe escribir el nombre de la marca del producto en el cuadro de texto arriba del botón Agregar.", vbExclamation, nombrePrograma)
            TextBox1.Focus()
            Exit Sub
        End If

        Dim busca1 As String
        ' The quoted value returned by textoDB is uppercased as a whole and compared with
        ' UCASE(CLAVE), so "Acme" and "ACME" match. Any non-Nothing result from
        ' ejecutarSQLregresar is treated as an existing record.
        busca1 = "SELECT * FROM marca WHERE UCASE(CLAVE) = " & textoDB(Trim(TextBox1.Text)).ToUpper

        If ejecutarSQLregresar(busca1) IsNot Nothing Then
            MsgBox("Ya existe un registro con el mismo nombre, no es posible registrar uno nuevo", MsgBoxStyle.Exclamation, nombrePrograma)
            TextBox1.Focus()
            Exit Sub
        End If

        'Registrar la marca.
        busca1 = "INSERT INTO marca SET "
        ' New names are stored uppercased, whereas the update in Button1_Click stores the trimmed
        ' text as typed.
        busca1 = busca1 & "CLAVE = " & textoDB(Trim(TextBox1.Text.ToUpper)) & ";"

        ejecutarSQL(busca1)

        TextBox1.Text = ""
        TextBox1.Focus()

        MsgBox("Hecho.", vbInformation, nombrePrograma)

        refreshMarca()

        Exit Sub

error1:
        errorLocal("Se generó un error al tratar de ingresar el registro, revise la información y que la base de datos esté disponible.", Err.GetException)
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        'Editar un elemento existente.
        On Error GoTo error1
        If ListBox1.SelectedIndex = -1 Then
            MsgBox("Debe seleccionar un registro de la lista para editarlo..", vbExclamation, nombrePrograma)
            Exit Sub
        End If

        Dim datosL As ListItemData
        datosL = ListBox1.SelectedItem

        If Trim(TextBox2.Text) = "" Then
            MsgBox("Debe escribir el nombre de la marca de prodcuto en el cuadro de texto arriba del botón Editar.", vbExclamation, nombrePrograma)
            TextBox2.Focus()
            Exit Sub
        End If


        'Buscar que no exista el nombre.
        Dim busca As String
        busca = "SELECT * FROM marca WHERE UCASE(CLAVE) = " & textoDB(Trim(TextBox2.Text)).ToUpper & " AND Id <> " & datosL.ItemData

        ' The check excludes the record being edited, so saving the same name, or one differing
        ' only in case, is allowed.
        If ejecutarSQLregresar(busca) IsNot Nothing Then
            MsgBox("Ya existe un registro con el mismo nombre, no es posible registrar uno nuevo", vbExclamation, nombrePrograma)
            TextBox2.Focus()
            Exit Sub
        End If


        'Registrar la marca.
        busca = "UPDATE marca SET "
        busca = busca & "CLAVE = " & textoDB(Trim(TextBox2.Text)) & " WHERE Id = " & datosL.ItemData & ";"

        ejecutarSQL(busca)
        MsgBox("Hecho.", vbInformation, nombrePrograma)

        TextBox2.Text = ""

        refreshMarca()


        Exit Sub

error1:
        errorLocal("Se generó un error al tratar de editar el registro, revise la información y que la base de datos esté disponible.", Err.GetException)
    End Sub

    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        ' Enter only moves focus to ActAdd and does not click it, so the add runs only when the
        ' user then activates that button.
        If e.KeyChar = Chr(13) Then
            ActAdd.Focus()
        End If
    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        ' The edit box follows the same pattern: Enter hands focus to Button1 without saving.
        If e.KeyChar = Chr(13) Then
            Button1.Focus()
        End If

    End Sub
End Class
