' Shows and edits the company's fiscal settings held in General.empresa, and lists its branches
' from the sucursales table. mostrar copies the name, RFC, ISR and IVA retention rates, tax regime
' and receipt-or-invoice type into the controls, then calls refreshList. refreshList rebuilds
' ListView2 and enables or disables the view, edit and delete buttons. The add, edit and delete
' handlers call refreshList again after a change. Button7 copies the controls back into
' General.empresa and sets DialogResult to OK.
Imports System.Data.OleDb
Imports System.Windows.Forms.ListView

Public Class CFDI_datos_empresa

    Private textoSQL As String

    Public Sub mostrar()
        Label23.Text = General.empresa.razonSocial
        Label24.Text = General.empresa.rfc

        ' Retenciones :
        NumericUpDown2.Value = CDec(General.empresa.cfd_isr)
        ' NumericUpDown.Value must stay within Minimum and Maximum, 0 to 100 by default, or it
        ' throws. CDec keeps the fractional part of the rate.
        NumericUpDown3.Value = CDec(General.empresa.cfd_iva)

        TextBox5.Text = General.empresa.regimen_fiscal
        ' A tipo ending in _FAC clears the checkbox and one ending in _REC checks it. Any other
        ' value leaves the checkbox in its designer state.
        If General.empresa.tipo = "CFDI_FAC" Or General.empresa.tipo = "CFD_FAC" Then
            CheckBox1.Checked = False
        End If

        If General.empresa.tipo = "CFDI_REC" Or General.empresa.tipo = "CFD_REC" Then
            CheckBox1.Checked = True
        End If
        refreshList()
    End Sub
    Private Sub refreshList()
        Dim tablica As DataTable = Nothing
        Dim fila As DataRow
        Dim columna As Integer
        Try
            ' SELECCIONAMOS TODAS LAS SUCURSALES DE LOS DATOS FISCALES
            textoSQL = "SELECT * FROM sucursales"

            ' limpiamos la lista
            ListView2.Items.Clear()
            ' creamos la tabla con los datos encontrados
            tablica = General.crearTablaDatos(textoSQL)

            columna = 0
            Dim m As ListViewItem
            ' Each branch becomes one row, with numero in the first column and nombre in the
            ' second. Its Id goes in Tag, which the edit, delete and view handlers read back, so
            ' the Id must convert with CInt.
            For Each fila In tablica.Rows
                'agregamos las columnas necesarias
                m = Me.ListView2.Items.Add(fila.Item("numero").ToString)
                m.SubItems.Add(fila.Item("nombre").ToString)
                m.Tag = fila.Item("Id")
            Next
            ' Column widths are set by index, so the list needs at least two columns defined.
            ' Otherwise the exception is caught below.
            Me.ListView2.Columns.Item(0).Width = 41
            Me.ListView2.Columns.Item(1).Width = 235
            ' Buttons 15, 16 and 17 act on a selected branch, so they are disabled when the list
            ' is empty. The double-click handler depends on this.
            If ListView2.Items.Count = 0 Then
                Button15.Enabled = False
                Button16.Enabled = False
                Button17.Enabled = False
            Else
                Button15.Enabled = True
                Button16.Enabled = True
                Button17.Enabled = True
            End If
            Label64.Text = ListView2.Items.Count.ToString & " Registros encontrados"

            'ponemos la tabla en null para liberar memoria
            tablica.Dispose()
            tablica = Nothing

        Catch ex As Exception
            ' On failure the list may be partly filled, and the buttons keep their previous state.
            General.errorLocal("Se generó un error en la búsqueda de registros.", ex)
            Try
                'ponemos la tabla en null para liberar memoria
                If tablica IsNot Nothing Then tablica.Dispose()
                tablica = Nothing
            Catch ex2 As Exception
            End Try
        End Try
    End Sub
    Private Sub CFDI_datos_empresa_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        mostrar()
    End Sub
    Private Sub Button18_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button18.Click
        ' The list is reloaded only when Sucursales.agregar returns True.
        If Sucursales.agregar Then
            refreshList()
        End If
    End Sub

    Private Sub Button17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button17.Click
        If ListView2.SelectedItems.Count = 0 Then Exit Sub
        If Sucursales.editar(CInt(ListView2.SelectedItems.Item(0).Tag)) Then
            refreshList()
        End If
    End Sub

    Private Sub Button16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button16.Click
        ' Any runtime error, including one from the DELETE, jumps to ControlError, which reports
        ' it and ends the handler.
        On Error GoTo ControlError


        If ListView2.SelectedItems.Count = 0 Then Exit Sub

        ' Refuses to delete the branch this workstation currently uses, matching by Id.
        If General.empresa.Sucursal.suc_Id = CInt(ListView2.SelectedItems.Item(0).Tag) Then
            MsgBox("No puede eliminar la sucursal porque es la que actualmente maneja esta estación de trabajo, cambie la estación de trabajo en el menú estación e inténte de nuevo.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, General.nombrePrograma)
            Exit Sub
        End If

        If MsgBox("¿Realmente quiere eliminar el registro de la sucursal " & Me.ListView2.SelectedItems.Item(0).SubItems(1).Text & "?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, General.nombrePrograma) <> MsgBoxResult.Yes Then
            Exit Sub
        End If

        ' The Id from Tag is appended directly to the SQL text.
        General.ejecutarSQL("DELETE FROM sucursales WHERE Id = " & Me.ListView2.SelectedItems.Item(0).Tag.ToString)

        MsgBox("Registro de la sucursal eliminado.", MsgBoxStyle.Information, General.nombrePrograma)

        refreshList()
        Exit Sub
ControlError:
        '' existe un error en la base de datos
        General.errorLocal("Error al eliminar el registro de la sucursal.", Err.GetException)
    End Sub

    Private Sub Button15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button15.Click
        If ListView2.SelectedItems.Count = 0 Then Exit Sub

        Sucursales.mostrar(CInt(ListView2.SelectedItems.Item(0).Tag))
    End Sub

    Private Sub ListView2_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView2.DoubleClick
        ' Opens the view only when the list has rows, because refreshList disables Button15 on an
        ' empty list.
        If Button15.Enabled = True Then Button15.PerformClick()
    End Sub

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        ' guardamos todos los datos del documento a la tabla de empresa

        Try
            General.empresa.regimen_fiscal = TextBox5.Text
            General.empresa.cfd_isr = NumericUpDown2.Value
            General.empresa.cfd_iva = NumericUpDown3.Value


            ' The first three characters of SSPId choose the prefix. For example, "CFDX..." gives
            ' CFD_REC or CFD_FAC, while any other start gives CFDI_REC or CFDI_FAC. An SSPId
            ' shorter than three characters makes Substring throw, which is caught below.
            If General.licenciaActual.SSPId.Substring(0, 3) = "CFD" Then
                If CheckBox1.Checked Then
                    General.empresa.tipo = "CFD_REC"
                Else
                    General.empresa.tipo = "CFD_FAC"
                End If
            Else
                If CheckBox1.Checked Then
                    General.empresa.tipo = "CFDI_REC"
                Else
                    General.empresa.tipo = "CFDI_FAC"
                End If
            End If

            ' DialogResult is set only after every assignment succeeds.
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Catch ex As Exception
            ' Fields assigned before the failure stay changed in General.empresa, and DialogResult
            ' is not set.
            MsgBox("Existe un error al tratar de grabar el registro.", MsgBoxStyle.Exclamation, General.nombrePrograma)
        End Try
    End Sub
End Class
