''' <summary>
''' Windows form for keeping the metododepago table, which holds payment method names in column
''' CLAVE keyed by Id. The cargar method fills the list box from the table and then opens the form
''' as a modal dialog. The add, edit and delete handlers each change the table and then call
''' refreshMetodo to reload the list, count label and button states. List items carry the row Id,
''' which the edit and delete handlers read back as ItemData to build their WHERE clauses. Any error
''' is routed to General.errorLocal.
''' </summary>
Public Class catMetodo
    ''' <summary>
    ''' Query text used only by refreshMetodo; it is overwritten on each reload.
    ''' </summary>
    Dim textoSQL As String

    ''' <summary>
    ''' Rebuilds the list from scratch on each call, ordered by Id, and counts the rows as it adds
    ''' them.
    ''' </summary>
    Private Sub refreshMetodo()
        On Error GoTo errores

        textoSQL = "SELECT * FROM metododepago ORDER BY Id "

        ListBox1.Items.Clear()

        Dim datos As DataTable = General.crearTablaDatos(textoSQL)

        Dim fila As DataRow
        Dim cont As Integer

        cont = 0

        For Each fila In datos.Rows
            ' The Id stored here is read back as ItemData by the edit and delete handlers.
            ListBox1.Items.Add(New ListItemData(fila.Item("CLAVE").ToString, CInt(fila.Item("Id"))))
            cont += 1
        Next

        Me.Label1.Text = cont.ToString & " Registros encontrados"
        ' With zero rows, for example a label of "0 Registros encontrados", edit (Button1) and
        ' delete (Button2) are disabled because there is nothing to act on.
        If cont = 0 Then
            Button1.Enabled = False
            Button2.Enabled = False
        Else
            Button1.Enabled = True
            Button2.Enabled = True
        End If

        datos.Dispose()
        datos = Nothing

        Exit Sub
errores:
        General.errorLocal("Se generó un error en la búsqueda de registros.", Err.GetException)
        ' Resume Next stops a failure during cleanup from raising a second error after the first
        ' one has been reported.
        On Error Resume Next
        If datos IsNot Nothing Then
            datos.Dispose()
            datos = Nothing
        End If
    End Sub

    ''' <summary>
    ''' The list is loaded before ShowDialog, which blocks until the form closes.
    ''' </summary>
    Public Sub cargar()

        refreshMetodo()

        Me.ShowDialog()

    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Me.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        On Error GoTo errores
        Dim dato As ListItemData
        ' Deletion is refused while the list holds fewer than two items, so at least one payment
        ' method stays. This check runs before the selection check.
        If ListBox1.Items.Count < 2 Then
            MsgBox("No es posible eliminar el último elemento de la lista, el sistema debe tener al menos uno.", MsgBoxStyle.Information, General.nombrePrograma)
            Exit Sub
        End If

        If ListBox1.SelectedIndex = -1 Then
            Exit Sub
        Else
            dato = ListBox1.SelectedItem
        End If

        ' Any answer other than Yes cancels the deletion.
        If MsgBox("¿Realmente quiere eliminar el registro del método de pago " & ListBox1.SelectedItem.ToString() & "? ", vbQuestion + MsgBoxStyle.YesNo, General.nombrePrograma) <> vbYes Then
            Exit Sub
        End If

        General.ejecutarSQL("DELETE FROM metododepago WHERE Id = " & dato.ItemData.ToString)

        MsgBox("Registro eliminado.", MsgBoxStyle.Information, General.nombrePrograma)
        refreshMetodo()

        Exit Sub
