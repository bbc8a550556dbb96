' Edits configuration values in a dialog: a series-control flag, a per-station replica flag, and a
' list of series stored as rows in valorsistema whose names start with "SS". Load reads the stored
' flags, fills the list and sets which series controls are enabled. Button13 adds a series and
' Button14 deletes the selected one; both then reload the list. Button7 writes the flags, reloads
' objSucursal and empresa, and closes the dialog with OK only when saving succeeds.
Option Explicit On

Public Class CFDi_Mantenimiento
    Private textoSQL As String
    
    ''' <summary>
    ''' DialogResult is set only after both validation and saving return True, so on failure the
    ''' dialog stays open.
    ''' </summary>
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        If Not ValidateFormData() Then
            Return
        End If

        If Not SaveFormData() Then
            Return
        End If

        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Function SaveFormData() As Boolean
        ' A failing step stops the save, reports the error and returns False, so the dialog
        ' stays open.
        On Error GoTo L0

        Me.Cursor = Cursors.WaitCursor
        ' controlSeries is stored without a station, while replica is stored under nom_estacion,
        ' so each station keeps its own replica setting.
        Call establecervalorsistema("controlSeries", CheckBox2.Checked.ToString)
        Call establecervalorsistema(nom_estacion, "replica", CheckBox4.Checked.ToString)
        ' rreplica is updated here so the running session uses the new value without reading it
        ' back.
        rreplica = CheckBox4.Checked
        ' CInt fails on a non-numeric stored sucursal value, which jumps to L0 and returns False.
        objSucursal.cargar(CInt(obtenervalorsistema(nom_estacion, "sucursal")))
        My.Settings.Save()

        Me.Cursor = Cursors.Default

        ' empresa is reloaded last, after all values are written, so it picks up the new
        ' configuration.
        Call empresa.cargar(empresa.Sucursal.nombreEstacion)
        Return True

L0:
        Me.Cursor = Cursors.Default
        errorLocal("Se generó un error al guardar la configuración.", Err.GetException)
        Return False
    End Function

    Private Sub Mantenimiento_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        PopulateCurrentValues()
    End Sub

    Private Sub PopulateCurrentValues()
        ' The stored value is the Boolean ToString written by SaveFormData, for example "True",
        ' which CBool parses back.
        Me.CheckBox2.Checked = CBool(obtenervalorsistema("controlSeries"))
        refreshSeries()

        ' Assigning Checked raises CheckedChanged only when the value changes, so this block sets
        ' the control states even when the flag matches the designer default.
        If Me.CheckBox2.Checked = True Then
            ListView1.Enabled = True
            TextBox19.Enabled = True
            NumericUpDown1.Enabled = True
            Button13.Enabled = True
            If ListView1.Items.Count <> 0 Then Button14.Enabled = True Else Button14.Enabled = False
        Else
            ListView1.Enabled = False
            TextBox19.Enabled = False
            NumericUpDown1.Enabled = False
            Button13.Enabled = False
            Button14.Enabled = False
        End If

        NumericUpDown1.Value = 1
        TextBox19.Text = ""

        ' When no replica value is stored, the checkbox keeps its designer state.
        If obtenervalorsistema(nom_estacion, "replica") <> "" Then CheckBox4.Checked = CBool(obtenervalorsistema(nom_estacion, "replica"))
    End Sub

    Private Function ValidateFormData() As Boolean
        Return True
    End Function

    Private Sub CheckBox2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox2.CheckedChanged
        If Me.CheckBox2.Checked = True Then
            ListView1.Enabled = True
            TextBox19.Enabled = True
            NumericUpDown1.Enabled = True
            Button13.Enabled = True
            If ListView1.Items.Count <> 0 Then Button14.Enabled = True Else Button14.Enabled = False
        Else
            ListView1.Enabled = False
            TextBox19.Enabled = False
            NumericUpDown1.Enabled = False
            Button13.Enabled = False
            Button14.Enabled = False
        End If

    End Sub

    Private Sub refreshSeries()
        Dim rsSeries As System.Data.DataTable
        Dim rwSerie As System.Data.DataRow
        Dim item As ListViewItem
        Dim fuente As New Font("Arial", 9, System.Drawing.FontStyle.Regular)

        On Error GoTo L0

        ' Series are found by the "SS" name prefix. Substring(2) removes it, so "SSF03" is shown
        ' as "F03".
        rsSeries = crearTablaDatos("SELECT * FROM valorsistema WHERE nombreValor LIKE 'SS%' ORDER BY nombreValor")

        ListView1.Items.Clear()
        For Each rwSerie In rsSeries.Rows

            item = ListView1.Items.Add(rwSerie("nombreValor").ToString.Substring(2))
            ' Without this, the subitem's colors and font would be ignored.
            item.UseItemStyleForSubItems = False
            item.SubItems.Add(rwSerie("datosValor").ToString, Color.Blue, Color.WhiteSmoke, fuente)
            ' The row Id kept in Tag is what Button14 uses to delete the row.
            item.Tag = rwSerie("Id")

        Next

        ListView1.Columns(0).Width = 77
        ListView1.Columns(1).Width = 95

        If ListView1.Items.Count = 0 Then Me.Button14.Enabled = False Else Me.Button14.Enabled = True

        rsSeries.Dispose()
        rsSeries = Nothing
        Exit Sub

L0:
        errorLocal("Se generó un error al buscar las series.", Err.GetException)
        ' Errors during cleanup are ignored so that disposing the table cannot re-enter the
        ' handler.
        On Error Resume Next
        If Not rsSeries Is Nothing Then
            rsSeries.Dispose()
            rsSeries = Nothing
        End If
    End Sub

    Private Sub Button13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button13.Click
        If TextBox19.Text = "" Then
            MsgBox("El campo de SERIE es un dato requerido", MsgBoxStyle.Exclamation, nombrePrograma)
            TextBox19.Focus()
            Exit Sub
        End If

        If CheckBox3.Checked = True Then
            ' Builds the key from the type prefix and a two-digit number. For example, CheckBox3
            ' checked with value 3 gives "SSN03", and unchecked gives "SSF03".
            Call establecervalorsistema("SSN" & Format(Convert.ToInt32(NumericUpDown1.Value), "00"), TextBox19.Text)
        Else
            Call establecervalorsistema("SSF" & Format(Convert.ToInt32(NumericUpDown1.Value), "00"), TextBox19.Text)
        End If

        refreshSeries()

        NumericUpDown1.Value = 1
        TextBox19.Text = ""
    End Sub

    Private Sub Button14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button14.Click
        On Error GoTo L0

        ' Only the first selected item is acted on.
        If ListView1.SelectedItems.Count = 0 Then Exit Sub

        If MsgBox("¿Realmente quiere eliminar el registro de la serie " & ListView1.SelectedItems(0).Text & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, nombrePrograma) <> MsgBoxResult.Yes Then Exit Sub

        Call ejecutarSQL("DELETE FROM valorsistema WHERE Id = " & ListView1.SelectedItems(0).Tag.ToString)
        MsgBox("Registro de la serie eliminado.", MsgBoxStyle.Information, nombrePrograma)
        refreshSeries()
        Exit Sub

L0:
        errorLocal("Error al eliminar el registro de la serie.", Err.GetException)
    End Sub
End Class
