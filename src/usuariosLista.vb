''' <summary>
''' A modal dialog that lists user records by name, leaving out any whose usuario column is
''' "Administrador", and lets the operator add, edit or delete them. cargar fills the list through
''' refreshUsuarios before showing the dialog. After a delete, or an add or edit whose call returns
''' True, the list is reloaded from the database, and that reload also sets whether the edit and
''' delete buttons are enabled.
''' </summary>
Public Class usuariosLista
    Dim textoSQL As String

    ''' <summary>
    ''' Clears the list and rebuilds it from a fresh query. Each item carries the row's Id, which
    ''' the edit and delete handlers read back.
    ''' </summary>
    Private Sub refreshUsuarios()
        On Error GoTo ErrorTag

        textoSQL = "SELECT * FROM usuarios ORDER BY nombre"
        ListBox1.Items.Clear()
        Dim dt = General.crearTablaDatos(textoSQL)


        Dim row As DataRow
        ' Counts only the rows actually shown, so an excluded Administrador row is not counted;
        ' with one admin and two other users the label reads 2.
        Dim index As Integer = 0
        For Each row In dt.Rows
            If row.Item("usuario").ToString <> "Administrador" Then
                Me.ListBox1.Items.Add(New ListItemData(row.Item("nombre").ToString, row.Item("Id")))
                index = index + 1
            End If
        Next row

        Label1.Text = index.ToString & " Registros encontrados"
        ' With nothing listed, Button1 (edit) and Button2 (delete) are disabled, so their handlers
        ' and the double-click never act on an empty list.
        If index = 0 Then
            Button1.Enabled = False
            Button2.Enabled = False
        Else
            Button1.Enabled = True
            Button2.Enabled = True
        End If

        dt.Dispose()
        dt = Nothing

        Exit Sub
ErrorTag:
        General.errorLocal("Se generó un error en la búsqueda de registros de usuarios.", Err.GetException)
        ' dt may still be Nothing if the query itself failed, and errors during this cleanup are
        ' ignored rather than raised again.
        On Error Resume Next
        If dt IsNot Nothing Then
            dt.Dispose()
            dt = Nothing

        End If
    End Sub

    Public Sub cargar()
        refreshUsuarios()
        Me.ShowDialog()
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Me.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        On Error GoTo ErrorTag

        If ListBox1.SelectedIndex = -1 Then
            Exit Sub
        End If

        Dim itemData As ListItemData
        itemData = CType(ListBox1.SelectedItem, ListItemData)


        If MsgBox("¿Realmente quiere eliminar el registro del usuario " & ListBox1.SelectedItem.ToString & "? ", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, General.nombrePrograma) <> MsgBoxResult.Yes Then
            Exit Sub
        End If

        ' The Id is the one stored in the selected ListItemData by refreshUsuarios.
        General.ejecutarSQL("DELETE FROM usuarios WHERE Id = " & itemData.ItemData.ToString)
        MsgBox("Registro del usuario eliminados.", MsgBoxStyle.Information, General.nombrePrograma)
        ' Reloading removes the deleted entry and updates the count; deleting the last listed user
        ' disables both buttons.
        refreshUsuarios()
        Exit Sub
ErrorTag:
        General.errorLocal("Error al eliminar el registro del usuario.", Err.GetException())

    End Sub

    Private Sub ListBox1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.DoubleClick
        If Button1.Enabled = True Then
            Button1.PerformClick()
        End If
    End Sub

    Private Sub ActAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ActAdd.Click
        ' The list is reloaded only when agregar returns True.
        If usuarios.agregar Then
            refreshUsuarios()
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If ListBox1.SelectedIndex = -1 Then
            Exit Sub
        End If

        Dim itemData As ListItemData
        itemData = CType(ListBox1.SelectedItem, ListItemData)

        If usuarios.editar(itemData.ItemData) Then
            refreshUsuarios()
        End If

    End Sub

    Private Sub usuariosLista_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
End Class
