''' <summary>
''' Lists customers that match a user-supplied filter and lets the user add, edit, delete, view or
''' pick one. Every search builds a query from FiltroClientes.PromptUser: asterisks become SQL
''' wildcards, and the filter text is appended to a fixed SELECT on clientes. refreshList then fills
''' ListBox1 with name and Id pairs. The stored query and the accion mode are shared by all
''' handlers, so after an add, edit or delete the same filter is run again. mostrar opens the form
''' modeless in mode 1, while seleccionar opens it modally in mode 2 and returns the chosen Id or
''' -1.
''' </summary>
Public Class ListaClientes
    ''' <summary>
    ''' Holds the last full query built; refreshList reruns it unchanged, so the list keeps the
    ''' current filter after each change.
    ''' </summary>
    Private textoSQL As String
    ' 1 =  mostrar
    ' 2 = Elegir
    Private accion As Integer

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Me.textoSQL = FiltroClientes.PromptUser()
        ' An asterisk typed by the user becomes the LIKE wildcard. The filter is joined right
        ' after the table name, so any separating space must come from the filter text itself.
        Me.textoSQL = Me.textoSQL.Replace("*", "%")
        Me.textoSQL = "SELECT * FROM clientes" & Me.textoSQL
        Me.refreshList()
    End Sub

    Private Sub refreshList()
        Dim x As DataTable
        Dim i As Integer
        Dim y As DataRow
        On Error GoTo procError

        ' With no query there is nothing to search, so the list, label and buttons keep their
        ' previous state.
        If Me.textoSQL = "" Then Exit Sub

        Me.ListBox1.Items.Clear()
        x = General.crearTablaDatos(Me.textoSQL)
        i = 0
        ' i counts the rows added, so it drives both the label text and whether the selection
        ' buttons are enabled.
        For Each y In x.Rows
            Me.ListBox1.Items.Add(New ListItemData(y("razonSocial").ToString(), CType(y("Id"), Integer)))
            i += 1
        Next
        Me.Label1.Text = i.ToString() & " Registros encontrados"
        ' Edit, delete and view all act on a selected customer, so with zero rows they are
        ' disabled.
        If i = 0 Then
            Me.Button1.Enabled = False : Me.Button2.Enabled = False : Me.Button5.Enabled = False
        Else
            Me.Button1.Enabled = True : Me.Button2.Enabled = True : Me.Button5.Enabled = True
        End If

        x.Dispose()
        x = Nothing
        Exit Sub

procError:
        ' A bad filter or a missing column lands here. The table is then released with errors
        ' suppressed, because x may never have been assigned.
        General.errorLocal("Se generó un error en la búsqueda, revise el criterio que seleccionó", Err.GetException())
        On Error Resume Next
        If Not x Is Nothing Then
            x.Dispose()
            x = Nothing
        End If

    End Sub

    Public Sub mostrar()
        Me.accion = 1
        Me.textoSQL = FiltroClientes.PromptUser()
        Me.textoSQL = Me.textoSQL.Replace("*", "%")
        Me.textoSQL = "SELECT * FROM clientes" & Me.textoSQL
        Me.refreshList()
        Me.Show()
    End Sub

    Public Function seleccionar() As Integer
        Me.accion = 2
        Me.textoSQL = FiltroClientes.PromptUser()
        Me.textoSQL = Me.textoSQL.Replace("*", "%")
        Me.textoSQL = "SELECT * FROM clientes" & Me.textoSQL
        Me.refreshList()
        Me.ShowDialog()
        ' accion is 0 only when Button3 closed the dialog, and that is treated as a cancel.
        ' Otherwise the Id of the selected item is returned, or -1 when nothing is selected.
        If Me.accion = 0 Then Return -1
        If Me.ListBox1.SelectedIndex = -1 Then Return -1
        Dim x As ListItemData
        x = DirectCast(Me.ListBox1.SelectedItem, ListItemData)
        Return x.ItemData

    End Function

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' Clearing the mode marks the dialog as cancelled, so seleccionar returns -1 even if a row
        ' was selected.
        Me.accion = 0
        Me.Close()
    End Sub

    Private Sub ActAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ActAdd.Click
        If Clientes.agregar() Then
            Me.refreshList()
        End If

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim x As ListItemData
        If Me.ListBox1.SelectedIndex = -1 Then
            Exit Sub
        End If
        x = DirectCast(Me.ListBox1.SelectedItem, ListItemData)
        If Clientes.editar(x.ItemData) Then
            Me.refreshList()
        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim item As ListItemData
        On Error GoTo ProcError
        If Me.ListBox1.SelectedIndex = -1 Then
            Exit Sub
        End If
        item = DirectCast(Me.ListBox1.SelectedItem, ListItemData)

        ' Confirmar la eliminación
        Dim x As String
        x = "¿Realmente quiere eliminar el registro del cliente "
        x = x & Me.ListBox1.SelectedItem.ToString() & "? "
        x = x & "Los contactos registrados con este cliente también serán eliminados."
        If MsgBox(x, MsgBoxStyle.YesNo + MsgBoxStyle.Question, General.nombrePrograma) <> MsgBoxResult.Yes Then
            Exit Sub
        End If
        ' Both deletes use the Id stored in the list item. The customer row goes first and its
        ' contacts second, each as a separate statement.
        x = "DELETE FROM clientes WHERE Id = " & item.ItemData.ToString()
        General.ejecutarSQL(x)
        ' ahora eliminar los contactos
        x = "DELETE FROM contactoscliente WHERE clienteId = " & item.ItemData.ToString()
        General.ejecutarSQL(x)

        MsgBox("Registros del cliente eliminados.", MsgBoxStyle.Information, General.nombrePrograma)
        Me.refreshList()
        Exit Sub
ProcError:
        General.errorLocal("Error al eliminar el registro del cliente.", Err.GetException())
    End Sub

    Private Sub ListBox1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.DoubleClick
        ' In list mode a double click opens the detail view, but only while rows exist. In
        ' selection mode it sets OK, which closes the modal dialog and lets seleccionar read the
        ' selection.
        If Me.Button5.Enabled And Me.accion = 1 Then
            Me.Button5.PerformClick()
        End If
        If Me.accion = 2 Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        Dim item As ListItemData
        If Me.ListBox1.SelectedIndex = -1 Then
            Exit Sub
        End If
        item = DirectCast(Me.ListBox1.SelectedItem, ListItemData)
        Clientes.mostrar(item.ItemData)

    End Sub

    Private Sub ListaClientes_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        ' Each function key mirrors a button and fires only when that button is enabled. F3 starts
        ' a new search.
        Select Case e.KeyCode
            Case Keys.F5
                If Me.ActAdd.Enabled Then Me.ActAdd.PerformClick()
            Case Keys.F6
                If Me.Button1.Enabled Then Me.Button1.PerformClick()
            Case Keys.F7
                If Me.Button2.Enabled Then Me.Button2.PerformClick()
            Case Keys.F8
                If Me.Button5.Enabled Then Me.Button5.PerformClick()
            Case Keys.F9
                If Me.Button6.Enabled Then Me.Button6.PerformClick()
            Case Keys.F3
                If Me.Button4.Enabled Then Me.Button4.PerformClick()
        End Select
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        ' Setting DialogResult closes the modal dialog without clearing accion, so seleccionar
        ' returns the selected Id.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub ListaClientes_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
End Class
