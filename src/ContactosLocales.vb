''' <summary>
''' Lists the contacts of the client whose numeric id is in Label4, and lets the user add, edit,
''' delete or view them. refreshContactos reads contactoscliente for that id, fills ListView1 with
''' one item per row keeping the row Id in the item's Tag, and enables Button2 to Button4 only when
''' rows exist. The handlers pass the selected Tag as the contact id; add and edit reload only when
''' Contactos returns True, and delete confirms, deletes and reloads.
''' </summary>
Public Class ContactosLocales

    Private accion As Integer

    Sub refreshContactos()
        Dim i As Integer
        Dim tblPrincipal As DataTable
        Dim rw As DataRow
        Dim lst As ListViewItem
        Dim ft As New Font("Arial", 9, FontStyle.Regular)

        On Error GoTo ExitTrap

        ' CInt on Label4.Text raises on a non-numeric label, jumping to ExitTrap before the list
        ' is cleared, so the old items stay.
        tblPrincipal = crearTablaDatos("SELECT * FROM contactoscliente WHERE clienteId = " & CInt(Label4.Text).ToString & " ORDER BY apellidos")

        ListView1.Items.Clear()
        i = 0

        For Each rw In tblPrincipal.Rows
            i = i + 1
            ' Item text is "apellidos, nombre", e.g. "Pérez, Ana", ordered by apellidos from the
            ' query.
            lst = ListView1.Items.Add(rw("apellidos").ToString & ", " & rw("nombre").ToString)
            ' Needed so the blue-on-WhiteSmoke "SI" subitems keep their own style.
            lst.UseItemStyleForSubItems = False
            ' CBool on a DBNull flag raises and sends control to ExitTrap, leaving the list partly
            ' filled.
            If CBool(rw("enviarCorreo")) Then
                lst.SubItems.Add("SI", Color.Blue, Color.WhiteSmoke, ft)
            Else
                lst.SubItems.Add("")
            End If
            If CBool(rw("enviarXML")) Then
                lst.SubItems.Add("SI", Color.Blue, Color.WhiteSmoke, ft)
            Else
                lst.SubItems.Add("")
            End If
            lst.SubItems.Add(rw("correo").ToString)
            ' Button2, Button3 and Button4 read this Tag with CInt as the contact Id.
            lst.Tag = rw("Id")
        Next

        ' i counts the items added, so three rows give "3 Registros encontrados."
        Label5.Text = i.ToString & " Registros encontrados."

        ListView1.Columns(0).Width = 180
        ListView1.Columns(1).Width = 40
        ListView1.Columns(2).Width = 40
        ListView1.Columns(3).Width = 180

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


        tblPrincipal.Dispose()
        tblPrincipal = Nothing

        Exit Sub

ExitTrap:

        errorLocal("Se generó un error al buscar los contactos del cliente.", Err.GetException)

        ' Keeps a failing Dispose from raising again inside the handler.
        On Error Resume Next
        If tblPrincipal IsNot Nothing Then
            tblPrincipal.Dispose()
            tblPrincipal = Nothing
        End If

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If Contactos.agregar(CInt(Label4.Text)) = True Then
            refreshContactos()
        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If ListView1.SelectedItems.Count = 0 Then Exit Sub
        If Contactos.editar(CInt(ListView1.SelectedItems(0).Tag)) = True Then
            refreshContactos()
        End If
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click

        On Error GoTo ExitTrap

        If ListView1.SelectedItems.Count = 0 Then Exit Sub

        ' Any answer other than Yes cancels the delete.
        If MsgBox("¿Realmente quiere eliminar el registro del contacto " & ListView1.SelectedItems(0).Text & "?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, nombrePrograma) <> MsgBoxResult.Yes Then Exit Sub

        ejecutarSQL("DELETE FROM contactoscliente WHERE Id = " & CInt(ListView1.SelectedItems(0).Tag).ToString)

        MsgBox("Registro del contacto eliminado.", MsgBoxStyle.Information, nombrePrograma)

        refreshContactos()

        Exit Sub

ExitTrap:

        errorLocal("Error al eliminar el registro del contacto.", Err.GetException)

    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        If ListView1.SelectedItems.Count = 0 Then Exit Sub
        Contactos.mostrar(CInt(ListView1.SelectedItems(0).Tag))
    End Sub

    Private Sub ListView1_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListView1.DoubleClick
        ' Double-click opens the contact only while Button4 is enabled, that is, only when the
        ' list has rows.
        If Button4.Enabled = True Then Button4.PerformClick()
    End Sub

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

End Class
