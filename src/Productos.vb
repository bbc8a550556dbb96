' Edits one row of the producto table in three modes: agregar starts blank, editar loads a row by
' Id, and mostrar loads one and opens it read-only without the save button. The field productoId
' carries the mode from the opening call to the save, where 0 means insert and any other value
' updates that Id. Four lists are filled from the marca, linea, familia and unidad tables. Each
' sub list is refilled whenever its parent's selection changes, so a parent must be set before its
' children.
Imports MySql.Data.MySqlClient

Public Class Productos

    'Producto del catálogo (producto). Marca, línea, familia y unidad se eligen de sus catálogos,
    'por su CLAVE; las sub líneas y sub familias, de las que pertenecen a la elegida arriba.

    Private productoId As Integer

    Public Function agregar() As Boolean
        ' A productoId of 0 makes Button1 insert rather than update.
        productoId = 0
        llenarCatalogos()
        TextBox1.Text = ""
        TextBox2.Text = ""
        ' A new product takes the first entry of each catalog (the SISTEMA DEFAULT and PZ rows).
        For Each combo As ComboBox In New ComboBox() {ComboBox1, ComboBox2, ComboBox5, ComboBox8}
            ' Index 0 is the blank entry from llenar, so index 1 is the first catalog row, and an
            ' empty catalog keeps the blank; selecting the line and the family here also fills
            ' their sub lists.
            If combo.Items.Count > 1 Then combo.SelectedIndex = 1
        Next
        NumericUpDown1.Value = 0
        NumericUpDown2.Value = 0
        NumericUpDown3.Value = 16
        CheckBox1.Checked = False
        CheckBox2.Checked = True
        CheckBox3.Checked = False
        Return abrir(True) = Windows.Forms.DialogResult.OK
    End Function

    Public Function editar(ByVal id As Integer) As Boolean
        ' A failed load, whether no row or a read error, returns False without opening the form.
        If Not cargar(id) Then Return False
        Return abrir(True) = Windows.Forms.DialogResult.OK
    End Function

    Public Sub mostrar(ByVal id As Integer)
        If cargar(id) Then abrir(False)
    End Sub

    Private Function abrir(ByVal editable As Boolean) As DialogResult
        ' Disabling GroupBox1 makes every field read-only in show mode, and hiding Button1 removes
        ' the save.
        GroupBox1.Enabled = editable
        Button1.Visible = editable
        Return ShowDialog()
    End Function

    Private Function cargar(ByVal id As Integer) As Boolean
        On Error GoTo error1
        ' Rows(0) throws when no product has this Id, which jumps to error1 and returns False.
        Dim rw As DataRow = MySqlHelper.ExecuteDataset(ipcfdDB, "SELECT * FROM producto WHERE Id = @id", New MySqlParameter("@id", id)).Tables(0).Rows(0)
        productoId = id
        llenarCatalogos()
        TextBox1.Text = rw("CLAVE").ToString
        TextBox2.Text = rw("DESCRIPCION").ToString
        ' Parents first: choosing each one fills the list of its children.
        elegir(ComboBox1, rw("MARCA"))
        elegir(ComboBox2, rw("LINEA"))
        ' Each elegir on a parent fires its SelectedIndexChanged, which rebuilds and clears the
        ' child list, so reversing this order would lose SUBLINEA1, SUBLINEA2, SUBFAMILIA1 and
        ' SUBFAMILIA2.
        elegir(ComboBox3, rw("SUBLINEA1"))
        elegir(ComboBox4, rw("SUBLINEA2"))
        elegir(ComboBox5, rw("FAMILIA"))
        elegir(ComboBox6, rw("SUBFAMILIA1"))
        elegir(ComboBox7, rw("SUBFAMILIA2"))
        elegir(ComboBox8, rw("U_USO"))
        ' A stored number outside a NumericUpDown's range makes the assignment throw, which also
        ' ends in error1.
        NumericUpDown1.Value = rw("PRECIO1")
        NumericUpDown2.Value = rw("COSTO")
        NumericUpDown3.Value = rw("IMPUESTO")
        CheckBox1.Checked = CBool(rw("IMPORTADO"))
        CheckBox2.Checked = CBool(rw("BLOQUEADO"))
        CheckBox3.Checked = CBool(rw("datosExt"))
        Return True
