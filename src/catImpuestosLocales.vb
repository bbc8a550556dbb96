' Maintains the catimplocal table of local taxes. refreshImpuestos reloads the ListView, and the
' add, edit and delete handlers change a row and then call it again. Each list row keeps the
' table's Id in its Tag, and the edit and delete handlers send that Id back. Selecting a row
' copies it into the edit controls (ComboBox2, TextBox2, NumericUpDown2), which are separate from
' the add controls (ComboBox1, TextBox1, NumericUpDown1). Names are stored upper-case and compared
' ignoring case, so "abc" and "ABC" of one tipo count as the same tax.
Imports MySql.Data.MySqlClient

Public Class catImpuestosLocales

    'Catálogo de impuestos locales que Factura ofrece (tipo RETENCION o TRASLADO, nombre y tasa).

    Private Sub refreshImpuestos()

        On Error GoTo error1

        ListView1.Items.Clear()
        ' Ordering by tipo and then nombre keeps each tipo's taxes together in the list.
        Dim datos As DataTable = crearTablaDatos("SELECT * FROM catimplocal ORDER BY tipo, nombre")

        Dim rsTempo As DataRow
        For Each rsTempo In datos.Rows
            Dim item As ListViewItem = ListView1.Items.Add(rsTempo.Item("tipo").ToString)
            item.SubItems.Add(rsTempo.Item("nombre").ToString)
            ' The rate is shown with two decimals, and the selection handler reads this text back,
            ' so a stored 1.2345 reaches NumericUpDown2 as 1.23.
            item.SubItems.Add(Format(rsTempo.Item("tasa"), "0.00"))
            ' Tag keeps the row Id, so deletes and edits target the row itself rather than its
            ' shown text.
            item.Tag = rsTempo.Item("Id")
        Next

        Label1.Text = ListView1.Items.Count.ToString & " Registros encontrados"
        ' Editar and Eliminar are enabled only while the list has rows.
        Button1.Enabled = (ListView1.Items.Count <> 0)
        Button2.Enabled = (ListView1.Items.Count <> 0)

        datos.Dispose()
        datos = Nothing

        Exit Sub
error1:
        errorLocal("Se generó un error en la búsqueda de registros.", Err.GetException)
        ' Resume Next keeps a failure during cleanup from jumping back here. datos is still
        ' Nothing if the query itself failed, and is set if the loop failed.
        On Error Resume Next
        If Not datos Is Nothing Then
            datos.Dispose()
            datos = Nothing
        End If

    End Sub
    Public Sub cargar()
        refreshImpuestos()
        ' Starts ComboBox1 on its first tipo rather than empty.
        If ComboBox1.SelectedIndex = -1 Then ComboBox1.SelectedIndex = 0
        ShowDialog()
    End Sub

    ''' <summary>
    ''' True when another tax (Id other than id) has the same tipo and nombre, whatever its case; so
    ''' an edit may keep them and change only the rate.
    ''' </summary>
    Private Function existe(ByVal tipo As String, ByVal nombre As String, ByVal id As Object) As Boolean
        ' ExecuteScalar returns Nothing when no row matches, so any returned Id means a clash.
        ' Agregar passes 0 as id, so every row with a nonzero Id is compared.
        Return MySqlHelper.ExecuteScalar(ipcfdDB, "SELECT Id FROM catimplocal WHERE tipo = @t AND UCASE(nombre) = UCASE(@n) AND Id <> @id", New MySqlParameter("@t", tipo), New MySqlParameter("@n", nombre), New MySqlParameter("@id", id)) IsNot Nothing
    End Function

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Me.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        'Eliminar un registro.
        On Error GoTo error1
        If ListView1.SelectedItems.Count = 0 Then
            Exit Sub
        End If

        If MsgBox("¿Realmente quiere eliminar el registro " & ListView1.SelectedItems(0).Text & " - " & ListView1.SelectedItems(0).SubItems(1).Text & "? ", vbQuestion + vbYesNo, nombrePrograma) <> vbYes Then
            Exit Sub
        End If

        MySqlHelper.ExecuteNonQuery(ipcfdDB, "DELETE FROM catimplocal WHERE Id = @id", New MySqlParameter("@id", ListView1.SelectedItems(0).Tag))
        MsgBox("Registro eliminado.", vbInformation, nombrePrograma)

        ' The rebuilt list drops the selection, and it disables Editar and Eliminar if the table
        ' is now empty.
        refreshImpuestos()

        Exit Sub

