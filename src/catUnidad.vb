' Maintains the unidad table of measure units, each a single CLAVE. refreshUnidad fills ListBox1
' with ListItemData entries that pair each CLAVE with its Id, and the add, edit and delete
' handlers change the table and reload the list. Selecting an entry copies its text into TextBox2
' for editing; TextBox1 is used only for new units. Keys are stored upper-case and compared
' ignoring case. The last remaining unit can't be deleted from here.
Imports MySql.Data.MySqlClient

Public Class catUnidad

    'Catálogo de unidades de medida (producto.U_USO y conceptos.unidad).

    Private Sub refreshUnidad()

        On Error GoTo error1

        ListBox1.Items.Clear()
        Dim datos As DataTable = crearTablaDatos("SELECT * FROM unidad ORDER BY CLAVE ")

        Dim rsTempo As DataRow
        ' The list was cleared first, so contador ends equal to the number of entries added.
        Dim contador As Integer = 0
        For Each rsTempo In datos.Rows
            ListBox1.Items.Add(New ListItemData(rsTempo.Item("CLAVE").ToString, rsTempo.Item("Id")))
            contador += 1
        Next

        Label1.Text = contador.ToString & " Registros encontrados"
        ' Editar and Eliminar are enabled only while units exist.
        Button1.Enabled = (contador <> 0)
        Button2.Enabled = (contador <> 0)

        datos.Dispose()
        datos = Nothing

        Exit Sub
error1:
        errorLocal("Se generó un error en la búsqueda de registros.", Err.GetException)
        ' Resume Next keeps a cleanup failure from jumping back to error1. datos is Nothing if the
        ' query failed, and is set if the loop failed.
        On Error Resume Next
        If Not datos Is Nothing Then
            datos.Dispose()
            datos = Nothing
        End If

    End Sub
    Public Sub cargar()
        refreshUnidad()
        ShowDialog()
    End Sub

    ''' <summary>
    ''' True when another unit has the same name, whatever its case.
    ''' </summary>
    Private Function existe(ByVal nombre As String, Optional ByVal id As Integer = 0) As Boolean
        ' Nothing comes back when no other row matches. The add handler leaves id at 0, so the
        ' name is compared with every row whose Id isn't 0; an edit passes its own Id so the row
        ' skips itself.
        Return MySqlHelper.ExecuteScalar(ipcfdDB, "SELECT Id FROM unidad WHERE UCASE(CLAVE) = UCASE(@c) AND Id <> @id", New MySqlParameter("@c", nombre), New MySqlParameter("@id", id)) IsNot Nothing
    End Function

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Me.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        'Eliminar un registro.
        On Error GoTo error1
        ' The count is checked before the selection, so with a single unit this message appears
        ' even when nothing is selected.
        If ListBox1.Items.Count < 2 Then
            MsgBox("No es posible eliminar el último elemento de la lista, el sistema debe tener al menos uno.", MsgBoxStyle.Information, nombrePrograma)
            Exit Sub
        End If
        If ListBox1.SelectedIndex = -1 Then
            Exit Sub
        End If

        Dim datosL As ListItemData
        ' ItemData of the selected entry holds the row Id set in refreshUnidad.
        datosL = ListBox1.SelectedItem

        If MsgBox("¿Realmente quiere eliminar el registro " & ListBox1.SelectedItem.ToString & "? ", vbQuestion + vbYesNo, nombrePrograma) <> vbYes Then
            Exit Sub
        End If

        MySqlHelper.ExecuteNonQuery(ipcfdDB, "DELETE FROM unidad WHERE Id = @id", New MySqlParameter("@id", datosL.ItemData))
        MsgBox("Registro eliminado.", vbInformation, nombrePrograma)

        refreshUnidad()

        Exit Sub

error1:
        errorLocal("Error al eliminar el registro.", Err.GetException)
    End Sub

    ''' <summary>
    ''' Handles both Click and SelectedIndexChanged, so keyboard moves through the list fill
    ''' TextBox2 just as mouse clicks do.
    ''' </summary>
    Private Sub ListBox1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.Click, ListBox1.SelectedIndexChanged
        If ListBox1.SelectedIndex = -1 Then
            Exit Sub
        End If
        TextBox2.Text = ListBox1.Items(ListBox1.SelectedIndex).ToString
    End Sub

    Private Sub ActAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ActAdd.Click
        'Agregar un registro.
        On Error GoTo error1

        If Trim(TextBox1.Text) = "" Then
            MsgBox("Debe escribir el nombre de la unidad de medida en el cuadro de texto arriba del botón Agregar.", vbExclamation, nombrePrograma)
            TextBox1.Focus()
            Exit Sub
        End If

        ' The trimmed name is both checked and stored upper-cased, so "kg " and "KG" are the same
        ' unit.
        If existe(Trim(TextBox1.Text)) Then
            MsgBox("Ya existe un registro con el mismo nombre, no es posible registrar uno nuevo", MsgBoxStyle.Exclamation, nombrePrograma)
            TextBox1.Focus()
            Exit Sub
        End If

        MySqlHelper.ExecuteNonQuery(ipcfdDB, "INSERT INTO unidad SET CLAVE = @c", New MySqlParameter("@c", Trim(TextBox1.Text).ToUpper))

        TextBox1.Text = ""
        TextBox1.Focus()

        MsgBox("Hecho.", vbInformation, nombrePrograma)

        refreshUnidad()

        Exit Sub

error1:
        errorLocal("Se generó un error al tratar de ingresar el registro, revise la información y que la base de datos esté disponible.", Err.GetException)
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        'Editar un elemento existente.
        On Error GoTo error1
        If ListBox1.SelectedIndex = -1 Then
            MsgBox("Debe seleccionar un registro de la lista para editarlo.", vbExclamation, nombrePrograma)
            Exit Sub
        End If

        Dim datosL As ListItemData
        datosL = ListBox1.SelectedItem

        If Trim(TextBox2.Text) = "" Then
            MsgBox("Debe escribir el nombre de la unidad de medida en el cuadro de texto arriba del botón Editar.", vbExclamation, nombrePrograma)
            TextBox2.Focus()
            Exit Sub
        End If

        ' Passing the entry's own Id keeps it from counting as its own duplicate, so "kg" can be
        ' saved over "KG".
        If existe(Trim(TextBox2.Text), datosL.ItemData) Then
            MsgBox("Ya existe un registro con el mismo nombre, no es posible registrar uno nuevo", vbExclamation, nombrePrograma)
            TextBox2.Focus()
            Exit Sub
        End If

        MySqlHelper.ExecuteNonQuery(ipcfdDB, "UPDATE unidad SET CLAVE = @c WHERE Id = @id", New MySqlParameter("@c", Trim(TextBox2.Text).ToUpper), New MySqlParameter("@id", datosL.ItemData))
        MsgBox("Hecho.", vbInformation, nombrePrograma)

        ' The reload that follows drops the selection, so TextBox2 stays empty until another unit
        ' is picked.
        TextBox2.Text = ""

        refreshUnidad()

        Exit Sub

error1:
        errorLocal("Se generó un error al tratar de editar el registro, revise la información y que la base de datos esté disponible.", Err.GetException)
    End Sub

    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        ' Enter, character 13, only moves focus to ActAdd; the add itself runs from the button.
        If e.KeyChar = Chr(13) Then
            ActAdd.Focus()
        End If
    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        ' Enter in the edit box likewise moves focus to the Editar button.
        If e.KeyChar = Chr(13) Then
            Button1.Focus()
        End If
    End Sub
End Class
