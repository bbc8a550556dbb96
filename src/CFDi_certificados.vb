''' <summary>
''' Shows the certificate records stored for the current RFC in a modal dialog and lets the user
''' view, add, edit or delete them. mostrar loads the list before showing the form, and each action
''' that may change the table calls refreshCertificados afterwards, so the rows, the count label and
''' the button states follow the database. Each list item keeps its record Id in Tag, which the
''' view, edit and delete handlers read from the first selected item. Viewing, adding and editing
''' are passed to CFDi_modCertificados.
''' </summary>
Public Class CFDi_certificados

    Public Sub mostrar()
        ' ShowDialog blocks until the form closes, so the list has to be filled before it.
        refreshCertificados()
        Me.ShowDialog()
    End Sub

    Public Sub refreshCertificados()

        Dim fuente As New Font("Arial", 9, FontStyle.Regular)
        Dim dt As DataTable
        Dim dr As DataRow

        ' A failure in the query or while formatting a row jumps to err_, which reports it and
        ' disposes the table but leaves the buttons and the count label unchanged.
        On Error GoTo err_

        ' The RFC is placed inside a quoted SQL literal with its single quotes and backslashes
        ' doubled, and compared against the upper-cased column.
        dt = General.crearTablaDatos("SELECT * FROM dbcertificados WHERE UPPER(rfc) LIKE '" & _
                                     Replace(Replace(General.dbRFC, "\", "\\"), "'", "''") & "' ORDER BY Id")

        ListView1.Items.Clear()
        Dim reg As Integer = 0
        For Each dr In dt.Rows
            reg += 1
            With ListView1.Items.Add(dr("numero").ToString)
                ' Without this, the per-subitem colours and font given to the status column would
                ' be replaced by the item's own style.
                .UseItemStyleForSubItems = False
                ' Dates are shown as two-digit day, abbreviated month and four-digit year,
                ' upper-cased; the month text follows the current culture.
                .SubItems.Add(Format(CDate(dr("desde").ToString), "dd-MMM-yyyy").ToUpper)
                .SubItems.Add(Format(CDate(dr("hasta").ToString), "dd-MMM-yyyy").ToUpper)
                ' Revoked certificates show in red and the other states in blue; a status value
                ' outside these five cases adds no status subitem, leaving that column empty.
                Select Case CInt(dr("estado"))
                    Case EvroTo.EstadosCertificados.Revocado
                        .SubItems.Add("REVOCADO", Color.Red, Color.WhiteSmoke, fuente)
                    Case EvroTo.EstadosCertificados.Activo
                        .SubItems.Add("ACTIVO", Color.Blue, Color.WhiteSmoke, fuente)
                    Case EvroTo.EstadosCertificados.NoValidado
                        .SubItems.Add("NO VALIDADO", Color.Blue, Color.WhiteSmoke, fuente)
                    Case EvroTo.EstadosCertificados.Invalido
                        .SubItems.Add("INVÁLIDO", Color.Blue, Color.WhiteSmoke, fuente)
                    Case EvroTo.EstadosCertificados.Prueba
                        .SubItems.Add("PRUEBA", Color.Blue, Color.WhiteSmoke, fuente)
                End Select
                ' The handlers read this back with CInt to find the record.
                .Tag = dr("Id")
            End With
        Next

        ListView1.Columns.Item(0).Width = 188
        ListView1.Columns.Item(1).Width = 80
        ListView1.Columns.Item(2).Width = 80
        ListView1.Columns.Item(3).Width = 105

        ' With no rows, edit, delete and view are disabled; adding stays available.
        If reg = 0 Then
            Button1.Enabled = False
            Button2.Enabled = False
            Button4.Enabled = False
        Else
            Button1.Enabled = True
            Button2.Enabled = True
            Button4.Enabled = True
        End If

        dt.Dispose()
        dt = Nothing
        Label1.Text = reg.ToString & " Registros encontrados."
        Exit Sub
err_:

        General.errorLocal("Se generó un error al buscar los certificados.", Err.GetException())
        ' Resume Next keeps a failure during the cleanup below from jumping back into this
        ' handler.
        On Error Resume Next

        If dt IsNot Nothing Then
            dt.Dispose()
            dt = Nothing
        End If
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Me.Close()
    End Sub


    Private Sub ActAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ActAdd.Click
        ' The list is refreshed again below whatever agregar returns.
        If CFDi_modCertificados.agregar() Then
            refreshCertificados()
        End If
        refreshCertificados()
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click

        If ListView1.SelectedItems.Count = 0 Then
            Exit Sub
        End If

        CFDi_modCertificados.mostrar(CInt(ListView1.SelectedItems(0).Tag))
        refreshCertificados()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If ListView1.SelectedItems.Count = 0 Then
            Exit Sub
        Else
            If CFDi_modCertificados.editar(CInt(ListView1.SelectedItems(0).Tag)) Then
                refreshCertificados()
            End If
        End If
        refreshCertificados()
    End Sub

    Private Sub ListView1_MouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListView1.MouseDoubleClick
        ' Double-click only acts when viewing is enabled, that is, when the list has rows.
        If Button4.Enabled Then
            Button4.PerformClick()
        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        On Error GoTo err_

        If ListView1.SelectedItems.Count = 0 Then
            Exit Sub
        End If

        ' Any answer other than Yes cancels the deletion.
        If MsgBox("¿Realmente quiere eliminar el registro del certificado " & ListView1.SelectedItems(0).Text & "? " & _
                  "El certificado se eliminará junto con las series y folios ligados.", _
                  MsgBoxStyle.Question + MsgBoxStyle.YesNo, General.nombrePrograma) <> MsgBoxResult.Yes Then
            Exit Sub
        Else
            ' The certificate row is deleted first and then its linked folio rows by
            ' IdCertificado; an error in either jumps to err_ and skips the refresh.
            General.ejecutarSQL("DELETE FROM dbcertificados WHERE Id = " & CInt(ListView1.SelectedItems(0).Tag).ToString)
            General.ejecutarSQL("DELETE FROM dbfolios WHERE IdCertificado = " & CInt(ListView1.SelectedItems(0).Tag).ToString)
            MsgBox("Registros del certificado eliminado.", MsgBoxStyle.Information, General.nombrePrograma)
            refreshCertificados()
        End If
        Exit Sub
err_:
        General.errorLocal("Error al eliminar los registros del certificado.", Err.GetException())
    End Sub

    Private Sub LinkLabel46_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel46.LinkClicked
        Dim url As String = "http://www.sat.gob.mx/sitio_internet/e_sat/comprobantes_fiscales/15_6547.html"
        ' Process.Start opens the address with the system's default handler.
        System.Diagnostics.Process.Start(url)
    End Sub
End Class
