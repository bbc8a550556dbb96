''' <summary>
''' Lists products from the producto table in a ListView and lets the user add, edit, delete, view
''' or pick one. Each listing path (mostrar, seleccionar, Button8) asks FiltroProductos.PromptUser
''' for a filter, appends it to a SELECT and stores the result in textoSQL. refreshProductos then
''' fills the list from that query, and the edit, delete and refresh actions call it again. Every
''' row keeps its database Id in its Tag, and that Id links a row to the editing, deleting, viewing
''' and selecting code. The field accion records whether the form was opened for browsing (1) or for
''' modal selection (2).
''' </summary>
Public Class ListaProductos
    Private accion As Integer
    Private textoSQL As String

    Public Sub refreshProductos()
        Dim c1 As Integer
        Dim rs As DataTable
        Dim reg As DataRow

        Dim fuente As New Font("Arial", 9, FontStyle.Regular)

        On Error GoTo errplt

        ' Nothing is loaded until one of the listing paths has set textoSQL, so the current list
        ' is left as it is.
        If textoSQL = "" Then
            Exit Sub
        End If

        ListView1.Items.Clear()

        rs = General.crearTablaDatos(textoSQL)

        c1 = 0
        For Each reg In rs.Rows
            Dim itc As ListViewItem

            c1 = c1 + 1

            itc = ListView1.Items.Add(reg("CLAVE").ToString())
            ' Without this, the colours and font given to each subitem below would be ignored in
            ' favour of the item's own style.
            itc.UseItemStyleForSubItems = False
            itc.SubItems.Add(reg("DESCRIPCION").ToString(), Color.Blue, Color.WhiteSmoke, fuente)
            itc.SubItems.Add(reg("MARCA").ToString(), Color.Blue, Color.WhiteSmoke, fuente)
            ' The price gets the default style. It shows two to five decimals with thousands
            ' grouping, so 1234.5 becomes "1,234.50" and 2.123456 becomes "2.12346".
            itc.SubItems.Add(Format(reg("PRECIO1"), "#,##0.00###"))
            itc.SubItems.Add(reg("U_USO").ToString, Color.Blue, Color.WhiteSmoke, fuente)
            itc.SubItems.Add(reg("IMPUESTO").ToString, Color.Blue, Color.WhiteSmoke, fuente)
            itc.SubItems.Add(reg("IMPORTADO").ToString, Color.Blue, Color.WhiteSmoke, fuente)
            itc.SubItems.Add(reg("COSTO").ToString, Color.Blue, Color.WhiteSmoke, fuente)
            itc.SubItems.Add(reg("datosExt").ToString, Color.Blue, Color.WhiteSmoke, fuente)

            ' The row's Id is kept out of view. Edit, delete, view and seleccionar all read it
            ' back from here.
            itc.Tag = reg("Id")


        Next

        Label5.Text = c1.ToString + " Registros encontrados."

        ' Only the first four columns get a fixed width, and the rest keep their designer widths.
        ListView1.Columns(0).Width = 112
        ListView1.Columns(1).Width = 352
        ListView1.Columns(2).Width = 100
        ListView1.Columns(3).Width = 90

        ' Edit, delete and view act on a selected row, so they are disabled when the query
        ' returned nothing.
        If ListView1.Items.Count = 0 Then
            Button2.Enabled = False
            Button3.Enabled = False
            Button4.Enabled = False
        Else
            Button2.Enabled = True
            Button3.Enabled = True
            Button4.Enabled = True
        End If

        Button1.Enabled = True

        rs.Dispose()
        rs = Nothing
        Exit Sub

errplt:
        General.errorLocal("Se generó un error al buscar los registros.", Err.GetException)
        ' After the error is reported, failures during cleanup are ignored so the handler cannot
        ' raise again.
        On Error Resume Next

        If Not (rs Is Nothing) Then
            rs.Dispose()
            rs = Nothing
        End If
    End Sub

    Public Sub mostrar()

        accion = 1

        textoSQL = FiltroProductos.PromptUser()
        ' Asterisks typed in the filter become %, the SQL LIKE wildcard.
        textoSQL = textoSQL.Replace("*", "%")
        textoSQL = "SELECT * FROM producto" + textoSQL


        refreshProductos()

        ' Browsing mode hides the select button, and the form opens modeless.
        Me.Button5.Visible = False

        Me.Show()
    End Sub

    ''' <summary>
    ''' Shows the list modally and copies the chosen row into producto. It returns that row's Id, or
    ''' -1 when accion is 0 or no row is selected.
    ''' </summary>
    Public Function seleccionar(ByRef producto As objProducto) As Integer

        accion = 2

        textoSQL = FiltroProductos.PromptUser()
        textoSQL = textoSQL.Replace("*", "%")
        textoSQL = "SELECT * FROM producto" + textoSQL

        refreshProductos()
        Me.Button5.Visible = True


        Me.ShowDialog()

        If accion = 0 Then
            Return -1
        End If

        If ListView1.SelectedItems.Count = 0 Then
            Return -1
        End If

        With producto

            ' The subitem indexes must stay in step with the column order used in
            ' refreshProductos.
            .CLAVE = ListView1.SelectedItems(0).Text
            .DESCRIPCION = ListView1.SelectedItems(0).SubItems(1).Text
            .MARCA = ListView1.SelectedItems(0).SubItems(2).Text
            ' This reads the formatted display text, so it includes grouping separators such as
            ' "1,234.50".
            .PRECIO1 = ListView1.SelectedItems(0).SubItems(3).Text()
            .U_USO = ListView1.SelectedItems(0).SubItems(4).Text
            .IMPUESTO = ListView1.SelectedItems(0).SubItems(5).Text
            .IMPORTADO = ListView1.SelectedItems(0).SubItems(6).Text
            .COSTO = ListView1.SelectedItems(0).SubItems(7).Text
            .BLOQUEADO = 1
            .datosExt = ListView1.SelectedItems(0).SubItems(8).Text

            .Id = ListView1.SelectedItems(0).Tag

            Return ListView1.SelectedItems(0).Tag

        End With
    End Function

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' The list is reloaded only when adding reports success.
        If Productos.agregar = True Then
            refreshProductos()
        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If ListView1.SelectedItems.Count = 0 Then
            Exit Sub
        End If

        If Productos.editar(ListView1.SelectedItems(0).Tag) = True Then
            refreshProductos()
        End If
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click

        On Error GoTo errplt

        'Seleccionar el ID del elmento seleccionado y eliminar el registro.

        If ListView1.SelectedItems.Count = 0 Then
            Exit Sub
        End If

        If MsgBox("¿Realmente quiere eliminar el registro del producto " + ListView1.SelectedItems(0).Text + " | " + ListView1.SelectedItems(0).SubItems(1).Text + " ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, General.nombrePrograma) <> MsgBoxResult.Yes Then
            Exit Sub
        End If

        ' The row to delete is identified by the Id held in the item's Tag.
        General.ejecutarSQL("DELETE FROM producto WHERE Id = " + ListView1.SelectedItems(0).Tag.ToString)

        MsgBox("Registro de eliminado.", MsgBoxStyle.Information, General.nombrePrograma)
        refreshProductos()

        Exit Sub

errplt:
        General.errorLocal("Error al eliminar el registro.", Err.GetException)
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        If ListView1.SelectedItems.Count = 0 Then
            Exit Sub
        End If


        Productos.mostrar(ListView1.SelectedItems(0).Tag)
    End Sub

    Private Sub ListView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.DoubleClick
        ' Double-click goes through Button5, so it picks a row only when that button is enabled.
        If Button5.Enabled = True Then
            Button5.PerformClick()
        End If
    End Sub

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click

        ' Builds a new filtered query and reloads the list without changing accion.
        textoSQL = FiltroProductos.PromptUser()

        textoSQL = textoSQL.Replace("*", "%")
        textoSQL = "SELECT * FROM producto" + textoSQL

        refreshProductos()
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        ' Setting DialogResult on a modal form closes it, so ShowDialog in seleccionar returns and
        ' reads the selection.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub ListaProductos_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Function keys mirror the buttons: F5 add, F6 edit, F7 delete, F8 view, F9 select, F3 new
        ' search. Each key works only while its button is enabled.
        Select Case (e.KeyCode())
            Case Windows.Forms.Keys.F5
                If Button1.Enabled = True Then
                    Button1.PerformClick()
                End If

            Case Windows.Forms.Keys.F6
                If Button2.Enabled = True Then
                    Button2.PerformClick()
                End If

            Case Windows.Forms.Keys.F7
                If Button3.Enabled = True Then
                    Button3.PerformClick()
                End If

            Case Windows.Forms.Keys.F8
                If Button4.Enabled = True Then
                    Button4.PerformClick()
                End If

            Case Windows.Forms.Keys.F9
                If Button5.Enabled = True Then
                    Button5.PerformClick()
                End If

            Case Windows.Forms.Keys.F3
                If Button8.Enabled = True Then
                    Button8.PerformClick()
                End If

        End Select
    End Sub

    Private Sub ListView1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListView1.SelectedIndexChanged

    End Sub
End Class