errores:
        General.errorLocal("Error al eliminar el registro.", Err.GetException())
    End Sub

    ''' <summary>
    ''' Copies the selected entry's text into TextBox2, the edit box, so it can be renamed.
    ''' </summary>
    Private Sub ListBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox1.Click
        If ListBox1.SelectedIndex <> -1 Then
            TextBox2.Text = ListBox1.Items.Item(ListBox1.SelectedIndex).ToString()
        End If
    End Sub

    Private Sub ActAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ActAdd.Click
        On Error GoTo errores

        ' Rejects names that are empty or made only of spaces.
        If Trim(TextBox1.Text) = "" Then
            MsgBox("Debe escribir el nombre del método de pago en el cuadro de texto arriba del botón Agregar.", MsgBoxStyle.Exclamation, General.nombrePrograma)
            TextBox1.Focus()
            Exit Sub
        End If

        Dim sql As String
        ' The duplicate check ignores letter case because both sides are uppercased. For example,
        ' typing "efectivo" matches a stored "Efectivo". A non-Nothing result counts as a match.
        sql = "SELECT * FROM metododepago WHERE UCASE(CLAVE) = " & General.textoDB(Trim(TextBox1.Text)).ToUpper

        If General.ejecutarSQLregresar(sql) IsNot Nothing Then
            MsgBox("Ya existe un registro con el mismo nombre, no es posible registrar uno nuevo", MsgBoxStyle.Exclamation, General.nombrePrograma)
            TextBox1.Focus()
            Exit Sub
        End If

        sql = "INSERT INTO metododepago SET "
        ' New names are stored in upper case.
        sql &= "CLAVE = " & General.textoDB(Trim(TextBox1.Text.ToUpper)) & ";"

        General.ejecutarSQL(sql)

        TextBox1.Text = ""
        TextBox1.Focus()

        MsgBox("Hecho.", MsgBoxStyle.Information, General.nombrePrograma)
        refreshMetodo()

        Exit Sub
errores:
        General.errorLocal("Se generó un error al tratar de registrar el método de pago, revise la información y que la base de datos esté disponible.", Err.GetException)
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        On Error GoTo errores

        Dim dato As ListItemData

        If ListBox1.SelectedIndex = -1 Then
            MsgBox("Debe seleccionar un registro de la lista para editarlo..", MsgBoxStyle.Exclamation, General.nombrePrograma)
            Exit Sub
        Else
            dato = ListBox1.SelectedItem
        End If

        ' The name is checked after the selection, so an empty edit box is reported only when a
        ' row is selected.
        If Trim(TextBox2.Text) = "" Then
            MsgBox("Debe escribir el nombre del método de pago en el cuadro de texto arriba del botón Editar.", MsgBoxStyle.Exclamation, General.nombrePrograma)
            TextBox2.Focus()
            Exit Sub
        End If

        Dim sql As String
        sql = "SELECT * FROM metododepago WHERE UCASE(CLAVE) = " & General.textoDB(Trim(TextBox2.Text)).ToUpper & " AND Id <> " & dato.ItemData

        ' The check excludes the selected record, so renaming it to its current name, in
        ' any letter case, is allowed.
        If General.ejecutarSQLregresar(sql) IsNot Nothing Then
            MsgBox("Ya existe un registro con el mismo nombre, no es posible registrar uno nuevo", MsgBoxStyle.Exclamation, General.nombrePrograma)
            TextBox2.Focus()
            Exit Sub
        End If

        sql = "UPDATE metododepago SET "
        ' Unlike an added name, an edited name keeps the letter case it was typed in.
        sql &= "CLAVE = " & General.textoDB(Trim(TextBox2.Text)) & " WHERE Id = " & dato.ItemData & ";"

        General.ejecutarSQL(sql)

        MsgBox("Hecho.", MsgBoxStyle.Information, General.nombrePrograma)
        ' Clears the edit box so the next edit starts from a fresh selection.
        TextBox2.Text = ""
        refreshMetodo()

        Exit Sub
errores:
        General.errorLocal("Se generó un error al tratar de editar el registro, revise la información y que la base de datos esté disponible.", Err.GetException)
    End Sub

    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        ' Enter only moves focus to the Add button and does not add the record itself.
        If e.KeyChar = ChrW(Keys.Enter) Then
            ActAdd.Focus()
        End If
    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        ' Enter likewise moves focus to the Edit button without saving.
        If e.KeyChar = ChrW(Keys.Enter) Then
            Button1.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Nothing runs on load, because cargar fills the list before the dialog is shown.
    ''' </summary>
    Private Sub catMetodo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
End Class
