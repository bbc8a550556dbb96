' Acts on the branch list: Button17 edits, Button16 deletes and Button15 shows the record in
' ListView2's first selected row, whose Tag holds the record Id. Each handler does nothing when no
' row is selected.
Partial Public Class C_Mantenimiento
    Inherits System.Windows.Forms.Form

    Friend WithEvents ListView2 As System.Windows.Forms.ListView
    Friend WithEvents Button15 As System.Windows.Forms.Button

#Region "Mantenimiento Sucursales"
    Private Sub Button17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button17.Click
        If ListView2.SelectedItems.Count = 0 Then Exit Sub
        ' The list is reloaded only when editar returns True, so the view stays as it is
        ' otherwise.
        If Sucursales.editar(CType(ListView2.SelectedItems(0).Tag, Integer)) Then refreshList()
    End Sub

    Private Sub Button16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button16.Click
        On Error GoTo hayerror
        If ListView2.SelectedItems.Count = 0 Then Exit Sub
        ' Any answer other than Yes cancels the delete. The prompt names the row by its second
        ' column.
        If MsgBox("¿Realmente quiere eliminar el registro de la sucursal " & ListView2.SelectedItems(0).SubItems(1).Text & "?", MsgBoxStyle.YesNo + MsgBoxStyle.Exclamation, nombrePrograma) <> MsgBoxResult.Yes Then Exit Sub
        ' The Tag is passed through CInt, so only digits reach the SQL text. A Tag that can't
        ' convert jumps to hayerror before anything is deleted.
        ejecutarSQL("DELETE FROM sucursales WHERE Id = " & CInt(ListView2.SelectedItems(0).Tag).ToString)
        MsgBox("Registro de la sucursal eliminado.", MsgBoxStyle.Information, nombrePrograma)
        refreshList()
        Exit Sub
hayerror:
        errorLocal("Error al eliminar el registro de la sucursal.", Err.GetException)
    End Sub

    Private Sub ListView2_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListView2.DoubleClick
        ' Double-click goes through Button15, so disabling that button also turns off double-click
        ' viewing.
        If Button15.Enabled Then Button15.PerformClick()
    End Sub

    Private Sub Button15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button15.Click
        If ListView2.SelectedItems.Count = 0 Then Exit Sub
        Sucursales.mostrar(CType(ListView2.SelectedItems(0).Tag, Integer))
    End Sub
#End Region
End Class