error1:
        errorLocal("Error al eliminar el registro.", Err.GetException)
    End Sub

    Private Sub ListView1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.SelectedIndexChanged
        ' Clearing the selection also raises this event, and it leaves the edit controls
        ' unchanged.
        If ListView1.SelectedItems.Count = 0 Then
            Exit Sub
        End If
        ComboBox2.Text = ListView1.SelectedItems(0).Text
        TextBox2.Text = ListView1.SelectedItems(0).SubItems(1).Text
        NumericUpDown2.Value = CDec(ListView1.SelectedItems(0).SubItems(2).Text)
    End Sub

    Private Sub ActAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ActAdd.Click
        'Agregar un registro.
        On Error GoTo error1

        If Trim(TextBox1.Text) = "" Then
            MsgBox("Debe escribir el nombre del impuesto en el cuadro de texto arriba del botón Agregar.", vbExclamation, nombrePrograma)
            TextBox1.Focus()
            Exit Sub
        End If

        ' Factura keeps the catalog in matImpLocal(50, 3), filled from row 1.
        If ListView1.Items.Count >= 50 Then
            MsgBox("El catálogo admite hasta 50 impuestos locales.", vbExclamation, nombrePrograma)
            Exit Sub
        End If

        ' The same trimmed name is checked and then stored upper-cased, so surrounding spaces
        ' can't create a second entry.
        If existe(ComboBox1.Text, Trim(TextBox1.Text), 0) Then
            MsgBox("Ya existe un registro con el mismo tipo y nombre, no es posible registrar uno nuevo", MsgBoxStyle.Exclamation, nombrePrograma)
            TextBox1.Focus()
            Exit Sub
        End If

        MySqlHelper.ExecuteNonQuery(ipcfdDB, "INSERT INTO catimplocal SET tipo = @t, nombre = @n, tasa = @s", New MySqlParameter("@t", ComboBox1.Text), New MySqlParameter("@n", Trim(TextBox1.Text).ToUpper), New MySqlParameter("@s", NumericUpDown1.Value))

        ' After a successful insert the add fields reset and focus returns to the name box.
        TextBox1.Text = ""
        NumericUpDown1.Value = 0
        TextBox1.Focus()

        MsgBox("Hecho.", vbInformation, nombrePrograma)

        refreshImpuestos()

        Exit Sub

error1:
        errorLocal("Se generó un error al tratar de ingresar el registro, revise la información y que la base de datos esté disponible.", Err.GetException)
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        'Editar un elemento existente.
        On Error GoTo error1
        If ListView1.SelectedItems.Count = 0 Then
            MsgBox("Debe seleccionar un registro de la lista para editarlo.", vbExclamation, nombrePrograma)
            Exit Sub
        End If

        If Trim(TextBox2.Text) = "" Then
            MsgBox("Debe escribir el nombre del impuesto en el cuadro de texto arriba del botón Editar.", vbExclamation, nombrePrograma)
            TextBox2.Focus()
            Exit Sub
        End If

        If existe(ComboBox2.Text, Trim(TextBox2.Text), ListView1.SelectedItems(0).Tag) Then
            MsgBox("Ya existe un registro con el mismo tipo y nombre, no es posible registrar uno nuevo", vbExclamation, nombrePrograma)
            TextBox2.Focus()
            Exit Sub
        End If

        MySqlHelper.ExecuteNonQuery(ipcfdDB, "UPDATE catimplocal SET tipo = @t, nombre = @n, tasa = @s WHERE Id = @id", New MySqlParameter("@t", ComboBox2.Text), New MySqlParameter("@n", Trim(TextBox2.Text).ToUpper), New MySqlParameter("@s", NumericUpDown2.Value), New MySqlParameter("@id", ListView1.SelectedItems(0).Tag))
        MsgBox("Hecho.", vbInformation, nombrePrograma)

        ' Only the name box is cleared; ComboBox2 and NumericUpDown2 keep their values until
        ' another row is selected.
        TextBox2.Text = ""

        refreshImpuestos()

        Exit Sub

error1:
        errorLocal("Se generó un error al tratar de editar el registro, revise la información y que la base de datos esté disponible.", Err.GetException)
    End Sub
End Class