error1:
        errorLocal("Se generó un error al leer el registro del producto.", Err.GetException)
        Return False
    End Function

    Private Sub llenarCatalogos()
        llenar(ComboBox1, "SELECT CLAVE FROM marca ORDER BY CLAVE")
        llenar(ComboBox2, "SELECT CLAVE FROM linea ORDER BY CLAVE")
        llenar(ComboBox5, "SELECT CLAVE FROM familia ORDER BY CLAVE")
        llenar(ComboBox8, "SELECT CLAVE FROM unidad ORDER BY CLAVE")
    End Sub

    ''' <summary>
    ''' Fills combo with "" (none) and the CLAVE column of the query, and selects "".
    ''' </summary>
    Private Sub llenar(ByVal combo As ComboBox, ByVal sql As String, ByVal ParamArray valores() As MySqlParameter)
        combo.Items.Clear()
        ' The blank first entry stands for no value and is saved as an empty string.
        combo.Items.Add("")
        For Each rw As DataRow In MySqlHelper.ExecuteDataset(ipcfdDB, sql, valores).Tables(0).Rows
            combo.Items.Add(rw("CLAVE").ToString)
        Next
        ' Setting index 0 fires this combo's SelectedIndexChanged, so refilling a parent also
        ' refills and clears its children down the chain.
        combo.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Selects valor; a value no longer in its catalog is added, so saving keeps it.
    ''' </summary>
    Private Sub elegir(ByVal combo As ComboBox, ByVal valor As Object)
        Dim i As Integer = combo.FindStringExact(valor.ToString)
        ' An empty stored value matches the blank entry at index 0, while a key deleted from its
        ' catalog shows as an extra last item.
        If i = -1 Then i = combo.Items.Add(valor.ToString)
        combo.SelectedIndex = i
    End Sub

    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged
        llenar(ComboBox3, "SELECT CLAVE FROM sublinea1 WHERE CLAVE_LINEA = @p1 ORDER BY CLAVE", New MySqlParameter("@p1", ComboBox2.Text))
    End Sub

    Private Sub ComboBox3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox3.SelectedIndexChanged
        llenar(ComboBox4, "SELECT CLAVE FROM sublinea2 WHERE CLAVE_LINEA = @p1 AND CLAVE_SUBLINEA1 = @p2 ORDER BY CLAVE", New MySqlParameter("@p1", ComboBox2.Text), New MySqlParameter("@p2", ComboBox3.Text))
    End Sub

    Private Sub ComboBox5_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox5.SelectedIndexChanged
        llenar(ComboBox6, "SELECT CLAVE FROM subfamilia1 WHERE CLAVE_FAMILIA = @p1 ORDER BY CLAVE", New MySqlParameter("@p1", ComboBox5.Text))
    End Sub

    Private Sub ComboBox6_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox6.SelectedIndexChanged
        llenar(ComboBox7, "SELECT CLAVE FROM subfamilia2 WHERE CLAVE_FAMILIA = @p1 AND CLAVE_SUBFAMILIA1 = @p2 ORDER BY CLAVE", New MySqlParameter("@p1", ComboBox5.Text), New MySqlParameter("@p2", ComboBox6.Text))
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        On Error GoTo error1

        If Trim(TextBox1.Text) = "" Or Trim(TextBox2.Text) = "" Then
            MsgBox("La clave y la descripción del producto son datos requeridos.", MsgBoxStyle.Exclamation, nombrePrograma)
            TextBox1.Focus()
            Exit Sub
        End If

        ' A row with the same key blocks the save, and excluding productoId lets an edit keep its
        ' own key.
        If MySqlHelper.ExecuteScalar(ipcfdDB, "SELECT Id FROM producto WHERE CLAVE = @c AND Id <> @id", New MySqlParameter("@c", Trim(TextBox1.Text)), New MySqlParameter("@id", productoId)) IsNot Nothing Then
            MsgBox("Ya existe un producto con la misma clave, no es posible registrarlo.", MsgBoxStyle.Exclamation, nombrePrograma)
            TextBox1.Focus()
            Exit Sub
        End If

        ' INSERT and UPDATE share this SET list; the @id parameter matters only to the UPDATE's
        ' WHERE.
        Dim campos As String = "producto SET CLAVE = @c, DESCRIPCION = @d, MARCA = @m, LINEA = @l, SUBLINEA1 = @l1, SUBLINEA2 = @l2, FAMILIA = @f, SUBFAMILIA1 = @f1, SUBFAMILIA2 = @f2, U_USO = @u, PRECIO1 = @p, COSTO = @co, IMPUESTO = @i, IMPORTADO = @im, BLOQUEADO = @b, datosExt = @x"
        Dim valores() As MySqlParameter = {New MySqlParameter("@c", Trim(TextBox1.Text)), New MySqlParameter("@d", Trim(TextBox2.Text)), New MySqlParameter("@m", ComboBox1.Text), _
            New MySqlParameter("@l", ComboBox2.Text), New MySqlParameter("@l1", ComboBox3.Text), New MySqlParameter("@l2", ComboBox4.Text), _
            New MySqlParameter("@f", ComboBox5.Text), New MySqlParameter("@f1", ComboBox6.Text), New MySqlParameter("@f2", ComboBox7.Text), New MySqlParameter("@u", ComboBox8.Text), _
            New MySqlParameter("@p", NumericUpDown1.Value), New MySqlParameter("@co", NumericUpDown2.Value), New MySqlParameter("@i", NumericUpDown3.Value), _
            New MySqlParameter("@im", If(CheckBox1.Checked, 1, 0)), New MySqlParameter("@b", If(CheckBox2.Checked, 1, 0)), New MySqlParameter("@x", If(CheckBox3.Checked, 1, 0)), New MySqlParameter("@id", productoId)}
        If productoId = 0 Then
            MySqlHelper.ExecuteNonQuery(ipcfdDB, "INSERT INTO " & campos, valores)
        Else
            MySqlHelper.ExecuteNonQuery(ipcfdDB, "UPDATE " & campos & " WHERE Id = @id", valores)
        End If

        ' OK makes agregar or editar return True.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Exit Sub

error1:
        ' A failure during the check or the write lands here and leaves the dialog open for
        ' another try.
        errorLocal("Se generó un error al tratar de guardar el registro del producto, revise la información y que la base de datos esté disponible.", Err.GetException)
    End Sub

End Class
